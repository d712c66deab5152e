Option Strict Off
Option Explicit On

''' <summary>What 500 CLEMGDOCU and 141 CLEVEBOLL read of the article codes through the document data class.</summary>
Partial Public Class CLDMGDOCU

  ''' <summary>True when account lConto of strDitta has destination lCoddest (destdiv).</summary>
  Public Overridable Function EsisteDestinazione(ByVal strDitta As String, ByVal lConto As Integer, ByVal lCoddest As Integer) As Boolean
    Return OpenRecordsetPar("SELECT dd_coddest FROM destdiv WHERE codditt = @p0 AND dd_conto = @p1 AND dd_coddest = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lConto, lCoddest).Rows.Count > 0
  End Function

  ''' <summary>
  ''' The name of destination lCoddest of account lConto as the documents' head shows it: its name, address, town, province
  ''' (bProvincia: the first destination's) and postcode, those not blank joined by " - "; blank when there is none.
  ''' </summary>
  Public Overridable Function DescrDestinazione(ByVal strDitta As String, ByVal lConto As Integer, ByVal lCoddest As Integer, ByVal bProvincia As Boolean) As String
    If lCoddest = 0 Then Return ""
    Dim dtt As DataTable = OpenRecordsetPar("SELECT dd_nomdest, dd_inddest, dd_locdest, dd_prodest, dd_capdest FROM destdiv WHERE codditt = @p0 AND dd_conto = @p1 AND dd_coddest = @p2",
                                            CLE__APP.DBTIPO.DBAZI, strDitta, lConto, lCoddest)
    If dtt.Rows.Count = 0 Then Return ""
    Dim lst As New List(Of String)
    For Each strCol As String In New String() {"dd_nomdest", "dd_inddest", "dd_locdest", "dd_prodest", "dd_capdest"}
      If (bProvincia OrElse strCol <> "dd_prodest") AndAlso NTSCStr(dtt.Rows(0)(strCol)).Trim <> "" Then lst.Add(NTSCStr(dtt.Rows(0)(strCol)).Trim)
    Next
    Return String.Join(" - ", lst)
  End Function

  ''' <summary>Takes lock dtDataLock of the current operator on a document (doclock).</summary>
  Public Overridable Function DocumentLockAdd(ByVal strDitta As String, ByVal dtDataLock As Date, ByVal strTipork As String, ByVal nAnno As Integer,
                                              ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lVers As Integer) As Boolean
    ExecutePar("INSERT INTO doclock (codditt, dl_datalock, dl_opnome, dl_tipork, dl_anno, dl_serie, dl_numdoc, dl_vers) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
               CLE__APP.DBTIPO.DBAZI, strDitta, dtDataLock, oApp.User.Nome, strTipork, nAnno, strSerie, lNumdoc, lVers)
    Return True
  End Function

  ''' <summary>Gives back lock dtDataLock of the current operator.</summary>
  Public Overridable Function DocumentLockRemove(ByVal strDitta As String, ByVal dtDataLock As Date) As Boolean
    ExecutePar("DELETE FROM doclock WHERE codditt = @p0 AND dl_datalock = @p1 AND dl_opnome = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, dtDataLock, oApp.User.Nome)
    Return True
  End Function

  ''' <summary>The locks on a document other than lstMine of the current operator: strMsgOut names the first (operator and since when), "" when none.</summary>
  Public Overridable Function DocumentLockCheck(ByVal strDitta As String, ByVal lstMine As List(Of Date), ByVal strTipork As String, ByVal nAnno As Integer,
                                                ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lVers As Integer, ByRef strMsgOut As String) As Boolean
    strMsgOut = ""
    Dim dtt As DataTable = OpenRecordsetPar("SELECT dl_opnome, dl_datalock FROM doclock WHERE codditt = @p0 AND dl_tipork = @p1 AND dl_anno = @p2 AND dl_serie = @p3" &
                                            " AND dl_numdoc = @p4 AND dl_vers = @p5 ORDER BY dl_datalock", CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc, lVers)
    For Each dtr As DataRow In dtt.Rows
      Dim dtLock As Date = NTSCDate(dtr!dl_datalock)
      If NTSCStr(dtr!dl_opnome) = oApp.User.Nome AndAlso lstMine.Exists(Function(d) Math.Abs((d - dtLock).TotalMilliseconds) < 1) Then Continue For
      strMsgOut = oApp.Tr(Me, 500000000000000103, "Il documento è già aperto dall'operatore '|" & NTSCStr(dtr!dl_opnome) & "|' dal |" & dtLock.ToString & "|.")
      Exit For
    Next
    Return True
  End Function

  ''' <summary>The rows of documents of the company (movmag; the demo version allows 500).</summary>
  Public Overridable Function GetNrecTot(ByVal strDitta As String) As Integer
    Return NTSCInt(OpenRecordsetPar("SELECT COUNT(*) AS quanti FROM movmag WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta).Rows(0)!quanti)
  End Function

  ''' <summary>Whether the company's barcode and supplier-code (codarfo) tables are empty (their lookups are skipped then).</summary>
  Public Overridable Function CheckBarcodeCodarfo(ByVal strDitta As String, ByRef bTableBarcodeEmpty As Boolean, ByRef bTableCodarfoEmpty As Boolean) As Boolean
    bTableBarcodeEmpty = OpenRecordsetPar("SELECT COUNT(*) FROM barcode WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta).Rows(0)(0) = 0
    bTableCodarfoEmpty = OpenRecordsetPar("SELECT COUNT(*) FROM codarfo WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta).Rows(0)(0) = 0
    Return True
  End Function

  ''' <summary>The article of supplier code strCodarfo of account lConto (codarfo), "" when unknown.</summary>
  Public Overridable Function GetArticoloDaCodarfo(ByVal strDitta As String, ByVal lConto As Integer, ByVal strCodarfo As String) As String
    Dim dtt As DataTable = OpenRecordsetPar("SELECT caf_codart FROM codarfo WHERE codditt = @p0 AND caf_conto = @p1 AND caf_codarfo = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lConto, strCodarfo)
    If dtt.Rows.Count = 0 Then Return ""
    Return NTSCStr(dtt.Rows(0)(0))
  End Function

  ''' <summary>Whether article strCodart is descriptive (ar_tipo "D": no stock, no value).</summary>
  Public Overridable Function bArticoloDescrittivo(ByVal strCodart As String, ByVal strDitta As String) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT ar_tipo FROM artico WHERE codditt = @p0 AND ar_codart = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strCodart)
    Return dtt.Rows.Count > 0 AndAlso NTSCStr(dtt.Rows(0)(0)) = "D"
  End Function

  ''' <summary>Whether the agent operator may sell article strCodart (no agent limits are kept here: yes).</summary>
  Public Overridable Function CheckCodartAgenteLimiti(ByVal strDitta As String, ByVal strCodartSQL As String) As Boolean
    Return True
  End Function

  ''' <summary>
  ''' The status of shipment lCodviag ("S" shipped, "Z" delivered) as the shipping service gives it: its
  ''' callers ask only with the shipping modules of the key (bModSup2KSP / bModSup2KIC, module bit 16 of
  ''' ModuliSup2), which the company's key does not hold, and the shipments (testviag) keep no status: "".
  ''' </summary>
  Public Overridable Function OttieniStatusSpedizione(ByVal strDitta As String, ByVal lCodviag As Integer) As String
    Return ""
  End Function

  ''' <summary>The quantity still to take of the order/picking row the document row comes from (its xx_quantorig, else its quantity).</summary>
  Public Overridable Function RitornaQuantRigaDiOrigine(ByVal bOrdini As Boolean, ByVal dtrRiga As DataRow, ByVal nIdx As Integer) As Decimal
    Dim strCol As String = If(nIdx = 0, "xx_quantorig", "xx_quantorig" & nIdx.ToString("00"))
    If dtrRiga.Table.Columns.Contains(strCol) Then Return NTSCDec(dtrRiga(strCol))
    strCol = If(nIdx = 0, "ec_quant", "ec_quant" & nIdx.ToString("00"))
    If dtrRiga.Table.Columns.Contains(strCol) Then Return NTSCDec(dtrRiga(strCol))
    Return 0
  End Function

  ''' <summary>As RitornaQuantRigaDiOrigine for a picking row by lot (nSegno 1: as it stands).</summary>
  Public Overridable Function RitornaQuantRigaDiOrigineLotto_Picking(ByVal dtrRiga As DataRow, ByVal nIdx As Integer, ByVal nSegno As Integer) As Decimal
    Return RitornaQuantRigaDiOrigine(False, dtrRiga, nIdx) * nSegno
  End Function

  ''' <summary>Whether article strCodart has promotions in force on dtData (price list rows with a promotion code, lc_codtpro) of no account or of lConto, on list nListino.</summary>
  Public Overridable Function EsistonoPromozioniArticolo(ByVal strDitta As String, ByVal strCodart As String, ByVal dtData As Date, ByVal lConto As Integer, ByVal nListino As Integer) As Boolean
    Return OpenRecordsetPar("SELECT lc_codart FROM listini WHERE codditt = @p0 AND lc_codart = @p1 AND COALESCE(lc_codtpro, 0) <> 0 AND @p2 BETWEEN lc_datagg AND lc_datscad" &
                            " AND (lc_conto = 0 OR lc_conto = @p3) AND lc_listino = @p4", CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, dtData, lConto, nListino).Rows.Count > 0
  End Function

  ''' <summary>
  ''' The production progress booked on a document's row (avlavp, the rows FRMDBAVEX posted to it), as CLEMGDOCU.GetCacheDttAVEX
  ''' gives it: one a record, its centre, phase, operator (and his hourly cost, tabcope), the time taken as run or setup time.
  ''' </summary>
  Public Overridable Function GetAvanzamentiRiga(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                                 ByVal lNumdoc As Integer, ByVal lRiga As Integer) As DataTable
    Return OpenRecordsetPar("SELECT lce_progr AS progr, lce_codcent AS centro, lce_orfase AS fase, lce_codcope AS ope, 'N' AS nopresidio," &
      " CASE WHEN lce_flattrezz = 'S' THEN 'S' ELSE 'N' END AS attrezz, CASE WHEN lce_flattrezz = 'S' THEN COALESCE(lce_tempese, 0) ELSE 0 END AS tempo100att," &
      " CASE WHEN lce_flattrezz = 'S' THEN COALESCE(lce_tempese, 0) ELSE 0 END AS tempo100attU, CASE WHEN lce_flattrezz = 'S' THEN 1 ELSE 0 END AS operatt," &
      " CASE WHEN lce_flattrezz = 'S' THEN 0 ELSE COALESCE(lce_tempese, 0) END AS tempo100, CASE WHEN lce_flattrezz = 'S' THEN 0 ELSE COALESCE(lce_tempese, 0) END AS tempo100U," &
      " CASE WHEN lce_flattrezz = 'S' THEN 0 ELSE 1 END AS oper, COALESCE(tb_ocosora, 0) AS opepagaora, 100 AS prc, 100 AS PrcU, 'N' AS ripartita" &
      " FROM avlavp LEFT JOIN tabcope ON avlavp.codditt = tabcope.codditt AND avlavp.lce_codcope = tabcope.tb_codcope" &
      " WHERE avlavp.codditt = @p0 AND lce_tipork = @p1 AND lce_anno = @p2 AND lce_serie = @p3 AND lce_numdoc = @p4 AND lce_riga = @p5 ORDER BY lce_progr",
      CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc, lRiga)
  End Function
End Class
