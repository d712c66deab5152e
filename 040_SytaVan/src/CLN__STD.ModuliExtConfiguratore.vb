Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>
  ''' Bit of the company's extension modules (ModuliExtDittaDitt) for the product configurator of
  ''' group B, as the orders screen (074) tests it: the bit it shows the configurator button for.
  ''' </summary>
  Public Enum ModuliExternal As Integer
    CfgPrdGruppoB = 1
  End Enum
End Class
