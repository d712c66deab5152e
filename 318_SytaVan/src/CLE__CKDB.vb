Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' The data consistency checks of the database (the bills of materials and what they point to).
''' Each check has a number and looks for the rows that break one rule; EseguiControlli runs the
''' ones selected, writes every row found to the run log the caller started (LogStart of
''' CLE__BASN) and, when asked to correct, puts right those the check knows how to (the others
''' are only reported). CaricaDataset lists the checks in table TABELLA (numcheck, descrizione,
''' correggibile, xx_seleziona), which the caller marks and hands back as dsShared.
''' </summary>
Public Class CLE__CKDB
  Inherits CLE__BASN

  ''' <summary>One check: the query of the rows that break the rule (codditt, then what the log shows), and the statements that correct them ("" when none).</summary>
  Protected Class Controllo
    Public strNum As String
    Public strDescr As String
    Public strQuery As String
    Public strCorreggi() As String
    Public Sub New(ByVal strNum As String, ByVal strDescr As String, ByVal strQuery As String, ByVal ParamArray strCorreggi() As String)
      Me.strNum = strNum : Me.strDescr = strDescr : Me.strQuery = strQuery : Me.strCorreggi = strCorreggi
    End Sub
  End Class

  ''' <summary>The checks, by number. The queries and corrections take the company as @p0.</summary>
  Protected Overridable Function Controlli() As List(Of Controllo)
    Return New List(Of Controllo) From {
      New Controllo("1", "Materiali con articolo componente inesistente",
                    "SELECT md_coddb, md_riga, md_codfigli FROM movdis WHERE codditt = @p0 AND NOT EXISTS" &
                    " (SELECT 1 FROM artico WHERE artico.codditt = movdis.codditt AND artico.ar_codart = movdis.md_codfigli) ORDER BY md_coddb, md_riga"),
      New Controllo("2", "Materiali di distinte base inesistenti",
                    "SELECT md_coddb, md_riga, md_codfigli FROM movdis WHERE codditt = @p0 AND NOT EXISTS" &
                    " (SELECT 1 FROM distbas WHERE distbas.codditt = movdis.codditt AND distbas.db_coddb = movdis.md_coddb) ORDER BY md_coddb, md_riga",
                    "DELETE FROM movdis WHERE codditt = @p0 AND NOT EXISTS (SELECT 1 FROM distbas WHERE distbas.codditt = movdis.codditt AND distbas.db_coddb = movdis.md_coddb)"),
      New Controllo("3", "Fasi di lavorazione di distinte base inesistenti",
                    "SELECT dd_coddb, dd_riga, dd_fase FROM cicli WHERE codditt = @p0 AND NOT EXISTS" &
                    " (SELECT 1 FROM distbas WHERE distbas.codditt = cicli.codditt AND distbas.db_coddb = cicli.dd_coddb) ORDER BY dd_coddb, dd_riga",
                    "DELETE FROM cicli WHERE codditt = @p0 AND NOT EXISTS (SELECT 1 FROM distbas WHERE distbas.codditt = cicli.codditt AND distbas.db_coddb = cicli.dd_coddb)"),
      New Controllo("4", "Articoli associati a distinte base inesistenti",
                    "SELECT ar_codart, ar_coddb FROM artico WHERE codditt = @p0 AND COALESCE(RTRIM(ar_coddb), '') <> '' AND NOT EXISTS" &
                    " (SELECT 1 FROM distbas WHERE distbas.codditt = artico.codditt AND distbas.db_coddb = artico.ar_coddb) ORDER BY ar_codart",
                    "UPDATE artico SET ar_coddb = NULL WHERE codditt = @p0 AND COALESCE(RTRIM(ar_coddb), '') <> '' AND NOT EXISTS" &
                    " (SELECT 1 FROM distbas WHERE distbas.codditt = artico.codditt AND distbas.db_coddb = artico.ar_coddb)"),
      New Controllo("5", "Materiali con quantità nulla o negativa",
                    "SELECT md_coddb, md_riga, md_codfigli, md_quant FROM movdis WHERE codditt = @p0 AND COALESCE(md_quant, 0) <= 0 ORDER BY md_coddb, md_riga"),
      New Controllo("6", "Distinte base che contengono sé stesse",
                    "SELECT md_coddb, md_riga, md_codfigli FROM movdis WHERE codditt = @p0 AND md_codfigli = md_coddb ORDER BY md_coddb, md_riga"),
      New Controllo("7", "Materiali con inizio validità successivo alla fine",
                    "SELECT md_coddb, md_riga, md_dtinval, md_dtfival FROM movdis WHERE codditt = @p0 AND md_dtinval > md_dtfival ORDER BY md_coddb, md_riga"),
      New Controllo("8", "Abbinamenti di righe materiali inesistenti",
                    "SELECT mdt_coddb, mdt_riga, mdt_rigaa FROM movdistt WHERE codditt = @p0 AND NOT EXISTS (SELECT 1 FROM movdis WHERE movdis.codditt = movdistt.codditt" &
                    " AND movdis.md_coddb = movdistt.mdt_coddb AND movdis.md_riga = movdistt.mdt_riga) UNION ALL SELECT mdc_coddb, mdc_riga, mdc_rigaa FROM movdistc" &
                    " WHERE codditt = @p0 AND NOT EXISTS (SELECT 1 FROM movdis WHERE movdis.codditt = movdistc.codditt AND movdis.md_coddb = movdistc.mdc_coddb" &
                    " AND movdis.md_riga = movdistc.mdc_riga)",
                    "DELETE FROM movdistt WHERE codditt = @p0 AND NOT EXISTS (SELECT 1 FROM movdis WHERE movdis.codditt = movdistt.codditt" &
                    " AND movdis.md_coddb = movdistt.mdt_coddb AND movdis.md_riga = movdistt.mdt_riga)",
                    "DELETE FROM movdistc WHERE codditt = @p0 AND NOT EXISTS (SELECT 1 FROM movdis WHERE movdis.codditt = movdistc.codditt" &
                    " AND movdis.md_coddb = movdistc.mdc_coddb AND movdis.md_riga = movdistc.mdc_riga)")}
  End Function

  ''' <summary>Lists the checks in table TABELLA of ds: numcheck, descrizione, correggibile ("S" when the check can correct) and xx_seleziona ("N").</summary>
  Public Overridable Function CaricaDataset(ByRef ds As DataSet) As Boolean
    Try
      If ds Is Nothing Then ds = New DataSet
      If ds.Tables.Contains("TABELLA") Then ds.Tables.Remove("TABELLA")
      Dim dtt As DataTable = ds.Tables.Add("TABELLA")
      dtt.Columns.Add("numcheck", GetType(String))
      dtt.Columns.Add("descrizione", GetType(String))
      dtt.Columns.Add("correggibile", GetType(String))
      dtt.Columns.Add("xx_seleziona", GetType(String)).DefaultValue = "N"
      For Each c As Controllo In Controlli()
        dtt.Rows.Add(c.strNum, c.strDescr, If(c.strCorreggi.Length > 0, "S", "N"), "N")
      Next
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Runs the checks selected (xx_seleziona "S") in table TABELLA of dsShared on the current
  ''' company, after the operator confirms (MSG_YESNO): each row found goes to the log and is
  ''' counted (nCountLog); with bCorreggi the checks that can, correct what they found. The log
  ''' must have been started (LogStart). False when the operator doesn't confirm.
  ''' </summary>
  Public Overridable Function EseguiControlli(ByVal bCorreggi As Boolean) As Boolean
    Try
      Dim lstSel As New List(Of String)
      For Each dtr As DataRow In dsShared.Tables("TABELLA").Rows
        If NTSCStr(dtr!xx_seleziona) = "S" Then lstSel.Add(NTSCStr(dtr!numcheck))
      Next
      If lstSel.Count = 0 Then Return True
      Dim e As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 130000000000000001, "Eseguire |" & lstSel.Count & "| controlli di coerenza dati" & If(bCorreggi, " con correzione", "") & "?"))
      ThrowRemoteEvent(e)
      If e.RetValue <> "YES" Then Return False

      Dim strDitta As String = If(strDittaCorrente <> "", strDittaCorrente, oApp.Ditta)
      For Each c As Controllo In Controlli()
        If Not lstSel.Contains(c.strNum) Then Continue For
        LogWrite("Controllo " & c.strNum & ": " & c.strDescr, False)
        Dim dtt As DataTable = ocldBase.OpenRecordsetPar(c.strQuery, CLE__APP.DBTIPO.DBAZI, strDitta)
        For Each dtr As DataRow In dtt.Rows
          Dim lstVal As New List(Of String)
          For Each dc As DataColumn In dtt.Columns
            lstVal.Add(dc.ColumnName & " = " & NTSCStr(dtr(dc)).Trim)
          Next
          LogWrite("  " & String.Join(", ", lstVal), True)
        Next
        If dtt.Rows.Count = 0 Then
          LogWrite("  Nessuna anomalia.", False)
        ElseIf bCorreggi AndAlso c.strCorreggi.Length > 0 Then
          For Each strSQL As String In c.strCorreggi
            ocldBase.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta)
          Next
          LogWrite("  Corrette " & dtt.Rows.Count & " anomalie.", False)
        End If
      Next
      LogWrite("Anomalie rilevate: " & nCountLog, False)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
