Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>
  ''' Bits of the company's extension modules (ModuliExtDittaDitt) that the entities test by name.
  ''' </summary>
  Public Enum VB_MODULEEXT As Integer
    ''' <summary>Withholding tax split by payee (the percipient is looked up in the general registry).</summary>
    GESTIONE_RITENUTE_SPLIT = 512
  End Enum
End Class
