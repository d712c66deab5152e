' Builds one production load document from the selected production advances: it picks the advance
' rows, narrows them to a single account when needed, then writes a load row and its linked unload
' rows for each final activity. Each row's amounts come from the order rows, with cascading row
' and header discounts, foreign-currency conversion, commissions, weights and an optional new
' price search. Rows are staged in temporary tables identified by instance ids obtained from
' oCldAvst and are then loaded into the CLEVEBOLL object, which computes totals and saves the
' document once after the loop. On a failure the saved copy of the advance rows is handed to
' RipristinaAvlavp, and the Finally block releases the instance ids and closes the log.
Imports SytaVan.CLN__STD

Partial Public Class CLEDBAVST
    Inherits CLE__BASN

    ''' <summary>
    ''' Returns True only when the last statement of the Try is reached. Every early Exit Function
    ''' or Return False, and the Catch branch that raises an event instead of rethrowing, leaves the
    ''' result False. The only value handed back to the caller through a ByRef parameter is the
    ''' summary text in stredConferma. lProgr is reused inside the loop as the progressive of each
    ''' activity being processed.
    ''' </summary>
    Public Overridable Function RecordVersa(ByVal strChiamante As String, ByVal strElencoCentri As String, ByVal lIITTTabcent As Integer, ByVal lIITTStq As Integer, ByVal lIITTnnmatr As Integer, ByVal bctrFocusAdEnd As Boolean, ByVal strSerieDoc As String, ByVal bStampaEtichette As Boolean, ByVal nCheckEsistenzaU As Integer, ByRef stredConferma As String, ByVal bApriVeboll As Boolean, ByVal lProgr As Integer, ByVal strDitta As String) As Boolean

        Dim bScaricoIntermedio As Boolean
        Dim bScaricoFinale As Boolean
        Dim bCabiataVistaModificaMat As Boolean
        Dim bTerzista As Boolean
        Dim bSI As Boolean
        Dim dCambio As Decimal
        Dim dScontoAss As Decimal
        Dim dSconCassa As Decimal
        Dim dScontoPag As Decimal
        Dim dEsistZero As Decimal
        Dim dpesolordo23 As Decimal
        Dim dQuantitaCollPesoNetBB As Decimal
        Dim bimpscorpotatprcaricobollanumput As Decimal
        Dim bimpscorpotatprcaricobollanumputdoppvalconto As Decimal
        Dim dprodbprelist As Decimal
        Dim dpreivabolla As Decimal
        Dim dzzprezzocaricobollavalconto As Decimal
        Dim dzzprezzocaricobolla As Decimal
        Dim dzzprovacc As Decimal
        Dim dzzprovacc2 As Decimal
        Dim dpqDifferenzaTonCarSegno As Decimal
        Dim dpqDifferenzaconvCarSegno As Decimal
        Dim dQuantita As Decimal
        Dim dColli As Decimal
        Dim dRecupEvasione As Decimal
        Dim dRecupEvasioneconv As Decimal
        Dim dEvasoConv As Decimal
        Dim bboltappad1 As Decimal
        Dim bboltappad2 As Decimal
        Dim bboltappad3 As Decimal
        Dim bboltappad4 As Decimal
        Dim bboltappad5 As Decimal
        Dim bboltappad6 As Decimal
        Dim dvaloreNoRicalcoloCon1Man As Decimal
        Dim derivatapercbollacu As Decimal
        Dim dImpProvv1 As Decimal
        Dim dImpProvv2 As Decimal
        Dim lIITTMMTRANS As Integer
        Dim nIITTMMTRANS As Integer
        Dim nIITTMOVMATRScar As Integer
        Dim nIITTMOVMATRScarPrec As Integer
        Dim nIITTMMLAVCE As Integer
        Dim lIITTMMLAVCE As Integer
        Dim lIITTMOVMATR As Integer
        Dim nIITTMOVMATR As Integer
        Dim nRigaDoc As Integer
        Dim lNumDoc As Integer
        Dim lCentroSel As Integer
        Dim nPassoRiga As Integer
        Dim nPeacCashC As Integer
        Dim nMatrBollaDest As Integer
        Dim nCamp As Integer
        Dim nRigaBody As Integer
        Dim lConto As Integer
        Dim nRigaDocB As Integer
        Dim nNumord As Integer
        Dim nRigaDocS As Integer
        Dim nCausBcarScapCopy As Integer
        Dim nCausBcarScap As Integer
        Dim nCausBcarProd As Integer
        Dim bidivaforscr As Integer
        Dim nConfermaCarico As Integer
        Dim nListinoMov As Integer
        Dim nMatrRecDest As Integer
        Dim nMagOrig As Integer
        Dim nMagOrigCopySaveL As Integer
        Dim nMagOrigCopy As Integer
        Dim nMagOrigCopySavel2 As Integer
        Dim nMagOrigIntermCopy As Integer
        Dim nMagOrigIntermCopySave As Integer
        Dim nCodvalu As Integer
        Dim bcaricobollaricimp As String
        Dim strMsg As String
        Dim scodpaesebolla As String
        Dim sRichiediCliForLavest As String = ""
        Dim sCalcCondNewBnaver As String = ""
        Dim market As NTSCondCommerciali

        Dim dsAVLAVP As DataSet = Nothing
        Dim lNumDocCarico As Integer = 0
        Dim dsAvlavpMovord As DataSet = Nothing
        Dim ods As DataSet = Nothing
        Dim dsMOVORD As DataSet = Nothing
        Dim dsMovAvlavp As DataSet = Nothing
        Dim dsBodyEstratto As DataSet = Nothing
        Dim dsRickuTTSTQ As DataSet = Nothing
        Dim lDestDiv As Integer = 0
        Dim oExtVeboll As CLEVEBOLL = Nothing
        Dim evYesNo As NTSEventArgs = Nothing
        Dim dsLottiCarico As DataSet = Nothing
        Dim dsLottiScarico As DataSet = Nothing
        Dim strNumDocCreati As String = ""
        Dim strSerieDocCreati As String = ""
        Dim lNumeroDocumenteVeboll As Integer = 0
        Dim nCountLogDocu As Integer = 0
        Dim dsAvlavpSalvato As DataSet = Nothing
        Dim nNumDocCreati As Integer = 0
        Dim nNumDocErr As Integer = 0
        Dim LogInizio As Boolean = False

        Try
            ' Prepares oExtVeboll, the document object that later receives the staged rows,
            ' computes totals and saves.
            InitExtVeboll(strDitta, oExtVeboll)

            ' LeggePeac fills nPeacCashC, which is used later as the price list when the setting
            ' in sRichiediCliForLavest is "1".
            If Not LeggePeac(nPeacCashC, strDitta) Then Exit Function

            '------------------------------------------------------------------
            'Resetto le istanze della lista di table nella struttura parametri 
            '------------------------------------------------------------------
            oCldAvst.ResetTblInstId("TTTABCENT", False, lIITTTabcent)
            ' Clears the three instance tables whose ids the caller passed in, so this run starts
            ' without rows left over from a previous one.
            oCldAvst.ResetTblInstId("TTSTQ", False, lIITTStq)
            oCldAvst.ResetTblInstId("TTNNMATR", False, lIITTnnmatr)
            ' Each call obtains an instance id for the named temporary table. The l/n pairs keep
            ' load ("T") and unload ("U") rows in separate instances, which are passed in pairs to
            ' ValorizzaCaricoProduzione, CaricaDatatable and the resets.
            lIITTMOVMATR = oCldAvst.GetTblInstId("TTMOVMATR", False)
            nIITTMOVMATR = oCldAvst.GetTblInstId("TTMOVMATR", False)
            nIITTMMLAVCE = oCldAvst.GetTblInstId("MMLAVCE", False)
            lIITTMMLAVCE = oCldAvst.GetTblInstId("MMLAVCE", False)
            lIITTMMTRANS = oCldAvst.GetTblInstId("MMTRANS", False)
            nIITTMMTRANS = oCldAvst.GetTblInstId("MMTRANS", False)

            '------------------------------------------------------
            'DI SEGUITO ESECUZIONE DELLE 
            'SELECT DEI VARI RECORD SELEZIONATI PER IL VERSAMENTO
            '------------------------------------------------------

            If Not SelezioneDati(strElencoCentri, lIITTTabcent, lProgr, lCentroSel, nRigaDoc, strDitta) Then Exit Function

            ' Prepara fills the row step, the intermediate and final unload flags, the destination
            ' mode in nMatrBollaDest and the two option strings used for price search and
            ' valuation.
            Prepara(nPassoRiga, bScaricoIntermedio, nMatrBollaDest, sRichiediCliForLavest, sCalcCondNewBnaver, bScaricoFinale)

            'avanzamenti selezionati
            oCldAvst.RecordVersaGetAvlavp(strDitta, lProgr, strElencoCentri, lCentroSel, dsAVLAVP)

            ' When there are no advance rows to process, the user is told and the run stops before
            ' anything is written or the log is opened.
            If dsAVLAVP.Tables("AVLAVP").Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128858959142767948, "Non esistono lavorazioni da versare nella tabella delle lavorazioni eseguite." & vbCrLf & "Operazione annullata.")))
                Return False
            End If

            ' A nonzero lCentroSel means a single center was chosen, and its rows may belong to
            ' several accounts; one document can carry only one account, so the rows are grouped
            ' by ko_conto.
            If lCentroSel <> 0 Then 'se le righe sono riferite a conti diversi si deve selezionare un conto
                Dim oGroupBy As CLEGROUPBY = Nothing
                Dim selTbl As New DataTable

                oGroupBy = New CLEGROUPBY
                selTbl.Clear()
                selTbl.Dispose()
                If oGroupBy.NTSGroupBy(dsAVLAVP.Tables("AVLAVP"), selTbl, "ko_conto", "", "ko_conto") Then
                    ' The question is asked only when the grouping yields more than one account;
                    ' with one account every row is kept.
                    If selTbl.Rows.Count > 1 Then
                        evYesNo = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 130546406527963171, "Attenzione!" & vbCrLf & "Le righe relative al centro '|" & lCentroSel.ToString & "|'" & vbCrLf & "sono riferite a conti diversi." & vbCrLf & "Procede con la selezione di un conto?"))
                        ThrowRemoteEvent(evYesNo)
                        If evYesNo.RetValue = "YES" Then
                            For nCamp = 0 To selTbl.Rows.Count - 1
                                With selTbl.Rows(nCamp)
                                    ' Builds the comma-separated account list for the selection
                                    ' form in the field strContiRecordVersaGetAvlavp, with no
                                    ' comma after the last item; accounts 100 and 200 give
                                    ' "100,200". The text is appended to whatever the field
                                    ' already holds.
                                    strContiRecordVersaGetAvlavp += CLN__STD.NTSCStr(.Item("ko_conto")) & IIf(nCamp < selTbl.Rows.Count - 1, ",", "").ToString
                                End With
                            Next
                            selTbl.Clear()
                            selTbl.Dispose()
                            'richiamo una form di selezione conto cliente/fornitore
                            ThrowRemoteEvent(New NTSEventArgs("FORMSSECO:", ""))
                            If bFRMDBSECOAnnullato Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130546443808406155, "Operazione annullata.")))
                                Return False
                            End If
                            ' Rows belonging to the other accounts are deleted from the end
                            ' backwards, so removing a row does not shift the index of rows still
                            ' to be visited.
                            For nCamp = dsAVLAVP.Tables("AVLAVP").Rows.Count - 1 To 0 Step -1
                                With dsAVLAVP.Tables("AVLAVP").Rows(nCamp)
                                    If CLN__STD.NTSCInt(.Item("ko_conto")) <> lContoRecordVersaGetAvlavp Then .Delete()
                                End With
                            Next
                            ' AcceptChanges turns the deletions into real removals, so later code
                            ' that counts or iterates the table no longer sees those rows.
                            dsAVLAVP.Tables("AVLAVP").AcceptChanges()
                        Else
                            selTbl.Clear()
                            selTbl.Dispose()
                            ' Answering No to the account question cancels the whole run.
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130546408526888896, "Operazione annullata.")))
                            Return False
                        End If
                    End If
                End If
                selTbl.Clear()
                selTbl.Dispose()
            End If

            'salvo dataset restante nel caso di 
            'rollback per mancato carico da produzione
            dsAvlavpSalvato = dsAVLAVP.Copy

            If Not PreparaRecordVersabili(dsAVLAVP, lIITTStq, strDitta, nRigaDoc) Then Exit Function

            ' TTSTQ holds the activities that can be versed, one row per advance progressive; an
            ' empty table ends the run before the log is started.
            oCldAvst.RecordVersaGetTTStq(strDitta, lIITTStq, dsRickuTTSTQ)
            If dsRickuTTSTQ.Tables("TTSTQ").Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128877410405322652, "Non esistono attività 'Finali' e 'Completate' valide da versare." & vbCrLf & "Operazione annullata.")))
                bctrFocusAdEnd = True
                Return False
            End If

            'Inizio log
            If Not LogStart("BNDBAVMG", "Avenzamento e versamenti produzione") Then Return False
            LogInizio = True

            ' The order header is read from the order keys of the first TTSTQ row only. Its
            ' causals, warehouses, discounts, currency, account and destination are then applied
            ' to the rows of every activity in the loop.
            oCldAvst.RecodVersaGetTestord(strDitta, CLN__STD.NTSCStr(dsRickuTTSTQ.Tables("TTSTQ").Rows(0)("lce_oranno")), CLN__STD.NTSCStr(dsRickuTTSTQ.Tables("TTSTQ").Rows(0)("lce_orserie")), CLN__STD.NTSCStr(dsRickuTTSTQ.Tables("TTSTQ").Rows(0)("lce_ornum")), dsMOVORD)
            oCldAvst.RecodVersaGetTabtpbf(strDitta, CLN__STD.NTSCStr(dsMOVORD.Tables("TESTORD").Rows(0)("td_tipobf")), ods)
            ' tb_tcaumag becomes the causal for the load rows written at 379, and tb_tcauscap
            ' becomes the causal for the unload rows written at 566.
            nCausBcarScap = CLN__STD.NTSCInt(ods.Tables("TABTPBF").Rows(0)("tb_tcaumag"))
            nCausBcarProd = CLN__STD.NTSCInt(ods.Tables("TABTPBF").Rows(0)("tb_tcauscap"))
            nMagOrig = CLN__STD.NTSCInt(dsMOVORD.Tables("TESTORD").Rows(0)("td_magaz"))
            nMagOrigCopy = CLN__STD.NTSCInt(dsMOVORD.Tables("TESTORD").Rows(0)("td_magaz2"))
            nMagOrigIntermCopy = CLN__STD.NTSCInt(dsMOVORD.Tables("TESTORD").Rows(0)("td_magimp"))
            ' The header warehouses are saved here because nMagOrig, nMagOrigCopy and
            ' nMagOrigIntermCopy are overwritten row by row inside the loop and must be restored
            ' for each new activity.
            nMagOrigCopySaveL = nMagOrig
            nMagOrigCopySavel2 = nMagOrigCopy
            nMagOrigIntermCopySave = nMagOrigIntermCopy
            nCausBcarScapCopy = nCausBcarScap

            dScontoAss = CLN__STD.NTSCDec(dsMOVORD.Tables("TESTORD").Rows(0)("td_scont1"))
            dSconCassa = CLN__STD.NTSCDec(dsMOVORD.Tables("TESTORD").Rows(0)("td_scont2"))
            dScontoPag = CLN__STD.NTSCDec(dsMOVORD.Tables("TESTORD").Rows(0)("td_scopag"))
            nListinoMov = CLN__STD.NTSCInt(dsMOVORD.Tables("TESTORD").Rows(0)("td_listino"))
            ' The document is treated as foreign currency when the header currency code td_valuta
            ' is nonzero; bSI then drives every price conversion below.
            bSI = CBool(IIf(CLN__STD.NTSCInt(dsMOVORD.Tables("TESTORD").Rows(0)("td_valuta")) <> 0, True, False))
            nCodvalu = CLN__STD.NTSCInt(dsMOVORD.Tables("TESTORD").Rows(0)("td_valuta"))
            dCambio = CLN__STD.NTSCDec(dsMOVORD.Tables("TESTORD").Rows(0)("td_cambio"))
            lConto = CLN__STD.NTSCInt(dsMOVORD.Tables("TESTORD").Rows(0)("td_conto"))
            lDestDiv = CLN__STD.NTSCInt(dsMOVORD.Tables("TESTORD").Rows(0)("td_coddest"))

            ' IsTerzista is checked against the header's td_magimp warehouse; the result is passed
            ' to ScriviLavcent and ValorizzaCaricoProduzione.
            bTerzista = IsTerzista(CLN__STD.NTSCInt(dsMOVORD.Tables("TESTORD").Rows(0)("td_magimp")), strDitta)

            ' The numbering for type "T", the given series and the current year is read and then
            ' updated. A result of zero means no usable number was obtained, and the run stops
            ' before any header is written.
            nNumord = oCldAvst.LegNuma(strDitta, "T", strSerieDoc, CLN__STD.NTSCInt(Year(Now)), True)
            nNumord = oCldAvst.AggNuma(strDitta, "T", strSerieDoc, CLN__STD.NTSCInt(Year(Now)), nNumord, False, True, "", Nothing)
            If nNumord = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128871987490675865, "Attenzione! numerazione dei 'Carichi di produzione' (serie '|" & strSerieDoc & "|, anno |" & Year(Now) & "|) errara. Controllare nella tabella Numerazioni. Operazione annullata.")))
                Return False
            End If

            'scrivo testata
            If Not ScriviTestmag(dsMOVORD.Tables("TESTORD").Rows(0), oExtVeboll, strSerieDoc, nNumord, lNumDoc, nCausBcarScap, nCausBcarProd, strDitta) Then Return False

            ' Row counters restart at zero; nRigaDoc grows by nPassoRiga for each activity, while
            ' unload rows take their number from mo_riga.
            nRigaDoc = 0
            nRigaDocB = 0
            nRigaDocS = 0

            ' One load row plus its linked unload rows is produced for each activity in TTSTQ, all
            ' in the same document numbered nNumord.
            For nCamp = 0 To dsRickuTTSTQ.Tables("TTSTQ").Rows.Count - 1
                lProgr = CLN__STD.NTSCInt(dsRickuTTSTQ.Tables("TTSTQ").Rows(nCamp)("lce_progr"))

                nIITTMOVMATRScarPrec = 0
                nIITTMOVMATRScar = 0
                bCabiataVistaModificaMat = False
                ' The setting CaricoProdModificaScarichi turns on editing of the linked unloads.
                ' It is then switched off when the progressive is zero, or when the advance row
                ' has lce_modmat equal to "N".
                If CLN__STD.NTSCInt(oCldAvst.GetSettingBus("BSDBAVMG", "Opzioni", ".", "CaricoProdModificaScarichi", "0", " ", "0")) <> 0 Then bCabiataVistaModificaMat = True

                If lProgr = 0 Then bCabiataVistaModificaMat = False
                If lProgr <> 0 And bCabiataVistaModificaMat Then

                    oCldAvst.RecordVersaGetAvlavpModMat(strDitta, lProgr, ods)

                    If CLN__STD.NTSCStr(ods.Tables("AVLAVP").Rows(0)("lce_modmat")) = "N" Then bCabiataVistaModificaMat = False

                    'lancio form di modifica scarichi per l'avanzamento solo se bCabiataVistaModificaMat = True
                    If bCabiataVistaModificaMat Then
                        ' ComunqueInsertMotrans is called on every branch, so the two MOTRANS
                        ' instance ids are always filled before the unload lots are compiled and
                        ' before the linked rows are extracted at 389.
                        ComunqueInsertMotrans(nIITTMOVMATRScarPrec, nIITTMOVMATRScar, lProgr, strDitta)
                        ' If the user cancels or the edit fails, the advance rows are restored
                        ' from the copy saved before processing and the run stops.
                        If Not ModificaScarichiCollegati(strChiamante, nIITTMOVMATRScarPrec, nIITTMOVMATRScar, lProgr, strDitta, sRichiediCliForLavest, nPeacCashC, nCodvalu, dCambio) Then
                            'Ripristino l'Ultima versione di avlavp: ossia solo quella completa o quella parziale
                            oCldAvst.RipristinaAvlavp(dsAvlavpSalvato)
                            Return False
                        End If
                    Else
                        ComunqueInsertMotrans(nIITTMOVMATRScarPrec, nIITTMOVMATRScar, lProgr, strDitta)
                    End If
                Else
                    ComunqueInsertMotrans(nIITTMOVMATRScarPrec, nIITTMOVMATRScar, lProgr, strDitta)
                End If

                ' Lots and serials for the unload side ("U") are compiled first into
                ' dsLottiScarico. Row and order keys are zero here because they apply to all the
                ' linked unloads together.
                If Not CompilaLottiMatricoleScarichi(strChiamante, Year(Now), strSerieDoc, nNumord, "U", strDitta, nIITTMOVMATR, nIITTMOVMATRScar, nPassoRiga, dsLottiScarico, 0, 0, "", 0, 0) Then
                    'Ripristino l'Ultima versione di avlavp: ossia solo quella completa o quella parziale
                    oCldAvst.RipristinaAvlavp(dsUltimoAvanzamentoCompletato)
                    Return False
                End If

                'info necessarie dagli avanzamenti selezionati
                oCldAvst.RecodVersaGetAvlavp(strDitta, CLN__STD.NTSCStr(dsRickuTTSTQ.Tables("TTSTQ").Rows(nCamp)("lce_progr")), dsMovAvlavp)

                ' When bCheckQtaFasiFinale is set, the previously evaded quantity is taken as
                ' zero; otherwise it is read from the advances with the same barcode. dEvasoConv
                ' is set from dRecupEvasione, and dRecupEvasione is also used to scale each unload
                ' row at 406.
                If bCheckQtaFasiFinale Then
                    dEvasoConv = 0
                    dRecupEvasioneconv = 0
                Else
                    oCldAvst.RecodVersaGetEvasoAvlavp(strDitta, CLN__STD.NTSCStr(dsMovAvlavp.Tables("MOVORD").Rows(0)("lce_barcode")), CLN__STD.NTSCStr(dsRickuTTSTQ.Tables("TTSTQ").Rows(nCamp)("lce_progr")), ods)
                    dRecupEvasione = CLN__STD.NTSCDec(ods.Tables("AVLAVP").Rows(0)("EVASO"))
                    dEvasoConv = dRecupEvasione
                End If

                With dsMovAvlavp.Tables("MOVORD").Rows(0)
                    ' Converts the evaded quantity into the row's other unit of measure, giving
                    ' dRecupEvasioneconv, which is used when the remaining quantity is computed in
                    ' that unit.
                    CType(oCleComm, CLELBMENU).ConvQuantUM(strDitta, CLN__STD.NTSCStr(.Item("mo_codart")), CLN__STD.NTSCStr(.Item("mo_ump")), dEvasoConv, CLN__STD.NTSCDec(.Item("mo_misura1")), CLN__STD.NTSCDec(.Item("mo_misura2")), CLN__STD.NTSCDec(.Item("mo_misura3")), CLN__STD.NTSCStr(.Item("mo_unmis")), dRecupEvasioneconv, "", -1, ".", ".", -1D, ".", -1D, ".", ".")

                    ' The load row number advances by the step each time; with a step of 10 the
                    ' activities get rows 10, 20, 30, and the unload rows link to that value.
                    nRigaDoc += nPassoRiga

                    'scrivo lotti/matricole
                    If Not CompilaLottiMatricoleScarichi(strChiamante, Year(Now), strSerieDoc, nNumord, "T", strDitta, lIITTMOVMATR, nIITTMOVMATRScarPrec, nPassoRiga, dsLottiCarico, nRigaDoc, CLN__STD.NTSCInt(.Item("mo_anno")), CLN__STD.NTSCStr(.Item("mo_serie")), CLN__STD.NTSCInt(.Item("mo_numord")), CLN__STD.NTSCInt(.Item("mo_riga"))) Then
                        'Ripristino l'Ultima versione di avlavp: ossia solo quella completa o quella parziale
                        oCldAvst.RipristinaAvlavp(dsUltimoAvanzamentoCompletato)
                        Return False
                    End If

                    ' The versed quantity lce_qtaesdav is rounded to 5 decimals, and dColli is its
                    ' conversion into the second unit.
                    dQuantita = CLN__STD.ArrDbl(CLN__STD.NTSCDec(.Item("lce_qtaesdav")), 5)

                    CType(oCleComm, CLELBMENU).ConvQuantUM(strDitta, CLN__STD.NTSCStr(.Item("mo_codart")), CLN__STD.NTSCStr(.Item("mo_ump")), dQuantita, CLN__STD.NTSCDec(.Item("mo_misura1")), CLN__STD.NTSCDec(.Item("mo_misura2")), CLN__STD.NTSCDec(.Item("mo_misura3")), CLN__STD.NTSCStr(.Item("mo_unmis")), dColli, "", -1, ".", ".", -1D, ".", -1D, ".", ".")

                    ' With lce_flevas "S" the quantity carried is what remains of the order row:
                    ' mo_quant 100 with 60 already evaded gives 40. Otherwise it is simply the
                    ' versed quantity, converted again for the second unit.
                    If CLN__STD.NTSCStr(dsRickuTTSTQ.Tables("TTSTQ").Rows(nCamp)("lce_flevas")) = "S" Then
                        dpqDifferenzaTonCarSegno = CLN__STD.NTSCDec(.Item("mo_quant")) - dEvasoConv
                        dpqDifferenzaconvCarSegno = CLN__STD.NTSCDec(.Item("mo_colli")) - dRecupEvasioneconv
                    Else
                        dpqDifferenzaTonCarSegno = dQuantita
                        CType(oCleComm, CLELBMENU).ConvQuantUM(strDitta, CLN__STD.NTSCStr(.Item("mo_codart")), CLN__STD.NTSCStr(.Item("mo_ump")), dQuantita, CLN__STD.NTSCDec(.Item("mo_misura1")), CLN__STD.NTSCDec(.Item("mo_misura2")), CLN__STD.NTSCDec(.Item("mo_misura3")), CLN__STD.NTSCStr(.Item("mo_unmis")), dpqDifferenzaconvCarSegno, "", -1, ".", ".", -1D, ".", -1D, ".", ".")
                    End If

                    ' Value is prorated from the row's unit value: mo_valore 200 over mo_quant 20
                    ' with a quantity of 5 gives 50. A zero order quantity yields zero, which also
                    ' avoids dividing by zero.
                    If CLN__STD.NTSCDec(.Item("mo_quant")) <> 0 Then
                        dvaloreNoRicalcoloCon1Man = CLN__STD.ArrDbl((CLN__STD.NTSCDec(.Item("mo_valore")) / CLN__STD.NTSCDec(.Item("mo_quant"))) * dpqDifferenzaTonCarSegno, oCldAvst.TrovaNdec(0))
                    Else
                        dvaloreNoRicalcoloCon1Man = 0
                    End If
                    dzzprezzocaricobolla = CLN__STD.NTSCDec(.Item("mo_prezzo"))
                    dpreivabolla = CLN__STD.NTSCDec(.Item("mo_preziva"))
                    dzzprezzocaricobollavalconto = CLN__STD.NTSCDec(.Item("mo_prezvalc"))
                    dprodbprelist = CLN__STD.NTSCDec(.Item("mo_prelist"))
                    bboltappad1 = CLN__STD.NTSCDec(.Item("mo_scont1"))
                    bboltappad2 = CLN__STD.NTSCDec(.Item("mo_scont2"))
                    bboltappad3 = CLN__STD.NTSCDec(.Item("mo_scont3"))
                    bboltappad4 = CLN__STD.NTSCDec(.Item("mo_scont4"))
                    bboltappad5 = CLN__STD.NTSCDec(.Item("mo_scont5"))
                    bboltappad6 = CLN__STD.NTSCDec(.Item("mo_scont6"))

                    dzzprovacc = CLN__STD.NTSCDec(.Item("mo_provv"))
                    dzzprovacc2 = CLN__STD.NTSCDec(.Item("mo_provv2"))

                    ' For a foreign-currency document the local price is recomputed from the
                    ' currency price mo_prezvalc with the header exchange rate and today's date,
                    ' replacing mo_prezzo.
                    If bSI Then
                        dzzprezzocaricobolla = oCldAvst.ConvImpValuta(strDitta, True, dzzprezzocaricobollavalconto, nCodvalu, CLN__STD.NTSCDate(Now), dCambio, False)
                    End If

                    bcaricobollaricimp = CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(.Item("mo_ricimp")) = "S", "S", "N"))

                    ' With intermediate unloading the warehouses come from the order row.
                    ' Otherwise the header values saved before the loop are restored, because the
                    ' unload loop of the previous activity may have changed them.
                    If bScaricoIntermedio Then
                        nMagOrig = CLN__STD.NTSCInt(.Item("mo_magaz"))
                        nMagOrigCopy = CLN__STD.NTSCInt(.Item("mo_magaz2"))
                    Else
                        nMagOrig = nMagOrigCopySaveL
                        nMagOrigCopy = nMagOrigCopySavel2
                        nMagOrigIntermCopy = nMagOrigIntermCopySave
                    End If
                    nCausBcarScapCopy = nCausBcarScap
                    bidivaforscr = CLN__STD.NTSCInt(.Item("mo_codiva"))

                    'sconto in cascata su riga e testata
                    If CLN__STD.NTSCStr(.Item("mo_umprz")) <> "S" Then
                        ' Worked case: price 10, quantity 5, mo_perqta 1 and row discount 10 give
                        ' 10*5*0.90 = 45. A header discount of 5 then gives 45*0.95 = 42.75, with
                        ' rounding from TrovaNdec(0) after each stage.
                        bimpscorpotatprcaricobollanumput = CLN__STD.ArrDbl(CLN__STD.ArrDbl(dzzprezzocaricobolla * dQuantita / CLN__STD.NTSCDec(.Item("mo_perqta")) * (100 - bboltappad1) / 100 * (100 - bboltappad2) / 100 * (100 - bboltappad3) / 100 * (100 - bboltappad4) / 100 * (100 - bboltappad5) / 100 * (100 - bboltappad6) / 100, oCldAvst.TrovaNdec(0)) * (100 - dScontoAss) / 100 * (100 - dSconCassa) / 100 * (100 - dScontoPag) / 100, oCldAvst.TrovaNdec(0))
                        'stesso calcolo con prezzo in valuta
                        bimpscorpotatprcaricobollanumputdoppvalconto = 0
                        ' The same cascade is repeated on the currency price and rounded with the
                        ' currency's decimals; when the document is not in currency this amount
                        ' stays zero.
                        If bSI Then bimpscorpotatprcaricobollanumputdoppvalconto = CLN__STD.ArrDbl(CLN__STD.ArrDbl(dzzprezzocaricobollavalconto * dQuantita / CLN__STD.NTSCDec(.Item("mo_perqta")) * (100 - bboltappad1) / 100 * (100 - bboltappad2) / 100 * (100 - bboltappad3) / 100 * (100 - bboltappad4) / 100 * (100 - bboltappad5) / 100 * (100 - bboltappad6) / 100, oCldAvst.TrovaNdec(nCodvalu)) * (100 - dScontoAss) / 100 * (100 - dSconCassa) / 100 * (100 - dScontoPag) / 100, oCldAvst.TrovaNdec(nCodvalu))
                    Else
                        bimpscorpotatprcaricobollanumput = CLN__STD.ArrDbl(CLN__STD.ArrDbl(dzzprezzocaricobolla * dColli / CLN__STD.NTSCDec(.Item("mo_perqta")) * (100 - bboltappad1) / 100 * (100 - bboltappad2) / 100 * (100 - bboltappad3) / 100 * (100 - bboltappad4) / 100 * (100 - bboltappad5) / 100 * (100 - bboltappad6) / 100, oCldAvst.TrovaNdec(0)) * (100 - dScontoAss) / 100 * (100 - dSconCassa) / 100 * (100 - dScontoPag) / 100, oCldAvst.TrovaNdec(0))
                        'stesso calcolo con prezzo in valuta
                        bimpscorpotatprcaricobollanumputdoppvalconto = 0
                        If bSI Then bimpscorpotatprcaricobollanumputdoppvalconto = CLN__STD.ArrDbl(CLN__STD.ArrDbl(dzzprezzocaricobollavalconto * dColli / CLN__STD.NTSCDec(.Item("mo_perqta")) * (100 - bboltappad1) / 100 * (100 - bboltappad2) / 100 * (100 - bboltappad3) / 100 * (100 - bboltappad4) / 100 * (100 - bboltappad5) / 100 * (100 - bboltappad6) / 100, oCldAvst.TrovaNdec(nCodvalu)) * (100 - dScontoAss) / 100 * (100 - dSconCassa) / 100 * (100 - dScontoPag) / 100, oCldAvst.TrovaNdec(nCodvalu))
                    End If

                    ' With mo_ricimp "S" the commission is an amount per unit times quantity.
                    ' Otherwise it is a percentage of the discounted amount with the payment
                    ' discount taken back out: 42.75 at 5% with a payment discount of 10 gives
                    ' 42.75*5/100*100/90 = 2.375 before rounding.
                    If bcaricobollaricimp = "S" Then
                        dImpProvv1 = CLN__STD.ArrDbl(dQuantita * dzzprovacc, oCldAvst.TrovaNdec(0))
                        dImpProvv2 = CLN__STD.ArrDbl(dQuantita * dzzprovacc2, oCldAvst.TrovaNdec(0))
                    Else
                        dImpProvv1 = CLN__STD.ArrDbl(bimpscorpotatprcaricobollanumput * dzzprovacc / 100 * 100 / (100 - dScontoPag), oCldAvst.TrovaNdec(0))
                        dImpProvv2 = CLN__STD.ArrDbl(bimpscorpotatprcaricobollanumput * dzzprovacc2 / 100 * 100 / (100 - dScontoPag), oCldAvst.TrovaNdec(0))
                    End If

                    ' ar_percvst is applied as a percentage of the discounted amount: 42.75 at 2%
                    ' gives 0.855 before rounding.
                    derivatapercbollacu = CLN__STD.ArrDbl(bimpscorpotatprcaricobollanumput * CLN__STD.NTSCDec(.Item("ar_percvst")) / 100, oCldAvst.TrovaNdec(0))

                    ' The net weight is the quantity times the article's ar_pesonet, rounded to 3
                    ' decimals; 12 units of 0.25 give 3.
                    dpesolordo23 = CLN__STD.ArrDbl(dQuantita * CLN__STD.NTSCDec(.Item("ar_pesonet")), 3)
                    scodpaesebolla = CLN__STD.NTSCStr(.Item("ar_paeorig"))

                    ' ConvQuantUMIntra2 fills dQuantitaCollPesoNetBB, which is passed to both the
                    ' load and the unload row writers.
                    CType(oCleComm, CLELBMENU).ConvQuantUMIntra2(strDitta, CLN__STD.NTSCStr(.Item("mo_codart")), CLN__STD.NTSCStr(.Item("mo_ump")), dQuantita, CLN__STD.NTSCDec(.Item("mo_misura1")), CLN__STD.NTSCDec(.Item("mo_misura2")), CLN__STD.NTSCDec(.Item("mo_misura3")), dQuantitaCollPesoNetBB, 3)
                End With

                ' Writes the load row into the lIITTMMTRANS instance under row nRigaDoc, using the
                ' causal from tb_tcaumag and the amounts computed above.
                RecodVersaInsertMotransT(strDitta, nMagOrig, nMagOrigCopy, nCausBcarScapCopy, dColli, dQuantita, dzzprezzocaricobolla, bboltappad1, bboltappad2, bboltappad3, bidivaforscr, dpreivabolla, dzzprezzocaricobollavalconto, dzzprovacc, bcaricobollaricimp, dzzprovacc2, dprodbprelist, dpesolordo23, dQuantitaCollPesoNetBB, derivatapercbollacu, scodpaesebolla, bimpscorpotatprcaricobollanumput, dpqDifferenzaTonCarSegno, dpqDifferenzaconvCarSegno, dvaloreNoRicalcoloCon1Man, dImpProvv1, dImpProvv2, bimpscorpotatprcaricobollanumputdoppvalconto, bboltappad4, bboltappad5, bboltappad6, nIITTMOVMATRScarPrec, dsMovAvlavp.Tables("MOVORD").Rows(0), strSerieDoc, nNumord, nRigaDoc, lIITTMMTRANS)

                ' Serials are generated for the loaded quantity of the load row on today's date
                ' and staged in the lIITTMOVMATR instance.
                GeneraMatricole(CLN__STD.NTSCStr(dsMovAvlavp.Tables("MOVORD").Rows(0)("lce_codart")), dQuantita, "T", CLN__STD.NTSCInt(Year(Now)), strSerieDoc, nNumord, nRigaDoc, Now.ToShortDateString, bStampaEtichette, lIITTnnmatr, strDitta, lIITTMOVMATR)

                ' ScriviLavcent records the work against the center using the activity's flag, the
                ' remaining quantity and the header discounts; on failure the saved advance rows
                ' are restored and the run stops.
                If Not ScriviLavcent(dsMovAvlavp, CLN__STD.NTSCStr(dsRickuTTSTQ.Tables("TTSTQ").Rows(nCamp)("lce_flevas")), dpqDifferenzaTonCarSegno, CLN__STD.NTSCInt(dsRickuTTSTQ.Tables("TTSTQ").Rows(nCamp)("lce_progr")), strSerieDoc, dEvasoConv, strDitta, nNumord, nRigaDoc, bboltappad1, bboltappad2, bboltappad3, bboltappad4, bboltappad5, bboltappad6, dScontoAss, dSconCassa, dScontoPag, bTerzista, nIITTMMLAVCE, dsAvlavpSalvato, dQuantita) Then
                    'Ripristino l'Ultima versione di avlavp: ossia solo quella completa o quella parziale
                    oCldAvst.RipristinaAvlavp(dsAvlavpSalvato)
                    Return False
                End If

                ' Extracts the unload rows linked to this activity from the two MOTRANS instances
                ' filled by ComunqueInsertMotrans.
                oCldAvst.RecodVersaGetAvlavpMotrans(strDitta, dsRickuTTSTQ.Tables("TTSTQ").Rows(nCamp), nIITTMOVMATRScarPrec, nIITTMOVMATRScar, dsBodyEstratto)

                'inserimento delle righe scarico
                For nRigaBody = 0 To dsBodyEstratto.Tables("MOVORD").Rows.Count - 1
                    nRigaDocB = CLN__STD.NTSCInt(dsBodyEstratto.Tables("MOVORD").Rows(nRigaBody)("mo_riga"))
                    With dsBodyEstratto.Tables("MOVORD").Rows(nRigaBody)
                        ' Unload rows take their own warehouse when unloading is intermediate or
                        ' final; otherwise they all use the header's td_magimp value saved before
                        ' the loop.
                        If bScaricoIntermedio Or bScaricoFinale Then
                            nMagOrig = CLN__STD.NTSCInt(.Item("mo_magaz"))
                        Else
                            nMagOrig = nMagOrigIntermCopy
                        End If

                        ' Unload rows carry no second warehouse, and the converted evaded quantity
                        ' is cleared so a value from the previous row is not reused.
                        nMagOrigCopy = 0
                        dQuantita = CLN__STD.NTSCDec(.Item("mo_quant"))
                        dColli = CLN__STD.NTSCDec(.Item("mo_colli"))
                        dRecupEvasioneconv = 0

                        ' The parent's evaded quantity is scaled to this component: mo_quant 30
                        ' with QTAPADRE 10 and 4 evaded gives 30/(10/4) = 12, rounded to 3
                        ' decimals. The step is skipped when nothing is evaded, which avoids
                        ' dividing by zero.
                        dEvasoConv = dRecupEvasione
                        If dEvasoConv <> 0 Then
                            dEvasoConv = CLN__STD.ArrDbl(CLN__STD.NTSCDec(.Item("mo_quant")) / (CLN__STD.NTSCDec(.Item("QTAPADRE")) / dEvasoConv), 3)
                            CType(oCleComm, CLELBMENU).ConvQuantUM(strDitta, CLN__STD.NTSCStr(.Item("mo_codart")), CLN__STD.NTSCStr(.Item("mo_ump")), dEvasoConv, CLN__STD.NTSCDec(.Item("mo_misura1")), CLN__STD.NTSCDec(.Item("mo_misura2")), CLN__STD.NTSCDec(.Item("mo_misura3")), CLN__STD.NTSCStr(.Item("mo_unmis")), dRecupEvasioneconv, "", -1, ".", ".", -1D, ".", -1D, ".", ".")
                        End If

                        ' Remaining quantity and value follow the same rules as on the load row,
                        ' but the value is prorated from mo_valoremm instead of mo_valore.
                        If CLN__STD.NTSCStr(dsRickuTTSTQ.Tables("TTSTQ").Rows(nCamp)("lce_flevas")) = "S" Then
                            dpqDifferenzaTonCarSegno = CLN__STD.NTSCDec(.Item("mo_quant")) - dEvasoConv
                            dpqDifferenzaconvCarSegno = CLN__STD.NTSCDec(.Item("mo_colli")) - dRecupEvasioneconv
                        Else
                            dpqDifferenzaTonCarSegno = dQuantita
                            CType(oCleComm, CLELBMENU).ConvQuantUM(strDitta, CLN__STD.NTSCStr(.Item("mo_codart")), CLN__STD.NTSCStr(.Item("mo_ump")), dQuantita, CLN__STD.NTSCDec(.Item("mo_misura1")), CLN__STD.NTSCDec(.Item("mo_misura2")), CLN__STD.NTSCDec(.Item("mo_misura3")), CLN__STD.NTSCStr(.Item("mo_unmis")), dpqDifferenzaconvCarSegno, "", -1, ".", ".", -1D, ".", -1D, ".", ".")
                        End If

                        If CLN__STD.NTSCDec(.Item("mo_quant")) <> 0 Then
                            dvaloreNoRicalcoloCon1Man = CLN__STD.ArrDbl((CLN__STD.NTSCDec(.Item("mo_valoremm")) / CLN__STD.NTSCDec(.Item("mo_quant"))) * dpqDifferenzaTonCarSegno, oCldAvst.TrovaNdec(0))
                        Else
                            dvaloreNoRicalcoloCon1Man = 0
                        End If

                        bidivaforscr = CLN__STD.NTSCInt(.Item("mo_codiva"))
                        dzzprezzocaricobolla = CLN__STD.NTSCDec(.Item("mo_prezzo"))
                        dpreivabolla = CLN__STD.NTSCDec(.Item("mo_preziva"))
                        dzzprezzocaricobollavalconto = CLN__STD.NTSCDec(.Item("mo_prezvalc"))
                        dprodbprelist = CLN__STD.NTSCDec(.Item("mo_prelist"))
                        bboltappad1 = CLN__STD.NTSCDec(.Item("mo_scont1"))
                        bboltappad2 = CLN__STD.NTSCDec(.Item("mo_scont2"))
                        bboltappad3 = CLN__STD.NTSCDec(.Item("mo_scont3"))
                        bboltappad4 = CLN__STD.NTSCDec(.Item("mo_scont4"))
                        bboltappad5 = CLN__STD.NTSCDec(.Item("mo_scont5"))
                        bboltappad6 = CLN__STD.NTSCDec(.Item("mo_scont6"))

                        dzzprovacc = CLN__STD.NTSCDec(.Item("mo_provv"))
                        dzzprovacc2 = CLN__STD.NTSCDec(.Item("mo_provv2"))

                        ' Foreign-currency unload rows have their local price recomputed from the
                        ' currency price at today's date and the header exchange rate.
                        If bSI Then
                            dzzprezzocaricobolla = oCldAvst.ConvImpValuta(strDitta, True, dzzprezzocaricobollavalconto, nCodvalu, CLN__STD.NTSCDate(Now), dCambio, False)
                        End If

                        bcaricobollaricimp = CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(.Item("mo_ricimp")) = "S", "S", "N"))

                        ' When nMatrBollaDest is nonzero a fresh price search replaces the row
                        ' prices. The price list comes from the setting: "1" uses the value read
                        ' by LeggePeac, "2" uses 0, "3" uses -2, "4" uses -1, and any other value
                        ' uses the header's td_listino.
                        If nMatrBollaDest <> 0 Then
                            Select Case sRichiediCliForLavest
                                Case "1"
                                    nMatrRecDest = nPeacCashC
                                Case "2"
                                    nMatrRecDest = 0
                                Case "3"
                                    nMatrRecDest = -2
                                Case "4"
                                    nMatrRecDest = -1
                                Case Else
                                    nMatrRecDest = CLN__STD.NTSCInt(nListinoMov)
                            End Select

                            ' The search uses the header account and destination, the row's
                            ' article, phase, quantities and units, today's date and promotions;
                            ' the currency is set only for foreign-currency documents.
                            market = IstanziaNTSCondCommerciali()
                            market.bCalcolaPrezzo = True
                            With market
                                .Input.strDitta = strDitta
                                .Input.strCodart = CLN__STD.NTSCStr(dsBodyEstratto.Tables("MOVORD").Rows(nRigaBody)("mo_codart"))
                                .Input.lConto = lConto
                                .Input.lDestdiv = lDestDiv
                                .Input.nListino = nMatrRecDest
                                .Input.nFase = CLN__STD.NTSCInt(dsBodyEstratto.Tables("MOVORD").Rows(nRigaBody)("mo_fase"))
                                .Input.strTipoval = "P"
                                .Input.bConspromo = True
                                .Input.dtDatdoc = Now
                                If bSI Then .Input.nCodvalu = nCodvalu
                                .Input.dColli = CLN__STD.NTSCDec(dsBodyEstratto.Tables("MOVORD").Rows(nRigaBody)("mo_colli"))
                                .Input.dQuant = CLN__STD.NTSCDec(dsBodyEstratto.Tables("MOVORD").Rows(nRigaBody)("mo_quant"))
                                .Input.strUnmis = CLN__STD.NTSCStr(dsBodyEstratto.Tables("MOVORD").Rows(nRigaBody)("mo_unmis"))
                                .Input.strUmp = CLN__STD.NTSCStr(dsBodyEstratto.Tables("MOVORD").Rows(nRigaBody)("mo_ump"))
                                .Input.bPrezziPerUnmis = CLN__STD.NTSCStr(dsBodyEstratto.Tables("MOVORD").Rows(nRigaBody)("mo_umprz")) = "S"
                                .Input.bConsideraPrezziUnmis = True
                            End With
                            CType(oCleComm, CLELBMENU).CercaCondCommerciali(market)
                            With market
                                ' Only the price and list price are taken from the search;
                                ' VAT-inclusive and currency prices are rebuilt just below.
                                dzzprezzocaricobolla = .OutputPrezzo.dPrezzo
                                dprodbprelist = .OutputPrezzo.dPrelist
                            End With

                            ' In both price-unit cases the found price is treated as a currency
                            ' price for foreign documents and converted to local. For local
                            ' documents the currency price is cleared, and the VAT-inclusive price
                            ' is cleared in every case.
                            If CLN__STD.NTSCStr(.Item("mo_umprz")) <> "S" Then
                                If bSI Then
                                    dzzprezzocaricobollavalconto = dzzprezzocaricobolla
                                    dzzprezzocaricobolla = oCldAvst.ConvImpValuta(strDitta, True, dzzprezzocaricobollavalconto, nCodvalu, CLN__STD.NTSCDate(Now), dCambio, False)
                                    dpreivabolla = 0
                                Else
                                    dpreivabolla = 0
                                    dzzprezzocaricobollavalconto = 0
                                End If
                            Else
                                If bSI Then
                                    dzzprezzocaricobollavalconto = dzzprezzocaricobolla
                                    dzzprezzocaricobolla = oCldAvst.ConvImpValuta(strDitta, True, dzzprezzocaricobollavalconto, nCodvalu, CLN__STD.NTSCDate(Now), dCambio, False)
                                    dpreivabolla = 0
                                Else
                                    dpreivabolla = 0
                                    dzzprezzocaricobollavalconto = 0
                                End If
                            End If
                        End If

                        ' When the mode is 1 and the search returns a zero price, the row's
                        ' original prices are restored so the unload is not valued at zero.
                        If nMatrBollaDest = 1 And dzzprezzocaricobolla = 0 Then
                            dzzprezzocaricobolla = CLN__STD.NTSCDec(.Item("mo_prezzo"))
                            dpreivabolla = CLN__STD.NTSCDec(.Item("mo_preziva"))
                            dzzprezzocaricobollavalconto = CLN__STD.NTSCDec(.Item("mo_prezvalc"))
                            dprodbprelist = CLN__STD.NTSCDec(.Item("mo_prelist"))
                        End If

                        'sconto in cascata su riga e testata
                        If CLN__STD.NTSCStr(.Item("mo_umprz")) <> "S" Then
                            bimpscorpotatprcaricobollanumput = CLN__STD.ArrDbl(CLN__STD.ArrDbl(dzzprezzocaricobolla * dQuantita / CLN__STD.NTSCDec(.Item("mo_perqta")) * (100 - bboltappad1) / 100 * (100 - bboltappad2) / 100 * (100 - bboltappad3) / 100 * (100 - bboltappad4) / 100 * (100 - bboltappad5) / 100 * (100 - bboltappad6) / 100, oCldAvst.TrovaNdec(0)) * (100 - dScontoAss) / 100 * (100 - dSconCassa) / 100 * (100 - dScontoPag) / 100, oCldAvst.TrovaNdec(0))
                            'stesso calcolo con prezzo in valuta
                            bimpscorpotatprcaricobollanumputdoppvalconto = 0
                            If bSI Then bimpscorpotatprcaricobollanumputdoppvalconto = CLN__STD.ArrDbl(CLN__STD.ArrDbl(dzzprezzocaricobollavalconto * dQuantita / CLN__STD.NTSCDec(.Item("mo_perqta")) * (100 - bboltappad1) / 100 * (100 - bboltappad2) / 100 * (100 - bboltappad3) / 100 * (100 - bboltappad4) / 100 * (100 - bboltappad5) / 100 * (100 - bboltappad6) / 100, oCldAvst.TrovaNdec(nCodvalu)) * (100 - dScontoAss) / 100 * (100 - dSconCassa) / 100 * (100 - dScontoPag) / 100, oCldAvst.TrovaNdec(nCodvalu))
                        Else
                            bimpscorpotatprcaricobollanumput = CLN__STD.ArrDbl(CLN__STD.ArrDbl(dzzprezzocaricobolla * dColli / CLN__STD.NTSCDec(.Item("mo_perqta")) * (100 - bboltappad1) / 100 * (100 - bboltappad2) / 100 * (100 - bboltappad3) / 100 * (100 - bboltappad4) / 100 * (100 - bboltappad5) / 100 * (100 - bboltappad6) / 100, oCldAvst.TrovaNdec(0)) * (100 - dScontoAss) / 100 * (100 - dSconCassa) / 100 * (100 - dScontoPag) / 100, oCldAvst.TrovaNdec(0))
                            'stesso calcolo con prezzo in valuta
                            bimpscorpotatprcaricobollanumputdoppvalconto = 0
                            If bSI Then bimpscorpotatprcaricobollanumputdoppvalconto = CLN__STD.ArrDbl(CLN__STD.ArrDbl(dzzprezzocaricobollavalconto * dColli / CLN__STD.NTSCDec(.Item("mo_perqta")) * (100 - bboltappad1) / 100 * (100 - bboltappad2) / 100 * (100 - bboltappad3) / 100 * (100 - bboltappad4) / 100 * (100 - bboltappad5) / 100 * (100 - bboltappad6) / 100, oCldAvst.TrovaNdec(nCodvalu)) * (100 - dScontoAss) / 100 * (100 - dSconCassa) / 100 * (100 - dScontoPag) / 100, oCldAvst.TrovaNdec(nCodvalu))
                        End If

                        ' Commission and percentage follow the same rules as on the load row: a
                        ' per-unit amount when mo_ricimp is "S", otherwise a percentage of the
                        ' discounted amount grossed up for the payment discount.
                        If bcaricobollaricimp = "S" Then
                            dImpProvv1 = CLN__STD.ArrDbl(dQuantita * dzzprovacc, oCldAvst.TrovaNdec(0))
                            dImpProvv2 = CLN__STD.ArrDbl(dQuantita * dzzprovacc2, oCldAvst.TrovaNdec(0))
                        Else
                            dImpProvv1 = CLN__STD.ArrDbl(bimpscorpotatprcaricobollanumput * dzzprovacc / 100 * 100 / (100 - dScontoPag), oCldAvst.TrovaNdec(0))
                            dImpProvv2 = CLN__STD.ArrDbl(bimpscorpotatprcaricobollanumput * dzzprovacc2 / 100 * 100 / (100 - dScontoPag), oCldAvst.TrovaNdec(0))
                        End If

                        derivatapercbollacu = CLN__STD.ArrDbl(bimpscorpotatprcaricobollanumput * CLN__STD.NTSCDec(.Item("ar_percvst")) / 100, oCldAvst.TrovaNdec(0))

                        dpesolordo23 = CLN__STD.ArrDbl(dQuantita * CLN__STD.NTSCDec(.Item("ar_pesonet")), 3)
                        scodpaesebolla = CLN__STD.NTSCStr(.Item("ar_paeorig"))

                        CType(oCleComm, CLELBMENU).ConvQuantUMIntra2(strDitta, CLN__STD.NTSCStr(.Item("mo_codart")), CLN__STD.NTSCStr(.Item("mo_ump")), dQuantita, CLN__STD.NTSCDec(.Item("mo_misura1")), CLN__STD.NTSCDec(.Item("mo_misura2")), CLN__STD.NTSCDec(.Item("mo_misura3")), dQuantitaCollPesoNetBB, 3)
                    End With

                    ' The stock check runs only when nCheckEsistenzaU is nonzero. With no ARTPRO
                    ' row the stock is taken as equal to the quantity, so the check passes; it
                    ' only triggers when stock is below the quantity to unload.
                    If nCheckEsistenzaU <> 0 Then
                        dEsistZero = dQuantita
                        oCldAvst.RecordVersaGetArtpro(strDitta, dsBodyEstratto.Tables("MOVORD").Rows(nRigaBody), ods)
                        If ods.Tables("ARTPRO").Rows.Count > 0 Then dEsistZero = CLN__STD.NTSCDec(ods.Tables("ARTPRO").Rows(0)("ap_esist"))
                        If dEsistZero < dQuantita Then
                            Select Case nCheckEsistenzaU
                                ' Mode 1 only writes a warning to the log and lets the row be
                                ' written.
                                Case 1
                                    strMsg = "La quantità relativa all'articolo '|" & CLN__STD.NTSCStr(dsBodyEstratto.Tables("MOVORD").Rows(nRigaBody)("mo_codart")) & "|' fase '|" & CLN__STD.NTSCStr(dsBodyEstratto.Tables("MOVORD").Rows(nRigaBody)("mo_fase")) & "|'" & vbCrLf & _
                                        "nella riga '|" & CLN__STD.NTSCStr(nRigaDocB) & "|' dello scarico a produzione n° |" & CLN__STD.NTSCStr(lNumDoc) & CLN__STD.NTSCStr(IIf(Not Trim(strSerieDoc) = "", "/" & strSerieDoc, "")) & "| del |" & Year(Now) & "|" & vbCrLf & _
                                        "è superiore all'esistenza di magazzino."
                                    LogWrite(strMsg, True)
                                ' Mode 2 logs and shows the message, restores the saved advance
                                ' rows and stops the whole run, so none of the document is saved.
                                Case 2
                                    strMsg = oApp.Tr(Me, 128879028848506542, "Attenzione!" & vbCrLf & "L'esistenza relativa a:" & vbCrLf & " --> Articolo '|" & CLN__STD.NTSCStr(dsBodyEstratto.Tables("MOVORD").Rows(nRigaBody)("mo_codart")) & "|'" & vbCrLf & " --> Fase '|" & CLN__STD.NTSCStr(dsBodyEstratto.Tables("MOVORD").Rows(nRigaBody)("mo_fase")) & "|'" & vbCrLf & "è inferiore alla quantità che si intende versare (|" & dQuantita.ToString(oApp.FormatQta) & "|)." & vbCrLf & "Operazione annullata.")
                                    LogWrite(strMsg, True)
                                    ThrowRemoteEvent(New NTSEventArgs("", strMsg))
                                    'Ripristino l'Ultima versione di avlavp: ossia solo quella completa o quella parziale
                                    oCldAvst.RipristinaAvlavp(dsAvlavpSalvato)
                                    Return False
                            End Select
                        End If
                    End If

                    ' Writes the unload row into the nIITTMMTRANS instance with the causal from
                    ' tb_tcauscap, keeping its own row number nRigaDocB and linking it to load row
                    ' nRigaDoc of document nNumord.
                    RecodVersaInsertMotransU(strDitta, nMagOrig, nMagOrigCopy, nCausBcarProd, dColli, dQuantita, dzzprezzocaricobolla, bboltappad1, bboltappad2, bboltappad3, bidivaforscr, dpreivabolla, dzzprezzocaricobollavalconto, dzzprovacc, bcaricobollaricimp, dzzprovacc2, dprodbprelist, dpesolordo23, dQuantitaCollPesoNetBB, derivatapercbollacu, scodpaesebolla, bimpscorpotatprcaricobollanumput, dpqDifferenzaTonCarSegno, dpqDifferenzaconvCarSegno, dvaloreNoRicalcoloCon1Man, dImpProvv1, dImpProvv2, bimpscorpotatprcaricobollanumputdoppvalconto, bboltappad4, bboltappad5, bboltappad6, nIITTMOVMATRScarPrec, dsBodyEstratto.Tables("MOVORD").Rows(nRigaBody), strSerieDoc, lNumDoc, nRigaDocB, nNumord, nRigaDoc, nIITTMMTRANS)

                Next nRigaBody

                'valorizzazione del carico a produzione
                ValorizzaCaricoProduzione(Year(Now), strSerieDoc, nNumord, nRigaDoc, sCalcCondNewBnaver, strDitta, bTerzista, bSI, nCodvalu, nIITTMMLAVCE, lIITTMMLAVCE, lIITTMMTRANS, nIITTMMTRANS)

                ' CompilaLotti combines the lots gathered for the load and unload sides under this
                ' document and row step.
                oCldAvst.CompilaLotti(dsLottiCarico, dsLottiScarico, strDitta, Year(Now), strSerieDoc, nNumord, nPassoRiga)

                ' CaricaDatatable moves the staged rows into oExtVeboll; on failure the saved
                ' advance rows are restored and the run stops.
                If Not CaricaDatatable(strDitta, lIITTMMTRANS, nIITTMMTRANS, oExtVeboll, lIITTMOVMATR, nIITTMOVMATR, nIITTMMLAVCE, lIITTMMLAVCE, strSerieDoc, nNumord, lNumDocCarico, nPassoRiga) Then
                    'Ripristino l'Ultima versione di avlavp: ossia solo quella completa o quella parziale
                    oCldAvst.RipristinaAvlavp(dsAvlavpSalvato)
                    Return False
                End If

                ' The instance tables are cleared after each activity so the next activity starts
                ' with empty staging. The ids keep their values, so the Finally block clears them
                ' once more.
                If nIITTMOVMATRScarPrec <> 0 Then oCldAvst.ResetTblInstId("MOTRANS", False, nIITTMOVMATRScarPrec)
                If nIITTMOVMATRScar <> 0 Then oCldAvst.ResetTblInstId("MOTRANS", False, nIITTMOVMATRScar)
                If lIITTMMTRANS <> 0 Then oCldAvst.ResetTblInstId("MMTRANS", False, lIITTMMTRANS)
                If nIITTMMTRANS <> 0 Then oCldAvst.ResetTblInstId("MMTRANS", False, nIITTMMTRANS)
                If lIITTMOVMATR <> 0 Then oCldAvst.ResetTblInstId("TTMOVMATR", False, lIITTMOVMATR)
                If nIITTMOVMATR <> 0 Then oCldAvst.ResetTblInstId("TTMOVMATR", False, nIITTMOVMATR)
                If nIITTMMLAVCE <> 0 Then oCldAvst.ResetTblInstId("MMLAVCE", False, nIITTMMLAVCE)
                If lIITTMMLAVCE <> 0 Then oCldAvst.ResetTblInstId("MMLAVCE", False, lIITTMMLAVCE)
            Next

            ' The document is totalled and saved once, after every activity; a save failure is
            ' counted, the advance rows are restored and the error is logged instead of raising an
            ' exception.
            oExtVeboll.CalcolaTotali()
            If Not oExtVeboll.SalvaDocumento("N") Then
                nNumDocErr += 1
                'Ripristino l'Ultima versione di avlavp: ossia solo quella completa o quella parziale
                oCldAvst.RipristinaAvlavp(dsAvlavpSalvato)
                LogWrite(oApp.Tr(Me, 128879790209409286, "Documento di carico non salvato"), True)
            Else
                ' After a successful save the saved copy is emptied, so it no longer holds the
                ' rows from before the run.
                dsAvlavpSalvato.Clear()
                dsAvlavpSalvato.AcceptChanges()

                nNumDocCreati += 1
                ' Each created number is followed by a comma, for example "57,"; the trailing
                ' comma is removed before the message is built.
                strNumDocCreati += CLN__STD.NTSCStr(nNumord) & ","
                If strSerieDocCreati = "" Then strSerieDocCreati = strSerieDoc
                If lNumeroDocumenteVeboll = 0 Then lNumeroDocumenteVeboll = nNumord
            End If

            ' Log lines are counted before LogStop, and LogInizio is cleared right after so the
            ' Finally block does not stop the log a second time.
            nCountLogDocu += nCountLog
            If LogInizio Then LogStop()
            LogInizio = False

            ' The user-level ConfermaCarico setting wins, with -999 meaning it is not set; the
            ' company-level setting is then used, with -1 as its default.
            nConfermaCarico = CLN__STD.NTSCInt(oCldAvst.GetSettingBus("BSDBAVMG", "OpzioniUT", ".", "ConfermaCarico", "-999", " ", "-999"))
            If nConfermaCarico = -999 Then nConfermaCarico = CLN__STD.NTSCInt(oCldAvst.GetSettingBus("BSDBAVMG", "Opzioni", ".", "ConfermaCarico", "-1", " ", "-1"))
            If Len(strNumDocCreati) > 0 Then strNumDocCreati = Left(strNumDocCreati, Len(strNumDocCreati) - 1)
            ' A value of -1 always shows the summary, and 1 shows it only when a document failed.
            ' In every other case the summary is returned through stredConferma and no message is
            ' shown.
            If nConfermaCarico = -1 OrElse (nConfermaCarico = 1 AndAlso nNumDocErr > 0) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128879055934588816, "Elaborazione completata." & vbCrLf & "|" & nNumDocCreati & "| carichi da produzione creati (n° |" & strNumDocCreati & "|)" & vbCrLf & "|" & nNumDocErr & "| carichi da produzione non creati. Per errori consultare file di log |'" & oApp.Dir & "\BNDBAVMG_" & oApp.User.Nome & ".LOG'|")))
            Else
                stredConferma = oApp.Tr(Me, 129200548931637171, "|" & nNumDocCreati & "| carichi da produzione creati (n° |" & strNumDocCreati & "|)" & vbCrLf & "|" & nNumDocErr & "| carichi da produzione non creati")
            End If

            ' When the log received any lines, the user is offered the log file, which is opened
            ' in Notepad without waiting for it to close.
            If nCountLogDocu > 0 Then
                evYesNo = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128879034408279545, "Esistono dei messaggi nel file di log 'Avanzamento e versamenti produzione'." & vbCrLf & "Visualizzare il file?"))
                ThrowRemoteEvent(evYesNo)
                If evYesNo.RetValue = "YES" Then
                    Shell("notepad.exe """ & oApp.Dir & "\BNDBAVMG_" & oApp.User.Nome & ".log""", AppWinStyle.NormalFocus, False, -1)
                End If
            End If

            ' The first created document can be opened only when the caller asked for it and a
            ' number was recorded. The key is the series followed by the number padded to 9
            ' digits: series "A" and number 57 give "A000000057".
            If bApriVeboll And lNumeroDocumenteVeboll > 0 Then
                evYesNo = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128879036639997421, "Aprire il primo carico da produzione appena creato?"))
                ThrowRemoteEvent(evYesNo)
                If evYesNo.RetValue = "YES" Then
                    'apre il documento
                    ThrowRemoteEvent(New NTSEventArgs("APRVEBOLL:" & strSerieDocCreati & lNumeroDocumenteVeboll.ToString.PadLeft(9, "0"c), ""))
                End If
            End If

            RecordVersa = True

        Catch ex As Exception
            'Ripristino l'Ultima versione di avlavp: ossia solo quella completa o quella parziale
            oCldAvst.RipristinaAvlavp(dsAvlavpSalvato)
            ' Depending on GestErrorCallThrow, the formatted error is either rethrown as
            ' NTSException or shown through an event, in which case the function returns False.
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ' Runs on every exit path, including early returns and exceptions, releasing each
            ' staging instance whose id was obtained.
            If nIITTMOVMATRScarPrec <> 0 Then oCldAvst.ResetTblInstId("MOTRANS", False, nIITTMOVMATRScarPrec)
            If nIITTMOVMATRScar <> 0 Then oCldAvst.ResetTblInstId("MOTRANS", False, nIITTMOVMATRScar)
            If lIITTMMTRANS <> 0 Then oCldAvst.ResetTblInstId("MMTRANS", False, lIITTMMTRANS)
            If nIITTMMTRANS <> 0 Then oCldAvst.ResetTblInstId("MMTRANS", False, nIITTMMTRANS)
            If lIITTMOVMATR <> 0 Then oCldAvst.ResetTblInstId("TTMOVMATR", False, lIITTMOVMATR)
            If nIITTMOVMATR <> 0 Then oCldAvst.ResetTblInstId("TTMOVMATR", False, nIITTMOVMATR)
            If nIITTMMLAVCE <> 0 Then oCldAvst.ResetTblInstId("MMLAVCE", False, nIITTMMLAVCE)
            If lIITTMMLAVCE <> 0 Then oCldAvst.ResetTblInstId("MMLAVCE", False, lIITTMMLAVCE)

            'Fine log
            If LogInizio Then LogStop()

            bctrFocusAdEnd = True
        End Try
    End Function

End Class
