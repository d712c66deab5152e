Option Strict Off
Option Explicit On
Imports System.Globalization

Partial Public Class CLN__STD
  ''' <summary>A number written the Italian way ("0,01", as the programs keep their defaults) as text of the current culture.</summary>
  Public Shared Function IntSetNum(ByVal strNum As String) As String
    Return Decimal.Parse(NTSCStr(strNum).Trim, NumberStyles.Number, CultureInfo.GetCultureInfo("it-IT")).ToString(CultureInfo.CurrentCulture)
  End Function
End Class
