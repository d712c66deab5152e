Option Strict Off
Option Explicit On

''' <summary>
''' Data layer of the stock-count lists (CLERMINVE): list headers in TABLSAR (tb_status 'A' open,
''' 'S' suspended, 'C' completed; tb_opnomest the operator who made it), counted rows in LISTSAR.
''' Phases, sizes, handling units, lots and barcodes come from the picking data layer it inherits.
''' </summary>
Public Class CLDRMINVE
  Inherits CLDRMPICK

  ''' <summary>Warehouses of the company as cod/val.</summary>
  Public Overridable Function CaricaMaga(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT tb_codmaga AS cod, tb_desmaga AS val FROM tabmaga WHERE codditt = @p0 ORDER BY tb_codmaga", CLE__APP.DBTIPO.DBAZI, strDitta)
    Return True
  End Function

  ''' <summary>List codes in use.</summary>
  Public Overridable Function TrovaCodLsar(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT tb_codlsar FROM tablsar WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
    Return True
  End Function

  ''' <summary>Writes the header of a new open list lCodLsar.</summary>
  Public Overridable Function CreaLista(ByVal strDitta As String, ByVal strDescr As String, ByVal lMaga As Integer, ByVal strNome As String, _
                                        ByVal lCodLsar As Integer, ByRef dttOut As DataTable) As Boolean
    ExecutePar("INSERT INTO tablsar (codditt, tb_codlsar, tb_deslsar, tb_dtcomp, tb_status, tb_codmagap, tb_opnomest) VALUES (@p0, @p1, @p2, @p3, 'A', @p4, @p5)", _
               CLE__APP.DBTIPO.DBAZI, strDitta, lCodLsar, Left(strDescr, 50), Now, lMaga, strNome)
    Return True
  End Function

  ''' <summary>Loads the rows of list lCodLsar into table LISTSAR of dsOut (with article description,
  ''' unit and alphanumeric lot) and takes the list in charge (status 'A').</summary>
  Public Overridable Function ApriInve(ByVal strDitta As String, ByVal lCodLsar As Integer, ByRef dsOut As DataSet) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT listsar.*, artico.ar_descr AS xx_desart, artico.ar_unmis AS xx_ump, analotti.alo_lottox AS xx_lottox FROM listsar " & _
      "LEFT JOIN artico ON artico.codditt = listsar.codditt AND artico.ar_codart = listsar.lsa_codart " & _
      "LEFT JOIN analotti ON analotti.codditt = listsar.codditt AND analotti.alo_codart = listsar.lsa_codart AND analotti.alo_lotto = listsar.lsa_lotto " & _
      "WHERE listsar.codditt = @p0 AND listsar.lsa_codlsar = @p1 ORDER BY listsar.lsa_riga", CLE__APP.DBTIPO.DBAZI, strDitta, lCodLsar)
    dtt.TableName = "LISTSAR"
    For Each dtc As DataColumn In dtt.Columns
      dtc.ReadOnly = False
      dtc.AllowDBNull = True
    Next
    dsOut = New DataSet
    dsOut.Tables.Add(dtt)
    ExecutePar("UPDATE tablsar SET tb_status = 'A' WHERE codditt = @p0 AND tb_codlsar = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lCodLsar)
    Return True
  End Function

  ''' <summary>Writes the added, changed and deleted rows of the list.</summary>
  Public Overridable Function SalvaInve(ByVal strDitta As String, ByVal dttListsar As DataTable) As Boolean
    Return ScriviTabellaSemplice(strDitta, "listsar", dttListsar, "", "", "")
  End Function

  ''' <summary>Deletes the rows and the header of list lCodLsar.</summary>
  Public Overridable Function CancellaInve(ByVal strDitta As String, ByVal lCodLsar As Integer) As Boolean
    ExecutePar("DELETE FROM listsar WHERE codditt = @p0 AND lsa_codlsar = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lCodLsar)
    ExecutePar("DELETE FROM tablsar WHERE codditt = @p0 AND tb_codlsar = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lCodLsar)
    Return True
  End Function

  ''' <summary>The list's Cancella: as CancellaInve (the picking one does not apply to lists).</summary>
  Public Overrides Function Cancella(ByVal strDitta As String, ByVal lCodLsar As Integer) As Boolean
    Return CancellaInve(strDitta, lCodLsar)
  End Function

  ''' <summary>Highest row number of the list as xx_list (DBNull when it has none).</summary>
  Public Overridable Function MaxIDListsar(ByVal strDitta As String, ByVal lCodLsar As Integer, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT MAX(lsa_riga) AS xx_list FROM listsar WHERE codditt = @p0 AND lsa_codlsar = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lCodLsar)
    Return True
  End Function

  ''' <summary>Sets the status of list lCodLsar.</summary>
  Public Overridable Function AggiornaStatoSospeso(ByVal strDitta As String, ByVal lCodLsar As Integer, ByVal strStato As String) As Boolean
    ExecutePar("UPDATE tablsar SET tb_status = @p2 WHERE codditt = @p0 AND tb_codlsar = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lCodLsar, strStato)
    Return True
  End Function

  ''' <summary>Suspended lists that can be opened, of operator strNome (all operators when empty).</summary>
  Public Overridable Function ApriElencoListe(ByVal strDitta As String, ByVal strNome As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT tb_codlsar, tb_deslsar, tb_dtcomp, tb_codmagap, tb_opnomest FROM tablsar WHERE codditt = @p0 AND tb_status = 'S' " & _
      "AND (@p1 = '' OR tb_opnomest = @p1) ORDER BY tb_codlsar", CLE__APP.DBTIPO.DBAZI, strDitta, strNome)
    Return True
  End Function

  ''' <summary>Stock, ordered, committed and reserved quantities of the article in warehouse lMaga (no row when none).</summary>
  Public Overridable Function DettaglioArticolo(ByVal strDitta As String, ByVal strArt As String, ByVal lMaga As Integer, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT SUM(ap_esist) AS ap_esist, SUM(ap_ordin) AS ap_ordin, SUM(ap_impeg) AS ap_impeg, SUM(ap_prenot) AS ap_prenot " & _
      "FROM artpro WHERE codditt = @p0 AND ap_codart = @p1 AND ap_magaz = @p2 GROUP BY ap_codart", CLE__APP.DBTIPO.DBAZI, strDitta, strArt, lMaga)
    Return True
  End Function

  ''' <summary>Splits dQta off row lRiga of list lCodLsar into a new row lNuovaRiga.</summary>
  Public Overloads Function Spezza(ByVal strDitta As String, ByVal lCodLsar As Integer, ByVal lRiga As Integer, ByVal dQta As Decimal, ByVal lNuovaRiga As Integer) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM listsar WHERE codditt = @p0 AND lsa_codlsar = @p1 AND lsa_riga = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lCodLsar, lRiga)
    If dtt.Rows.Count = 0 Then Return False
    Dim lstCol As New List(Of String)
    Dim lstVal As New List(Of Object)
    For Each dtc As DataColumn In dtt.Columns
      lstCol.Add(dtc.ColumnName)
      If dtc.ColumnName = "lsa_riga" Then
        lstVal.Add(lNuovaRiga)
      ElseIf dtc.ColumnName = "lsa_esist" Then
        lstVal.Add(dQta)
      Else
        lstVal.Add(dtt.Rows(0)(dtc))
      End If
    Next
    Dim strPar As String = String.Join(", ", Enumerable.Range(0, lstCol.Count).Select(Function(i) "@p" & i))
    ExecutePar("INSERT INTO listsar (" & String.Join(", ", lstCol) & ") VALUES (" & strPar & ")", CLE__APP.DBTIPO.DBAZI, lstVal.ToArray())
    ExecutePar("UPDATE listsar SET lsa_esist = lsa_esist - @p3 WHERE codditt = @p0 AND lsa_codlsar = @p1 AND lsa_riga = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lCodLsar, lRiga, dQta)
    Return True
  End Function

  ''' <summary>Stores a barcode of the article (no size).</summary>
  Public Overloads Function MemorizzaBC(ByVal strDitta As String, ByVal strBC As String, ByVal strCodart As String, ByVal lFase As Integer, ByVal strUnmis As String, ByVal lOra As Integer, ByVal dtData As Date) As Boolean
    Return MemorizzaBC(strDitta, strBC, strCodart, lFase, strUnmis, " ", lOra, dtData)
  End Function

  ''' <summary>A list row (or an article code) as the picking row the stock queries read.</summary>
  Protected Overridable Function RigaPick(ByVal dtrRow As DataRow, ByVal strArt As String) As DataRow
    Dim dtt As New DataTable
    For Each strCol As String In {"codart", "fase", "tctaglia", "tcindtagl", "lotto", "commeca", "ubicaz"}
      dtt.Columns.Add("mp_" & strCol)
    Next
    Dim dtr As DataRow = dtt.NewRow
    For Each strCol As String In {"codart", "fase", "tctaglia", "tcindtagl", "lotto", "commeca", "ubicaz"}
      If dtrRow Is Nothing Then
        dtr("mp_" & strCol) = If(strCol = "codart", strArt, If(strCol = "tctaglia" OrElse strCol = "ubicaz", "", "0"))
      ElseIf dtrRow.Table.Columns.Contains("lsa_" & strCol) Then
        dtr("mp_" & strCol) = dtrRow("lsa_" & strCol)
      ElseIf dtrRow.Table.Columns.Contains("mp_" & strCol) Then
        dtr("mp_" & strCol) = dtrRow("mp_" & strCol)
      End If
    Next
    Return dtr
  End Function

  Public Overrides Function TrovaEsistArt(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean
    Return MyBase.TrovaEsistArt(strDitta, RigaPick(dtrRow, ""), dttOut)
  End Function

  Public Overloads Function TrovaEsistArt(ByVal strDitta As String, ByVal strArt As String, ByRef dttOut As DataTable) As Boolean
    Return MyBase.TrovaEsistArt(strDitta, RigaPick(Nothing, strArt), dttOut)
  End Function

  Public Overrides Function TrovaEsistArtInCorso(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean
    Return MyBase.TrovaEsistArtInCorso(strDitta, RigaPick(dtrRow, ""), dttOut)
  End Function

  Public Overrides Function TrovaEsistUbic(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean
    Return MyBase.TrovaEsistUbic(strDitta, RigaPick(dtrRow, ""), dttOut)
  End Function

  Public Overloads Function TrovaEsistUbic(ByVal strDitta As String, ByVal strArt As String, ByRef dttOut As DataTable) As Boolean
    Return MyBase.TrovaEsistUbic(strDitta, RigaPick(Nothing, strArt), dttOut)
  End Function

  Public Overrides Function TrovaEsistUbicInCorso(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean
    Return MyBase.TrovaEsistUbicInCorso(strDitta, RigaPick(dtrRow, ""), dttOut)
  End Function

  ''' <summary>Label rows for the print, instance lInstId: one per list row (lItem 0) or as many as
  ''' the counted quantity (lItem 1).</summary>
  Public Overridable Function InserisciTTSTMATS(ByVal strDitta As String, ByVal lInstId As Integer, ByVal lItem As Integer, ByVal dtrRow() As DataRow) As Boolean
    For Each dtr As DataRow In dtrRow
      Dim nVolte As Integer = If(lItem = 0, 1, Math.Max(1, CInt(Math.Ceiling(NTSCDec(dtr("lsa_esist"))))))
      For i As Integer = 1 To nVolte
        ExecutePar("INSERT INTO ttstmats (codditt, instid, tt_codart, tt_fase, tt_matric, tt_destagl, tt_quant) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", _
                   CLE__APP.DBTIPO.DBAZI, strDitta, lInstId, NTSCStr(dtr("lsa_codart")), NTSCInt(dtr("lsa_fase")), NTSCStr(dtr("lsa_matric")), _
                   NTSCStr(dtr("lsa_tctaglia")), NTSCDec(dtr("lsa_esist")))
      Next
    Next
    Return True
  End Function

End Class
