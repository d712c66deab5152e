Option Strict Off
Option Explicit On

Partial Public Class CLE__MENU
  ''' <summary>
  ''' Bits of the company's extension modules (ModuliExtDittaDitt) that the screens test: the two
  ''' size-and-colour extensions (the same bits FRMDBFXOR tests, 4 and 2097152).
  ''' </summary>
  Public Enum MNU__DITTMOD
    MLxMS = 4
    MLxIN = 2097152
  End Enum
End Class
