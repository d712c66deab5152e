Option Strict Off
Option Explicit On

Partial Public Class CLE__BASN
  ''' <summary>The company's partner module masks, as CLE__APP's activation key holds them.</summary>
  Public Overridable Function ModuliPtnDittaDitt(ByVal strDitta As String) As Integer
    Return oApp.ActKey.ModuliPtnAzienda
  End Function

  Public Overridable Function ModuliPtnExtDittaDitt(ByVal strDitta As String) As Integer
    Return oApp.ActKey.ModuliPtnExtAzienda
  End Function
End Class
