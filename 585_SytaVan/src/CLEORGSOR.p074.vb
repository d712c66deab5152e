Option Strict Off
Option Explicit On

''' <summary>
''' What the orders screen (074 FRMORGSOR) needs of the orders entity: a new order in the open
''' DataSet (NuovoOrdine), the order type's options (LeggiRegistroDoc, RiportaNoteDaAnaext), the
''' row order, the printed flag, the print query, the fulfilment of a row (the documents that took
''' it, movmag), the lead of the account; its side jobs (importing orders or CRM offers, duplicating,
''' renumbering) say they are not available in this installation.
''' </summary>
Partial Public Class CLEORGSOR
  ''' <summary>The order type whose options were read last ("" none, "." to force a new read).</summary>
  Public strLastTiporkRegistroDoc As String = ""
  ''' <summary>Which notes of the article's extra data go to the row (option Bsorgsor/Opzioni/RiportaNoteDaAnaext, 0-15).</summary>
  Public nRiportaNoteDaAnaext As Integer = 0
  ''' <summary>Set when an opened order must be restored at once (never here: no lock of another user holds it).</summary>
  Public bRipristinaDocumento As Boolean = False
  ''' <summary>Project orders: only the released tasks are offered (option Bsorgsor/Opzioni/PMSoloTaskRilasciati).</summary>
  Public bPMSoloTaskRilasciatiOR As Boolean = False
  ''' <summary>The filter of the CRM offers zoom on the confirmed ones (option Bsorgsor/Opzioni/SoloOfferteConfermate: "S" or "N").</summary>
  Public strSoloConfermate As String = "N"
  ''' <summary>Orders for accounts with a fixed block may still be made (option Bsorgsor/Opzioni/ConsentiCreazOrdiniCliFornBloccoFisso).</summary>
  Public bConsentiCreazOrdiniCliFornBloccoFisso As Boolean = False
  ''' <summary>The order of the rows on screen: 0 row, 1 article, 2 description, 3 job order.</summary>
  Public nOrdrig As Integer = 0
  ''' <summary>The year and season of a new size/colour order are remembered for the next one (option Bsorgsor/Opzioni/AttivaRecentTCO).</summary>
  Public bAttivaRecentTCO As Boolean = False

  ''' <summary>The document base's settings, then the orders' own options of the company.</summary>
  Public Overrides Function InitExt(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    If Not MyBase.InitExt(p1, p2, p3, p4, p5, p6) Then Return False
    Try
      nRiportaNoteDaAnaext = NTSCInt(Val(oCldGsor.GetSettingBusDitt(strDittaCorrente, "Bsorgsor", "Opzioni", ".", "RiportaNoteDaAnaext", "0", " ", "0")))
      bPMSoloTaskRilasciatiOR = Val(oCldGsor.GetSettingBusDitt(strDittaCorrente, "Bsorgsor", "Opzioni", ".", "PMSoloTaskRilasciati", "0", " ", "0")) <> 0
      strSoloConfermate = If(Val(oCldGsor.GetSettingBusDitt(strDittaCorrente, "Bsorgsor", "Opzioni", ".", "SoloOfferteConfermate", "0", " ", "0")) <> 0, "S", "N")
      bAttivaRecentTCO = Val(oCldGsor.GetSettingBusDitt(strDittaCorrente, "Bsorgsor", "Opzioni", ".", "AttivaRecentTCO", "0", " ", "0")) <> 0
      bConsentiCreazOrdiniCliFornBloccoFisso = Val(oCldGsor.GetSettingBusDitt(strDittaCorrente, "Bsorgsor", "Opzioni", ".", "ConsentiCreazOrdiniCliFornBloccoFisso", "0", " ", "0")) <> 0
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The options of order type strTipork (Bsorgsor/Opzioni/&lt;type&gt;), read once per type: the
  ''' access locks of the type and whether a row's price may be left at zero.
  ''' </summary>
  Public Overridable Function LeggiRegistroDoc(ByVal strTipork As String) As Boolean
    Dim dttOpz As DataTable = Nothing
    Try
      If strTipork = strLastTiporkRegistroDoc Then Return True
      strLastTiporkRegistroDoc = strTipork
      oCldGsor.GetSettingBusDitt(strDittaCorrente, "BSORGSOR", "OPZIONI", ".", strTipork, dttOpz)
      Dim nNote As String = RitornaValoreOpzioneDaDatatable(dttOpz, "RiportaNoteDaAnaext", "")
      If nNote <> "" Then nRiportaNoteDaAnaext = NTSCInt(Val(nNote))
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' A new order strTipork/nAnno/strSerie/lNumord of strDitta in the DataSet ApriOrdine opened
  ''' (its number from the numerator when 0): the head row with today's date and the account's
  ''' defaults to come; no rows.
  ''' </summary>
  Public Overridable Function NuovoOrdine(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer) As Boolean
    Try
      If dsShared Is Nothing OrElse Not dsShared.Tables.Contains("TESTA") Then
        Dim ds As New DataSet
        If Not ApriOrdine(strDitta, True, strTipork, nAnno, strSerie, lNumord, ds) Then Return False
      End If
      If Not NuovoDocumento(strDitta, strTipork, nAnno, strSerie, lNumord, "") Then Return False
      dttECIMPTC = dsShared.Tables("CORPOIMPTC")
      dttATTIVIT = dsShared.Tables("ATTIVIT")
      dttASSRIS = dsShared.Tables("ASSRIS")
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The rows of the open order with a quantity to pick (xxo_qtadaass) written to motrans under
  ''' instance lInst, for the picking note (CLEORGNNO.CreaNotaDaImpCli): the row, its article, phase,
  ''' store, price, VAT and the quantity, with the order row they come from.
  ''' </summary>
  Public Overridable Function ScriviMotransPerCreaNota(ByVal lInst As Integer) As Boolean
    Try
      Dim dtrT As DataRow = dttET.Rows(0)
      oCldGsor.ExecutePar("DELETE FROM motrans WHERE codditt = @p0 AND instid = @p1", CLE__APP.DBTIPO.DBAZI, strDittaCorrente, lInst)
      For Each dtr As DataRow In dttEC.Rows
        If dtr.RowState = DataRowState.Deleted OrElse Not dttEC.Columns.Contains("xxo_qtadaass") OrElse NTSCDec(dtr!xxo_qtadaass) <= 0 Then Continue For
        oCldGsor.ExecutePar("INSERT INTO motrans (codditt, instid, mo_riga, mo_codart, mo_descr, mo_unmis, mo_fase, mo_magaz, mo_quant, mo_qtadaass, mo_prezzo," &
                            " mo_scont1, mo_scont2, mo_scont3, mo_codiva, mo_controp, mo_tiporkor, mo_annoor, mo_serieor, mo_numordor, mo_rigaor)" &
                            " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p2)",
                            CLE__APP.DBTIPO.DBAZI, strDittaCorrente, lInst, NTSCInt(dtr!ec_riga), NTSCStr(dtr!ec_codart), NTSCStr(dtr!ec_descr), NTSCStr(dtr!ec_unmis),
                            NTSCInt(dtr!ec_fase), NTSCInt(dtr!ec_magaz), NTSCDec(dtr!ec_quant), NTSCDec(dtr!xxo_qtadaass), NTSCDec(dtr!ec_prezzo),
                            NTSCDec(dtr!ec_scont1), NTSCDec(dtr!ec_scont2), NTSCDec(dtr!ec_scont3), NTSCInt(dtr!ec_codiva), NTSCInt(dtr!ec_controp),
                            NTSCStr(dtrT!et_tipork), NTSCInt(dtrT!et_anno), NTSCStr(dtrT!et_serie), NTSCInt(dtrT!et_numdoc))
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The open order marked printed (testord.td_flstam = 'S').</summary>
  Public Overridable Function AggiornaFlagStampato() As Boolean
    Try
      Dim dtrT As DataRow = dttET.Rows(0)
      oCldGsor.ExecutePar("UPDATE testord SET td_flstam = 'S' WHERE codditt = @p0 AND td_tipork = @p1 AND td_anno = @p2 AND td_serie = @p3 AND td_numord = @p4",
                          CLE__APP.DBTIPO.DBAZI, strDittaCorrente, NTSCStr(dtrT!et_tipork), NTSCInt(dtrT!et_anno), NTSCStr(dtrT!et_serie), NTSCInt(dtrT!et_numdoc))
      If dttET.Columns.Contains("et_flstam") Then
        nInSetFields += 1
        Try
          dtrT!et_flstam = "S"
          dtrT.AcceptChanges()
        Finally
          nInSetFields -= 1
        End Try
      End If
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The query of the open order for the PDF archive: its head and rows.</summary>
  Public Overridable Function GetQueryStampaPdf() As String
    Try
      Dim dtrT As DataRow = dttET.Rows(0)
      Return "SELECT testord.*, movord.* FROM testord INNER JOIN movord ON testord.codditt = movord.codditt AND testord.td_tipork = movord.mo_tipork" &
             " AND testord.td_anno = movord.mo_anno AND testord.td_serie = movord.mo_serie AND testord.td_numord = movord.mo_numord" &
             " WHERE testord.codditt = " & CStrSQL(strDittaCorrente) & " AND testord.td_tipork = " & CStrSQL(NTSCStr(dtrT!et_tipork)) &
             " AND testord.td_anno = " & NTSCInt(dtrT!et_anno).ToString & " AND testord.td_serie = " & CStrSQL(NTSCStr(dtrT!et_serie)) &
             " AND testord.td_numord = " & NTSCInt(dtrT!et_numdoc).ToString & " ORDER BY movord.mo_riga"
    Catch ex As Exception
      GestisciErrore(ex)
      Return ""
    End Try
  End Function

  ''' <summary>The query the word-processor print merges (the same head and rows).</summary>
  Public Overridable Function GetQueryStampaWord() As String
    Return GetQueryStampaPdf()
  End Function

  ''' <summary>
  ''' The documents that took row lRiga of the open order (movmag rows pointing at it through
  ''' mm_ortipo/mm_oranno/mm_orserie/mm_ornum/mm_orriga), with their quantities.
  ''' </summary>
  Public Overridable Function GetDettaglioEvasione(ByVal lRiga As Integer, ByRef dttOut As DataTable) As Boolean
    Try
      Dim dtrT As DataRow = dttET.Rows(0)
      dttOut = oCldGsor.OpenRecordsetPar("SELECT mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_quant, mm_valore FROM movmag" &
                                         " WHERE codditt = @p0 AND mm_ortipo = @p1 AND mm_oranno = @p2 AND mm_orserie = @p3 AND mm_ornum = @p4 AND mm_orriga = @p5" &
                                         " ORDER BY mm_anno, mm_numdoc, mm_riga", CLE__APP.DBTIPO.DBAZI,
                                         strDittaCorrente, NTSCStr(dtrT!et_tipork), NTSCInt(dtrT!et_anno), NTSCStr(dtrT!et_serie), NTSCInt(dtrT!et_numdoc), lRiga)
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The instalments of the open order can be changed only once it has a payment code.</summary>
  Public Overridable Function ApriScadenze() As Boolean
    Try
      If NTSCInt(dttET.Rows(0)!et_codpaga) = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128669122852656250, "Inserire il codice pagamento prima di modificare le rate delle scadenze.")))
        Return False
      End If
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The filter of the order rows zoom: rows of other orders of the same account still open.</summary>
  Public Overridable Function GetWhereHlmoOfa(ByVal bDaImpegni As Boolean) As String
    Dim dtrT As DataRow = dttET.Rows(0)
    Return " AND movord.mo_flevas <> 'S' AND testord.td_conto = " & NTSCInt(dtrT!et_conto).ToString &
           " AND NOT (testord.td_tipork = " & CStrSQL(NTSCStr(dtrT!et_tipork)) & " AND testord.td_anno = " & NTSCInt(dtrT!et_anno).ToString &
           " AND testord.td_serie = " & CStrSQL(NTSCStr(dtrT!et_serie)) & " AND testord.td_numord = " & NTSCInt(dtrT!et_numdoc).ToString & ")"
  End Function

  ''' <summary>The filter of the CRM offers zoom: offers of lead lCodlea in currency nValuta.</summary>
  Public Overridable Function GetWhereHlof(ByVal lCodlea As Integer, ByVal nValuta As Integer) As String
    Return " AND testoff.to_codlead = " & lCodlea.ToString & " AND testoff.to_valuta = " & nValuta.ToString
  End Function

  Public Overridable Function ImportaOrdini(ByVal dttSel As DataTable, ByVal strPar As String) As Boolean
    NonDisponibile("ImportaOrdini")
    Return False
  End Function

  Public Overridable Function ImportaOfferte(ByVal dttSel As DataTable) As Boolean
    NonDisponibile("ImportaOfferte")
    Return False
  End Function

  Public Overridable Function DuplicaDoc(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer,
                                        ByVal lConto As Integer, ByVal nTipobf As Integer) As Boolean
    NonDisponibile("DuplicaDoc")
    Return False
  End Function

  Public Overridable Function CambiaNumdoc(ByRef ds As DataSet, ByVal lNumord As Integer, ByVal strSerie As String, ByVal nAnno As Integer, ByVal bTestNumdoc As Boolean) As Boolean
    NonDisponibile("CambiaNumdoc")
    Return False
  End Function
End Class
