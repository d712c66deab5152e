Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>
  ''' Bit of the company's extension modules (ModuliExtDittaDitt) for the location (ubicazioni)
  ''' extension, as the stock-move screen tests it: the "Logistica estesa" bit 32768 the code
  ''' tests elsewhere (CLECRGSOF); 4096 is the "Easy" edition.
  ''' </summary>
  Public Enum ModuliExtUbic As Integer
    Ubicazioni = 32768
  End Enum
End Class
