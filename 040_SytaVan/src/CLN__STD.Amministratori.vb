Option Strict Off
Option Explicit On

''' <summary>348: whether the logged operator is an administrator.</summary>
Partial Public Class CLN__STD
  ''' <summary>True for the administrators: CLD__MENU.CheckOperatore names the group of an operator of group 0 "Amministratori".</summary>
  Public Shared Function UserIsAdmin(ByVal strGruppo As String) As Boolean
    Return NTSCStr(strGruppo).Trim = "Amministratori"
  End Function
End Class
