Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>
  ''' Bit of the company's extension modules (ModuliExtDittaDitt) for the location (ubicazioni)
  ''' extension, as the stock-move screen tests it. The bit value is this build's choice.
  ''' </summary>
  Public Enum ModuliExtUbic As Integer
    Ubicazioni = 4096
  End Enum
End Class
