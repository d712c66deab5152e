Option Strict Off
Option Explicit On

''' <summary>
''' What the orders screen (074 FRMORGSOR) needs of the orders entity: a new order in the open
''' DataSet (NuovoOrdine), the order type's options (LeggiRegistroDoc, RiportaNoteDaAnaext), the
''' row order, the printed flag, the print query, the fulfilment of a row (the documents that took
''' it, movmag), the lead of the account; a new order's number changed (CambiaNumdoc) and the open
''' order duplicated to a new number (DuplicaDoc); importing orders or CRM offers says it is not
''' available in this installation.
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

  ''' <summary>The document base's options of the company (InitExt reads them, the screen's reload again), then the orders' own.</summary>
  Public Overrides Sub LeggiRegistro()
    MyBase.LeggiRegistro()
    Try
      nRiportaNoteDaAnaext = NTSCInt(Val(oCldGsor.GetSettingBusDitt(strDittaCorrente, "Bsorgsor", "Opzioni", ".", "RiportaNoteDaAnaext", "0", " ", "0")))
      bPMSoloTaskRilasciatiOR = Val(oCldGsor.GetSettingBusDitt(strDittaCorrente, "Bsorgsor", "Opzioni", ".", "PMSoloTaskRilasciati", "0", " ", "0")) <> 0
      strSoloConfermate = If(Val(oCldGsor.GetSettingBusDitt(strDittaCorrente, "Bsorgsor", "Opzioni", ".", "SoloOfferteConfermate", "0", " ", "0")) <> 0, "S", "N")
      bAttivaRecentTCO = Val(oCldGsor.GetSettingBusDitt(strDittaCorrente, "Bsorgsor", "Opzioni", ".", "AttivaRecentTCO", "0", " ", "0")) <> 0
      bConsentiCreazOrdiniCliFornBloccoFisso = Val(oCldGsor.GetSettingBusDitt(strDittaCorrente, "Bsorgsor", "Opzioni", ".", "ConsentiCreazOrdiniCliFornBloccoFisso", "0", " ", "0")) <> 0
      ' The company's promotions (as CLEVEBOLL reads them): on, a new row's article with some asks which (LeggiPromo, FRMMGPROA).
      nAbilitaPromozioni = NTSCInt(Val(oCldGsor.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "Abilita_Promozioni", "0", " ", "0")))
      bAbilitaPromozioni = (nAbilitaPromozioni = -1 OrElse nAbilitaPromozioni = -2)
    Catch ex As Exception
      GestisciErrore(ex)
    End Try
  End Sub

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

  ''' <summary>
  ''' The packages typed in an order's row (ec_colli, in the row's unit ec_unmis; FRMORGSOR_T and _F show them, not the
  ''' quantity): the quantity follows by the article's conversion (ConvQuantUMP; 0 when the unit can't be converted), as
  ''' 132 CLECRGSOF's AfterColUpdate_CORPO_ec_colli. Rows of no article or unit stay as they are. (A DDT's rows keep their
  ''' packages apart from the quantity: CLEMGDOCU has no such hook.)
  ''' </summary>
  Public Overridable Function AfterColUpdate_CORPO_ec_colli(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Dim dQtaUMP As Decimal = 0
    Dim strErr As String = ""
    Try
      If bInValidazQuant Then Return True
      If NTSCStr(e.Row!ec_codart) = "" OrElse NTSCStr(e.Row!ec_unmis) = "" Then Return True
      If GetMemDttArti(NTSCStr(e.Row!ec_codart)).Rows.Count = 0 Then Return True
      e.Row!ec_quant = If(CType(oCleComm, CLELBMENU).ConvQuantUMP(strDittaCorrente, NTSCStr(e.Row!ec_codart), NTSCStr(e.Row!ec_unmis), NTSCDec(e.Row!ec_colli),
                                                                  NTSCDec(e.Row!ec_misura1), NTSCDec(e.Row!ec_misura2), NTSCDec(e.Row!ec_misura3), dQtaUMP,
                                                                  False, strErr, oApp.NDecQta), dQtaUMP, 0D)
      If strErr <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strErr))
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The instalments of the open order, shown once it has a payment code: computed from it as a document's are
  ''' (CalcolaScadenzeStandard, as 141 CLEVEBOLL's ApriScadenze ends).
  ''' </summary>
  Public Overridable Function ApriScadenze() As Boolean
    Try
      If NTSCInt(dttET.Rows(0)!et_codpaga) = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128669122852656250, "Inserire il codice pagamento prima di modificare le rate delle scadenze.")))
        Return False
      End If
      Return CalcolaScadenzeStandard(True)
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The filter of the order rows zoom (a condition of its own, which FRMORHLMO's data class puts in AND ( ... )): rows of other orders of the same account still open.</summary>
  Public Overridable Function GetWhereHlmoOfa(ByVal bDaImpegni As Boolean) As String
    Dim dtrT As DataRow = dttET.Rows(0)
    Return "movord.mo_flevas <> 'S' AND testord.td_conto = " & NTSCInt(dtrT!et_conto).ToString &
           " AND NOT (testord.td_tipork = " & CStrSQL(NTSCStr(dtrT!et_tipork)) & " AND testord.td_anno = " & NTSCInt(dtrT!et_anno).ToString &
           " AND testord.td_serie = " & CStrSQL(NTSCStr(dtrT!et_serie)) & " AND testord.td_numord = " & NTSCInt(dtrT!et_numdoc).ToString & ")"
  End Function

  ''' <summary>The filter of the CRM offers zoom: offers of lead lCodlea in currency nValuta.</summary>
  Public Overridable Function GetWhereHlof(ByVal lCodlea As Integer, ByVal nValuta As Integer) As String
    Return " AND testoff.to_codlead = " & lCodlea.ToString & " AND testoff.to_valuta = " & nValuta.ToString
  End Function

  ''' <summary>
  ''' The order rows picked in the zoom of the rows to take (ZOOMMOVORD: mo_tipork .. mo_riga, the
  ''' quantity to take xx_quadaeva) added to the open order as new rows: article, description, unit,
  ''' warehouse, price, discounts and VAT of the order row, the quantity picked (what is left when
  ''' none was given). A row no longer there or already fulfilled is not added: the operator is told.
  ''' </summary>
  Public Overridable Function ImportaOrdini(ByVal dttSel As DataTable, ByVal strPar As String) As Boolean
    Try
      Dim strScartate As String = ""
      For Each dtrSel As DataRow In dttSel.Rows
        Dim dttMo As DataTable = oCldGsor.OpenRecordsetPar("SELECT * FROM movord WHERE codditt = @p0 AND mo_tipork = @p1 AND mo_anno = @p2" &
                                                           " AND mo_serie = @p3 AND mo_numord = @p4 AND mo_riga = @p5", CLE__APP.DBTIPO.DBAZI,
                                                           strDittaCorrente, NTSCStr(dtrSel!mo_tipork), NTSCInt(dtrSel!mo_anno), NTSCStr(dtrSel!mo_serie),
                                                           NTSCInt(dtrSel!mo_numord), NTSCInt(dtrSel!mo_riga))
        If dttMo.Rows.Count = 0 OrElse NTSCStr(dttMo.Rows(0)!mo_flevas) = "S" Then
          strScartate &= vbCrLf & NTSCStr(dtrSel!mo_tipork) & " " & NTSCInt(dtrSel!mo_anno) & "/" & NTSCStr(dtrSel!mo_serie) & "/" &
                         NTSCInt(dtrSel!mo_numord) & " riga " & NTSCInt(dtrSel!mo_riga)
          Continue For
        End If
        Dim dtrMo As DataRow = dttMo.Rows(0)
        Dim dQuant As Decimal = If(dttSel.Columns.Contains("xx_quadaeva"), NTSCDec(dtrSel!xx_quadaeva), 0D)
        If dQuant = 0 Then dQuant = NTSCDec(dtrMo!mo_quant) - NTSCDec(dtrMo!mo_quaeva)
        If Not ImportaRiga(dtrMo, dQuant) Then Return False
      Next
      If strScartate <> "" Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 585000000000000007, "Righe d'ordine non importate perché inesistenti o già evase:") & strScartate))
      End If
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The rows (movoff) of the offers picked in the offers zoom (ZOOMTESTOFF: td_tipork, td_anno,
  ''' td_serie, td_numord, td_vers of testoff) added to the open order as new rows. With the option
  ''' of confirmed offers only (strSoloConfermate), an offer not confirmed is not taken: the operator
  ''' is told.
  ''' </summary>
  Public Overridable Function ImportaOfferte(ByVal dttSel As DataTable) As Boolean
    Try
      For Each dtrSel As DataRow In dttSel.Rows
        Dim par() As Object = {strDittaCorrente, NTSCStr(dtrSel!td_tipork), NTSCInt(dtrSel!td_anno), NTSCStr(dtrSel!td_serie), NTSCInt(dtrSel!td_numord), NTSCInt(dtrSel!td_vers)}
        Dim dttTo As DataTable = oCldGsor.OpenRecordsetPar("SELECT td_confermato FROM testoff WHERE codditt = @p0 AND td_tipork = @p1 AND td_anno = @p2" &
                                                           " AND td_serie = @p3 AND td_numord = @p4 AND td_vers = @p5", CLE__APP.DBTIPO.DBAZI, par)
        If dttTo.Rows.Count = 0 OrElse (strSoloConfermate = "S" AndAlso NTSCStr(dttTo.Rows(0)!td_confermato) <> "S") Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 585000000000000008, "L'offerta |" & NTSCInt(dtrSel!td_anno) & "/" & NTSCStr(dtrSel!td_serie) & "/" &
                                                          NTSCInt(dtrSel!td_numord) & "| non è confermata o non esiste: non viene importata.")))
          Continue For
        End If
        For Each dtrMo As DataRow In oCldGsor.OpenRecordsetPar("SELECT * FROM movoff WHERE codditt = @p0 AND mo_tipork = @p1 AND mo_anno = @p2" &
                                                                " AND mo_serie = @p3 AND mo_numord = @p4 AND mo_vers = @p5 ORDER BY mo_riga", CLE__APP.DBTIPO.DBAZI, par).Rows
          If Not ImportaRiga(dtrMo, NTSCDec(dtrMo!mo_quant)) Then Return False
        Next
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>A row of an order or offer (its mo_ columns) added to the open order with quantity dQuant and saved as the grid saves it.</summary>
  Public Overridable Function ImportaRiga(ByVal dtrMo As DataRow, ByVal dQuant As Decimal) As Boolean
    Dim dtr As DataRow = dttEC.NewRow
    dttEC.Rows.Add(dtr)
    dtr!codditt = strDittaCorrente
    dtr!ec_codart = dtrMo!mo_codart
    For Each strCol As String In New String() {"descr", "desint", "unmis", "codiva", "prezzo", "scont1", "scont2", "scont3", "scont4", "scont5", "scont6", "perqta", "datcons", "note"}
      If dtrMo.Table.Columns.Contains("mo_" & strCol) AndAlso dttEC.Columns.Contains("ec_" & strCol) AndAlso Not IsDBNull(dtrMo("mo_" & strCol)) Then dtr("ec_" & strCol) = dtrMo("mo_" & strCol)
    Next
    If dtrMo.Table.Columns.Contains("mo_magaz") AndAlso NTSCInt(dtrMo!mo_magaz) <> 0 Then dtr!ec_magaz = dtrMo!mo_magaz
    dtr!ec_quant = dQuant
    Return RecordSalva(dttEC.Rows.Count - 1, False, Nothing)
  End Function

  ''' <summary>
  ''' The open order turned into a new, unsaved one strTipork/nAnno/strSerie/lNumord for account
  ''' lConto with bolla/fattura type nTipobf (0: the open order's): its head and rows (and their
  ''' size/colour rows) are kept, with nothing fulfilled, not printed and dated today; the user then
  ''' saves it as a new order. Only these conversions are allowed: the same type, a quotation (Q) to
  ''' a commitment (R, #) or a supplier order (O), a commitment (R, #) to a supplier (O) or
  ''' production order (H). A missing or sub-account, a number not above 0 or already in use stop it
  ''' with a message, before anything changes.
  ''' </summary>
  Public Overridable Function DuplicaDoc(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer,
                                        ByVal lConto As Integer, ByVal nTipobf As Integer) As Boolean
    Try
      If dttET Is Nothing OrElse dttET.Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 585000000000000001, "Testata dell'ordine mancante.")))
        Return False
      End If
      Dim dtrT As DataRow = dttET.Rows(0)
      Dim strTiporkOld As String = NTSCStr(dtrT!et_tipork)
      If Not (strTiporkOld = strTipork OrElse
              (strTiporkOld = "Q" AndAlso (strTipork = "R" OrElse strTipork = "O" OrElse strTipork = "#")) OrElse
              ((strTiporkOld = "R" OrElse strTiporkOld = "#") AndAlso (strTipork = "O" OrElse strTipork = "H"))) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128573002731562500, "ATTENZIONE: sono consentite solo le seguenti duplicazioni: " & vbCrLf &
                  "Nuovo documento dello stesso tipo del documento di origine" & vbCrLf &
                  "Da 'preventivo' solo 'Impegno cliente', 'Documento fornitore', 'Impegno di commessa'" & vbCrLf &
                  "DA 'Impegno cliente' o 'Impegno di commessa' solo 'Documento fornitore', 'Documento di produzione'")))
        Return False
      End If

      ' 0: the account and the bolla/fattura type of the open order
      If lConto = 0 Then lConto = NTSCInt(dtrT!et_conto)
      If nTipobf = 0 AndAlso dttET.Columns.Contains("et_tipobf") Then nTipobf = NTSCInt(dtrT!et_tipobf)
      If lConto = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128602612713906250, "Indicare un conto cliente/fornitore valido")))
        Return False
      End If
      Dim dttConto As DataTable = Nothing
      oCldGsor.ValCodiceDb(NTSCStr(lConto), strDittaCorrente, "ANAGRA", "N", "", dttConto)
      If dttConto.Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128605156510156250, "Codice conto |" & lConto.ToString & "| inesistente")))
        Return False
      End If
      If NTSCStr(dttConto.Rows(0)!an_tipo) = "S" Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128602613721562500, "Il conto non può far parte dei sottoconti")))
        Return False
      End If
      If lNumord <= 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128602615352968750, "Il numero per il nuovo documento deve essere maggiore di 0")))
        Return False
      End If
      If oCldGsor.EsisteOrdine(strDittaCorrente, strTipork, nAnno, strSerie, lNumord) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128602616075000000, "Esiste già un documento di tipo |'" & strTipork & "'| con le stesse caratteristiche di quello che si desidera creare.")))
        Return False
      End If
      If NTSCStr(dttConto.Rows(0)!an_blocco) = "B" AndAlso Not bConsentiCreazOrdiniCliFornBloccoFisso Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132521535735223071, "Attenzione! Cliente con blocco fisso: l'inserimento del documento è consentito solo se il cliente verrà sbloccato nell'anagrafica.")))
        Return False
      End If
      If strTipork <> strTiporkOld Then LeggiRegistroDoc(strTipork)

      ' From here the open order becomes the new one.
      bInDuplicadoc = True
      strInDuplicadocTiporkOrig = strTiporkOld
      nInSetFields += 1
      Try
        RinumeraOrdine(dsShared, strTipork, lNumord, strSerie, nAnno)
        dtrT!et_conto = lConto
        If dttET.Columns.Contains("et_tipobf") Then dtrT!et_tipobf = nTipobf
        If dttET.Columns.Contains("et_datdoc") Then dtrT!et_datdoc = Date.Today
        If dttET.Columns.Contains("et_flevas") Then dtrT!et_flevas = "C"
        If dttET.Columns.Contains("et_flstam") Then dtrT!et_flstam = "N"
        ' nothing of the new order's rows is fulfilled yet
        For Each strTab As String In New String() {"CORPO", "CORPOTC"}
          If Not dsShared.Tables.Contains(strTab) Then Continue For
          Dim dtt As DataTable = dsShared.Tables(strTab)
          For Each dtr As DataRow In dtt.Rows
            If dtr.RowState = DataRowState.Deleted Then Continue For
            For Each dc As DataColumn In dtt.Columns
              If dc.ColumnName.StartsWith("ec_quaeva") OrElse dc.ColumnName = "ec_coleva" Then dtr(dc) = 0
            Next
            If dtt.Columns.Contains("ec_flevas") Then dtr!ec_flevas = "C"
          Next
        Next
        ' every row of the new order goes in as new when it is saved
        dsShared.AcceptChanges()
        For Each strTab As String In New String() {"TESTA", "CORPO", "CORPOTC"}
          If Not dsShared.Tables.Contains(strTab) Then Continue For
          For Each dtr As DataRow In dsShared.Tables(strTab).Rows
            dtr.SetAdded()
          Next
        Next
      Finally
        nInSetFields -= 1
      End Try
      bNew = True
      SetHasChangesET = True
      bProgrCambiato = (lNumord <> LegNuma(TipoNuma(strTipork), strSerie, nAnno))
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    Finally
      bInDuplicadoc = False
    End Try
  End Function

  ''' <summary>
  ''' A new order's number, series and year changed to lNumord/strSerie/nAnno in ds (its head, rows
  ''' and size/colour rows; 0 or "" keeps that part). With bTestNumdoc the new number must be free:
  ''' an order of the type with that key stops it with a message. The order is written on save.
  ''' </summary>
  Public Overridable Function CambiaNumdoc(ByRef ds As DataSet, ByVal lNumord As Integer, ByVal strSerie As String, ByVal nAnno As Integer, ByVal bTestNumdoc As Boolean) As Boolean
    Try
      If lNumord = 0 AndAlso strSerie = "" AndAlso nAnno = 0 Then Return True
      Dim dtrT As DataRow = ds.Tables("TESTA").Rows(0)
      Dim strTipork As String = NTSCStr(dtrT!et_tipork)
      If bTestNumdoc AndAlso oCldGsor.EsisteOrdine(strDittaCorrente, strTipork, If(nAnno <> 0, nAnno, NTSCInt(dtrT!et_anno)),
                                                   If(strSerie <> "", strSerie, NTSCStr(dtrT!et_serie)), If(lNumord <> 0, lNumord, NTSCInt(dtrT!et_numdoc))) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128734886676141839, "Attenzione!" & vbCrLf & "Esiste già un documento di tipo |'" & strTipork & "'|" & vbCrLf &
                                                        "con le stesse caratteristiche di quello che si desidera creare.")))
        Return False
      End If
      nInSetFields += 1
      Try
        RinumeraOrdine(ds, "", lNumord, strSerie, nAnno)
      Finally
        nInSetFields -= 1
      End Try
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The key of the order in ds (head, rows, size/colour rows) set to the given parts (0 or "" keeps a part).</summary>
  Private Sub RinumeraOrdine(ByVal ds As DataSet, ByVal strTipork As String, ByVal lNumord As Integer, ByVal strSerie As String, ByVal nAnno As Integer)
    With ds.Tables("TESTA").Rows(0)
      If strTipork <> "" Then .Item("et_tipork") = strTipork
      If lNumord <> 0 Then .Item("et_numdoc") = lNumord
      If strSerie <> "" Then .Item("et_serie") = strSerie
      If nAnno <> 0 Then .Item("et_anno") = nAnno
    End With
    For Each strTab As String In New String() {"CORPO", "CORPOIMP", "CORPOTC", "CORPOIMPTC"}
      If Not ds.Tables.Contains(strTab) Then Continue For
      For Each dtr As DataRow In ds.Tables(strTab).Rows
        If dtr.RowState = DataRowState.Deleted Then Continue For
        If strTipork <> "" Then dtr!ec_tipork = strTipork
        If lNumord <> 0 Then dtr!ec_numdoc = lNumord
        If strSerie <> "" Then dtr!ec_serie = strSerie
        If nAnno <> 0 Then dtr!ec_anno = nAnno
      Next
    Next
  End Sub
End Class
