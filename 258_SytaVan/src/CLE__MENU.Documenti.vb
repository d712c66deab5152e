Option Strict Off
Option Explicit On

Partial Public Class CLE__MENU
  ''' <summary>The handles of the report windows the programs opened, and of the last one (a document form brings it back to the front).</summary>
  Public lReportsForm As New List(Of Integer)
  Public lFormLastReport As Integer = 0

  ''' <summary>The operator may see the documents of CRM lead lCodlead (bAccmod: may change them too), CLD__MENU.CercaAccessiCrmDaLead for the operator logged in.</summary>
  Public Overridable Function CercaAccessiCrmDaLead(ByVal strDitta As String, ByVal lCodlead As Integer, Optional ByRef bAccmod As Boolean = False) As Boolean
    Return oCldMenu.CercaAccessiCrmDaLead(strDitta, App.User.Nome, lCodlead, bAccmod)
  End Function
End Class
