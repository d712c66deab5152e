Option Strict Off
Option Explicit On

''' <summary>What the orders screen (074 FRMORGSOR) asks of the document base.</summary>
Partial Public Class CLEMGDOCU
  ''' <summary>
  ''' The CRM lead of account lConto at destination nCoddest (leads.le_conto / le_coddest): the
  ''' destination's own lead first, else the account's lead (le_coddest 0); 0 when none.
  ''' </summary>
  Public Overridable Function CercaLeadDaConto(ByVal lConto As Integer, ByVal nCoddest As Integer) As Integer
    Try
      Dim dtt As DataTable = ocldBase.OpenRecordsetPar("SELECT le_codlead, le_coddest FROM leads WHERE codditt = @p0 AND le_conto = @p1 AND (le_coddest = @p2 OR le_coddest = 0) ORDER BY le_coddest DESC",
                                                       CLE__APP.DBTIPO.DBAZI, strDittaCorrente, lConto, nCoddest)
      If dtt.Rows.Count = 0 Then Return 0
      Return NTSCInt(dtt.Rows(0)!le_codlead)
    Catch ex As Exception
      GestisciErrore(ex)
      Return 0
    End Try
  End Function
End Class
