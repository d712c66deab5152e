' Generates agent commission rows for a range of documents and saves them one document at a time.
' It first checks for a custom override, then reads four options and selects rows into the shared
' table dttTestmag, either documents through SelezionaDocumenti or orders through SelezionaOrdini.
' For each selected row, and for each of its one or two agents in the requested range, it builds
' one row per instalment in the shared dttProvvigINSERT table. It then calls
' AggiornaInserisciProvvigione before moving to the next document. Progress goes out as
' "INFORMAZIONI:" events, and duplicate cases ask the user through MSG_YESNO events whose RetValue
' decides whether the run continues.
Imports SytaVan.CLN__STD
Partial Public Class CLEPRGNPV
    Inherits CLE__BASN

#Region "Metodi Pubblici"
    Public Overridable Function Elabora( _
ByVal strDatdocini As String, _
ByVal strDatdocfin As String, _
ByVal nAgenteini As Integer, _
ByVal nAgentefin As Integer, _
ByVal bTipoDocumentoA As Boolean, _
ByVal bTipoDocumentoD As Boolean, _
ByVal bTipoDocumentoE As Boolean, _
ByVal bTipoDocumentoN As Boolean, _
ByVal bTipoDocumentoC As Boolean, _
ByVal bTipoDocumentoF As Boolean, _
ByVal bTipoDocumentoS As Boolean, _
ByVal bTipoDocumentoP As Boolean, _
ByVal bTipoDocumentoB As Boolean, _
ByVal bTipoDocumentoN1 As Boolean, _
ByVal bRielabora As Boolean, _
ByVal bCancellaProvvigioni As Boolean, _
ByVal nTipoBF As Integer, _
ByVal strDesTipoBF As String, _
ByRef nNumDocElab As Integer, _
ByVal strOrigine As String, _
ByVal bDaOrdini As Boolean, _
ByVal strWhere As String _
) As Boolean

        ' ar receives from Elabora_CalcolaTotaliDoc the due date of each instalment, later read as
        ' ar.strDatsca(n), and is then passed to Elabora_CalcolaQuote; tm is only handed to
        ' Elabora_CalcolaTotaliDoc.
        Dim ar As New CLELBMENU.ParamCalcScad
        Dim tm As New CLELBMENU.ParamCalcScad
        Dim bStrutturaAperta As Boolean = False
        ' nAge_Rec is never assigned in this method, so the agent's commission type is always read
        ' from the first row of the TABCAGE lookup.
        Dim nConto As Integer = 0, nContoDoc As Integer = 0, nAge_Rec As Integer = 0
        Dim nIndCol As Integer = 0
        Dim nNumRatTrattate As Integer = 0, nRataX As Integer = 0
        Dim nTipoRate As Integer = 0, nTotPercPv1 As Integer = 0, nTotPercPv2 As Integer = 0
        ' Both arrays have indexes 0 to 60 and are read by instalment number starting at 1. The
        ' instalment loop therefore needs nTotPercPv1 to be at most 60. uw supplies the payment
        ' type of each instalment.
        Dim uw(60) As Integer, ut(60) As Integer
        Dim nAgeInTesta As Integer = 0, nAgeInPiede As Integer = 0
        Dim nCxage As Integer = 0, nCodage As Integer = 0
        Dim dTotaleProvvigione As Decimal = 0, dImpoProv As Decimal = 0, dTotoneriDoc As Decimal = 0, dTotoneriDocV As Decimal = 0
        Dim dTotaleImponibile As Decimal = 0, dTotaleImponibileV As Decimal = 0, dTotaleMerceIvata As Decimal = 0, dTotaleMerceIvataV As Decimal = 0
        Dim dTotdconto As Decimal = 0, dTotdcontoV As Decimal = 0, dTotProvvigMerceVerPrec As Decimal = 0, dTotImpoProvvPrec As Decimal = 0
        ' Holds the share of each instalment, filled by Elabora_CalcolaQuote; it is multiplied
        ' into the totals for every instalment except the one that takes the remainder.
        Dim totQuotaDocPerc(60) As Decimal
        Dim strMsg As String = "", strClienteTipoAssoc As String = "", strNomeDoc As String = "", strTipoAssocDoc As String = "", strTipoProvvigione As String = ""
        Dim dtrTabCage As New DataTable
        Dim evntMsg As NTSEventArgs = Nothing
        ' Becomes True the first time the user accepts a duplicate agent row in the same document.
        ' Nothing resets it, so the in-memory duplicate check is skipped for all later
        ' instalments, agents and documents of the run.
        Dim bProvvSommata As Boolean = False
        Dim nNumRat As Integer = 0, nTipoPaga As Integer = 0, nSegno As Integer = 1
        Dim dImpoScadenza As Decimal = 0
        Dim dImpoMaturato As Decimal = 0
        Dim dImpoPagato As Decimal = 0
        Dim strDataMatu As String = ""
        Dim strDataCorr As String = ""
        Dim strprovv_flag As String = "N"
        ' One row per instalment, row n-1 for instalment n. It is cleared between agents rather
        ' than recreated, so its columns survive; that is why the reads below test both
        ' Columns.Contains and Rows.Count.
        Dim dttRate As New DataTable
        ' Set only when an existing database row with origin "T" and a nonzero paid amount is
        ' deleted and reinserted; it drives the change log written after the save.
        Dim bProvvInseriteConAgePrincipaleInFlAgDoc As Boolean = False
        Dim dImportoProvvPrecedenti As Decimal = 0
        Dim dImportoProvvNuovo As Decimal = 0
        Dim strMsgProvGiaInserita As String = ""
        ' Rows already queued in dttProvvigINSERT for the same agent, document, partita and
        ' instalment.
        Dim dvinsert As DataRow()

        Try
            Dim RetObj As Object = Nothing

            ' The array follows the parameter order exactly. Index 18 is nNumDocElab and is read
            ' back after a custom call, so any new parameter must keep that position in step.
            Dim Args As New System.Collections.ArrayList(New Object() { _
                    strDatdocini, strDatdocfin, nAgenteini, nAgentefin, _
                    bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, _
                    bRielabora, bCancellaProvvigioni, _
                     nTipoBF, strDesTipoBF, nNumDocElab, _
                     strOrigine, bDaOrdini, strWhere})
            ' When a custom class handles this method, its return value and its nNumDocElab are
            ' used and none of the standard processing below runs.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), Args, RetObj) Then
                nNumDocElab = NTSCInt(Args.Item(18))
                Return CBool(RetObj)
            End If
            ' Counts only documents whose rows got through AggiornaInserisciProvvigione; documents
            ' skipped by Continua or by a failed save are not counted.
            nNumDocElab = 0

            ' The same pair of cleanup calls is made at the end of a run and when the user aborts,
            ' so each run both starts and ends with them.
            PulisciDataTables()
            'Close testmag
            ChiudiDataTableTestmag()

            ' Each option defaults to "0", which converts to False. Only UsaSempreNumdoc and
            ' SommaProvvAg1e2StessoDoc are read in this method; the other two are only stored in
            ' class fields.
            bConsIvaSuPagamenti = CBool(oCldGnpv.GetSettingBus("BSPRGNPV", "OPZIONI", ".", "ConsIvaSuPagamenti", "0", " ", "0"))
            bUsaSempreNumdoc = CBool(oCldGnpv.GetSettingBus("BSPRGNPV", "OPZIONI", ".", "UsaSempreNumdoc", "0", " ", "0"))
            bSommaProvvAg1e2StessoDoc = CBool(oCldGnpv.GetSettingBus("BSPRGNPV", "OPZIONI", ".", "SommaProvvAg1e2StessoDoc", "0", " ", "0"))
            bIncassoTotaleUsaDatDocSuDatScad = CBool(oCldGnpv.GetSettingBus("BSPRGNPV", "OPZIONI", ".", "IncassoTotaleUsaDatDocSuDatScad", "0", " ", "0"))

            'esegue la selezione testmag
            strMsg = "Selezione dati da documenti di magazzino in corso..."
            ' Messages prefixed with "INFORMAZIONI:" are status updates; warnings and errors
            ' instead go as the second argument of NTSEventArgs.
            ThrowRemoteEvent(New NTSEventArgs("INFORMAZIONI:" & strMsg, ""))

            ' Documents are filtered by dates, agent range, the ten type flags, rework and delete
            ' options, the BF type, origin and strWhere; orders only by dates and agent range.
            If bDaOrdini = False Then

                ' The origin "X" is passed as a separate boolean as well as in strOrigine. When
                ' nothing is selected, Exit Function returns False, and the Finally block still
                ' sends the idle message.
                If Not oCldGnpv.SelezionaDocumenti(strDittaCorrente, strDatdocini, strDatdocfin, _
                                                        nAgenteini, nAgentefin, _
                                                        bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, _
                                                        bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, _
                                                        IIf(strOrigine = "X", True, False), bRielabora, bCancellaProvvigioni, nTipoBF, strDesTipoBF, _
                                                         strOrigine, dttTestmag, bProvvig2, strWhere) Then
                    'nessun documento
                    strMsg = "Nessuna elaborazione in corso"
                    ThrowRemoteEvent(New NTSEventArgs("INFORMAZIONI:" & strMsg, ""))
                    Exit Function
                End If
            Else
                ' Orders are filtered only by date and agent range; the document type flags and
                ' strWhere play no part in this branch.
                If Not oCldGnpv.SelezionaOrdini(strDittaCorrente, strDatdocini, strDatdocfin, _
                                                        nAgenteini, nAgentefin, _
                                                         dttTestmag) Then
                    strMsg = "Nessuna elaborazione in corso"
                    ThrowRemoteEvent(New NTSEventArgs("INFORMAZIONI:" & strMsg, ""))
                    Exit Function
                End If
                ' Each order row first gets its commission amounts from
                ' Elabora_CalcolaProvvOrdini, and a single failure ends the whole run with False.
                ' AcceptChanges then marks the edited rows Unchanged.
                For Each drTestMag As DataRow In dttTestmag.Rows
                    If Elabora_CalcolaProvvOrdini(drTestMag) = False Then Exit Function
                Next
                ' From here on, orders and documents follow the same per-row path through
                ' dttTestmag.
                dttTestmag.AcceptChanges()
            End If

            'aggiunta colonna per inserimento provvigioni in testata e piede
            dttTestmag.Columns.Add("xx_trattato", GetType(String))

            'apre provvigioni
            bStrutturaAperta = oCldGnpv.ApriStrutturaProvvig(dttProvvigINSERT, dttProvvigUPDATE)

            'scansione di dttestmag
            For nIndiceTestmag = 0 To dttTestmag.Rows.Count - 1

                ' The mark is later turned to "N" if the collected-instalment calculation fails.
                ' The table and the current row index go together to AggiornaInserisciProvvigione.
                dttTestmag.Rows(nIndiceTestmag)("xx_trattato") = "S"

                '-------------------------------------------------------------------------------------------------------------------------
                '1) Entrare in un documento
                '-------------------------------------------------------------------------------------------------------------------------
                'messa messaggio all'utente
                strMsg = "Conteggio documento " & (nIndiceTestmag + 1).ToString & " di " & dttTestmag.Rows.Count.ToString & " in corso..."
                ' The index is zero-based, so the first document is reported as 1 of Count.
                ThrowRemoteEvent(New NTSEventArgs("INFORMAZIONI:" & strMsg, ""))

                '-------------------------------------------------------------------------------------------------------------------------
                '2) Cerca il codice conto del cliente o del fornitore del doc. (da testmag.tm_conto)
                '-------------------------------------------------------------------------------------------------------------------------
                If strOrigine = "X" And dttTestmag.Rows(nIndiceTestmag)("tm_flfatt").ToString = "S" Then
                    'nella bolla d'incasso non inseriamo provvigioni riferite al cliente
                Else

                    'carica il codice cliente del documento in elaborazione
                    nContoDoc = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_conto"))

                    '--------------------
                    'gestione contofatt
                    '--------------------
                    Select Case strUsaContoFattDoc

                        ' Option "1" replaces the document account with the billing account
                        ' tm_contfatt when it is nonzero, for the listed document types.
                        Case "1"

                            ' The type codes here are compared as literal characters, including
                            ' "£".
                            Select Case NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_tipork"))
                                Case "A", "C", "D", "E", "J", "K", "L", "N", "£", "R", "M"
                                    If NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_contfatt")) <> 0 Then nContoDoc = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_contfatt"))
                            End Select

                        ' Option "2" uses the same list as "1" without "D" and "K", so those two
                        ' types keep tm_conto.
                        Case "2"
                            Select Case NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_tipork"))
                                Case "A", "C", "E", "J", "L", "N", "£", "R", "M"
                                    If NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_contfatt")) <> 0 Then nContoDoc = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_contfatt"))
                            End Select
                    End Select

                    ' The association type belongs to the resolved account, not necessarily to
                    ' tm_conto, and it is written into pv_tipotass of every row for this document.
                    strTipoAssocDoc = oCldGnpv.RitornaTipoAss(strDittaCorrente, nContoDoc)

                    '-------------------------------------------------------------------------------------------------------------------------
                    '****** SCANSIONA I DUE AGENTI CONTENUTI IN TESTMAG ******
                    '-------------------------------------------------------------------------------------------------------------------------

                    nAgeInTesta = 1
                    nAgeInPiede = 1

                    ' Sets the agent loop bounds. codagen 5 and codagen2 0 gives 1 to 1. Codes 5
                    ' and 7 give 1 to 2. Codes 0 and 7 give 2 to 2. With both codes zero, agent 0
                    ' is still visited and survives only if the range includes 0.
                    If NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_codagen2")) <> 0 Then
                        nAgeInPiede = 2
                        If NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_codagen")) = 0 Then
                            nAgeInTesta = 2
                        End If
                    End If

                    ' nConto starts as the resolved account for every agent of the document and is
                    ' what pv_conto receives.
                    nConto = nContoDoc

                    '******************************************************************************************************************
                    'LOOP DEGLI AGENTI
                    '******************************************************************************************************************
                    For nCxage = nAgeInTesta To nAgeInPiede

                        'scansione dell'agente principale o secondo
                        nCodage = NTSCInt(IIf(nCxage = 1, NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_codagen")), NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_codagen2"))))

                        ' The range check is inclusive at both ends; an agent outside it produces
                        ' no rows but does not stop the document from being saved.
                        If nCodage < nAgenteini Or nCodage > nAgentefin Then
                            Continue For
                        End If

                        ' Each agent has its own commission total (tm_totprov or tm_totprov2), but
                        ' both share the commissionable amount tm_impprov.
                        dTotaleProvvigione = NTSCDec(IIf(nCxage = 1, NTSCDec(dttTestmag.Rows(nIndiceTestmag)("tm_totprov")), NTSCDec(dttTestmag.Rows(nIndiceTestmag)("tm_totprov2"))))
                        dImpoProv = NTSCDec(dttTestmag.Rows(nIndiceTestmag)("tm_impprov"))

                        '-------------------------------------------------------------------------------------------------------------------------
                        '3)leggi il tipo provvigione in TABCAGE.tb_tippro di nCodage
                        '-------------------------------------------------------------------------------------------------------------------------
                        If Not oCldGnpv.ValCodiceDb(nCodage.ToString, strDittaCorrente, "TABCAGE", "N", "", dtrTabCage, "", "", "") Then
                            ' An agent missing from TABCAGE stops the whole document: the warning
                            ' is sent, and the jump to Continua skips the second agent, the save
                            ' and the count.
                            With dttTestmag.Rows(nIndiceTestmag)
                                strMsg = "Attenzione!" & vbCrLf & _
                                        "Documento '|" & .Item("tm_tipork").ToString & "|" & _
                                    "' n° |" & .Item("tm_numdoc").ToString & _
                       IIf(.Item("tm_serie").ToString.Trim <> "", "/", "").ToString & _
                       .Item("tm_serie").ToString.Trim & "| del |" & .Item("tm_anno").ToString & _
                         "| data |" & .Item("tm_datdoc").ToString & "|" & _
                                        vbCrLf & "Codice Agente NON trovato in tabella Agenti (TABCAGE)."
                            End With

                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128727895849904684, strMsg)))

                            dtrTabCage.Clear()
                            dtrTabCage = Nothing

                            ' Continua is the label just before Next of the document loop, so
                            ' processing resumes with the next document.
                            GoTo Continua
                        End If
                        ' The type read here decides the path: "T" goes to ElaboraIncassatoTotale.
                        ' "M" and "I" split by due dates, with "I" further driven by collected
                        ' instalments when bProvvig2 is set. Any other type uses the document date
                        ' and the whole totals.
                        strTipoProvvigione = NTSCStr(dtrTabCage.Rows(nAge_Rec)("tb_tippro").ToString)

                        ' Emptied so that the same table can be refilled by EsisteProvvigione for
                        ' the duplicate check below.
                        dtrTabCage.Clear()

                        ' Type "T" adds nothing to dttProvvigINSERT here; ElaboraIncassatoTotale
                        ' does all the work, and only its failure skips the rest of the document.
                        If strTipoProvvigione = "T" Then
                            If Not ElaboraIncassatoTotale(nCodage, dTotaleProvvigione, dImpoProv, strTipoAssocDoc, strOrigine) Then GoTo Continua
                        Else

                            '*****************************************************************************************************
                            'calcolo dei totali del documento e delle scadenze
                            '*****************************************************************************************************
                            If Not Elabora_CalcolaTotaliDoc( _
                                    dttTestmag.Rows(nIndiceTestmag), _
                                    ar, _
                                    dTotoneriDoc, _
                                    dTotoneriDocV, _
                                    dTotaleImponibile, _
                                    dTotaleImponibileV, _
                                    nNumRatTrattate, _
                                    nTotPercPv1, _
                                    nConto, _
                                    nTipoRate, _
                                    dTotaleMerceIvata, _
                                    dTotaleMerceIvataV, _
                                    dTotdconto, _
                                    dTotdcontoV, _
                                    strTipoProvvigione, _
                                    nTotPercPv2, _
                                    tm, _
                                    uw, _
                                    ut, _
                                    strOrigine _
                                     ) Then GoTo Continua

                            'calcolo quote parte x ogni rata
                            If Not Elabora_CalcolaQuote(dttTestmag.Rows(nIndiceTestmag), nTotPercPv1, totQuotaDocPerc, dTotaleImponibile, ar) Then Return False

                            ' By this point, Elabora_CalcolaTotaliDoc has filled the totals, ar,
                            ' uw and nTotPercPv1, and Elabora_CalcolaQuote has filled
                            ' totQuotaDocPerc. A failure of the first skips the document; a
                            ' failure of the second ends the run with False.
                            If Not dttRate Is Nothing Then dttRate.Clear()

                            'Gestione delle elaborazioni di Fatture Emesse, Incassate totalmente o Parzialmente
                            If bProvvig2 And strTipoProvvigione = "I" And strOrigine <> "X" Then

                                'importo ancora da incassare = 0
                                If NTSCDec(dttTestmag.Rows(nIndiceTestmag)("tm_totdoc")) - NTSCDec(dttTestmag.Rows(nIndiceTestmag)("tm_totomag")) = 0 Then
                                    ' With nothing left to collect (for example tm_totdoc 500 and
                                    ' tm_totomag 500), one instalment is forced, and dttRate has
                                    ' no rows, so none of its values replace the computed ones.
                                    nTotPercPv1 = 1
                                    If Not dttRate Is Nothing Then dttRate.Clear()
                                Else
                                    ' A failed collected-instalment calculation marks the document
                                    ' as not processed and moves to the next agent, not the next
                                    ' document.
                                    If Not Elabora_CalcolaRateIncassatoNew(dttTestmag.Rows(nIndiceTestmag), nConto, dTotaleProvvigione, dImpoProv, nTotPercPv1, dttRate) Then
                                        dttTestmag.Rows(nIndiceTestmag)("xx_trattato") = "N"
                                        Continue For
                                    End If
                                End If
                            End If

                            ' The running sums restart for each agent; they let the last
                            ' instalment take the remainder so the parts add up exactly to the
                            ' totals.
                            dTotProvvigMerceVerPrec = 0
                            dTotImpoProvvPrec = 0
                            nNumRat = 0

                            ' nTotPercPv1 is the instalment count; for type "I" it may have been
                            ' set by Elabora_CalcolaRateIncassatoNew or forced to 1 above.
                            For nRataX = 1 To nTotPercPv1

                                ' nNumRat follows nRataX unless shifted for tm_totomag or replaced
                                ' by sc_numrata from dttRate.
                                nNumRat = nNumRat + 1

                                ' When tm_totomag is nonzero, numbering starts at 2. Three
                                ' instalments become 2, 3 and 4. nNumRat is what gets stored and
                                ' matched in dttProvvigINSERT and by the database duplicate check
                                ' below.
                                If NTSCDec(dttTestmag.Rows(nIndiceTestmag)("tm_totomag")) <> 0 And nNumRat = 1 Then nNumRat = nNumRat + 1

                                ' Payment type of this instalment; replaced by sc_tippaga when
                                ' dttRate supplies rows.
                                nTipoPaga = uw(nRataX)

                                ' The sign starts at 1 and changes only when taken from sc_segno,
                                ' which in turn decides the reversal handling when the row is
                                ' written.
                                nSegno = 1

                                dImpoScadenza = 0
                                dImpoMaturato = 0
                                ' Rows are zero-based while instalments start at 1, hence the
                                ' nRataX - 1 index.
                                If dttRate.Columns.Contains("xx_maturato") Then
                                    If dttRate.Rows.Count > 0 Then dImpoMaturato = NTSCDec(dttRate.Rows(nRataX - 1)("xx_maturato"))
                                End If
                                dImpoPagato = 0
                                strDataMatu = ""
                                If dttRate.Columns.Contains("xx_dtmaturaz") Then
                                    If dttRate.Rows.Count > 0 Then
                                        If NTSCStr(dttRate.Rows(nRataX - 1)("xx_dtmaturaz")) <> "" Then
                                            ' The date is held as a short date string and parsed
                                            ' back with NTSCDate when the row is filled; an empty
                                            ' string means no date is written.
                                            Dim dtmn As Date = NTSCDate(dttRate.Rows(nRataX - 1)("xx_dtmaturaz"))
                                            strDataMatu = dtmn.ToShortDateString
                                        End If
                                    End If
                                End If

                                ' Defaults for a new row; they are replaced only when an existing
                                ' paid row with origin "T" is carried over.
                                strDataCorr = ""
                                strprovv_flag = "N"

                                '-------------------------------------------------------------------------------------------------------------------------
                                '*****       Assegna alle variabili per l'I/O i campi necessari all'inserimento
                                '-------------------------------------------------------------------------------------------------------------------------
                                nPv_annpart = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_anno"))
                                strPv_alfpart = NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_serie"))
                                lPv_numpart = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_numdoc"))

                                'se c'è la partita originale segue quella
                                If Not bUsaSempreNumdoc And NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_numpar")) <> 0 Then
                                    nPv_annpart = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_annpar"))
                                    strPv_alfpart = NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_alfpar"))
                                    lPv_numpart = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_numpar"))
                                End If

                                ' The four totals are reloaded from the document for every
                                ' instalment, so the extra charges and sign changes below never
                                ' accumulate across instalments.
                                dPv_totfatt = NTSCDec(dttTestmag.Rows(nIndiceTestmag)("tm_totdoc"))
                                dPv_vtotfatt = NTSCDec(dttTestmag.Rows(nIndiceTestmag)("tm_totdocv"))
                                dPv_totomag = NTSCDec(dttTestmag.Rows(nIndiceTestmag)("tm_totomag"))
                                dPv_totomagv = NTSCDec(dttTestmag.Rows(nIndiceTestmag)("tm_totomagv"))

                                'le note di accredito devono essere caricate con importi negativi
                                'per poterli poi scalare correttamente nelle stampe e nei calcoli
                                If NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_tipork")) = "N" Or NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_tipork")) = "£" Or NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_tipork")) = "M" Then
                                    ' Applies to types "N", "£" and "M", which the code stores
                                    ' negated.
                                    dPv_totfatt = dPv_totfatt * -1
                                    dPv_vtotfatt = dPv_vtotfatt * -1
                                    dPv_totomag = dPv_totomag * -1
                                    dPv_totomagv = dPv_totomagv * -1
                                End If

                                ' Only the last instalment of a multi-instalment document carries
                                ' the document charges. Without bProvvig2 it also carries the
                                ' discounts (dTotdconto).
                                If nRataX = nNumRatTrattate And nTotPercPv1 > 1 Then
                                    If Not bProvvig2 Then
                                        dPv_totomag = dPv_totomag + (dTotdconto + dTotoneriDoc)
                                        dPv_totomagv = dPv_totomagv + (dTotdcontoV + dTotoneriDocV)
                                    Else
                                        dPv_totomag = dPv_totomag + dTotoneriDoc
                                        dPv_totomagv = dPv_totomagv + dTotoneriDocV
                                    End If
                                End If

                                ' A single instalment carries the charges but never the discounts;
                                ' the branch above needs more than one instalment.
                                If nTotPercPv1 = 1 Then
                                    dPv_totomag = dPv_totomag + dTotoneriDoc
                                    dPv_totomagv = dPv_totomagv + dTotoneriDocV
                                End If

                                ' In VB, And binds tighter than Or, so this holds for type "M"
                                ' whatever nTipoRate is, or for type "I" when nTipoRate is at most
                                ' 2.
                                If strTipoProvvigione = "M" Or strTipoProvvigione = "I" And nTipoRate <= 2 Then
                                    dtPv_datscad = NTSCDate(ar.strDatsca(nRataX))
                                    ' The last of several instalments, or the only one, gets what
                                    ' is left. For a total of 100 in three equal parts with two
                                    ' decimals, the instalments get 33.33, 33.33 and 100 - 66.66 =
                                    ' 34.34... more exactly 33.34.
                                    If nRataX = nTotPercPv1 And nRataX > 1 Or nTotPercPv1 = 1 Then
                                        dPv_provv = dTotaleProvvigione - dTotProvvigMerceVerPrec
                                        dPv_impopv = dImpoProv - dTotImpoProvvPrec
                                    Else
                                        ' Earlier instalments are the total times their share,
                                        ' rounded by ArrDbl to the decimals given by TrovaNdec(0),
                                        ' and are added to the running sums.
                                        dPv_provv = ArrDbl(dTotaleProvvigione * totQuotaDocPerc(nRataX), oCldGnpv.TrovaNdec(0))
                                        dPv_impopv = ArrDbl(dImpoProv * totQuotaDocPerc(nRataX), oCldGnpv.TrovaNdec(0))
                                        dTotProvvigMerceVerPrec = dTotProvvigMerceVerPrec + dPv_provv
                                        dTotImpoProvvPrec = dTotImpoProvvPrec + dPv_impopv
                                    End If
                                Else
                                    ' Other types use the document date and the whole totals for
                                    ' each pass of the loop.
                                    dtPv_datscad = NTSCDate(dttTestmag.Rows(nIndiceTestmag)("tm_datdoc"))
                                    dPv_provv = dTotaleProvvigione
                                    dPv_impopv = dImpoProv
                                End If

                                ' The sign is applied after the split, so the remainder arithmetic
                                ' above always works on the document's own positive totals.
                                If NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_tipork")) = "N" Or NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_tipork")) = "£" Or NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_tipork")) = "M" Then
                                    'correzione del segno
                                    dPv_provv = dPv_provv * -1
                                    dPv_impopv = dPv_impopv * -1
                                End If

                                ' Foreign currency amounts stay zero unless the document has a
                                ' currency code above zero.
                                dPv_vimpopv = 0
                                dPv_vprovv = 0

                                'imposta i valori in valuta estera
                                If NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_valuta")) > 0 Then

                                    ' Both converted amounts use the document currency, the
                                    ' document date and its stored exchange rate; they are
                                    ' converted after the sign correction and so carry the same
                                    ' sign.
                                    dPv_vimpopv = oCldGnpv.ConvImpEur(False, dPv_impopv, _
                                                              NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_valuta")), NTSCDate(dttTestmag.Rows(nIndiceTestmag)("tm_datdoc")), NTSCDec(dttTestmag.Rows(nIndiceTestmag)("tm_cambio")), False)

                                    dPv_vprovv = oCldGnpv.ConvImpEur(False, dPv_provv, _
                                                               NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_valuta")), NTSCDate(dttTestmag.Rows(nIndiceTestmag)("tm_datdoc")), NTSCDec(dttTestmag.Rows(nIndiceTestmag)("tm_cambio")), False)

                                End If

                                If bProvvig2 And strTipoProvvigione = "I" Then
                                    If strOrigine = "X" Then
                                        ' For origin "X" with a single instalment, the due date
                                        ' becomes the document's first due date tm_datsca_1.
                                        If nTotPercPv1 = 1 Then
                                            'data incasso da origine bolle
                                            dtPv_datscad = NTSCDate(dttTestmag.Rows(nIndiceTestmag)("tm_datsca_1"))
                                        End If
                                    Else
                                        ' For collected instalments, the row from
                                        ' Elabora_CalcolaRateIncassatoNew replaces the instalment
                                        ' number, payment type, date, amounts, sign and instalment
                                        ' amount computed above.
                                        If Not dttRate Is Nothing AndAlso dttRate.Rows.Count > 0 Then
                                            nNumRat = NTSCInt(dttRate.Rows(nRataX - 1)("sc_numrata"))
                                            nTipoPaga = NTSCInt(dttRate.Rows(nRataX - 1)("sc_tippaga"))
                                            dtPv_datscad = NTSCDate(dttRate.Rows(nRataX - 1)("sc_datscad"))
                                            dPv_provv = NTSCDec(dttRate.Rows(nRataX - 1)("sc_provv"))
                                            dPv_impopv = NTSCDec(dttRate.Rows(nRataX - 1)("sc_impopv"))
                                            nSegno = NTSCInt(dttRate.Rows(nRataX - 1)("sc_segno"))
                                            dImpoScadenza = NTSCDec(dttRate.Rows(nRataX - 1)("sc_importo"))
                                        Else
                                        End If
                                    End If
                                End If

                                ' Reset on every instalment, so the log check after the agent loop
                                ' sees only the value left by the last instalment that reached
                                ' this point.
                                bProvvInseriteConAgePrincipaleInFlAgDoc = False

                                ' Origin "X" rows are never checked against the database. Other
                                ' rows are looked up by agent, document keys and the final
                                ' instalment number, with "M" as the origin argument.
                                If strOrigine <> "X" Then
                                    If oCldGnpv.EsisteProvvigione(strDittaCorrente, nCodage, NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_tipork")), _
                                                                  NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_anno")), NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_serie")), NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_numdoc")), _
                                                                  nNumRat, "M", dtrTabCage) Then

                                        'esiste già questa provvigione
                                        If NTSCStr(dtrTabCage.Rows(0)("pv_origine")) = "T" And NTSCDec(dtrTabCage.Rows(0)("pv_impvpag")) <> 0 Then

                                            ' An existing row with origin "T" that already has a
                                            ' paid amount is replaced, not refused. Its matured
                                            ' and paid amounts, maturity and payment dates and
                                            ' flag are carried into the new row, and its old
                                            ' commission is kept for the change log.
                                            dImpoMaturato = NTSCDec(dtrTabCage.Rows(0)("pv_impvmat"))
                                            dImpoPagato = NTSCDec(dtrTabCage.Rows(0)("pv_impvpag"))
                                            bProvvInseriteConAgePrincipaleInFlAgDoc = True
                                            dImportoProvvPrecedenti = NTSCDec(dtrTabCage.Rows(0)("pv_provv"))
                                            'reperita data di maturazione
                                            If NTSCStr(dtrTabCage.Rows(0)("pv_datmatu")) <> "" Then
                                                Dim dtPrec As Date = NTSCDate(dtrTabCage.Rows(0)("pv_datmatu"))
                                                strDataMatu = dtPrec.ToShortDateString
                                            End If
                                            'gestione data di corresponsione
                                            If NTSCStr(dtrTabCage.Rows(0)("pv_datcorr")) <> "" Then
                                                Dim dtcor As Date = NTSCDate(dtrTabCage.Rows(0)("pv_datcorr"))
                                                strDataCorr = dtcor.ToShortDateString
                                            End If
                                            strprovv_flag = NTSCStr(dtrTabCage.Rows(0)("pv_flag"))

                                            'cancella la provvigione precedente per reinserirla
                                            oCldGnpv.CancellaProvvigione(strDittaCorrente, NTSCInt(dtrTabCage.Rows(0)("pv_progr")))
                                            ' The deletion reaches the database at once, before
                                            ' the new row is saved by
                                            ' AggiornaInserisciProvvigione.
                                            dtrTabCage.Clear()

                                        Else

                                            ' The readable document name is used only in the
                                            ' warning below; a type not listed leaves the previous
                                            ' value of strNomeDoc.
                                            Select Case NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_tipork"))
                                                Case "A"
                                                    strNomeDoc = "Fattura Immediata Emessa"
                                                Case "B"
                                                    strNomeDoc = "D.D.T. Emesso"
                                                Case "C"
                                                    strNomeDoc = "Corrispettivo Emesso"
                                                Case "D"
                                                    strNomeDoc = "Fattura Differita Emessa"
                                                Case "E"
                                                    strNomeDoc = "Nota di Addebito emessa"
                                                Case "F"
                                                    strNomeDoc = "Ricevuta Fiscale Emessa"
                                                Case "I"
                                                    strNomeDoc = "Riemissione Ricevuta Fiscale"
                                                Case "J"
                                                    strNomeDoc = "Nota di Accredito Ricevuta"
                                                Case "K"
                                                    strNomeDoc = "Fattura Differita Ricevuta"
                                                Case "L"
                                                    strNomeDoc = "Fattura Immediata Ricevuta"
                                                Case "M"
                                                    strNomeDoc = "D.D.T. Ricevuto"
                                                Case "N"
                                                    strNomeDoc = "Nota di Accredito Emessa"
                                                Case "£"
                                                    strNomeDoc = "Nota di Accredito Differita Emessa"
                                                Case "P"
                                                    strNomeDoc = "Fattura/Ricevuta Fiscale Differita"
                                                Case "S"
                                                    strNomeDoc = "Fattura/Ricevuta Fiscale Emessa"
                                                Case "T"
                                                    strNomeDoc = "Carico da Produzione"
                                                Case "U"
                                                    strNomeDoc = "Scarico a Produzione"
                                                Case "Z"
                                                    strNomeDoc = "Bolla di Movimentazione Interna"
                                            End Select

                                            ' The pipe characters around values are kept exactly
                                            ' as the message is built.
                                            strMsg = "Attenzione!" & vbCrLf & _
                                "Si sta cercando di inserire una provvigione già esistente" & vbCrLf & _
                                "per l'agente n°|" & nCodage & "|." & vbCrLf & _
                                "Controllare che '|" & strNomeDoc & "|' n°" & NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_numdoc")) & _
                                "|, serie '|" & NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_serie")) & _
                                "|' del |" & NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_datdoc")) & _
                                "|" & vbCrLf & "non presenti lo stesso codice per agente e subagente." & vbCrLf & _
                                "Altrimenti agire direttamente dal programma 'Gestione Provvigioni'.Continuare?"

                                            ' NO cleans up and ends the run with False. YES skips
                                            ' only this instalment. Any other RetValue falls
                                            ' through and adds the row anyway.
                                            evntMsg = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128729429388949559, strMsg))
                                            ThrowRemoteEvent(evntMsg)
                                            Select Case evntMsg.RetValue
                                                Case "NO"

                                                    PulisciDataTables()
                                                    ChiudiDataTableTestmag()
                                                    Return False

                                                Case "YES"

                                                    ' Continue For here continues the instalment loop,
                                                    ' the innermost For.
                                                    Continue For

                                            End Select

                                        End If

                                    End If

                                    ' Checks rows already queued for this document, which catches
                                    ' the same agent appearing as both first and second agent of
                                    ' one document.
                                    If Not bProvvSommata Then

                                        With dttProvvigINSERT

                                            'Verifica se nello stesso documento compare più volte lo stesso agente
                                            'sulla stessa partita e rata
                                            dvinsert = .Select("pv_codage = " & nCodage & _
                                            " AND pv_tipdoc = '" & NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_tipork")) & "'" & _
                                            " AND pv_anno = " & NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_anno")) & _
                                            " AND pv_serie = '" & NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_serie")) & "'" & _
                                            " AND pv_numdoc = " & NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_numdoc")) & _
                                            " AND pv_numpart = " & lPv_numpart & _
                                            " AND pv_numrat = " & nNumRat)

                                            ' Matching uses the partita number lPv_numpart and the
                                            ' final nNumRat. The sign and currency of the queued
                                            ' row are not part of the match.
                                            If dvinsert.Length <> 0 Then

                                                'cumulo delle provvigioni uguali dello stesso documento
                                                If bSommaProvvAg1e2StessoDoc Then

                                                    ' Only pv_provv and pv_vprovv are summed; the
                                                    ' commissionable amounts stay as first queued. In
                                                    ' the reversal case the amount is negated to match
                                                    ' the way the queued row was stored. For example, 10
                                                    ' and 15 for the same agent give 25.
                                                    If bProvvig2 And dPv_impopv < 0 And nSegno = 1 Then
                                                        dvinsert(0)("pv_provv") = NTSCDec(dvinsert(0)("pv_provv")) + (dPv_provv * -1)
                                                        dvinsert(0)("pv_vprovv") = NTSCDec(dvinsert(0)("pv_vprovv")) + (dPv_vprovv * -1)
                                                    Else
                                                        dvinsert(0)("pv_provv") = NTSCDec(dvinsert(0)("pv_provv")) + dPv_provv
                                                        dvinsert(0)("pv_vprovv") = NTSCDec(dvinsert(0)("pv_vprovv")) + dPv_vprovv
                                                    End If

                                                Else

                                                    ' Without the sum option, the user chooses between
                                                    ' ending the run and keeping only the first row.
                                                    Dim evntDoppia As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128904999670467120, "Attenzione!" & vbCrLf & "Si sta cercando di inserire una provvigione doppia per l'agente n° " & _
                                                           nCodage & " controllare che " & NomeTipoRk(NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_tipork"))) & " n° " & _
                                                           NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_numdoc")) & " serie '" & NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_serie")) & "' del " & _
                                                            NTSCDate(dttTestmag.Rows(nIndiceTestmag)("tm_datdoc")) & " non presenti lo stesso agente sia in testata che nel piede." & vbCrLf & _
                                                           "Se si scegliere di continuare le provvigioni doppie saranno salvate una sola volta." & vbCrLf & _
                                                           "Altrimenti agire direttamente dal programma 'Gestione Provvigioni'." & vbCrLf & _
                                                           "Continuare?"))
                                                    ThrowRemoteEvent(evntDoppia)

                                                    ' Returning here skips the cleanup calls used on the
                                                    ' other abort path; the Finally block still sends
                                                    ' the idle message.
                                                    If evntDoppia.RetValue = "NO" Then Return False

                                                    'si prosegue solo in caso di risposta affermativa
                                                    bProvvSommata = True

                                                End If

                                                ' Whether summed or accepted, the duplicate
                                                ' instalment is never added as a new row.
                                                Continue For

                                            End If

                                        End With

                                    End If
                                End If

                                ' The new row is always the last one, which the With block below
                                ' relies on.
                                dttProvvigINSERT.Rows.Add(dttProvvigINSERT.NewRow)

                                With dttProvvigINSERT.Rows(dttProvvigINSERT.Rows.Count - 1)

                                    .Item("codditt") = NTSCStr(strDittaCorrente)
                                    .Item("pv_codage") = nCodage
                                    .Item("pv_tipdoc") = NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_tipork"))
                                    .Item("pv_anno") = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_anno"))
                                    .Item("pv_serie") = NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_serie"))
                                    .Item("pv_numdoc") = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_numdoc"))
                                    .Item("pv_numrat") = nNumRat
                                    .Item("pv_datdoc") = NTSCDate(dttTestmag.Rows(nIndiceTestmag)("tm_datdoc"))
                                    ' NTSCDate is applied again to a value that is already a date.
                                    .Item("pv_datscad") = NTSCDate(dtPv_datscad)
                                    .Item("pv_conto") = nConto
                                    .Item("pv_annpart") = nPv_annpart
                                    .Item("pv_alfpart") = strPv_alfpart
                                    .Item("pv_numpart") = lPv_numpart
                                    .Item("pv_totfatt") = dPv_totfatt
                                    .Item("pv_vtotfatt") = dPv_vtotfatt
                                    .Item("pv_totomag") = dPv_totomag
                                    .Item("pv_totomagv") = dPv_totomagv
                                    ' The instalment amount is nonzero only when it came from
                                    ' dttRate.
                                    .Item("pv_impscad") = dImpoScadenza
                                    .Item("pv_segno") = nSegno

                                    .Item("pv_impopv") = dPv_impopv
                                    .Item("pv_provv") = dPv_provv
                                    .Item("pv_vimpopv") = dPv_vimpopv
                                    .Item("pv_vprovv") = dPv_vprovv

                                    ' The matured amount comes from dttRate or from a carried-over
                                    ' row; the paid amount only from a carried-over row.
                                    .Item("pv_impvmat") = dImpoMaturato
                                    If Not strDataMatu = "" Then .Item("pv_datmatu") = NTSCDate(strDataMatu)
                                    .Item("pv_impvpag") = dImpoPagato
                                    If Not strDataCorr = "" Then .Item("pv_datcorr") = NTSCDate(strDataCorr)

                                    ' Foreign currency matured and paid amounts always start at
                                    ' zero.
                                    .Item("pv_vimpvmat") = 0
                                    .Item("pv_vimpvpag") = 0

                                    ' A negative commissionable amount with sign 1 under bProvvig2
                                    ' is stored as a reversal. For example, an amount of -200 with
                                    ' commission -10 becomes 200 and 10 with sign -1, and all
                                    ' totals are flipped as well.
                                    If bProvvig2 And dPv_impopv < 0 And nSegno = 1 Then 'segno concorde al tipo doc (storno provv)
                                        .Item("pv_segno") = NTSCDec(.Item("pv_segno")) * -1
                                        .Item("pv_totfatt") = dPv_totfatt * -1
                                        .Item("pv_vtotfatt") = dPv_vtotfatt * -1
                                        .Item("pv_totomag") = dPv_totomag * -1
                                        .Item("pv_totomagv") = dPv_totomagv * -1
                                        .Item("pv_impopv") = dPv_impopv * -1
                                        .Item("pv_provv") = dPv_provv * -1
                                        .Item("pv_vimpopv") = dPv_vimpopv * -1
                                        .Item("pv_vprovv") = dPv_vprovv * -1
                                    End If

                                    ' The payment code comes from the document, while the payment
                                    ' type may come from the instalment.
                                    .Item("pv_codpaga") = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_codpaga"))

                                    .Item("pv_tippaga") = nTipoPaga

                                    .Item("pv_flag") = strprovv_flag

                                    ' For bProvvig2 type "I" rows, origin "M" is stored as "T";
                                    ' any other origin is stored unchanged.
                                    .Item("pv_origine") = IIf(bProvvig2 And strTipoProvvigione = "I" And strOrigine = "M", "T", strOrigine).ToString
                                    .Item("pv_tipotass") = NTSCStr(strTipoAssocDoc)

                                    ' The exchange rate goes through ToString before conversion,
                                    ' so a null value becomes an empty string before NTSCDec sees
                                    ' it.
                                    .Item("pv_cambio") = NTSCDec(dttTestmag.Rows(nIndiceTestmag)("tm_cambio").ToString)
                                    .Item("pv_codvalu") = NTSCInt(dttTestmag.Rows(nIndiceTestmag)("tm_valuta"))

                                    'salvataggio del nuovo valore della provvigione
                                    dImportoProvvNuovo = NTSCDec(.Item("pv_provv"))

                                End With

                                ' AcceptChanges marks all queued rows Unchanged; the rows stay in
                                ' the table for the duplicate match and the save. The message
                                ' built next is overwritten on each instalment, so only the last
                                ' one can be logged.
                                dttProvvigINSERT.AcceptChanges()

                                'messaggio per le eventuali anomalie provvigionali riscontrate
                                strMsgProvGiaInserita = oApp.Tr(Me, 130447058462330835, "ATTENZIONE: Provvigione relativa all'Agente '|" & nCodage.ToString & "|' Documento: Tipo |" & NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_tipork")) & _
                                    "| N°|" & NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_numdoc")) & _
                                    IIf(NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_serie")).Trim <> "", "/", "").ToString & _
                                    NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_serie")).Trim & "| del |" & NTSCStr(dttTestmag.Rows(nIndiceTestmag)("tm_anno")) & _
                                    "| Rata: |" & nNumRat.ToString & "| Origine: |" & IIf(bProvvig2 And strTipoProvvigione = "I" And strOrigine = "M", "T", strOrigine).ToString & _
                                    "| Importo Provvigione precedente: |" & dImportoProvvPrecedenti.ToString(oApp.FormatImporti) & _
                                     "| Nuovo Importo Provvigione: |" & dImportoProvvNuovo.ToString(oApp.FormatImporti) & _
                                    "|")

                            Next

                        End If

                    Next

                    '******************************************************************************************************************
                    '*****       AGGIORNAMENTO/INSERIMENTO DI PROVVIGIONI SU DB
                    '******************************************************************************************************************
                    strMsg = "Aggiornamento/Inserimento provvigioni " & (nIndiceTestmag + 1).ToString & " di " & dttTestmag.Rows.Count.ToString & " in corso..."
                    ' Saving happens once per document, after both agents, even when no row was
                    ' queued for it.
                    ThrowRemoteEvent(New NTSEventArgs("INFORMAZIONI:" & strMsg, ""))

                    ' For origin "X", -1 is passed instead of the row index. A failed save skips
                    ' logging, cleanup and the count for this document.
                    If Not oCldGnpv.AggiornaInserisciProvvigione(dttProvvigINSERT, dttProvvigUPDATE, dttTestmag, NTSCInt(IIf(strOrigine <> "X", nIndiceTestmag, -1))) Then Continue For

                    ' The change is logged only when a paid row with origin "T" was replaced with
                    ' a different commission amount.
                    If bProvvInseriteConAgePrincipaleInFlAgDoc And dImportoProvvPrecedenti <> dImportoProvvNuovo Then

                        LogWrite(strMsgProvGiaInserita, True)

                    End If

                    'scrive nell'activitylog i parametri di elaborazione
                    If strOrigine <> "X" Then

                        ' The parameters are written to the activity log once for each saved
                        ' document, not once per run.
                        ScriviActLog(strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, _
                        bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, _
                        bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1, bRielabora, bCancellaProvvigioni, nTipoBF, strDesTipoBF)

                    End If

                    'libera i datatable
                    PulisciDataTables()
                    ' Counted only after a successful save; the custom-function path returns its
                    ' own count instead.
                    nNumDocElab += 1

                End If

' Target of both GoTo jumps; documents skipped by the "X" invoice rule also arrive here without a
' save.
Continua:
            Next

            'Close testmag
            PulisciDataTables()
            ' Closing dttTestmag at the end means a later run starts from a fresh selection.
            ChiudiDataTableTestmag()

            strMsg = "Nessuna elaborazione in corso"
            ThrowRemoteEvent(New NTSEventArgs("INFORMAZIONI:" & strMsg, ""))

            ' True is returned even when some documents were skipped or failed to save;
            ' nNumDocElab tells how many were saved.
            Return True

        Catch exc As Exception

            ' GestErrorCallThrow chooses between rethrowing as NTSException and sending the error
            ' as an event; in the event case the function returns False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me, "", oApp.InfoError, "", False)))
            End If

        Finally
            ' Runs on every exit, so paths that already sent "Nessuna elaborazione in corso" send
            ' it a second time.
            strMsg = "Nessuna elaborazione in corso"
            ThrowRemoteEvent(New NTSEventArgs("INFORMAZIONI:" & strMsg, ""))
        End Try

    End Function

#End Region

End Class
