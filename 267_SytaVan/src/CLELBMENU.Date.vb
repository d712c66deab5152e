Option Strict Off
Option Explicit On

Partial Public Class CLELBMENU
  ''' <summary>
  ''' dtData moved by dNumero units of strInterval ("d" days, "m" months, "yyyy" years, "ww"
  ''' weeks, as DateAdd). Calendar days: no working-day calendar is kept here, so nCodcale (-1
  ''' none) and nOpzioni change nothing.
  ''' </summary>
  Public Overridable Function DateAddEx(ByVal strDitta As String, ByVal strInterval As String, ByVal dNumero As Decimal, ByVal dtData As Date,
                                        ByVal nCodcale As Integer, ByVal nOpzioni As Integer) As Date
    Return DateAdd(strInterval, CDbl(dNumero), dtData)
  End Function
End Class
