Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>ValoriUguali for a column change (e: the change, not needed for the comparison).</summary>
  Public Shared Function ValoriUguali(ByVal strVal1 As String, ByVal strVal2 As String, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return ValoriUguali(strVal1, strVal2)
  End Function

  ''' <summary>TestSerieMaxLen without the message.</summary>
  Public Shared Function TestSerieMaxLen(ByVal strSerie As String) As String
    Return TestSerieMaxLen(strSerie, False)
  End Function

  ''' <summary>The check digit of a PVR reference (recursive modulo 10) of the digits of strNum.</summary>
  Public Shared Function calcolaPVRCheck(ByVal strNum As String) As Integer
    Dim tab() As Integer = {0, 9, 4, 6, 8, 2, 7, 1, 3, 5}
    Dim nRip As Integer = 0
    For Each c As Char In strNum
      If Char.IsDigit(c) Then nRip = tab((nRip + AscW(c) - 48) Mod 10)
    Next
    Return (10 - nRip) Mod 10
  End Function
End Class
