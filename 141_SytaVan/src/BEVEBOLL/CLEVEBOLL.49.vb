' Carries a set of selected order rows into the current document, held in the single row of dttET
' and the rows of dttEC. After preliminary checks it copies the selection into dttOrd_Copy and
' walks it sorted by order key; for each row it reads the order's header and lines through
' oCldBoll and writes each line with ScriviRigaOrd. While dttEC is still empty, the order being
' read fills dttET; once dttEC has rows, later orders only get their differences reported and a
' few header fields overwritten or merged. When et_tipork is "T", rows read by GetMovordY are also
' written into dttECIMP and through ScriviRigaLav. bNoCalcolaTotali stays set until the single
' CalcolaTotali at the end, and the Finally block resets every import flag and disposes the work
' tables on every exit path.
Imports System.Text
Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ''' <summary>
    ''' Returns True when the selection is empty or the whole pass completes. Returns False as soon
    ''' as a check, a save or a helper fails, or when an exception is caught. strTipo changes
    ''' behaviour in a few places: "B" adds MOVMATR rows from tt_matric, and "R" and "B" skip
    ''' restoring bConsMultiEvasRigheOrdNote in Finally. The loop itself reads only dttOrd_Copy;
    ''' dttOrd is otherwise used by the preliminary helpers and by
    ''' ImportaOrdini_ImpostaDatiTrasporto.
    ''' </summary>
    Public Overridable Function ImportaOrdini(ByVal strTipo As String, ByRef dttOrd As DataTable) As Boolean
        Dim Args As NTSEventArgs = Nothing
        Dim strMsgCheck1 As String = ""
        Dim strMsg As String = ""
        Dim nTcIndTagl As Integer = 0
        Dim strTipoOrd As String = ""
        Dim dtrTestAppoOrd As New DataTable
        Dim bMultiOrd As Boolean = False
        Dim nNumMagazLavoraz As Integer = -1
        Dim bSaltaVarScaricoLav As Boolean = False
        Dim bScaricoLavoraz As Boolean = False
        Dim dttOrd_Copy As New DataTable
        Dim nTmpScarMultLav As Integer = 0
        Dim bTmpSaltaVarScaricoLav As Boolean = False
        Dim strTipoOrdPrec As String = ""
        Dim nAnnoOrdPrec As Integer = 0
        Dim strSerieOrdPrec As String = ""
        Dim nNumordOrdPrec As Integer = 0
        Dim dttMovordToDrop As New DataTable
        Dim dttMovordOrd As New DataTable
        Dim dttMovordImp As New DataTable
        Dim dttMovordY As New DataTable
        Dim dttMovordY_Coll As New DataTable
        Dim dQtaDaEvad As Decimal = 0
        Dim bAllQtaEvasa As Boolean = False
        Dim dUMSelected As Decimal = 0
        Dim strSalcon As String = ""
        Dim nMagaz As Integer = 1
        Dim dRis() As DataRow = Nothing
        Dim nPercQta As Decimal = 0
        Dim bNewRec As Boolean = False
        Dim nRecSaveInd As Integer = -1
        Dim oGroupByToSaveOrd As New CLEGROUPBY
        Dim dttMovordToSaveOrd As New DataTable
        Dim strMsgAvvisoOrdInModifica As String = ""
        Dim bChkCaric As Boolean = False
        Dim bQtaRichiestaSuperiore As Boolean = False
        Dim drdRecLocked() As DataRow = Nothing
        Dim nIAEva As Integer = 0
        Dim dttBeatrex As New DataTable
        Dim strSQL As String = ""
        Dim strSerieOrd As String = ""
        Dim strFornitore As String = ""
        Dim strSottoConto As String = ""
        Dim strKit As String = ""
        Dim strOrdTipork As String = ""
        Dim dQuapre As Decimal = 0
        Dim dQuanto As Decimal = 0
        Dim dQuaeva As Decimal = 0
        Dim dQtaEvasaAttuale As Decimal = 0
        Dim strTipoTrtor As String = ""
        Dim dQtaEvaTot As Decimal = 0
        Dim dQtaEvaTot_colli As Decimal = 0
        Dim dQtaEvaTot_colli2 As Decimal = 0
        Dim nIndTEC As Integer = 0
        Dim bBFTestataPOrd As Boolean = False
        Dim bNoEdit_DescEvroldoc As Boolean = False
        Dim bContinuaTestata As Boolean = True
        Dim bClidopoOK As Boolean = True
        Dim bClideOK As Boolean = True
        ' Computed once from whether dttDropShip_Evasione is set, then passed to every helper and
        ' branch that treats drop shipping differently, such as the source of et_vettor and
        ' et_acuradi.
        Dim bDropShipping As Boolean = Not (dttDropShip_Evasione Is Nothing)
        Dim bTestataSetUsatiCampiGAP As Boolean = False
        Dim rowTmp() As DataRow = Nothing
        Dim strMatricolePerRiga() As String = Nothing
        Dim nCntMatric As Integer = 0
        Dim nDecPag As Integer = 0
        Dim strBFSuTestata As String = "N"
        Dim strBFSuSpeseTrasp As String = "N"
        ' Saves bInNuovoDocSilent at entry; the Finally block writes it back, so any change the
        ' helpers make to that flag during the import is undone when the method exits.
        Dim bUpdateCampiOut_dopoRagSoc As Boolean = bInNuovoDocSilent
        Dim nRecCount As Integer = 0
        Dim dtrTest() As DataRow = Nothing
        Dim dttGAP_Source As DataTable = Nothing
        Dim dttGAP_Target As DataTable = Nothing
        Dim nRicalcolaColli As Decimal = 0
        Dim nRicalcolaPesoLordo As Decimal = 0
        Dim dRicalcolaPesoNetto As Decimal = 0
        Dim strOrdPesoColliPrec As String = ""
        Dim drowRigaOrdine As DataRow
        Dim i As Integer

        Try

            ImportaOrdini_ControlliDropShipping(strTipo, dttOrd)

            ' Kept True for the whole import and cleared just before the single CalcolaTotali
            ' call; the Finally block clears it again, so an early Return or an exception never
            ' leaves it set.
            bNoCalcolaTotali = True

            bMantieniDatiDiTestata = False

            ' Fresh buffers on each call. After the loop, any text gathered in them is shown in
            ' one NTSBigBox message each, so the rows they list are reported together once instead
            ' of line by line.
            strScriviRigaOrdErr = New StringBuilder
            strScriviRigaOrd_ErroreSpedizioni = New StringBuilder

            ImportaOrdini_ControlloTipobfProforma(dttOrd, strBFSuSpeseTrasp)

            ImportaOrdini_AnnullaEffettoOpzioneConsMultiEvasRigheOrdNote(strTipo, bMultiOrd)

            ' An empty selection is a successful no-op, but only after the three calls above have
            ' run; bMultiOrd, set by the call just before, is still written back to
            ' bConsMultiEvasRigheOrdNote in Finally.
            If dttOrd.Rows.Count = 0 Then Return True

            If Not ImportaOrdini_ControllaCoerenzaDatiOrdiniSelezionati(strTipo, dttOrd) Then Return False

            If Not ImportaOrdini_EstrapolaIndicazioneTipoBFTestata(strTipo, dttOrd, strBFSuTestata, bBFTestataPOrd) Then Return False

            bKitDaOrdini = False

            ' nIndTEC becomes the highest ec_riga present before anything is imported, or stays 0
            ' for an empty dttEC. For rows numbered 10, 20 and 30, the descending sort puts 30
            ' first. It is handed to ImportaOrdini_SistemaProjectManagement at the end.
            nIndTEC = 0
            If dttEC.Rows.Count > 0 Then
                nIndTEC = NTSCInt(dttEC.Select("", "ec_riga DESC")(0).Item("ec_riga"))
            End If

            'copio i dati degli ordini in un'unica tabella standardizzando la gestione
            'in modo che possa essere successivamente utilizzata senza soluzione
            'di continuità per inserimento sia manuale che da barcode
            ImportaOrdini_CopiaDatiInDatatableStandardizzato_AggiungiColonne(bDropShipping, dttOrd_Copy)

            ' From here on the loop reads only dttOrd_Copy, so manual and barcode selections reach
            ' the same code with the same tt_ column names.
            ImportaOrdini_CopiaDatiInDatatableStandardizzato_AggiungiRighe(strTipo, bDropShipping, dttOrd, dttOrd_Copy)

            'fine copia dati

            If Not ImportaOrdini_ControllaOrdiniInModifica(dttOrd_Copy, strMsgAvvisoOrdInModifica, dttMovordToSaveOrd) Then Return False

            ' Read again after the copy and the modification check. When dttEC is empty,
            ' nRecSaveInd stays -1 while nIndTEC stays 0, and
            ' ImportaOrdini_SistemaProjectManagement receives both.
            If dttEC.Rows.Count > 0 Then
                nRecSaveInd = NTSCInt(dttEC.Select("", "ec_riga DESC")(0).Item("ec_riga"))
            End If

            ImportaOrdini_ImpostaFlagPerImportazioneDatiChiamata(dttOrd_Copy, bChkCaric)


            'IMPOSTAZIONI PER MODULO GAP 16/12/2016

            ImportaOrdini_ImpostazioniPerModuloGAP(dttOrd_Copy, dttGAP_Source, dttGAP_Target)

            ' With et_tipork "T", only selection rows with tt_tipork 'H' are taken; otherwise all
            ' are. The sort keeps all lines of one order next to each other, which the *Prec
            ' variables and the once-per-order accumulation of td_totcoll, td_peso and
            ' td_pesonetto rely on. IIf returns Object, hence the ToString.
            Dim rowsOrd() As DataRow = dttOrd_Copy.Select(IIf(dttET.Rows(0).Item("et_tipork").ToString = "T", " tt_tipork = 'H'", "").ToString, "tt_tipork, tt_anno, tt_serie, tt_numero, tt_riga")

            For nInd As Integer = 0 To rowsOrd.Length - 1

                drowRigaOrdine = rowsOrd(nInd)

                ' Reset for every selection row; the Catch block uses it to decide whether the
                ' last dttEC row must be deleted.
                bNewRec = False


                ' A tt_numero of 0 takes the barcode path. The helper adds a dttEC row and
                ' RecordSalva saves it. When the save fails, that unsaved last row is deleted
                ' before returning False, so dttEC does not keep it.
                If NTSCInt(drowRigaOrdine("tt_numero")) = 0 Then
                    'ricavo i dati del documento da cambarcode
                    If Not ImportaOrdini_InserisciRigaDaBarcodeNumeroDocZero(drowRigaOrdine, bNewRec, dRis) Then Return False

                    If Not RecordSalva(dttEC.Rows.Count - 1, False, Nothing) Then
                        dttEC.Rows(dttEC.Rows.Count - 1).Delete()
                        Return False
                    End If

                    'se è andato tutto bene recupero i dati delle righe del documento da barcode
                    If Not ImportaOrdini_AcquisisciRigaDaBarcode(strTipo, drowRigaOrdine, strMatricolePerRiga, nCntMatric) Then Return False

                    ' Both flags are cleared once the barcode row is done, so the next selection
                    ' row starts from the same state as any other.
                    bNewRec = False

                    bInImportRigheOrd = False

                Else

                    ' Loads the order header for this row's key into dtrTestAppoOrd. The code
                    ' below reads Rows(0) with no count check, so it relies on a True result
                    ' coming with at least one row.
                    If Not oCldBoll.GetTestord(strDittaCorrente, NTSCStr(drowRigaOrdine("tt_tipork")), NTSCInt(drowRigaOrdine("tt_anno")), NTSCStr(drowRigaOrdine("tt_serie")), NTSCInt(drowRigaOrdine("tt_numero")), dtrTestAppoOrd) Then Return False

                    ImportaOrdini_ImpostaFlagGapTestataSettata(bTestataSetUsatiCampiGAP, dtrTestAppoOrd, dttGAP_Source)

                    ImportaOrdini_AvvisoInserimentoNumeroImpegnoDiTrasferimento(nNumordOrdPrec, drowRigaOrdine)

                    ' Both calls run before the *Prec variables are updated below, so they receive
                    ' the previous selection row's key together with the current row.
                    ImportaOrdini_SegnalaEvasioneOrdBloccati(strTipoOrdPrec, nAnnoOrdPrec, strSerieOrdPrec, nNumordOrdPrec, drowRigaOrdine, dtrTestAppoOrd)

                    'setto dati precedenti per controllo coerenza dati
                    strTipoOrdPrec = NTSCStr(drowRigaOrdine("tt_tipork"))
                    nAnnoOrdPrec = NTSCInt(drowRigaOrdine("tt_anno"))
                    strSerieOrdPrec = NTSCStr(drowRigaOrdine("tt_serie"))
                    nNumordOrdPrec = NTSCInt(drowRigaOrdine("tt_numero"))

                    ' Fills strTipoOrd from the order's tipork; it is used inside the messages
                    ' built for this order.
                    ImportaOrdini_DecodificaTipoOrdine(strTipoOrdPrec, strTipoOrd)

                    ' An empty dttEC sends this order down the branch that fills dttET from td_
                    ' fields. If every row of an earlier order was skipped with Continue For
                    ' before any line was written, dttEC is still empty and the next order takes
                    ' this branch as well.
                    If dttEC.Rows.Count = 0 Then
                        '*************
                        Dim bLockNO As Boolean = False
                        Dim dtrTempTest As DataRow = dtrTestAppoOrd.Rows(0)
                        ' strMsgCheck1 holds the heading of the difference message, with the order
                        ' type, series and number; strMsg is cleared so the helpers can append the
                        ' fields that differ.
                        strMsgCheck1 = oApp.Tr(Me, 128734887941823839, "Attenzione! I seguenti campi del |" & strTipoOrd & "| serie '|" & dtrTempTest("td_serie").ToString() & "|' numero |" & dtrTempTest("td_numord").ToString() & "| differiscono dal documento corrente:" & ControlChars.NewLine & ControlChars.NewLine)
                        strMsg = ""
                        ' A False result skips the whole selection row, lines included, and not
                        ' only its header fields.
                        If Not ImportaOrdini_ImportaCodeseInEvasione(dtrTestAppoOrd, strTipoOrd, strMsgCheck1, strMsg, bLockNO) Then Continue For

                        ' Opens the field-setting phase on dttET's row only here.
                        ' TESTA_EndSetFileds is called after the loop and again in Finally,
                        ' whichever branch the rows took.
                        TESTA_InitSetFileds(dttET.Rows(0))

                        strMsg = ""
                        ' "S" skips this selection row and "F" ends the import with False; any
                        ' other result lets the header copy continue.
                        Select Case ImportaOrdini_VariazioneIndicazioneScorporo(dtrTestAppoOrd, drowRigaOrdine)
                            Case "S"
                                Continue For
                            Case "F"
                                Return False
                        End Select

                        ' Only bInImportOrdini is cleared right after the et_tipobf assignment;
                        ' the two message flags stay set until Finally.
                        bInImportOrdini = True
                        bMessaggioInImportazioneOrdini = True
                        bMsgInImportazioneOrdiniGiaVis = False

                        ' With nIgnoraTipobfTestata1Ordine 0, et_tipobf always takes td_tipobf.
                        ' With -2, it does so only when bBFTestataPOrd is False. Any other value
                        ' leaves it as it is. In every case the write happens only when the two
                        ' values differ.
                        If nIgnoraTipobfTestata1Ordine = 0 Then
                            If NTSCInt(dttET.Rows(0).Item("et_tipobf")) <> NTSCInt(dtrTempTest.Item("td_tipobf")) Then dttET.Rows(0).Item("et_tipobf") = dtrTempTest.Item("td_tipobf")
                        ElseIf nIgnoraTipobfTestata1Ordine = -2 Then
                            If Not (bBFTestataPOrd) Then
                                If NTSCInt(dttET.Rows(0).Item("et_tipobf")) <> NTSCInt(dtrTempTest.Item("td_tipobf")) Then dttET.Rows(0).Item("et_tipobf") = dtrTempTest.Item("td_tipobf")
                            End If
                        End If

                        bInImportOrdini = False

                        ' et_cambio is copied only when bRiportaCambio1Ord is set, whereas
                        ' et_flspinc is always taken from the order.
                        If bRiportaCambio1Ord Then dttET.Rows(0).Item("et_cambio") = dtrTempTest.Item("td_cambio")

                        dttET.Rows(0).Item("et_flspinc") = dtrTempTest.Item("td_flspinc")

                        ImportaOrdini_ImpostaPagamentoDiTestata(dtrTestAppoOrd, drowRigaOrdine, bDropShipping)
                        '*************

                        '*********************************************
                        If Not ImportaOrdini_ImpostaDestinazioneDiTestata(dtrTestAppoOrd) Then Continue For
                        '*********************************************

                        '*******TROVO AGENTE CORRETTO*********
                        If bNew OrElse (Not bNew AndAlso Not bBloccaAgente1) Then
                            If NTSCInt(dttET.Rows(0).Item("et_codagen")) <> NTSCInt(dtrTempTest.Item("td_codagen")) Then
                                dttET.Rows(0).Item("et_codagen") = dtrTempTest.Item("td_codagen")
                            End If
                        End If

                        '5.3.E.3.21
                        If NTSCInt(dttET.Rows(0).Item("et_listino")) <> NTSCInt(dtrTempTest.Item("td_listino")) Then dttET.Rows(0).Item("et_listino") = dtrTempTest.Item("td_listino")
                        ' Mode -2 copies a nonzero td_controp unless bBFTestataPOrd is set. Mode 0
                        ' copies any nonzero td_controp. Other modes leave et_controp alone. A
                        ' zero td_controp never overwrites the document's value.
                        Select Case nIgnoraContropTestata1Ordine
                            Case -2
                                If Not bBFTestataPOrd AndAlso NTSCInt(dtrTempTest.Item("td_controp")) <> 0 Then dttET.Rows(0).Item("et_controp") = dtrTempTest.Item("td_controp")
                            Case 0
                                If NTSCInt(dtrTempTest.Item("td_controp")) <> 0 Then dttET.Rows(0).Item("et_controp") = dtrTempTest.Item("td_controp")
                        End Select
                        ' These four fields are overwritten unconditionally, even when the order
                        ' holds zeros.
                        dttET.Rows(0).Item("et_scont1") = dtrTempTest.Item("td_scont1")
                        dttET.Rows(0).Item("et_scont2") = dtrTempTest.Item("td_scont2")
                        dttET.Rows(0).Item("et_scopag") = dtrTempTest.Item("td_scopag")
                        dttET.Rows(0).Item("et_scopagaf") = dtrTempTest.Item("td_scopagaf")

                        If bRiportaCodeseInEvasione Then dttET.Rows(0).Item("et_codese") = dtrTempTest.Item("td_codese")

                        ' Each of the two fields is copied only when the order's value is nonzero.
                        ' An order with td_magaz 0 therefore leaves et_magaz unchanged, and so on
                        ' for td_magaz2.
                        If Not bIgnoraMagTestata1Ordine Then
                            If NTSCInt(dtrTempTest.Item("td_magaz")) <> 0 Then
                                If NTSCInt(dttET.Rows(0).Item("et_magaz")) <> NTSCInt(dtrTempTest.Item("td_magaz")) Then dttET.Rows(0).Item("et_magaz") = dtrTempTest.Item("td_magaz")
                            End If
                            If NTSCInt(dtrTempTest.Item("td_magaz2")) <> 0 Then
                                If NTSCInt(dttET.Rows(0).Item("et_magaz2")) <> NTSCInt(dtrTempTest.Item("td_magaz2")) Then dttET.Rows(0).Item("et_magaz2") = dtrTempTest.Item("td_magaz2")
                            End If
                        End If

                        '5.2.G.1
                        ImportaOrdini_ImpostaDatiTestataDaImpegnoCollegato(dtrTestAppoOrd)

                        ' DirectCast needs oCleComm to be a CLELBMENU; any other type raises
                        ' InvalidCastException, which the Catch block handles by returning False.
                        If dttET.Rows(0).Item("et_tipork").ToString = "T" Then bTerzista = DirectCast(oCleComm, CLELBMENU).IsTerzista(strDittaCorrente, NTSCInt(dttET.Rows(0).Item("et_magimp").ToString))

                        '5.3.E.13
                        ImportaOrdini_ImpostaSpeseAccessorie(dtrTestAppoOrd, bDropShipping)

                        '5.3.L.4
                        ImportaOrdini_ImpostaSpeseImballo(dtrTestAppoOrd, bDropShipping)


                        ' With the flags off, these fields are set to 0 rather than left
                        ' unchanged. IIf evaluates both branches, so the td_ columns are read in
                        ' any case.
                        dttET.Rows(0).Item("et_pagatov") = NTSCDec(IIf(bRiportaIncassato1Ord, dtrTempTest.Item("td_pagatov"), 0))
                        dttET.Rows(0).Item("et_pagato") = NTSCDec(IIf(bRiportaIncassato1Ord, dtrTempTest.Item("td_pagato"), 0))

                        dttET.Rows(0).Item("et_abbuonov") = NTSCDec(IIf(bRiportaAbbuono1Ord, dtrTempTest.Item("td_abbuonov"), 0))
                        dttET.Rows(0).Item("et_abbuono") = NTSCDec(IIf(bRiportaAbbuono1Ord, dtrTempTest.Item("td_abbuono"), 0))

                        ' Mode -1 always copies td_speinc. Mode 1 copies it only when td_numordweb
                        ' is not blank; for example, a blank td_numordweb with et_speinc 5 keeps
                        ' 5. Any other mode leaves et_speinc untouched.
                        If nRiportaSpeInc1Ord = -1 Then
                            dttET.Rows(0).Item("et_speinc") = NTSCDec(dtrTempTest.Item("td_speinc"))
                        ElseIf nRiportaSpeInc1Ord = 1 Then
                            dttET.Rows(0).Item("et_speinc") = NTSCDec(IIf(Not String.IsNullOrWhiteSpace(NTSCStr(dtrTempTest("td_numordweb"))), dtrTempTest("td_speinc"), NTSCDec(dttET.Rows(0).Item("et_speinc"))))
                        End If

                        ImportaOrdini_ImpostaDatiTrasporto(dtrTestAppoOrd, bDropShipping, dttOrd, strMsgCheck1, strMsg, drowRigaOrdine)

                        If Not ImportaOrdini_ImpostaAltriDatiDiTestata(dtrTestAppoOrd, drowRigaOrdine, bChkCaric, bLockNO, bDropShipping, bClidopoOK, bClideOK) Then Return False

                        ' For "W" and ")" documents, et_prioritario is taken from the order only
                        ' when nEreditaPrioritaOrdiniSuNotePrelArr is nonzero and td_prioritario
                        ' is nonzero.
                        If (dttET.Rows(0).Item("et_tipork").ToString = "W" OrElse dttET.Rows(0).Item("et_tipork").ToString = ")") _
                            AndAlso nEreditaPrioritaOrdiniSuNotePrelArr <> 0 AndAlso NTSCInt(dtrTempTest("td_prioritario")) <> 0 Then
                            'specifiche di sviluppo da chiudere a parte
                            dttET.Rows(0).Item("et_prioritario") = NTSCInt(dtrTempTest("td_prioritario"))
                        End If

                        ' From here on the header is read through dtrTestAppoOrd.Rows(0) directly.
                        dtrTempTest = Nothing

                        If Not ImportaOrdini_ImportaPrimaTestata_Pers(dtrTestAppoOrd.Rows(0)) Then Return False

                        ' OkTestata must accept the filled header before any line of this order is
                        ' written; a rejection ends the import with False.
                        If Not OkTestata() Then Return False
                    Else

                        '************************
                        Dim drTestataOrd1 As DataRow = dtrTestAppoOrd.Rows(0)

                        ' A failed check skips this selection row and its lines; the import itself
                        ' goes on.
                        If Not ImportaOrdini_ControlloCoewrenzaDatiPA(dtrTestAppoOrd, strMsg, strMsgCheck1) Then Continue For

                        Select Case ImportaOrdini_VariazioneIndicazioneScorporo(dtrTestAppoOrd, drowRigaOrdine)
                            Case "S"
                                Continue For
                            Case "F"
                                Return False
                        End Select

                        ' Later orders add to the charges that
                        ' ImportaOrdini_ImpostaSpeseAccessorie set from the first order.
                        ImportaOrdini_AccumulaSpeseAccessorie(dtrTestAppoOrd, bDropShipping)


                        ' nDecPag is filled here and then passed to
                        ' ImportaOrdini_SegnalaDifferenzaDati below.
                        ImportaOrdini_MemorizzaDecpaga(nDecPag)


                        'segnalazione di differenzia date
                        ImportaOrdini_SegnalaDifferenzaDati(dtrTestAppoOrd, drowRigaOrdine, dttOrd_Copy, strTipoOrd, nDecPag, bDropShipping, bBFTestataPOrd, bNoEdit_DescEvroldoc, strMsgCheck1, strMsg)

                        If Not ImportaOrdini_ControllaTestateSuccessive_Pers(dtrTestAppoOrd.Rows(0), strMsg) Then Return False

                        ' Unlike the checks above, a False result here ends the whole import
                        ' rather than skipping one row.
                        If Not ImportaOrdino_ForzaInserimento(strTipoOrd, bNoEdit_DescEvroldoc, strMsgCheck1, strMsg) Then Return False

                        '*********GESTIONE DATI DI TRASPORTO*********
                        If bEvadendoRiportaSempreDatiTrasp = -1 Or bEvadendoRiportaSempreDatiTrasp = 1 Then
                            dttET.Rows(0).Item("et_caustra") = drTestataOrd1.Item("td_caustra")
                            dttET.Rows(0).Item("et_codaspe") = drTestataOrd1.Item("td_codaspe")
                            dttET.Rows(0).Item("et_aspetto") = drTestataOrd1.Item("td_aspetto")
                            If bDropShipping Then
                                dttET.Rows(0).Item("et_vettor") = drowRigaOrdine("tt_dscodvett")
                                dttET.Rows(0).Item("et_acuradi") = drowRigaOrdine("tt_dstraspacuradi")
                            Else
                                dttET.Rows(0).Item("et_vettor") = drTestataOrd1.Item("td_vettor")
                                dttET.Rows(0).Item("et_acuradi") = drTestataOrd1.Item("td_acuradi")
                            End If
                            dttET.Rows(0).Item("et_porto") = drTestataOrd1.Item("td_porto")
                            If nNonRilevareCodDestInEvasione <> 1 Then
                                dttET.Rows(0).Item("et_coddest") = drTestataOrd1.Item("td_coddest")
                            End If
                            If bEvadendoRiportaSempreDatiTrasp = 1 Then
                                dttET.Rows(0).Item("et_codagen") = drTestataOrd1.Item("td_codagen")
                                dttET.Rows(0).Item("et_codese") = drTestataOrd1.Item("td_codese")
                                dttET.Rows(0).Item("et_riferim") = NTSCStr(drTestataOrd1.Item("td_riferim"))
                                dttET.Rows(0).Item("et_vettor2") = drTestataOrd1.Item("td_vettor2")
                            End If
                        End If

                        If (dttET.Rows(0).Item("et_tipork").ToString = "W" OrElse dttET.Rows(0).Item("et_tipork").ToString = ")") _
                            Then

                            ' Mode 1 keeps the highest td_prioritario among the orders. Mode 2
                            ' replaces the value when the order's is lower, or when the header is
                            ' 0 and the order's is nonzero. With a header of 3: an order with 5
                            ' gives 5 in mode 1 and keeps 3 in mode 2; an order with 0 keeps 3 in
                            ' mode 1 and gives 0 in mode 2, since 3 > 0.
                            Select Case nEreditaPrioritaOrdiniSuNotePrelArr
                                Case 0
                                Case 1
                                    If NTSCInt(dttET.Rows(0).Item("et_prioritario")) < NTSCInt(drTestataOrd1.Item("td_prioritario")) Then
                                        dttET.Rows(0).Item("et_prioritario") = NTSCInt(drTestataOrd1.Item("td_prioritario"))
                                    End If
                                Case 2
                                    If (NTSCInt(dttET.Rows(0).Item("et_prioritario")) > NTSCInt(drTestataOrd1.Item("td_prioritario"))) OrElse (NTSCInt(drTestataOrd1.Item("td_prioritario")) <> 0 AndAlso NTSCInt(dttET.Rows(0).Item("et_prioritario")) = 0) Then
                                        dttET.Rows(0).Item("et_prioritario") = NTSCInt(drTestataOrd1.Item("td_prioritario"))
                                    End If
                            End Select
                        End If

                        'fine gestione dati di trasporto

                        drTestataOrd1 = Nothing

                        '*************************
                    End If

                    ' Sets bScaricoLavoraz, nNumMagazLavoraz and bSaltaVarScaricoLav once per
                    ' selection row. For "T" documents these are recomputed for each line inside
                    ' the loop below.
                    ImportaOrdini_ControlloAttivazioneContoLavoro(bScaricoLavoraz, nNumMagazLavoraz, bSaltaVarScaricoLav)

                    '******CARICAMENTO MOVORD SENZA RICERCA FASI******
                    If Not oCldBoll.GetMovord(strDittaCorrente, NTSCStr(drowRigaOrdine("tt_tipork")), NTSCInt(drowRigaOrdine("tt_anno")), NTSCStr(drowRigaOrdine("tt_serie")), NTSCInt(drowRigaOrdine("tt_numero")), NTSCInt(drowRigaOrdine("tt_riga")), dttMovordOrd, dttMovordImp, IIf(bModMES Or bModMES_WMS, True, False)) Then Continue For
                    '*************************

                    If Not ImportaOrdini_CheckBeatreex(dttMovordOrd, dttMovordImp) Then Return False

                    If dttMovordOrd.Rows.Count = 0 Then
                        Continue For
                    End If

                    ' For "W" and ")" documents, mo_quapre is also subtracted. For mo_quant 10,
                    ' mo_quaeva 3 and mo_quapre 2, dQtaDaEvad is 5 there and 7 for other types.
                    For Each dtrQtaDaEvad As DataRow In dttMovordOrd.Rows

                        If dttET.Rows(0).Item("et_tipork").ToString = "W" OrElse dttET.Rows(0).Item("et_tipork").ToString = ")" Then
                            dQtaDaEvad = NTSCDec(dtrQtaDaEvad("mo_quant")) - NTSCDec(dtrQtaDaEvad("mo_quaeva")) - NTSCDec(dtrQtaDaEvad("mo_quapre"))
                        Else
                            dQtaDaEvad = NTSCDec(dtrQtaDaEvad("mo_quant")) - NTSCDec(dtrQtaDaEvad("mo_quaeva"))
                        End If

                        bQtaRichiestaSuperiore = False

                        ' When the requested tt_quadaeva differs from dQtaDaEvad, bAllQtaEvasa is
                        ' False, and bQtaRichiestaSuperiore becomes True only when the request is
                        ' larger: 5 against a request of 6 sets it. When they are equal, the row
                        ' is treated as complete unless the bModTCO check below finds a
                        ' difference.
                        If dQtaDaEvad <> NTSCDec(drowRigaOrdine("tt_quadaeva")) Then
                            bAllQtaEvasa = False
                            If dQtaDaEvad < NTSCDec(drowRigaOrdine("tt_quadaeva")) Then bQtaRichiestaSuperiore = True
                        Else
                            dRis = dttMovordImp.Select("mo_riga = " & dtrQtaDaEvad("mo_riga").ToString)
                            ' Under bModTCO with a matching imp row, bAllQtaEvasa stays True only
                            ' if all 24 pairs mo_quant01..24 and tt_quadaeva01..24 are equal; the
                            ' first mismatch sets it False and ends the loop.
                            If Not bModTCO OrElse dRis.Length = 0 Then
                                bAllQtaEvasa = True
                            Else
                                '**********GESTIONE COERENZA PER MODIFICA TCO
                                For i = 1 To 24
                                    If NTSCDec(dRis(0).Item("mo_quant" & i.ToString("00"))) <> NTSCDec(drowRigaOrdine("tt_quadaeva" & i.ToString("00"))) Then
                                        bAllQtaEvasa = False
                                        Exit For
                                    Else
                                        bAllQtaEvasa = True
                                    End If
                                Next

                            End If

                        End If

                        'se <> = 0 allora sto importando degli impegni con un movimento di tipo 3
                        'per saltare le lavorazioni, quindi imposto a true bAllQtaEvasa
                        If NTSCInt(drowRigaOrdine("tt_riga")) = 0 Then bAllQtaEvasa = True

                        'vado a controllare species per capire se sono in GL
                        If NTSCStr(dttET.Rows(0).Item("et_tipork").ToString()) = "T" Then
                            nNumMagazLavoraz = -1
                            bSaltaVarScaricoLav = False
                            bScaricoLavoraz = False
                            If nNumMagazLavoraz = -1 Then
                                If bNoAttribRifCLav Then
                                    nNumMagazLavoraz = 0
                                Else
                                    nNumMagazLavoraz = CheckScaricoLavorazioneRiga(NTSCInt(dtrQtaDaEvad("mo_magaz")), bScaricoLavoraz)
                                    If nNumMagazLavoraz = 0 Then
                                        nNumMagazLavoraz = CheckScaricoCLavAttivo()
                                        If nNumMagazLavoraz <> 0 Then bSaltaVarScaricoLav = True
                                    End If
                                End If
                            End If
                        End If

                        ' Working copies handed to ScriviRigaOrd. For lines with ar_gesfasi "S",
                        ' the count is zeroed under either of the two conditions below. For "T"
                        ' documents the call passes 0 anyway, so this zeroing affects the call
                        ' only for other types.
                        nTmpScarMultLav = nNumMagazLavoraz
                        bTmpSaltaVarScaricoLav = bSaltaVarScaricoLav

                        If (dtrQtaDaEvad("ar_gesfasi").ToString = "S" And bSaltaVarScaricoLav) Then
                            nTmpScarMultLav = 0
                            bTmpSaltaVarScaricoLav = False
                        End If

                        If nNumMagazLavoraz <> 0 And dtrQtaDaEvad("ar_gesfasi").ToString = "S" And bScaricoLavoraz Then
                            nTmpScarMultLav = 0
                        End If

                        ' nIAEva is the ec_riga of the last dttEC row before this line is written.
                        ' The later selects use ec_riga > nIAEva, so they pick only rows added by
                        ' this ScriviRigaOrd call and not rows from earlier evasions of the same
                        ' line.
                        nIAEva = 0
                        If dttEC.Rows.Count > 0 Then
                            nIAEva = NTSCInt(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_riga"))
                        End If

                        ' Applies when the line has no mo_codappa but the header has one. If the
                        ' order's td_cig, td_cup or td_riferimpa differ from the header, or its
                        ' td_datordpa differs, the user is asked. YES copies et_codappa into the
                        ' line row. Any other answer jumps to ProssimaRigaOrdine, which also drops
                        ' the remaining lines of this selection row and skips the clears and the
                        ' accumulation after the loop.
                        If NTSCInt(dtrQtaDaEvad("mo_codappa")) = 0 AndAlso NTSCInt(dttET.Rows(0).Item("et_codappa")) <> 0 Then

                            Dim dttTestaCorr As New DataTable
                            oCldBoll.ControllaDatiAppaltoInOrdine(strDittaCorrente, NTSCStr(dtrQtaDaEvad("mo_tipork")), NTSCInt(dtrQtaDaEvad("mo_anno")), NTSCStr(dtrQtaDaEvad("mo_serie")), NTSCInt(dtrQtaDaEvad("mo_numord")), dttTestaCorr)

                            If Not (NTSCStr(dttTestaCorr.Rows(0).Item("td_cig")) = NTSCStr(dttET.Rows(0).Item("et_cig")) AndAlso _
                                   NTSCStr(dttTestaCorr.Rows(0).Item("td_cup")) = NTSCStr(dttET.Rows(0).Item("et_cup")) AndAlso _
                                   NTSCStr(dttTestaCorr.Rows(0).Item("td_riferimpa")) = NTSCStr(dttET.Rows(0).Item("et_riferimpa"))) _
                                  OrElse NTSCDate(dttTestaCorr.Rows(0).Item("td_datordpa")) <> NTSCDate(dttET.Rows(0).Item("et_datordpa")) Then

                                Dim strPAAutoAssRiga As String
                                strPAAutoAssRiga = oApp.Tr(Me, 132392929201069044, "Si sta cercando di inserire una riga con codice appalto/contratto = 0 e cig/cup/rifermeto ordine/data ordine diversi da quelli indicati in testata documento." & ControlChars.NewLine & "Ereditare il codice appalto/contratto dalla testata documento? (In caso negativo, la riga verrà scartata)")

                                Args = New NTSEventArgs("MSG_YESNO", strPAAutoAssRiga)
                                MyBase.ThrowRemoteEvent(Args)
                                If Args.RetValue = "YES" Then
                                    dtrQtaDaEvad("mo_codappa") = dttET.Rows(0).Item("et_codappa")
                                Else
                                    GoTo ProssimaRigaOrdine
                                End If
                            End If
                        End If

                        ' Writes the line into dttEC with its matching imp rows, the order's
                        ' td_scont1, td_scont2 and td_scopag, the requested quantity and
                        ' bAllQtaEvasa. The trailing False, 0 and False set this call apart from
                        ' the one for rowY rows, which passes True, the parent ec_riga and
                        ' bQtaRichiestaSuperiore. A False result leaves nothing more to do for
                        ' this line.
                        If ScriviRigaOrd(strTipo, dttEC, dtrQtaDaEvad, dttMovordImp.Select("mo_riga = " & dtrQtaDaEvad("mo_riga").ToString), _
                            NTSCDec(dtrTestAppoOrd.Rows(0).Item("td_scont1")), NTSCDec(dtrTestAppoOrd.Rows(0).Item("td_scont2")), NTSCDec(dtrTestAppoOrd.Rows(0).Item("td_scopag")), _
                            NTSCInt(IIf(dttET.Rows(0).Item("et_tipork").ToString = "T", 0, nTmpScarMultLav)), bTmpSaltaVarScaricoLav, NTSCDec(drowRigaOrdine("tt_quadaeva")), drowRigaOrdine("tt_flevasdaeva").ToString, bAllQtaEvasa, NTSCInt(dtrTestAppoOrd.Rows(0).Item("td_codese")), drowRigaOrdine, False, 0, False) Then

                            ' With strTipo "B", a non-blank tt_matric on the matching selection
                            ' row is split on '|'. Each piece gets its own MOVMATR row with
                            ' mma_quant 1 and mma_rigaa counting from 1, keyed to the last dttEC
                            ' row, which is the one just written. For example, "A1|A2" gives two
                            ' rows with mma_rigaa 1 and 2.
                            If strTipo = "B" Then
                                'Inserimento matricola
                                rowTmp = dttOrd_Copy.Select("tt_tipork = " & CStrSQL(NTSCStr(dtrQtaDaEvad("mo_tipork"))) & " AND tt_anno = " & NTSCInt(dtrQtaDaEvad("mo_anno")) & " AND tt_serie = " & CStrSQL(NTSCStr(dtrQtaDaEvad("mo_serie"))) & " AND tt_numero = " & NTSCInt(dtrQtaDaEvad("mo_numord")) & " AND tt_riga = " & NTSCInt(dtrQtaDaEvad("mo_riga")))
                                If rowTmp.Length > 0 AndAlso Not rowTmp(0).Item("tt_matric").Equals(DBNull.Value) AndAlso NTSCStr(rowTmp(0).Item("tt_matric")).Trim <> "" Then
                                    strMatricolePerRiga = NTSCStr(rowTmp(0).Item("tt_matric")).Split("|"c)
                                    'ciclo sull'array delle matricole e creo in MOVMATR
                                    For nCntMatric = 0 To strMatricolePerRiga.Length - 1
                                        dsShared.Tables("MOVMATR").Rows.Add(dsShared.Tables("MOVMATR").NewRow)
                                        With dsShared.Tables("MOVMATR").Rows(dsShared.Tables("MOVMATR").Rows.Count - 1)
                                            .Item("codditt") = strDittaCorrente
                                            .Item("mma_tipork") = NTSCStr(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_tipork"))
                                            .Item("mma_anno") = NTSCInt(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_anno"))
                                            .Item("mma_serie") = NTSCStr(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_serie"))
                                            .Item("mma_numdoc") = NTSCInt(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_numdoc"))
                                            .Item("mma_riga") = NTSCInt(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_riga"))
                                            .Item("mma_rigaa") = nCntMatric + 1
                                            .Item("mma_quant") = 1
                                            .Item("mma_matric") = strMatricolePerRiga(nCntMatric)
                                            .Item("mma_note") = System.DBNull.Value
                                        End With
                                    Next
                                    dsShared.Tables("MOVMATR").AcceptChanges()
                                End If
                            End If

                            ' Every dttEC row that refers to this order line through its ec_or*
                            ' fields gets the GAP field mapping from the line, including rows that
                            ' were present before this call.
                            Dim drOldRows() As DataRow = dttEC.Select("ec_ortipo = " & CStrSQL(dtrQtaDaEvad("mo_tipork")) & " AND ec_oranno = " & dtrQtaDaEvad("mo_anno").ToString & " AND ec_orserie = " & CStrSQL(dtrQtaDaEvad("mo_serie")) & " AND ec_ornum = " & dtrQtaDaEvad("mo_numord").ToString & " AND ec_orriga = " & dtrQtaDaEvad("mo_riga").ToString)
                            Dim i1 As Integer = 0
                            Do While i1 < drOldRows.Length
                                Dim dRowOldrows As DataRow = drOldRows(i1)

                                GAP_SetCorrispondenzaCampi_Evasione(False, dRowOldrows, dtrQtaDaEvad, dttGAP_Target)

                                i1 += 1
                            Loop


                            'CREAZIONE IMPEGNI COLLEGATI PER CONTO LAVORO
                            If dttET.Rows(0).Item("et_tipork").ToString() = "T" Then


                                ' Reads the rows linked to this order line, using type "Y" and the
                                ' selection row's year, series and number, into dttMovordY and
                                ' dttMovordY_Coll. A False result moves straight on to the next
                                ' selection row.
                                If Not oCldBoll.GetMovordY(strDittaCorrente, "Y", NTSCInt(drowRigaOrdine("tt_anno")), drowRigaOrdine("tt_serie").ToString, NTSCInt(drowRigaOrdine("tt_numero")), NTSCInt(dtrQtaDaEvad("mo_riga")), dttMovordY, dttMovordY_Coll) Then GoTo ProssimaRigaOrdine
                                Dim dttGAP_Source_Coll As DataTable = Nothing
                                Dim dttGAP_Target_Coll As DataTable = Nothing
                                ' The GAP mapping for the rowY rows is chosen from the first
                                ' dttMovordY row's type and series and from the first dttOrd_Copy
                                ' row's tt_tipobf and tt_conto. When no mapping is found, the main
                                ' dttGAP_Target is used.
                                If Not dttMovordY Is Nothing AndAlso dttMovordY.Rows.Count > 0 Then
                                    GAP_GetCorrispondenzaCampi_Evasione_ProduzioneCollegata(dttMovordY.Rows(0).Item("mo_tipork").ToString, dttMovordY.Rows(0).Item("mo_serie").ToString, NTSCInt(dttOrd_Copy.Rows(0).Item("tt_tipobf")), NTSCInt(dttOrd_Copy.Rows(0).Item("tt_conto")), dttGAP_Source_Coll, dttGAP_Target_Coll)
                                End If
                                If dttGAP_Target_Coll Is Nothing OrElse dttGAP_Target_Coll.Rows.Count = 0 Then dttGAP_Target_Coll = dttGAP_Target

                                If bModTCO Then
                                    'modifica ordine tco conto lavoro
                                    If Not oCldBoll.GetMovordY_TC(dttMovordY) Then GoTo ProssimaRigaOrdine
                                End If

                                ' This message only informs the user; processing continues with an
                                ' empty loop. An mo_codart of "D" with bEsplodiD off suppresses
                                ' it.
                                If dttMovordY.Rows.Count = 0 And Not (dtrQtaDaEvad("mo_codart").ToString.ToUpper = "D" And Not bEsplodiD) Then
                                    Args = New NTSEventArgs("", oApp.Tr(Me, 128708091518906250, "Non esistono impegni collegati ancora aperti per l'ordine di produzione acquisito n. |" & dtrQtaDaEvad("mo_numord").ToString & "|, riga |" & dtrQtaDaEvad("mo_riga").ToString & "|"))
                                    MyBase.ThrowRemoteEvent(Args)
                                End If

                                dRis = dttMovordImp.Select("mo_riga = " & dtrQtaDaEvad("mo_riga").ToString)


                                ' The three values are worked out again for every rowY, from the
                                ' rowY's own mo_magaz.
                                For Each rowY As DataRow In dttMovordY.Rows

                                    nNumMagazLavoraz = -1
                                    bSaltaVarScaricoLav = False
                                    bScaricoLavoraz = False
                                    If nNumMagazLavoraz = -1 Then
                                        If bNoAttribRifCLav Then
                                            nNumMagazLavoraz = 0
                                        Else
                                            nNumMagazLavoraz = CheckScaricoLavorazioneRiga(NTSCInt(rowY("mo_magaz")), bScaricoLavoraz)
                                            If nNumMagazLavoraz = 0 Then
                                                nNumMagazLavoraz = CheckScaricoCLavAttivo()
                                                If nNumMagazLavoraz <> 0 Then bSaltaVarScaricoLav = True
                                            End If
                                        End If
                                    End If
                                    nTmpScarMultLav = nNumMagazLavoraz
                                    bTmpSaltaVarScaricoLav = bSaltaVarScaricoLav

                                    Dim drOldRows_Coll() As DataRow
                                    ' Picks the dttEC rows that the ScriviRigaOrd call for this
                                    ' line has just added. Each of them produces one rowY write,
                                    ' tied to it through its ec_riga.
                                    drOldRows_Coll = dttEC.Select($"ec_riga > {nIAEva} AND ec_ortipo = " & CStrSQL(dtrQtaDaEvad("mo_tipork")) & " AND ec_oranno = " & dtrQtaDaEvad("mo_anno").ToString & " AND ec_orserie = " & CStrSQL(dtrQtaDaEvad("mo_serie")) & " AND ec_ornum = " & dtrQtaDaEvad("mo_numord").ToString & " AND ec_orriga = " & dtrQtaDaEvad("mo_riga").ToString)
                                    For Each dtrRowOldrows_Coll As DataRow In drOldRows_Coll
                                        ' The quantity scales with the written parent row: rowY
                                        ' mo_quant divided by the line's mo_quant, times the row's
                                        ' ec_quant, then rounded by ArrQtaDaUM for mo_ump. For 20,
                                        ' 10 and 4 this gives 8. A zero mo_quant gives 0 and
                                        ' avoids the division.
                                        If Not (bModTCO AndAlso NTSCInt(dtrRowOldrows_Coll("xxo_codtagl")) <> 0) OrElse dRis.Length = 0 Then


                                            strSalcon = NTSCStr(dtrRowOldrows_Coll("ec_salcon"))

                                            If NTSCDec(dtrQtaDaEvad("mo_quant")) <> 0 Then
                                                dUMSelected = ArrQtaDaUM(strDittaCorrente, NTSCStr(rowY("mo_ump")), (NTSCDec(rowY("mo_quant")) / NTSCDec(dtrQtaDaEvad("mo_quant"))) * NTSCDec(dtrRowOldrows_Coll("ec_quant")))
                                            Else
                                                dUMSelected = 0
                                            End If

                                        Else

                                            strSalcon = NTSCStr(dtrRowOldrows_Coll("ec_salcon"))

                                            nTcIndTagl = NTSCInt(rowY("mo_tcindtagl"))

                                            If NTSCDec(dRis(0)("mo_quant" & nTcIndTagl.ToString("00"))) <> 0 Then
                                                Dim dRisTC() As DataRow = dttECTC.Select("ec_riga = " & NTSCInt(dtrRowOldrows_Coll("ec_riga")))
                                                If dRisTC.Length > 0 Then
                                                    dUMSelected = ArrDbl(NTSCDec(rowY("mo_quant")) / NTSCDec(dRis(0)("mo_quant" & nTcIndTagl.ToString("00"))) * NTSCDec(dRisTC(0).Item("ec_quant" & nTcIndTagl.ToString("00"))), 3)
                                                End If
                                            Else
                                                dUMSelected = 0
                                            End If

                                            ' Unless lConsentiEvasSuperioreTC is 1, a "C" becomes
                                            ' "S" when the request covers exactly what is left for
                                            ' that index. For mo_quant05 10, mo_quaeva05 4 and
                                            ' tt_quadaeva05 6, it becomes "S".
                                            If strSalcon = "C" AndAlso Not (lConsentiEvasSuperioreTC = 1) Then
                                                If NTSCDec(dRis(0)("mo_quant" & nTcIndTagl.ToString("00"))) - NTSCDec(dRis(0)("mo_quaeva" & nTcIndTagl.ToString("00"))) = NTSCDec(drowRigaOrdine("tt_quadaeva" & nTcIndTagl.ToString("00"))) Then
                                                    strSalcon = "S"
                                                End If
                                            End If

                                        End If

                                        ' Zeroes nTmpScarMultLav for rowY rows with ar_gesfasi
                                        ' "S". The next test, which checks the parent line's
                                        ' ar_gesfasi, applies only when
                                        ' bAttribRifCLavAttSuScarProdArtFasi is off.
                                        If nNumMagazLavoraz <> 0 And rowY("ar_gesfasi").ToString = "S" And bScaricoLavoraz Then nTmpScarMultLav = 0

                                        If Not bAttribRifCLavAttSuScarProdArtFasi Then
                                            If nNumMagazLavoraz <> 0 And dtrQtaDaEvad("ar_gesfasi").ToString = "S" And bScaricoLavoraz Then nTmpScarMultLav = 0
                                        End If


                                        ' The rowY is written into dttECIMP, not dttEC. The parent
                                        ' ec_riga passed here ties each of these rows to the dttEC
                                        ' row it was derived from.
                                        If ScriviRigaOrd(strTipo, dttECIMP, rowY, dttMovordImp.Select("mo_riga = " & dtrQtaDaEvad("mo_riga").ToString), _
                                            NTSCDec(dtrTestAppoOrd.Rows(0).Item("td_scont1")), NTSCDec(dtrTestAppoOrd.Rows(0).Item("td_scont2")), NTSCDec(dtrTestAppoOrd.Rows(0).Item("td_scopag")), _
                                            nTmpScarMultLav, bTmpSaltaVarScaricoLav, dUMSelected, strSalcon, False, NTSCInt(dtrTestAppoOrd.Rows(0).Item("td_codese")), drowRigaOrdine, True, NTSCInt(dtrRowOldrows_Coll("ec_riga")), bQtaRichiestaSuperiore) Then

                                            ' Every dttECIMP row referring to this rowY gets the
                                            ' GAP mapping chosen for the rowY rows.
                                            Dim drPreCompRows() As DataRow = dttECIMP.Select("ec_ortipo = " & CStrSQL(rowY("mo_tipork")) & " AND ec_oranno = " & rowY("mo_anno").ToString & " AND ec_orserie = " & CStrSQL(rowY("mo_serie")) & " AND ec_ornum = " & rowY("mo_numord").ToString & " AND ec_orriga = " & rowY("mo_riga").ToString)
                                            Dim i_kit As Integer = 0
                                            Do While i_kit < drPreCompRows.Length
                                                Dim dRowPreCompRows As DataRow = drPreCompRows(i_kit)

                                                GAP_SetCorrispondenzaCampi_Evasione(False, dRowPreCompRows, rowY, dttGAP_Target_Coll)

                                                i_kit += 1
                                            Loop
                                        End If

                                        ' Once bBloccoPerDisponibilita is True, both loops stop,
                                        ' leaving the remaining rowY rows unwritten.
                                        If bBloccoPerDisponibilita Then Exit For
                                    Next

                                    If bBloccoPerDisponibilita Then Exit For
                                Next
                                ' Cleared so that the next line's GetMovordY call starts from an
                                ' empty table.
                                dttMovordY.Clear()


                                ' The flag is reset first so the next line starts clear. Then the
                                ' last dttEC row, the parent line written above, is deleted and
                                ' AcceptChanges removes it from the table, and no ScriviRigaLav
                                ' rows are written for it.
                                If bBloccoPerDisponibilita Then
                                    bBloccoPerDisponibilita = False
                                    dttEC.Rows(dttEC.Rows.Count - 1).Delete()
                                    dttEC.AcceptChanges()

                                Else

                                    ' Each dttMovordY_Coll row is paired with every dttEC row just
                                    ' written for this line. nPercQta is that row's ec_quant
                                    ' divided by mo_quant minus mo_quaeva: 3 against 10 minus 4
                                    ' gives 0.5. When the difference is 0, nPercQta is 0.
                                    For Each rowY_Coll As DataRow In dttMovordY_Coll.Rows
                                        Dim drOldRows_Coll() As DataRow
                                        drOldRows_Coll = dttEC.Select($"ec_riga > {nIAEva} And ec_ortipo = " & CStrSQL(dtrQtaDaEvad("mo_tipork")) & " And ec_oranno = " & dtrQtaDaEvad("mo_anno").ToString & " And ec_orserie = " & CStrSQL(dtrQtaDaEvad("mo_serie")) & " And ec_ornum = " & dtrQtaDaEvad("mo_numord").ToString & " And ec_orriga = " & dtrQtaDaEvad("mo_riga").ToString)
                                        For Each dtrRowOldrows_Coll As DataRow In drOldRows_Coll
                                            strSalcon = NTSCStr(dtrRowOldrows_Coll("ec_salcon"))

                                            If NTSCDec(dtrQtaDaEvad("mo_quant")) - NTSCDec(dtrQtaDaEvad("mo_quaeva")) <> 0 Then
                                                nPercQta = NTSCDec(dtrRowOldrows_Coll("ec_quant")) / (NTSCDec(dtrQtaDaEvad("mo_quant")) - NTSCDec(dtrQtaDaEvad("mo_quaeva")))
                                            Else
                                                nPercQta = 0
                                            End If

                                            ScriviRigaLav(dtrRowOldrows_Coll, rowY_Coll, NTSCInt(dtrRowOldrows_Coll("ec_riga")), NTSCDec(dtrRowOldrows_Coll("ec_quant")), strSalcon, False, nPercQta)
                                        Next
                                    Next
                                End If

                                dttMovordY_Coll.Clear()

                            End If

                        End If

                    Next dtrQtaDaEvad

                    ' Emptied after the line loop so that the next GetMovord call starts from
                    ' empty tables.
                    dttMovordOrd.Clear()
                    dttMovordImp.Clear()

                    'Piede
                    If bRiportaPesoColliOrdine Then
                        ' The order header's packages and weights are added once for each
                        ' order whose selection rows get this far.
                        Dim strChiaveOrdPesoColli As String = strTipoOrdPrec & "|" & nAnnoOrdPrec.ToString & "|" & strSerieOrdPrec & "|" & nNumordOrdPrec.ToString
                        ' The key is built from the *Prec values set for this row. Because rowsOrd
                        ' is sorted by order key, the lines of one order are consecutive: three
                        ' lines of the same order add td_totcoll once. Barcode rows, and rows that
                        ' leave through Continue For or GoTo, add nothing.
                        If strChiaveOrdPesoColli <> strOrdPesoColliPrec Then
                            strOrdPesoColliPrec = strChiaveOrdPesoColli
                            With dtrTestAppoOrd.Rows(0)
                                nRicalcolaColli += NTSCDec(.Item("td_totcoll"))
                                nRicalcolaPesoLordo += NTSCDec(.Item("td_peso"))
                                dRicalcolaPesoNetto += NTSCDec(.Item("td_pesonetto"))
                            End With
                        End If
                    End If

                End If

ProssimaRigaOrdine:
            Next

            'Piede
            If bRiportaPesoColliOrdine Then
                ' The sums are added to what dttET already holds rather than replacing it. The
                ' three bCalcola flags are then cleared.
                With dttET.Rows(0)
                    .Item("et_totcoll") = NTSCDec(.Item("et_totcoll")) + nRicalcolaColli
                    .Item("et_peso") = NTSCDec(.Item("et_peso")) + nRicalcolaPesoLordo
                    .Item("et_pesonetto") = NTSCDec(.Item("et_pesonetto")) + dRicalcolaPesoNetto
                    bCalcolaColli = False
                    bCalcolaPesoLordo = False
                    bCalcolaPesoNetto = False
                End With
            End If

            ' Both buffers are reported only after every row has been processed, in one NTSBigBox
            ' message each.
            If strScriviRigaOrdErr.Length > 0 Then
                Args = New NTSEventArgs("NTSBigBox", oApp.Tr(Me, 131522667289495256, "Non è possibile evadere più volte la stessa riga d'ordine." & ControlChars.NewLine & _
                    "Le seguenti righe verranno scartate:") & ControlChars.NewLine & strScriviRigaOrdErr.ToString())
                MyBase.ThrowRemoteEvent(Args)
            End If

            If strScriviRigaOrd_ErroreSpedizioni.Length > 0 Then
                Args = New NTSEventArgs("NTSBigBox", oApp.Tr(Me, 133613624976116575, "Non è possibile evadere righe associate a una spedizione diversa da quella del documento." & ControlChars.NewLine & _
                    "Le seguenti righe verranno scartate:") & ControlChars.NewLine & strScriviRigaOrd_ErroreSpedizioni.ToString())
                MyBase.ThrowRemoteEvent(Args)
            End If

            ' Gets the two ec_riga values taken before the import, nRecSaveInd and nIndTEC.
            If Not ImportaOrdini_SistemaProjectManagement(nRecSaveInd, nIndTEC) Then Return False

            ' Closes the phase opened by TESTA_InitSetFileds. Finally calls it again, so on
            ' success it runs twice.
            TESTA_EndSetFileds(dttET.Rows(0))

            ImportaOrdini_ImpostaFlagKitDaordini()

            ' Any False from here on ends the method with rows already written still in dttEC; the
            ' Catch block deletes a row only when an exception occurs.
            If Not ImportaOrdini_EliminaMultipleEvasioniASaldo() Then Return False

            If Not ImportaOrdini_AggiungiRigheDescrittiveDropShipping() Then Return False

            ImportaOrdini_AggiungiBloccoConcorrenzaOggetti(dttMovordToSaveOrd)

            ' Cleared right before CalcolaTotali, so the totals are computed once, with every
            ' imported row in place.
            bNoCalcolaTotali = False

            CalcolaTotali()

            If Not ImportaOrdini_CalcolaPiedeDropShipping(bDropShipping) Then Return False

            Return True

        Catch ex As Exception
            ' Only the last dttEC row is deleted, and only when bNewRec is False; rows written
            ' earlier in the same call remain. GestErr then reports the exception.
            If Not bNewRec AndAlso dttEC.Rows.Count > 0 Then dttEC.Rows(dttEC.Rows.Count - 1).Delete()
            GestErr(ex, Me, "")
            Return False
        Finally
            ' Runs after every Return inside the Try as well, so each exit path resets the import
            ' flags, disposes the work tables and calls dsShared.AcceptChanges.
            If dttET IsNot Nothing AndAlso dttET.Rows.Count > 0 Then

                TESTA_EndSetFileds(dttET.Rows(0))
            End If
            bNoCalcolaTotali = False
            bInImportRigheOrd = False
            bInImportOrdini = False
            bMessaggioInImportazioneOrdini = False
            bMsgInImportazioneOrdiniGiaVis = False
            ' bMultiOrd holds what ImportaOrdini_AnnullaEffettoOpzioneConsMultiEvasRigheOrdNote
            ' returned and is written back here, except when strTipo is "R" or "B".
            If strTipo <> "R" AndAlso strTipo <> "B" Then
                bConsMultiEvasRigheOrdNote = bMultiOrd
            End If
            ' Commits every pending change in every table of dsShared, whichever way the method
            ' exits.
            dsShared.AcceptChanges()
            dtrTestAppoOrd.Clear()
            dtrTestAppoOrd.Dispose()

            dttOrd_Copy.Clear()
            dttOrd_Copy.Dispose()

            dttMovordToDrop.Clear()
            dttMovordToDrop.Dispose()

            dttMovordOrd.Clear()
            dttMovordOrd.Dispose()

            dttMovordImp.Clear()
            dttMovordImp.Dispose()

            dttMovordY.Clear()
            dttMovordY.Dispose()

            dttMovordY_Coll.Clear()
            dttMovordY_Coll.Dispose()

            dttMovordToSaveOrd.Clear()
            dttMovordToSaveOrd.Dispose()
            oGroupByToSaveOrd = Nothing
            dttGAP_Source = Nothing
            dttGAP_Target = Nothing
            ' Restores the bInNuovoDocSilent value saved at entry.
            bInNuovoDocSilent = bUpdateCampiOut_dopoRagSoc
        End Try

    End Function

End Class
