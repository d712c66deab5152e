Option Strict Off
Option Explicit On

Partial Public Class CLDCSGSER

  ''' <summary>
  ''' Fills the operator names that the call query selects as '' (op_desopinc, op_desopresp,
  ''' op_desrespcl) from organig: description and second description, trimmed and joined by one
  ''' space, for the operators op_opinc, op_opresp and op_respcl that are not 0.
  ''' </summary>
  Public Overridable Sub CompletaDatiChiamate(ByVal strDitta As String, ByRef dttDati As DataTable)
    CompletaNomiOperatori(strDitta, dttDati, New String() {"op_opinc", "op_opresp", "op_respcl"}, _
                          New String() {"op_desopinc", "op_desopresp", "op_desrespcl"})
  End Sub

  ''' <summary>
  ''' As CompletaDatiChiamate, for the calls with their activities (op1_ columns): the operators of
  ''' the call and the one in charge of the activity (op1_apopinc into op1_apdesopinc).
  ''' </summary>
  Public Overridable Sub CompletaDatiChiamateAttivita(ByVal strDitta As String, ByRef dttDati As DataTable)
    CompletaNomiOperatori(strDitta, dttDati, New String() {"op1_opinc", "op1_opresp", "op1_respcl", "op1_apopinc"}, _
                          New String() {"op1_desopinc", "op1_desopresp", "op1_desrespcl", "op1_apdesopinc"})
  End Sub

  Private Sub CompletaNomiOperatori(ByVal strDitta As String, ByVal dttDati As DataTable, ByVal strCodici() As String, ByVal strNomi() As String)
    Dim dttOrg As DataTable = Nothing
    Dim dtrOrg As DataRow = Nothing
    Dim i As Integer

    Try
      dttOrg = PrecaricaNomiOperatoriOrganig(strDitta)
      For Each dtr As DataRow In dttDati.Rows
        For i = 0 To strCodici.Length - 1
          If Not dttDati.Columns.Contains(strCodici(i)) OrElse Not dttDati.Columns.Contains(strNomi(i)) Then Continue For
          If NTSCInt(dtr(strCodici(i))) = 0 Then Continue For
          dtrOrg = dttOrg.Rows.Find(NTSCInt(dtr(strCodici(i))))
          If Not dtrOrg Is Nothing Then
            dtr(strNomi(i)) = NTSCStr(dtrOrg("og_descont")).Trim & " " & NTSCStr(dtrOrg("og_descont2")).Trim
          End If
        Next
      Next
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Sub

End Class
