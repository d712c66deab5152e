''' <summary>
''' The data class of the commissions deletion (129 FRMPRCAPR, through CLEPRCAPR): removes the agents'
''' commission rows (provvig) of a company.
''' </summary>
Public Class CLDPRCAPR
  Inherits CLD__BASE

  ''' <summary>
  ''' Deletes the commissions of the agents from nCodageda to nCodagea whose document is dated up to
  ''' dtData; with bSaldate only those whose due date is settled. Returns the rows deleted.
  ''' </summary>
  Public Overridable Function CancellaProvvigioni(ByVal strDitta As String, ByVal dtData As Date, ByVal nCodageda As Integer, _
                                                  ByVal nCodagea As Integer, ByVal bSaldate As Boolean) As Integer
    Dim strSQL As String = "DELETE FROM provvig WHERE codditt = @p0 AND pv_datdoc <= @p1 AND pv_codage BETWEEN @p2 AND @p3"
    If bSaldate Then strSQL &= " AND pv_scflsaldato = 'S'"
    Return ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, dtData, nCodageda, nCodagea)
  End Function
End Class
