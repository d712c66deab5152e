Option Strict Off
Option Explicit On

''' <summary>What the mass mailings entity (233, CLECRMAIM) calls on the common entity.</summary>
Partial Public Class CLELBMENU

  ''' <summary>
  ''' The name (og_descont og_descont2) that operator strOpnome has in the organization chart of
  ''' strDitta, or of any company when bTutteLeDitte; False when the operator is in none.
  ''' </summary>
  Public Overridable Function LegOrgaDitt(ByVal strDitta As String, ByVal strOpnome As String, ByVal bTutteLeDitte As Boolean, ByRef strNome As String) As Boolean
    Try
      strNome = ""
      Dim dtt As DataTable
      If bTutteLeDitte Then
        dtt = oCldLbme.OpenRecordsetPar("SELECT og_descont, og_descont2 FROM organig WHERE og_coperat = @p0 ORDER BY codditt, og_progr", CLE__APP.DBTIPO.DBAZI, strOpnome)
      Else
        dtt = oCldLbme.OpenRecordsetPar("SELECT og_descont, og_descont2 FROM organig WHERE codditt = @p0 AND og_coperat = @p1 ORDER BY og_progr", CLE__APP.DBTIPO.DBAZI, strDitta, strOpnome)
      End If
      If dtt.Rows.Count = 0 Then Return False
      strNome = (NTSCStr(dtt.Rows(0)!og_descont) & " " & NTSCStr(dtt.Rows(0)!og_descont2)).Trim
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
