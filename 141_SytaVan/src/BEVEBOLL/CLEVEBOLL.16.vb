' Runs the ordered chain of checks that must pass before a warehouse document is saved. The header
' is the first row of dttET and the body rows are in dttEC; production-unload rows (dttECIMP),
' subcontracting movements (dttMOVCLA) and the extra header (dttETC) are also read or written.
' Each check either blocks the save, warns through ThrowRemoteEvent, or asks the user a question
' whose answer comes back in E.RetValue. Several steps also change the document before it is
' written: they normalise blank fields, force flags, clear references and may append a rounding
' row. The first failing check ends the chain and returns False. An unexpected exception is passed
' to GestErr and also returns False.
Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

#Region "Test presalvataggio test magazzino"
    ''' <summary>
    ''' Returns True only when every check passes. A check that fails sets the result to False and
    ''' leaves at once, so later checks never run, while header changes already made stay in dttET.
    ''' Informative messages let the save go on. For MSG_NOYES and MSG_YESNO questions, only the
    ''' answer "NO" stops the save. The method is Overridable, so a derived class can replace the
    ''' whole sequence.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestmag() As Boolean
        Dim i As Integer
        Dim bRetValue As Boolean = False
        Dim Occorr As DataRow() = Nothing
        Dim Codice As String = ""
        Dim E As NTSEventArgs = Nothing
        ' dDataAgg starts at 1 January 1900. It is overwritten only by the previous-document date
        ' lookup for new documents and is read only inside that branch.
        Dim dDataAgg As DateTime = NTSCDate(IntSetDate("01/01/1900"))
        Dim strSerieSuccessiva As String = "", strSerieAntecedente As String = ""
        Dim dttTabcaum As New DataTable
        Dim dArrotondamento As Decimal
        Dim dArrotondamentoN As Decimal
        Dim dTotDocN As Decimal
        Dim strRet As String = ""
        Dim strTipoArticoliDiversi As String = ""
        ' strTipoconto defaults to "F" and is passed to TestPreSalvaTestmag_CheckDichint. Its
        ' value after that call is what the declaration-of-intent type fields of dttETC receive.
        Dim strTipoconto As String = "F"
        Dim cCodicefiltro As String = ""
        Dim dttTabTpBf As New DataTable
        Dim bIgnoraFattureProformaAppo As Boolean = bIgnoraFattureProforma
        Dim nRetNRigheIvaOSS As Integer = 0

        Try
            ' While the form is unloading, the save is refused at once, with no message and before
            ' any field is touched.
            If bInUnload Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            ' An empty protocol letter is stored as a single space. et_codport gets the same
            ' treatment near the end, and the extra-EU branch also resets et_alfpro to a space.
            If NTSCStr(dttET.Rows(0).Item("et_alfpro")) = "" Then
                dttET.Rows(0).Item("et_alfpro") = " "
            End If

            ' The reverse-charge VAT code check and the proforma causal check come first, ahead of
            ' any field change beyond the protocol letter.
            If Not CheckCodIvaReverseCharge() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            If Not CheckCausaleProforma() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            ' Only types A and E may keep the proforma flag. For any other type whose et_proforma
            ' is not "N", the user is told, the flag is forced to "N" and the save continues
            ' instead of stopping.
            If (dttET.Rows(0).Item("et_tipork").ToString <> "A" AndAlso dttET.Rows(0).Item("et_tipork").ToString <> "E" _
                 AndAlso dttET.Rows(0).Item("et_proforma").ToString <> "N") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132061180592156815, "Solo documenti di tipo 'Fattura immediata' e 'Nota di addebito' possono avere il flag 'Proforma' selezionato." + vbNewLine +
                                                                              "Verrà deselezionato")))

                dttET.Rows(0).Item("et_proforma") = "N"
            End If

            ' When bAddScontiPerPeso is set, the header discounts are recalculated before any
            ' check that depends on totals. A failed calculation aborts the save.
            If bAddScontiPerPeso Then
                If Not CalcolaScontiTestata() Then
                    TestPreSalvaTestmag = False
                    Exit Function
                End If
            End If

            ' The sense is inverted here: a True result from ControlloStatoRicevimento for
            ' et_idpick is what stops the save.
            If ControlloStatoRicevimento(NTSCInt(dttET.Rows(0).Item("et_idpick"))) Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            ' Arrotondamento ai 5 centesimi
            If nArrotonda5Cent = True Then
                ' Rounding applies only to types A, B, C and N, in the base currency (et_valuta 0)
                ' and without scorporo. dTotDocN is the fractional part of the total: for
                ' et_totdoc 12.37, Fix gives 12, so 0.37 is handed to CalcolaArrotondamento, which
                ' fills dArrotondamento and dArrotondamentoN.
                If (dttET.Rows(0).Item("et_tipork").ToString = "A" Or dttET.Rows(0).Item("et_tipork").ToString = "B" Or dttET.Rows(0).Item("et_tipork").ToString = "C" Or dttET.Rows(0).Item("et_tipork").ToString = "N") And
                        NTSCInt(dttET.Rows(0).Item("et_valuta")) = 0 And dttET.Rows(0).Item("et_scorpo").ToString = "N" Then
                    dTotDocN = NTSCDec(dttET.Rows(0).Item("et_totdoc")) - NTSCInt(Fix(NTSCDec(dttET.Rows(0).Item("et_totdoc"))))
                    CalcolaArrotondamento(dTotDocN, dArrotondamento, dArrotondamentoN)
                    ' A row is added only when the dArrotondamento returned differs from the
                    ' current document total. The new row carries dArrotondamentoN both as its
                    ' price and as its value.
                    If NTSCDec(dArrotondamento) <> NTSCDec(dttET.Rows(0).Item("et_totdoc")) Then
                        ' Aggiunta riga arrotondamento
                        strRet = ""
                        ' ControllaDatiPerRigaArrotondamento must succeed before the row is
                        ' created. On failure, the text it returns in strRet is shown to the user
                        ' as the reason.
                        If Not oCldBoll.ControllaDatiPerRigaArrotondamento(strDittaCorrente, strRet) Then
                            ThrowRemoteEvent(New NTSEventArgs("", strRet))
                            TestPreSalvaTestmag = False
                            Exit Function
                        End If
                        ' The rounding row is a descriptive article "D" with quantity 1, no
                        ' packages, all six discounts at zero and the fixed VAT and
                        ' counter-account codes below. It then goes through CorpoCheckRiga and
                        ' RecordSalva, just like a row typed in the grid.
                        dttEC.Rows.Add(dttEC.NewRow)
                        With dttEC.Rows(dttEC.Rows.Count - 1)
                            .Item("codditt") = "."
                            .Item("codditt") = strDittaCorrente
                            .Item("ec_codart") = "D"
                            .Item("ec_descr") = "Arrotondamento"
                            .Item("ec_colli") = 0
                            .Item("ec_quant") = 1
                            .Item("ec_prezzo") = dArrotondamentoN
                            .Item("ec_codiva") = 999
                            .Item("ec_controp") = 999
                            .Item("ec_valore") = dArrotondamentoN
                            .Item("ec_ultagg") = DateTime.Now
                            .Item("ec_scont1") = 0 : .Item("ec_scont2") = 0
                            .Item("ec_scont3") = 0 : .Item("ec_scont4") = 0
                            .Item("ec_scont5") = 0 : .Item("ec_scont6") = 0

                            ' If either the row check or the row save fails, the row just appended
                            ' is deleted, so the body is not left with a partly built rounding
                            ' row.
                            If Not CorpoCheckRiga(3, dttEC.Rows(dttEC.Rows.Count - 1)) Then
                                .Delete()
                                TestPreSalvaTestmag = False
                                Exit Function
                            End If

                            If Not RecordSalva(dttEC.Rows.Count - 1, False, Nothing) Then
                                .Delete()
                                TestPreSalvaTestmag = False
                                Exit Function
                            End If
                        End With

                        ' Totals are recomputed so that et_totdoc includes the new row before the
                        ' user is asked whether to continue. A "NO" answer stops the save, and
                        ' this method does not delete the added row in that case.
                        If Not CalcolaTotali() Then
                            TestPreSalvaTestmag = False
                            Exit Function
                        End If

                        E = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 128673179165625000,
                                                                  "L'importo totale del documento è stato arrotondato. Proseguire con il salvataggio del documento?"))
                        ThrowRemoteEvent(E)

                        If E.RetValue = "NO" Then
                            TestPreSalvaTestmag = False
                            Exit Function
                        End If
                    End If
                End If
            End If

            'GESTIONE TABELLA TSRATE
            'verifico che se il codice pagamento sulla tabrate ha 2 o più righe che sia stato
            'indicato un codice di spesa articolo che a sua volta abbia in tabella articoli gestione a rate
            If NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "B" Then

                ' The health-card rules apply only when bsModTS is on, the document is not of type
                ' B and a payment code is set. That code is looked up in TABPAGA. When it has more
                ' than one instalment (tb_numrate > 1), any body row whose article returns a
                ' non-blank expense type blocks the save, and the message names the first such
                ' row.
                If bsModTS AndAlso NTSCInt(dttET.Rows(0).Item("et_codpaga")) <> 0 Then

                    If oCldBoll.ValCodiceDb(NTSCInt(dttET.Rows(0).Item("et_codpaga")).ToString, strDittaCorrente, "TABPAGA", "N", Nothing,
                                            dttTabcaum, "", "", "") Then
                        If NTSCInt(dttTabcaum.Rows(0).Item("tb_numrate")) > 1 Then
                            For i = 0 To dttEC.Rows.Count - 1 Step 1
                                With dttEC.Rows(i)
                                    If oCldBoll.RitornaTipoSpesaArticolo(strDittaCorrente, NTSCStr(.Item("ec_codart"))).Trim <> "" Then
                                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131242773973777573,
                                                                         "Attenzione!" & vbNewLine &
                                                                         "In presenza di articoli di tipo 'Tessera Sanitaria'," & vbNewLine &
                                                                         "la Forma di Pagamento non può possedere più di una rata." & vbNewLine &
                                                                         "Primo articolo trovato '|" & NTSCStr(.Item("ec_codart")) & "|'" & vbNewLine &
                                                                        "riga |" & NTSCStr(.Item("ec_riga")) & "|.")))
                                        ' The payment lookup table is cleared and disposed both on
                                        ' the blocking path and after the loop on the normal path.
                                        dttTabcaum.Clear()
                                        dttTabcaum.Dispose()
                                        TestPreSalvaTestmag = False
                                        Exit Function
                                    End If
                                End With
                            Next
                        End If
                    End If
                    dttTabcaum.Clear()
                    dttTabcaum.Dispose()
                End If
            End If

            ' OSS VAT rows are inserted for every document that does not come from retail. A
            ' return value of 2 from InserisciRigheIvaOSS, on a new document that is neither
            ' created from bInCreaDocDaGnor nor inserted silently, leads to the confirmation
            ' below.
            If Not bDocDaRetail Then
                nRetNRigheIvaOSS = InserisciRigheIvaOSS()


                If bNew AndAlso Not bInCreaDocDaGnor AndAlso Not bInNuovoDocSilent AndAlso nRetNRigheIvaOSS = 2 Then
                    ' Comparison binds tighter than Not, so the test reads Not (Val(setting) =
                    ' False); the question is asked whenever the setting is not 0. The default
                    ' "-1" therefore asks. Answering "NO" leaves the user on the document so the
                    ' new rows can be inspected.
                    If Not Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "ChiediConfCreazRigheOSS", "-1", NTSCStr(dttET.Rows(0).Item("et_tipork")), "-1")) = False Then
                        E = New NTSEventArgs("MSG_YESNO",
                                                 oApp.Tr(Me, 132883595600905699, "INFO:" & vbNewLine &
                                                                                 "Sono state create automaticamente le righe Iva OSS." & vbNewLine &
                                                                                 "Confermare?" & vbNewLine &
                                                                                 "Premendo 'Sì' si proseguirà con il controllo/salvataggio del documento." & vbNewLine &
                                                                                 "Premendo 'No' si rimarrà sul documento in modo da poterle visualizzare/modificare."))
                        ThrowRemoteEvent(E)
                        If E.RetValue = "NO" Then
                            TestPreSalvaTestmag = False
                            Exit Function
                        End If
                    End If
                End If
            End If

            ' Kit references are updated for the document type before the standard pre-save checks
            ' of TestPreSalvaSTD run.
            AggRifKit(dttET.Rows(0).Item("et_tipork").ToString)

            ' The standard checks run here, ahead of all the warehouse-specific checks that
            ' follow.
            If Not TestPreSalvaSTD() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            ' Controllo documento non modificabile per blocco magazzino o documento in conto lavoro con movimenti generati 
            ' dall'avanzamento di un file pickking o modulo nesting
            If bDocNonModificabile Then
                ' A document marked non-modifiable can never be saved by this method. The branches
                ' only choose the explanation: picking link first, then nesting, otherwise the
                ' password lock taken when the document was opened.
                If bNonModificabileperPicking Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667188589375000,
                                               "Impossibile salvare il documento in quanto collegato ad un file di picking.")))
                    TestPreSalvaTestmag = False
                    Exit Function
                ElseIf bNonModificabileperNesting Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667188589377000,
                                         "Impossibile salvare il documento in quanto generato da un nesting.")))
                    TestPreSalvaTestmag = False
                    Exit Function
                Else
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667188606562500,
                                        "Impossibile salvare il documento per blocco con password nell'apertura.")))
                    TestPreSalvaTestmag = False
                    Exit Function
                End If
            End If

            ' Type U documents are always refused here. The message directs the user to the
            ' matching production-load document instead.
            If dttET.Rows(0).Item("et_tipork").ToString = "U" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667189062968750,
                                        "Impossibile salvare/stampare un documento di Scarico di produzione; aprire il corrispondente Carico di produzione per apportare delle modifiche.")))
                TestPreSalvaTestmag = False
                Exit Function
            End If

            ' With bClavMan on, a type T document must not use a causal whose tb_tipcaum is one of
            ' the letters in "KEFSXYP". This applies to the header causal and to both causals of
            ' every row. Zero causals are skipped, and the same table tb is reused for each
            ' lookup.
            If bClavMan Then
                If NTSCStr(dttET.Rows(0).Item("et_tipork")) = "T" Then
                    Dim tb As New DataTable
                    If NTSCInt(dttET.Rows(0).Item("et_causale")) <> 0 Then
                        If oCldBoll.ValCodiceDb(NTSCStr(dttET.Rows(0).Item("et_causale")), strDittaCorrente, "TABCAUM", "N", "", tb, "", "", "") Then
                            If "KEFSXYP".Contains(NTSCStr(tb.Rows(0).Item("tb_tipcaum"))) Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132592410358009587,
                                                        "Attenzione! Con attiva la gestione manuale del conto" & vbNewLine &
                                                                  "lavoro attivo, non è possibile indicare sui carichi" & vbNewLine &
                                                                  "di produzione una causale avente tipo legato ai riferimenti" & vbNewLine &
                                                                  "al conto lavoro.")))
                                TestPreSalvaTestmag = False
                                Exit Function
                            End If
                        End If
                    End If

                    ' Ciclo le righe per verificare se ho delle causali legate al conto lavoro attivo
                    For Each dtr As DataRow In dttEC.Rows
                        ' The message prefix is built for each row; the offending row number is
                        ' appended only when the message is actually raised.
                        Dim strMsgDefault As String = oApp.Tr(Me, 132592411329034802,
                                                            "Attenzione! Con attiva la gestione manuale del conto" & vbNewLine &
                                                            "lavoro attivo, non è possibile indicare sui carichi" & vbNewLine &
                                                            "di produzione una causale avente tipo legato ai riferimenti" & vbNewLine &
                                                            "al conto lavoro. Verificare la riga ")
                        If NTSCInt(dtr.Item("ec_causale")) <> 0 Then
                            If oCldBoll.ValCodiceDb(NTSCStr(dtr.Item("ec_causale")), strDittaCorrente, "TABCAUM", "N", "", tb, "", "", "") Then
                                If "KEFSXYP".Contains(NTSCStr(tb.Rows(0).Item("tb_tipcaum"))) Then
                                    ThrowRemoteEvent(New NTSEventArgs("", strMsgDefault & NTSCInt(dtr.Item("ec_riga"))))
                                    TestPreSalvaTestmag = False
                                    Exit Function
                                End If
                            End If
                        End If

                        If NTSCInt(dtr.Item("ec_causale2")) <> 0 Then
                            If oCldBoll.ValCodiceDb(NTSCStr(dtr.Item("ec_causale2")), strDittaCorrente, "TABCAUM", "N", "", tb, "", "", "") Then
                                If "KEFSXYP".Contains(NTSCStr(tb.Rows(0).Item("tb_tipcaum"))) Then
                                    ThrowRemoteEvent(New NTSEventArgs("", strMsgDefault & NTSCInt(dtr.Item("ec_riga"))))
                                    TestPreSalvaTestmag = False
                                    Exit Function
                                End If
                            End If
                        End If
                    Next
                End If

                ' Unless bDisabilitaObblContoLavoro is set, each subcontracting load row
                ' (xxo_flclavo 'C', xxo_tipcaum 'E', not a D or M article) is compared with its
                ' movements in dttMOVCLA, which are linked through mc_ouriga = ec_riga.
                If Not bDisabilitaObblContoLavoro Then
                    Dim dtrMovCla() As DataRow
                    Dim strMsgAppo As String = ""

                    Dim dttrCarichi() As DataRow = dttEC.Select("xxo_flclavo = 'C' AND xxo_tipcaum = 'E' AND ec_codart <> 'D' AND ec_codart <> 'M'")

                    For Each dtrEc As DataRow In dttrCarichi
                        Dim dttMovClaArt As DataTable = Nothing
                        Dim dttMovClaNoArt As DataTable = Nothing
                        dtrMovCla = dttMOVCLA.Select("mc_ouriga = " + dtrEc.Item("ec_riga").ToString)
                        ' The article table is accepted so that its rows are unchanged before the
                        ' Select. A row is reported when any article has xx_quant below
                        ' xx_quantdiba, or when LeggiArticoliNoCarichiMovCla returns any rows at
                        ' all.
                        dttMovClaArt = LeggiArticoliMovCla(dttMOVCLA, dtrMovCla, dtrEc)
                        dttMovClaArt.AcceptChanges()
                        dttMovClaNoArt = LeggiArticoliNoCarichiMovCla(dttMOVCLA, dtrEc)

                        If dttMovClaArt.Select("xx_quant < xx_quantdiba").Length <> 0 OrElse dttMovClaNoArt.Select.Length > 0 Then
                            ' Offending row numbers accumulate as " n," so that rows 3 and 5 give
                            ' " 3, 5,". One message then lists them all, rather than stopping at
                            ' the first row.
                            strMsgAppo = strMsgAppo & " " & NTSCStr(dtrEc.Item("ec_riga")) & ","
                        End If
                    Next

                    If strMsgAppo <> "" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132754959643730846,
                                                             "La/le riga/e" & strMsgAppo & " del documento, non hanno sufficienti carichi di Conto Lavoro assegnati.")))

                        TestPreSalvaTestmag = False
                        Exit Function
                    End If
                End If
            End If

            ' A zero payment code is refused for every document type. This check runs after the
            ' subcontracting checks, so those errors are shown first.
            If NTSCInt(dttET.Rows(0).Item("et_codpaga")) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128674178512652500,
                                                   "Indicare un codice di pagamento diverso da 0 prima di salvare.")))
                TestPreSalvaTestmag = False
                Exit Function
            End If

            ' When no destination account is set, the main account et_conto is copied in, so the
            ' saved document always has a destination.
            If NTSCInt(dttET.Rows(0).Item("et_contodest")) = 0 Then dttET.Rows(0).Item("et_contodest") = NTSCInt(dttET.Rows(0).Item("et_conto"))

            'TEST DATA DOCUMENTO
            If ((dttET.Rows(0).Item("et_tipork").ToString = "W" OrElse dttET.Rows(0).Item("et_tipork").ToString = ")") AndAlso bConsModifNoteAnteChiusuraMag) Then
                ' Non sono da bloccare 
            ElseIf NTSCStr(dttET.Rows(0).Item("xx_flmovsalini")) = "S" Then

                ' Documents flagged as opening-balance moves delegate the date test to
                ' TestDataDocSaldoIniziale. A False result blocks the save only when that call
                ' also returns a non-blank message; otherwise the save goes on silently.
                Dim strMessaggio As String = ""

                If Not TestDataDocSaldoIniziale(NTSCDate(dttET.Rows(0).Item("et_datdoc")), strMessaggio) Then
                    If Not String.IsNullOrWhiteSpace(strMessaggio) Then
                        ThrowRemoteEvent(New NTSEventArgs("", strMessaggio))
                        TestPreSalvaTestmag = False
                        Exit Function
                    End If
                End If
            Else
                ' Outside those cases, and except for types W and ")", the document date must be
                ' strictly after dtUlap. With dtUlap on 31/12, a document dated 31/12 is refused.
                ' New documents test the current date value.
                If bNew Then
                    If Not NTSCStr(dttET.Rows(0).Item("et_tipork")) = "W" AndAlso Not NTSCStr(dttET.Rows(0).Item("et_tipork")) = ")" Then
                        If Not NTSCDate(dttET.Rows(0).Item("et_datdoc")) > dtUlap Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128734886976397839,
                                                                 "Impossibile salvare il documento in quanto la data del documento è precedente o uguale alla data ultimo aggiornamento progressivi di magazzino; è consentito solo ripristinare.")))
                            TestPreSalvaTestmag = False
                            Exit Function
                        End If
                    End If
                Else
                    If Not NTSCStr(dttET.Rows(0).Item("et_tipork")) = "W" AndAlso Not NTSCStr(dttET.Rows(0).Item("et_tipork")) = ")" Then
                        ' Existing documents test the date as first loaded
                        ' (DataRowVersion.Original). A document that already fell on or before
                        ' dtUlap therefore cannot be saved, even if its date is now moved forward.
                        If Not NTSCDate(dttET.Rows(0).Item("et_datdoc", DataRowVersion.Original)) > dtUlap Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128734886999173839,
                                                         "Impossibile salvare il documento in quanto la data del documento è precedente o uguale alla data ultimo aggiornamento progressivi di magazzino; è consentito solo ripristinare.")))
                            TestPreSalvaTestmag = False
                            Exit Function
                        End If
                    End If

                End If
            End If

            ' The document-type row from TABTPBF is loaded here and used later by the extra-EU and
            ' Intrastat checks. The success flag of this lookup is not tested.
            oCldBoll.ValCodiceDb(NTSCStr(dttET.Rows(0).Item("et_tipobf")), strDittaCorrente, "TABTPBF", "N", "", dttTabTpBf, "", "", "")

            ' For issued documents not created by import/export, a transport start date earlier
            ' than the document date needs confirmation. If et_dtiniz is not a valid date, the
            ' check is skipped.
            If bDocEmesso And Not bNuovoDaImportExport Then
                If IsDate(dttET.Rows(0).Item("et_dtiniz")) Then
                    If NTSCDate(dttET.Rows(0).Item("et_dtiniz")) < NTSCDate(dttET.Rows(0).Item("et_datdoc")) Then
                        E = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 128667192113593750,
                        "Attenzione! la data inizio trasporto precede la data del documento. Procedere ugualmente?"))
                        ThrowRemoteEvent(E)
                        If E.RetValue = "NO" Then
                            TestPreSalvaTestmag = False
                            Exit Function
                        End If
                    End If
                End If
            End If

            ' For new received documents of types L and J, a positive game number with game year 0
            ' is refused. The year is tested only against 0 here.
            If bNew And (dttET.Rows(0).Item("et_tipork").ToString = "L" Or dttET.Rows(0).Item("et_tipork").ToString = "J") Then
                If NTSCInt(dttET.Rows(0).Item("et_numpar")) > 0 And NTSCInt(dttET.Rows(0).Item("et_annpar")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128666571649843750,
                                            "Nei nuovi documenti ricevuti se si indica il numero partita è obbligatorio specificare un anno partita valido (compreso tra 1900 e 2099).")))
                    TestPreSalvaTestmag = False
                    Exit Function
                End If
            End If

            ' Fattura extracee
            If Not bDocEmesso Then
                ' For received documents whose type is flagged extra-EU and not for services,
                ' et_codese is required. Its VAT rate (tb_aliq), read from the cached TABCIVA
                ' table, must also be 0. Both failures show the same message.
                If NTSCStr(dttTabTpBf.Rows(0).Item("tb_fattextrc")) = "S" And NTSCStr(dttTabTpBf.Rows(0).Item("tb_prestserv")) <> "S" Then
                    If NTSCInt(dttET.Rows(0).Item("et_codese")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129461135723017578,
                                                                       "Con tipo bolla/fattura Extracee è obbligatorio indicare nella testata del documento un codice di esenzione IVA")))
                        TestPreSalvaTestmag = False
                        Exit Function
                    Else
                        If NTSCInt(dsTabciva.Tables("TABCIVA").Select("tb_codciva = " + dttET.Rows(0).Item("et_codese").ToString)(0).Item("tb_aliq")) <> 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129461136769726562,
                                                                           "Con tipo bolla/fattura Extracee è obbligatorio indicare nella testata del documento un codice di esenzione IVA")))
                            TestPreSalvaTestmag = False
                            Exit Function
                        End If
                    End If
                    ' Solo messaggio per San Marino
                    If (ModuliDittaDitt(strDittaCorrente) And 33554432) <> 0 Then
                        ' This runs when the company-module bit tested above is set. The company's
                        ' state is looked up in TABSTAT, and the VAT-code note is shown only when
                        ' the ISO code is "SM". The note is informative and never blocks the save.
                        Dim dttStatoTipiUE As New DataTable
                        oCldBoll.ValCodiceDb(NTSCStr(dttAnaz.Rows(0).Item("tb_azstato")), strDittaCorrente, "TABSTAT", "S", "", dttStatoTipiUE, "", "", "")
                        If dttStatoTipiUE.Rows.Count > 0 AndAlso NTSCStr(dttStatoTipiUE.Rows(0).Item("tb_siglaiso")).Trim.ToUpper = "SM" Then
                            ThrowRemoteEvent(New NTSEventArgs("MSG_INFO",
                                                     oApp.Tr(Me, 133191114015270290, "Riguardo ai campi relativi ai codici Iva (e alle" & vbNewLine &
                                                                                     "aliquote monofase), il programma riporta lo stesso" & vbNewLine &
                                                                                     "valore di testata su tutte le righe: nei casi in" & vbNewLine &
                                                                                     "cui tali valori debbano essere diversi, occorre" & vbNewLine &
                                                                                     "modificarli manualmente in maniera opportuna sulle" & vbNewLine &
                                                                                     "righe del documento o sulle registrazioni contabili.")))
                        End If
                        dttStatoTipiUE.Clear()
                        dttStatoTipiUE.Dispose()
                    End If
                    ' With automatic protocol numbering, the VAT register and protocol number are
                    ' reset to 0 and the protocol letter to a single space.
                    If strAutoNumProt = "S" Then
                        dttET.Rows(0).Item("et_nregiva") = 0 : dttET.Rows(0).Item("et_numprot") = 0 : dttET.Rows(0).Item("et_alfpro") = " "
                    End If
                End If
            End If

            ' The figurative-invoice checks come next, before the job-order checks.
            If Not TestPreSalvaTestmagFatturaFigurativa() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            'Verifica righe commessa
            If Not bDisabilitaCheckCommesse Then
                ' Unless bDisabilitaCheckCommesse is set, a body row whose article is managed by
                ' job order must carry ec_commeca. The second job order ec_commeca2 is required
                ' only when a second warehouse ec_magaz2 is set. Only the first offending row is
                ' named.
                Occorr = dttEC.Select("xxo_gescomm ='S' AND ec_commeca = 0")
                If Occorr.Length > 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128734887129433839,
                                                     "L'articolo |" & UCase(NTSCStr(Occorr(0).Item("ec_codart"))) &
                                                     "| nella riga |" & Occorr(0).Item("ec_riga").ToString &
                                                     "| è gestito a commessa e non è indicato nessun numero di commessa")))
                    TestPreSalvaTestmag = False
                    Exit Function
                End If

                Occorr = dttEC.Select("xxo_gescomm ='S' AND ec_commeca2 = 0 AND ec_magaz2 <> 0")
                If Occorr.Length > 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130864370273917536,
                                                     "L'articolo |" & UCase(NTSCStr(Occorr(0).Item("ec_codart"))) &
                                                     "| nella riga |" & Occorr(0).Item("ec_riga").ToString &
                                                     "| è gestito a commessa e non è indicato nessun numero di commessa 2 (obbligatorio se indicato il magazzino 2)")))
                    TestPreSalvaTestmag = False
                    Exit Function
                End If

                'Verifica righe commessa articoli uscita scarichi a produzione
                If dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                    ' For type T, the production-unload rows in dttECIMP are checked too; rows
                    ' with zero quantity are ignored.
                    Occorr = dttECIMP.Select("xxo_gescomm = 'S' AND ec_commeca = 0 AND ec_quant <> 0")
                    If Occorr.Length > 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128526544088322000,
                                                         "L'articolo |" & UCase(NTSCStr(Occorr(0).Item("ec_codart"))) &
                                                         "| nella riga |" & Occorr(0).Item("ec_riga").ToString &
                                                         "| degli SCARICHI A PRODUZIONE è gestito a commessa e non è indicato nessun numero di commessa")))
                        TestPreSalvaTestmag = False
                        Exit Function
                    End If
                End If
            End If

            ' The header analysis cost centre is required when et_codcena is 0, module bit 128 is
            ' set in lModuliDittaDitt but not in lModuliSupDittaDitt, the causal's tb_testci is
            ' not a single space, and any of the eight footer expense amounts (base or currency)
            ' is nonzero.
            If NTSCInt(dttET.Rows(0).Item("et_codcena")) = 0 And
            Not (lModuliSupDittaDitt And 128) <> 0 And
            (lModuliDittaDitt And 128) <> 0 Then
                ' Leggere tabella TABCAUM x testcia
                If oCldDocu.ValCodiceDb(NTSCStr(dttET.Rows(0).Item("et_causale")), strDittaCorrente, "TABCAUM", "N", "", dttTabcaum, "", "", "") Then
                    If dttTabcaum.Rows.Count <> 0 Then
                        If NTSCStr(dttTabcaum.Rows(0).Item("tb_testci")) <> " " Then
                            If NTSCDec(dttET.Rows(0).Item("et_speacc")) <> 0 Or NTSCDec(dttET.Rows(0).Item("et_speimb")) <> 0 Or
                            NTSCDec(dttET.Rows(0).Item("et_speinc")) <> 0 Or NTSCDec(dttET.Rows(0).Item("et_bolli")) <> 0 Or
                            NTSCDec(dttET.Rows(0).Item("et_speaccv")) <> 0 Or NTSCDec(dttET.Rows(0).Item("et_speimbv")) <> 0 Or
                            NTSCDec(dttET.Rows(0).Item("et_speincv")) <> 0 Or NTSCDec(dttET.Rows(0).Item("et_bolliv")) <> 0 Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129174621037656250,
                                                                             "La causale prevede l'inserimento del centro CA sulla testata (visto che sono presenti spese accessorie nel piede del documento).")))
                                TestPreSalvaTestmag = False
                                Exit Function
                            End If
                        End If
                    End If
                End If
            End If

            ' From here, a chain of separate checks follows; each one returns False to stop the
            ' save.
            If Not TestInvioMagazzinoAutomatico() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            If Not TestPreSalvaTestmag_CheckConai() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            If Not TestPreSalvaTestmag_CheckContropartite() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            ' The multi-plant check runs only for production loads (type T).
            If dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                If Not TestPreSalvaTestmag_CheckMultiStab() Then
                    TestPreSalvaTestmag = False
                    Exit Function
                End If
            End If

            ' The evasion check first runs on the body for the document's own type. For type T, it
            ' runs again on dttECIMP as if the type were "U", then the component and second
            ' evasion checks follow.
            If Not TestPreSalvaTestmag_CheckEvasioneSaldo(dttET.Rows(0).Item("et_tipork").ToString, dttEC) Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            If dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                If Not TestPreSalvaTestmag_CheckEvasioneSaldo("U", dttECIMP) Then
                    TestPreSalvaTestmag = False
                    Exit Function
                End If
                If Not TestPreSalvaTestmag_CheckEvasioneSaldoComp() Then
                    TestPreSalvaTestmag = False
                    Exit Function
                End If

                If Not TestPreSalvaTestmag_CheckEvasioneSaldo2() Then
                    TestPreSalvaTestmag = False
                    Exit Function
                End If

            End If

            ' The evasion check tied to bModTCO runs only when lConsentiEvasSuperioreTC is -1.
            If bModTCO AndAlso lConsentiEvasSuperioreTC = -1 Then
                If Not TestPreSalvaTestmag_CheckEvasioneSaldoTC() Then
                    TestPreSalvaTestmag = False
                    Exit Function
                End If
            End If

            ' In a save that only recalculates disengagement, the method succeeds here. Credit,
            ' under-cost, Intrastat, lot and all later checks are skipped, along with the field
            ' updates made further down, such as et_flevas.
            If bSalvaRicalcolaDisimpegno Then
                TestPreSalvaTestmag = True
                Exit Function
            End If

            'Controllo fidi (anche avanzato)
            If Not TestPreSalvaTestmag_CheckFido("") Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            ' The castelletti check runs only when et_flscdb is "S".
            If NTSCStr(dttET.Rows(0).Item("et_flscdb")) = "S" Then
                If Not TestPreSalvaTestmag_ControllaCastelletti() Then
                    TestPreSalvaTestmag = False
                    Exit Function
                End If
            End If

            ' Test sotto costo
            Dim bLeggiTestSottoCosto As Boolean = True
            Dim strTipoSottoCosto As String

            ' The under-cost test is enabled only when three conditions hold. First, the mode for
            ' the case (strTestSottoCosto for new documents, strTestSottoCostoModifica for
            ' existing ones) is A, P or B. Second, strTestSottoCostoQuando is B or C. Third, the
            ' type is A, B, C, E, W, F or S, or else Z with bTestSottoCostoBolMovInt. Any other
            ' combination leaves bLeggiTestSottoCosto False.
            If (((strTestSottoCosto = "A" Or strTestSottoCosto = "P" Or strTestSottoCosto = "B") And bNew) Or
                    ((strTestSottoCostoModifica = "A" Or strTestSottoCostoModifica = "P" Or strTestSottoCostoModifica = "B") And Not bNew)) Then
                If (strTestSottoCostoQuando <> "B" And strTestSottoCostoQuando <> "C") Then
                    bLeggiTestSottoCosto = False
                Else
                    If ((dttET.Rows(0).Item("et_tipork").ToString = "A" OrElse dttET.Rows(0).Item("et_tipork").ToString = "B" _
                            OrElse dttET.Rows(0).Item("et_tipork").ToString = "C" OrElse dttET.Rows(0).Item("et_tipork").ToString = "E" _
                            OrElse dttET.Rows(0).Item("et_tipork").ToString = "W" OrElse dttET.Rows(0).Item("et_tipork").ToString = "F")) _
                            OrElse dttET.Rows(0).Item("et_tipork").ToString = "S" Then
                    Else
                        If dttET.Rows(0).Item("et_tipork").ToString = "Z" And bTestSottoCostoBolMovInt Then
                        Else
                            bLeggiTestSottoCosto = False
                        End If
                    End If
                End If
            Else
                bLeggiTestSottoCosto = False
            End If

            If bLeggiTestSottoCosto Then

                ' The mode passed on follows the same new/existing split used to enable the test.
                If bNew Then
                    strTipoSottoCosto = strTestSottoCosto
                Else
                    strTipoSottoCosto = strTestSottoCostoModifica
                End If

                ' The password is read from the settings only while strTestSottoPWD is empty, and
                ' it is stored uppercased. Later saves in the same session reuse the stored value.
                If strTestSottoPWD = "" Then
                    strTestSottoPWD = UCase(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "Opzioni", ".", "TestSottoCostoPWD", "CHANGEME", NTSCStr(dttET.Rows(0).Item("et_tipork")), "CHANGEME"))
                End If

                If strTestSottoCostoQuando = "B" Or strTestSottoCostoQuando = "C" Then
                    ' Kit rows with ec_flkit A or T are skipped. Every other row goes to
                    ' TestSottoCostoSTD with its own price and discounts plus the header discounts
                    ' and date, and the first row that fails stops the save. The unit of measure
                    ' is passed only when ec_umprz is "S"; otherwise Nothing is passed.
                    Occorr = dttEC.Select("ec_flkit <> 'A' AND ec_flkit <> 'T' ")
                    For Each DtrNeg As DataRow In Occorr
                        If Not TestSottoCostoSTD(DtrNeg.Item("ec_codart").ToString, NTSCInt(DtrNeg.Item("ec_fase")), NTSCDec(DtrNeg.Item("ec_quant")),
                                            NTSCDec(DtrNeg.Item("ec_prezzo")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCInt(dttET.Rows(0).Item("et_valuta")),
                                            NTSCDec(DtrNeg.Item("ec_scont1")), NTSCDec(DtrNeg.Item("ec_scont2")),
                                            NTSCDec(DtrNeg.Item("ec_scont3")), NTSCDec(DtrNeg.Item("ec_scont4")),
                                            NTSCDec(DtrNeg.Item("ec_scont5")), NTSCDec(DtrNeg.Item("ec_scont6")),
                                            NTSCDec(dttET.Rows(0).Item("et_scont1")), NTSCDec(dttET.Rows(0).Item("et_scont2")),
                                            NTSCDec(dttET.Rows(0).Item("et_scopag")), DtrNeg.Item("ec_flkit").ToString, strTestSottoPWD, strTipoSottoCosto,
                                            strTestSottoCostoTipo, strTestSottoCostoZero, strTestSottoCostoQuando, False, dTestSottoCostoRicaricoMinimo,
                                            bTestSottoCostoOscuraCosto, NTSCInt(DtrNeg.Item("ec_riga")), NTSCInt(DtrNeg.Item("ec_codtpro")),
                                            DtrNeg.Item("ec_flprznet").ToString, NTSCDec(DtrNeg.Item("ec_scontp")), NTSCDec(DtrNeg.Item("ec_scontv")),
                                            If(DtrNeg.Item("ec_umprz").ToString = "S", NTSCStr(DtrNeg.Item("ec_unmis")), Nothing)) Then
                            TestPreSalvaTestmag = False
                            Exit Function
                        End If
                    Next
                End If
            End If

            ' The final load-cost check runs only for type T.
            If dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                If Not TestPreSalvaTestmag_CheckCostoCaricoFinale() Then
                    TestPreSalvaTestmag = False
                    Exit Function
                End If
            End If

            ' The Intrastat rules apply only when a TABTPBF row was found and its down-payment
            ' flag is not "S".
            If dttTabTpBf.Rows.Count > 0 Then
                If NTSCStr(dttTabTpBf.Rows(0).Item("tb_flacconto")) <> "S" Then

                    ' et_intra and et_codntra must agree. A document that moves Intrastat needs a
                    ' nonzero nature of transaction, and one that does not must have it at 0. Both
                    ' paths return False right after the message.
                    If ((NTSCStr(dttET.Rows(0).Item("et_intra")) <> "N") And (NTSCInt(dttET.Rows(0).Item("et_codntra")) = 0)) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129458005650059218,
                                                                     "Se il documento deve movimentare l'archivio Intrastat la Natura transazione è obbligatoria")))
                        Return False
                    ElseIf (NTSCStr(dttET.Rows(0).Item("et_intra")) = "N") And (NTSCInt(dttET.Rows(0).Item("et_codntra")) <> 0) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129458006385010390,
                                                                     "Se il documento NON deve movimentare l'archivio Intrastat la Natura transazione deve essere uguale a 0")))
                        Return False
                    End If

                    If NTSCStr(dttET.Rows(0).Item("et_intra")) <> "N" Then

                        If NTSCInt(dttET.Rows(0).Item("et_codntra")) > 0 Then
                            ' With a positive nature, every row except descriptive D rows and the
                            ' two down-payment articles needs a combined nomenclature code. The
                            ' check is waived only when module bit 262144 is clear and
                            ' bNoNomencComb is set. Only the first row without a code is named.
                            Occorr = dttEC.Select("ec_codart <> 'D' AND ec_codart <> " & CStrSQL(strCodArtAcconti) & " AND ec_codart <> " & CStrSQL(strCodArtAccontiRitenuta) & " AND (ec_codnomc IS NULL OR ec_codnomc = '')")
                            If Occorr.Length > 0 Then
                                If Not ((ModuliDittaDitt(strDittaCorrente) And 262144) = 0 And bNoNomencComb) Then
                                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128734887215303839,
                                                                     "L'articolo |" & UCase(NTSCStr(Occorr(0).Item("ec_codart"))) &
                                                                     "| nella riga |" & Occorr(0).Item("ec_riga").ToString &
                                                                     "|  non possiede il Codice nomenclatura combinata, obbligatorio per i movimenti IntraSTAT.")))
                                    TestPreSalvaTestmag = False
                                    Exit Function
                                End If
                            End If
                        End If

                        ' On a correction document, the month and quarter to correct are mutually
                        ' exclusive. If both are nonzero, the save is refused.
                        If NTSCStr(dttET.Rows(0).Item("et_intrarettif")) <> "N" And NTSCInt(dttET.Rows(0).Item("et_meserif")) <> 0 And NTSCInt(dttET.Rows(0).Item("et_trimrif")) <> 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129457995811397109,
               "Rettifiche intrastat: se indicato il mese da rettificare non deve essere indicato il trimestre (o viceversa)")))
                            TestPreSalvaTestmag = False
                            Exit Function
                        End If
                    End If

                    ' When the document is not a correction, all six reference fields are zeroed
                    ' so that no earlier values remain saved with it.
                    If NTSCStr(dttET.Rows(0).Item("et_intrarettif")) = "N" Then
                        dttET.Rows(0).Item("et_meserif") = 0 : dttET.Rows(0).Item("et_trimrif") = 0 : dttET.Rows(0).Item("et_annorif") = 0
                        dttET.Rows(0).Item("et_sezdogrif") = 0 : dttET.Rows(0).Item("et_protrif") = 0 : dttET.Rows(0).Item("et_sez3rif") = 0
                    End If

                    ' Service nomenclature codes start with "S.". If any non-D row has one and the
                    ' document moves Intrastat, from year 2015 onward only the payment country is
                    ' required. Earlier years require collection mode, supply mode and payment
                    ' country. A correction then gets only a warning and the save continues.
                    If dttEC.Select("ec_codart <> 'D' AND substring(ec_codnomc, 1, 2) = 'S.'").Length > 0 And
                        NTSCStr(dttET.Rows(0).Item("et_intra")) <> "N" Then
                        If NTSCInt(dttET.Rows(0).Item("et_anno")) >= 2015 Then
                            If NTSCStr(dttET.Rows(0).Item("et_paepag")).Trim = "" Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130693462436391594,
                                                        "Intrastat servizi: il campo 'Paese di pagamento' è obbligatorio quando nel corpo del documento sono indicati dei codici di nomeclatura combinata relativi a servizi")))
                                TestPreSalvaTestmag = False
                                Exit Function
                            End If
                        ElseIf NTSCStr(dttET.Rows(0).Item("et_codmodi")).Trim = "" Or NTSCStr(dttET.Rows(0).Item("et_coderog")).Trim = "" Or NTSCStr(dttET.Rows(0).Item("et_paepag")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129457996945137343,
                                                             "Intrastat servizi: i campi 'Modalità di incasso', 'Modalità di erogazione' e 'Paese di pagamento' sono obbligatori quando nel corpo del documento sono indicati dei codici di nomeclatura combinata relativi a servizi")))
                            TestPreSalvaTestmag = False
                            Exit Function
                        End If

                        If NTSCStr(dttET.Rows(0).Item("et_intrarettif")) <> "N" Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129458561122294922,
                                                             "Non è possibile gestire le rettifiche intrastat di servizi con questo programma:" & vbNewLine &
                                                             "i movimenti di rettifica non verranno estratti dal programma di estrazione dati intra da magazzino")))
                        End If

                    End If
                End If
            End If

            ' Closed job orders block the save only for documents not issued, when
            ' bBloccaSalvataggioCommChiuse is set and lControllaCommessaChiusa is -3. The whole
            ' body is passed to EsistonoCommesseChiuse.
            If Not IsDocumentoEmesso(NTSCStr(dttET.Rows(0).Item("et_tipork")), False) And
               bBloccaSalvataggioCommChiuse And lControllaCommessaChiusa = -3 Then
                If oCldBoll.EsistonoCommesseChiuse(dttEC) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132636385738554225,
                                                    "Nelle righe del documento sono presenti commesse chiuse, impossibile salvare.")))
                    TestPreSalvaTestmag = False
                    Exit Function
                End If
            End If

            ' Lot, location and serial-number checks run for every document type.
            If Not TestPreSalvaTestmag_CheckLotto() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            If Not TestPreSalvaTestmag_CheckUbicaz() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            If Not TestPreSalvaTestmag_CheckMatricole() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            ' The remaining production-load checks are for type T only. The TRASCATC check also
            ' requires bModTCO.
            If dttET.Rows(0).Item("et_tipork").ToString = "T" Then

                If Not TestPreSalvaTestmag_CheckMMLavce() Then
                    TestPreSalvaTestmag = False
                    Exit Function
                End If

                If Not TestPreSalvaTestmag_CheckSequenzaQtaLavorate() Then
                    TestPreSalvaTestmag = False
                    Exit Function
                End If

                If bModTCO Then
                    If Not TestPreSalvaTestmag_CheckMMTRASCATC() Then
                        TestPreSalvaTestmag = False
                        Exit Function
                    End If
                End If
            End If

            ' Down-payment checks run in two steps: the payments themselves, then the order rows
            ' they evade.
            If Not TestPreSalvaTestmag_CheckAcconti() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            If Not TestPreSalva_CheckAccontiEvadRigheOrd() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            If Not TestPreSalvaTestmag_CheckRiemissione() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            If Not TestPreSalvaTestmag_CheckEsistFinale() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            If Not TestPreSalvaTestmag_CheckCa2() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            If Not TestPreSalvaTestmag_CheckCollaudi() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            ' The flag is reset to False before RitornaRigheAcconti is called. The silent-insert
            ' notice below reads its value after that call.
            bAccontiFatturatiConImpegniOrdiniInEvasione = False
            If Not RitornaRigheAcconti() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            ' In caso di inserimento doc da modulo
            If bInNuovoDocSilent AndAlso
                bNew AndAlso
                bAccontiVerificati AndAlso
                Not bChiamatoDaImpianto AndAlso
                bAccontiFatturatiConImpegniOrdiniInEvasione Then

                ' This notice is informative only: a silently inserted new document with verified
                ' down payments is still saved.
                ThrowRemoteEvent(New NTSEventArgs("MSG_INFO",
                                         oApp.Tr(Me, 132856837388844024,
                                                 "INFO: Il documento contiene degli acconti. Si consiglia di controllarne l'evasione.")))
            End If

            ' When bModifCastScad is set, the payment schedule must open successfully before the
            ' save can go on.
            If bModifCastScad Then
                If Not ApriScadenze() Then
                    TestPreSalvaTestmag = False
                    Exit Function
                End If
            End If
            ' et_ccambiati is kept in step with bModifCastScad through the bsVEBOLLmodifCastScad
            ' value. If the And test is nonzero but bModifCastScad is off, the value is
            ' subtracted. If the test is zero and bModifCastScad is on, it is added. The value is
            ' therefore never added twice and is removed only when present.
            If NTSCInt(dttET.Rows(0).Item("et_ccambiati")) And bsVEBOLLmodifCastScad Then
                If Not bModifCastScad Then
                    dttET.Rows(0).Item("et_ccambiati") = NTSCInt(dttET.Rows(0).Item("et_ccambiati")) - bsVEBOLLmodifCastScad
                End If
            Else
                If bModifCastScad Then
                    dttET.Rows(0).Item("et_ccambiati") = NTSCInt(dttET.Rows(0).Item("et_ccambiati")) + bsVEBOLLmodifCastScad
                End If
            End If

            ' With BNMEIMPO, both subcontracting checks still run, but their failures do not stop
            ' the save. Without it, either failure aborts. The block is skipped entirely only when
            ' bDisabilitaObblContoLavoro is set and BNMEIMPO is not.
            If Not bDisabilitaObblContoLavoro Or BNMEIMPO Then
                If Not TestPreSalvaTestmag_CheckContoLavoro() Then
                    If Not BNMEIMPO Then
                        TestPreSalvaTestmag = False
                        Exit Function
                    End If
                End If

                If Not TestPreSalvaTestmag_CheckContoLavoroQta() Then
                    If Not BNMEIMPO Then
                        TestPreSalvaTestmag = False
                        Exit Function
                    End If
                End If
            End If

            ' The consignment-for-inspection check applies to every document.
            If Not TestPreSalvaTestmag_CheckContoVisione() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            ' Existing documents, except types W and ")", get the subcontracting modification
            ' check described below.
            If Not bNew Then
                If Not dttET.Rows(0).Item("et_tipork").ToString = "W" AndAlso Not dttET.Rows(0).Item("et_tipork").ToString = ")" Then

                    ' Su documenti "T" non è possibile modificare o cancellare un documento che era collegato
                    ' ad una lista di carico/scarico con un documento emesso ma non collegato alla lista stessa.
                    If Not TestPreSalvaTestmag_CheckModifContoLavoro() Then
                        TestPreSalvaTestmag = False
                        Exit Function
                    End If
                End If
            End If

            ' The loop below visits every body row. For each one, it looks up the row's causal,
            ' raises the valorizing-causal warning, picks the warehouse and causal that actually
            ' apply, then runs the IPCL checks for that warehouse.
            Dim wwMagDettIpcl As String = ""
            Dim dttIpcl As DataTable
            ' Controllo se vi sono righe con IPCL attivo
            For Each dtrEC_IPCL As DataRow In dttEC.Rows
                Dim nCausale_IPCL As Integer = NTSCInt(dtrEC_IPCL.Item("ec_causale"))
                Dim nMagaz_IPCL As Integer = NTSCInt(dtrEC_IPCL.Item("ec_magaz"))

                wwMagDettIpcl = ""

                ' The row's first causal is read into dttTabcaum on every pass. Both the
                ' valorizing test and the warehouse choice below read this lookup.
                oCldBoll.ValCodiceDb(NTSCStr(nCausale_IPCL), strDittaCorrente, "TABCAUM", "N", "", dttTabcaum, "", "", "")

                ' Segnalazione causali valorizzanti su magazzini di merce altrui
                If nSegnalaCausaliValorizMagMerceAltrui Then
                    ' The condition is met when the causal valorizes (tb_valoriz or tb_vvaloriz
                    ' nonzero) and a warehouse flagged C or X is used. The first warehouse is
                    ' judged by xxo_flclavo and the second by xxo_flclavo2, each only when its
                    ' code is nonzero.
                    If (NTSCInt(dttTabcaum.Rows.Item(0).Item("tb_valoriz")) <> 0 OrElse NTSCInt(dttTabcaum.Rows.Item(0).Item("tb_vvaloriz")) <> 0) AndAlso
                        (((NTSCInt(dtrEC_IPCL.Item("ec_magaz")) <> 0) AndAlso ("CX".Contains(NTSCStr(dtrEC_IPCL.Item("xxo_flclavo"))))) OrElse
                         ((NTSCInt(dtrEC_IPCL.Item("ec_magaz2")) <> 0) AndAlso ("CX".Contains(NTSCStr(dtrEC_IPCL.Item("xxo_flclavo2")))))) Then
                        Dim nw_MsgDefault As String = oApp.Tr(Me, 133620659285980856, "La causale di magazzino indicata è valorizzante, ma nella riga |" &
                                                                                                NTSCInt(dtrEC_IPCL.Item("ec_riga")) & "| è stato indicato un magazzino con tipologia 'Altrui' o 'Altrui presso terzi'.")

                        ' Setting 0 shows nothing, -1 asks whether to continue, and 1 blocks the
                        ' save. Any other nonzero value matches no case and shows nothing.
                        Select Case nSegnalaCausaliValorizMagMerceAltrui
                            Case 0
                                ' Nessuna segnalazione
                            Case -1
                                E = New NTSEventArgs("MSG_NOYES", nw_MsgDefault & vbNewLine &
                                                                      oApp.Tr(Me, 133620662246461974, "Continuare?"))
                                ThrowRemoteEvent(E)
                                If E.RetValue = "NO" Then
                                    TestPreSalvaTestmag = False
                                    Exit Function
                                End If
                            Case 1
                                ThrowRemoteEvent(New NTSEventArgs("", nw_MsgDefault))
                                TestPreSalvaTestmag = False
                                Exit Function
                        End Select
                    End If
                End If

                ' For type B the loading warehouse applies: ec_magaz when the causal's tb_esist is
                ' 1, otherwise ec_magaz2 with ec_causale2. For other types the unloading side
                ' applies, keeping the first warehouse only when tb_esist is -1. For example, a
                ' type B row whose causal has tb_esist -1 is checked on its second warehouse and
                ' causal.
                If dttET.Rows(0).Item("et_tipork").ToString = "B" Then
                    wwMagDettIpcl = "carico"
                    If NTSCInt(dttTabcaum.Rows(0).Item("tb_esist")) = 1 Then
                    Else
                        nMagaz_IPCL = NTSCInt(dtrEC_IPCL.Item("ec_magaz2"))
                        nCausale_IPCL = NTSCInt(dtrEC_IPCL.Item("ec_causale2"))
                    End If
                Else
                    wwMagDettIpcl = "scarico"
                    If NTSCInt(dttTabcaum.Rows(0).Item("tb_esist")) = -1 Then
                    Else
                        nMagaz_IPCL = NTSCInt(dtrEC_IPCL.Item("ec_magaz2"))
                        nCausale_IPCL = NTSCInt(dtrEC_IPCL.Item("ec_causale2"))
                    End If
                End If

                ' Tabella magazzini relativa al magazzino che stiamo trattando
                Dim rMag_IPCL As DataRow = GetTabmagaRow(nMagaz_IPCL)
                ' Rows whose chosen warehouse has no table row are skipped. Only warehouses with
                ' tb_gestipcl "S" are checked further.
                If Not IsNothing(rMag_IPCL) Then

                    If NTSCStr(rMag_IPCL.Item("tb_gestipcl")) = "S" Then

                        ' The causal in use, which may now be ec_causale2, is read again. If it is
                        ' not found, the method returns False with no message. Type C or S causals
                        ' are forbidden on these warehouses.
                        oCldBoll.ValCodiceDb(NTSCStr(nCausale_IPCL), strDittaCorrente, "TABCAUM", "N", "", dttTabcaum, "", "", "")
                        If dttTabcaum.Rows.Count = 0 Then
                            Return False
                        End If
                        If ("CS".Contains(NTSCStr(dttTabcaum.Rows.Item(0).Item("tb_tipcaum")))) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132430838630241361,
                                                    "Alla riga |" & NTSCInt(dtrEC_IPCL.Item("ec_riga")) & "| è indicato un magazzino di " & wwMagDettIpcl & " che gestisce il" + vbNewLine +
                                                    "conto lavoro passivo da impegni di produzione: non è possibile" + vbNewLine +
                                                    "quindi indicare una causale con la gestione dei riferimenti" + vbNewLine +
                                                    "nelle bolle del conto lavoro.")))
                            TestPreSalvaTestmag = False
                            Exit Function
                        End If

                        ' The quantity test runs only when nIpcl_BloccaSalvataggio is nonzero, the
                        ' row type is B or M, and ec_ipclanno is set. A failure of
                        ' IPCL_QtaAssegnata aborts the save; an empty result moves on to the next
                        ' body row.
                        If nIpcl_BloccaSalvataggio Then
                            If (("BM".Contains(NTSCStr(dtrEC_IPCL.Item("ec_tipork"))))) AndAlso (NTSCInt(dtrEC_IPCL.Item("ec_ipclanno")) <> 0) Then
                                dttIpcl = New DataTable
                                If Not oCldBoll.IPCL_QtaAssegnata(strDittaCorrente, dtrEC_IPCL, dttIpcl, nMagaz_IPCL) Then
                                    TestPreSalvaTestmag = False
                                    Exit Function
                                Else
                                    If dttIpcl.Rows.Count = 0 Then
                                        Continue For
                                    Else
                                        Dim strMessaggio As String = ""
                                        ' For B, the limit is mo_quant - xx_qtaass. With mo_quant
                                        ' 10 and xx_qtaass 7, the residual is 3, so an ec_quant of
                                        ' 4 produces the message. For M, the limit is xx_qtaass -
                                        ' mo_quaeva.
                                        If (NTSCStr(dtrEC_IPCL.Item("ec_tipork")) = "B") AndAlso (NTSCDec(dtrEC_IPCL.Item("ec_quant")) > NTSCDec(dttIpcl.Rows.Item(0).Item("mo_quant")) - NTSCDec(dttIpcl.Rows.Item(0).Item("xx_qtaass"))) Then
                                            strMessaggio = oApp.Tr(Me, 132501910478045669, "Attenzione! Alla riga |" & NTSCInt(dtrEC_IPCL.Item("ec_riga")) & "| la quantità assegnata (|" & _
                                                                           NTSCDec(dtrEC_IPCL.Item("ec_quant")).ToString(oApp.FormatQta) & "|) è superiore alla quantità residua da assegnare (|" & _
                                                                           (NTSCDec(dttIpcl.Rows.Item(0).Item("mo_quant")) - NTSCDec(dttIpcl.Rows.Item(0).Item("xx_qtaass"))).ToString(oApp.FormatQta) & "|).")
                                        ElseIf (NTSCStr(dtrEC_IPCL.Item("ec_tipork")) = "M") AndAlso (NTSCDec(dtrEC_IPCL.Item("ec_quant")) > NTSCDec(dttIpcl.Rows.Item(0).Item("xx_qtaass")) - NTSCDec(dttIpcl.Rows.Item(0).Item("mo_quaeva"))) Then
                                            strMessaggio = oApp.Tr(Me, 132501912133412589, "Attenzione! Alla riga |" & NTSCInt(dtrEC_IPCL.Item("ec_riga")) & "| la quantità assegnata (|" & _
                                                                           NTSCDec(dtrEC_IPCL.Item("ec_quant")).ToString(oApp.FormatQta) & "|) è superiore alla quantità totale assegnata (|" & _
                                                                           (NTSCDec(dttIpcl.Rows.Item(0).Item("xx_qtaass")) - NTSCDec(dttIpcl.Rows.Item(0).Item("mo_quaeva"))).ToString(oApp.FormatQta) & "|).")
                                        End If

                                        If strMessaggio <> "" Then
                                            ' Setting -2 only informs. Setting -1 asks for a
                                            ' password, compared without regard to case with
                                            ' strIpcl_PwdSbloccaSalvataggio, and a mismatch blocks
                                            ' the save.
                                            If nIpcl_BloccaSalvataggio = -2 Then            ' INFO
                                                ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", strMessaggio))
                                            ElseIf nIpcl_BloccaSalvataggio = -1 Then        ' PWD
                                                E = New NTSEventArgs("INPUTPWD", strMessaggio & vbNewLine & oApp.Tr(Me, 132430905632844950,
                                                                                                                    "Indicare la password per proseguire con il salvataggio."))
                                                ThrowRemoteEvent(E)

                                                If E.RetValue.ToLower <> strIpcl_PwdSbloccaSalvataggio.ToLower Then
                                                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132430906341743382,
                                                                                               "Password errata: impossibile salvare.")))
                                                    TestPreSalvaTestmag = False
                                                    Exit Function
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' Type F receipts to the private-customer account (lContoCF = lConclpriv) must be
            ' fully collected. The base residue is totdoc + resto - pagato - pagato2 - abbuono -
            ' totomag, and a similar residue is computed in currency. With totdoc 100, pagato 80
            ' and the rest 0, the residue is 20, so the save is refused unless
            ' RicFiscContoPrivNonInc is set.
            With dttET.Rows(0)
                If NTSCStr(dttET.Rows(0).Item("et_tipork")) = "F" And lContoCF = lConclpriv And
                    (NTSCDec(.Item("et_totdoc")) + NTSCDec(.Item("et_resto")) - NTSCDec(.Item("et_pagato")) - NTSCDec(.Item("et_pagato2")) -
                    NTSCDec(.Item("et_abbuono")) - NTSCDec(.Item("et_totomag")) <> 0 Or
                     NTSCDec(.Item("et_totdocv")) - NTSCDec(.Item("et_pagatov")) - NTSCDec(.Item("et_abbuonov")) - NTSCDec(.Item("et_totomagv")) <> 0) Then
                    If Not CBool(oCldBoll.GetSettingBusDitt(strDittaCorrente, "Bsveboll", "Opzioni", ".", "RicFiscContoPrivNonInc", "0", NTSCStr(dttET.Rows(0).Item("et_tipork")), "0")) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128672644901562500,
                                                                       "Non è possibile emettere una ricevuta fiscale non totalmente incassata ad un cliente privato." + vbNewLine +
                                                                       "Intestare il documento ad un cliente gestito a partite/scadenze")))
                        Return False
                    End If
                End If
            End With

            ' et_flevas is reset to "N" on every save. Types W and ")" get "S" only when no body
            ' row has its own evasion flag other than "S"; an empty body also gives "S", because
            ' Select returns no rows.
            dttET.Rows(0).Item("et_flevas") = "N"

            If dttET.Rows(0).Item("et_tipork").ToString = "W" Then
                If dttEC.Select("ec_nprflevas <> 'S'").Length = 0 Then
                    dttET.Rows(0).Item("et_flevas") = "S"
                End If
            End If
            If dttET.Rows(0).Item("et_tipork").ToString = ")" Then
                If dttEC.Select("ec_inarflevas <> 'S'").Length = 0 Then
                    dttET.Rows(0).Item("et_flevas") = "S"
                End If
            End If

            ' Verifica esistenza numero documento in un nuovo documento non da import/export
            If bNew And bProgrCambiato And Not bNuovoDaImportExport Then
                ' This applies to new documents whose number was changed and that were not
                ' imported. If CheckEsist itself fails, the save stops without a message.
                ' bRetValue True means the type/year/series/number already exists, and Codice
                ' supplies the type described in the message.
                If Not oCldBoll.CheckEsist(strDittaCorrente, dttET.Rows(0).Item("et_tipork").ToString, NTSCInt(dttET.Rows(0).Item("et_anno")), dttET.Rows(0).Item("et_serie").ToString,
                     NTSCInt(dttET.Rows(0).Item("et_numdoc")), bRetValue, Codice) Then
                    TestPreSalvaTestmag = False
                    Exit Function
                Else
                    If bRetValue Then
                        ThrowRemoteEvent(New NTSEventArgs("", DescrTipork(Codice) &
                                             oApp.Tr(Me, 128673485530156250, "serie '|" & dttET.Rows(0).Item("et_serie").ToString &
                                            "|', anno |" & NTSCInt(dttET.Rows(0).Item("et_anno")) &
                                            "|, numero |" & NTSCInt(dttET.Rows(0).Item("et_numdoc")) &
                                            "| già presente in archivio; utilizzare la funzione di menu 'Modifica tipo/numero documento', per attribuire un nuovo numero.")))
                        TestPreSalvaTestmag = False
                        Exit Function
                    End If
                End If
            End If

            ' Controllo digitazione articoli dello stesso tipo a partire dalla data indicata
            If strDataInibisciArticoliDiversi.Trim <> "" And IsDate(strDataInibisciArticoliDiversi) Then
                ' From strDataInibisciArticoliDiversi onward, and only if that value is a valid
                ' date, issued documents must not mix article types. The type is the ARTICO field
                ' named by strNomeCampoArtico, and it counts only for articles with ar_stainv "S"
                ' and a non-blank value.
                If NTSCDate(dttET.Rows(0).Item("et_datdoc")) >= NTSCDate(strDataInibisciArticoliDiversi) Then
                    Dim bNonPagContanti As Boolean = False

                    ' bNonPagContanti is evaluated only when the exception option is -1. When it
                    ' is True, the whole article-type check is skipped.
                    If nInibisciTipiArticoliDiversiTrannePagContanti = -1 Then
                        bNonPagContanti = VerificaCodicePagamentoContanti(NTSCInt(dttET.Rows(0).Item("et_codpaga")))
                    End If

                    If (nInibisciTipiArticoliDiversi = -1 Or nInibisciTipiArticoliDiversi = 1) And Not bNonPagContanti Then
                        If bDocEmesso Then
                            For Each DtrNeg As DataRow In dttEC.Rows
                                ' Each row's article is read into dttTabcaum. A failed lookup
                                ' stops the save with no message of its own.
                                If Not oCldBoll.ValCodiceDb(NTSCStr(DtrNeg.Item("ec_codart")), strDittaCorrente, "ARTICO", "S", "", dttTabcaum, "", "", "") Then
                                    TestPreSalvaTestmag = False
                                    Exit Function
                                Else

                                    If dttTabcaum.Rows.Count > 0 Then
                                        If NTSCStr(dttTabcaum.Rows(0).Item(strNomeCampoArtico)).Trim <> "" And
                                           NTSCStr(dttTabcaum.Rows(0).Item("ar_stainv")) = "S" Then

                                            ' The first qualifying row stores its type in
                                            ' uppercase, and every later row is compared with it.
                                            ' For example, if the first type is "A" and a later
                                            ' row is "B", the save is blocked, or the user is
                                            ' asked when bArticoliDiversiChiediConferma is set.
                                            ' After a "yes" the stored type stays "A", so each
                                            ' further "B" row asks again.
                                            If strTipoArticoliDiversi.Trim <> "" And
                                             strTipoArticoliDiversi <> NTSCStr(dttTabcaum.Rows(0).Item(strNomeCampoArtico)).ToUpper Then

                                                Dim stgMsg As String = ""
                                                If Not bArticoliDiversiChiediConferma Then
                                                    stgMsg = IIf(NTSCStr(DtrNeg.Item("ec_descr")).Trim <> "", " - ", "").ToString +
                                                             NTSCStr(DtrNeg.Item("ec_descr")).Trim
                                                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129938211138583866,
                                                        "Attenzione!" + vbNewLine +
                                                        "Nella riga '|" + NTSCStr(DtrNeg.Item("ec_riga")) + "|'" + vbNewLine +
                                                        "è presente l'articolo '|" + NTSCStr(DtrNeg.Item("ec_codart")) + "|'|" + stgMsg + "|" + vbNewLine +
                                                        "di tipologia (|" + strNomeCampoArtico + "|) --> '|" + NTSCStr(dttTabcaum.Rows(0).Item(strNomeCampoArtico)).Trim +
                                                        "|'" + vbNewLine +
                                                        "diversa dai precedenti (|'" + strTipoArticoliDiversi + "'|)." + vbNewLine +
                                                        "Impossibile salvare.")))
                                                    TestPreSalvaTestmag = False
                                                    Exit Function
                                                End If

                                                stgMsg = IIf(NTSCStr(DtrNeg.Item("ec_descr")).Trim <> "", " - ", "").ToString +
                                                             NTSCStr(DtrNeg.Item("ec_descr")).Trim
                                                E = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 130054008009905964,
                                                        "Attenzione!" + vbNewLine +
                                                        "Nella riga '|" + NTSCStr(DtrNeg.Item("ec_riga")) + "|'" + vbNewLine +
                                                        "è presente l'articolo '|" + NTSCStr(DtrNeg.Item("ec_codart")) + "|'|" + stgMsg + "|" + vbNewLine +
                                                        "di tipologia (|" + strNomeCampoArtico + "|) --> '|" + NTSCStr(dttTabcaum.Rows(0).Item(strNomeCampoArtico)).Trim +
                                                        "|'" + vbNewLine +
                                                        "diversa dai precedenti (|'" + strTipoArticoliDiversi + "'|)." + vbNewLine +
                                                        "Procedere comunque con il salvataggio del documento?"))
                                                ThrowRemoteEvent(E)

                                                If E.RetValue = "NO" Then
                                                    TestPreSalvaTestmag = False
                                                    Exit Function
                                                End If
                                            Else
                                                strTipoArticoliDiversi = NTSCStr(dttTabcaum.Rows(0).Item(strNomeCampoArtico)).ToUpper
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            End If

            ' Verifica prima di salvare se è già presente in archivio un altro documento con lo stesso anno e numero partita
            If Not bDocEmesso And nControllaRifPartireDocRicevuti <> 0 And
              NTSCInt(dttET.Rows(0).Item("et_annpar")) <> 0 And
              NTSCInt(dttET.Rows(0).Item("et_numpar")) <> 0 Then
                ' This applies to received documents with nControllaRifPartireDocRicevuti nonzero
                ' and both game year and number set. PartitaGiàEsistente fills dttTabcaum with the
                ' other document found. With setting -1 a yes/no question is prepared and raised
                ' after the With block; any other value shows the details and blocks the save.
                If oCldBoll.PartitaGiàEsistente(strDittaCorrente, dttET.Rows(0), dttTabcaum) Then
                    strRet = ""
                    With dttTabcaum.Rows(0)
                        If Not .Item("an_descr1").Equals(System.DBNull.Value) Then
                            If NTSCStr(.Item("an_descr1")).Trim <> "" Then
                                strRet = " - " & NTSCStr(.Item("an_descr1")).Trim
                            End If
                        End If
                        ' This translated placeholder appears in the message when the other
                        ' document has a blank game series.
                        Dim stgMsg As String = oApp.Tr(Me, 131318224845410912, "spazio")
                        If nControllaRifPartireDocRicevuti = -1 Then
                            E = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 130964790112040572,
                                                                          "Attenzione!" + vbNewLine +
                                                              "Esiste un altro documento di tipo:" + vbNewLine +
                                                           " . '|" + DecodificaTipoDocumento(NTSCStr(dttET.Rows(0).Item("et_tipork"))) + "|' N° |" + NTSCStr(.Item("tm_numdoc")) +
                                                           IIf(NTSCStr(.Item("tm_serie")).Trim <> "", "/" + NTSCStr(.Item("tm_serie")).Trim, "").ToString +
                                                           "| del |" + NTSCStr(.Item("tm_anno")) + "|" + vbNewLine +
                                                           "intestato al conto |" + NTSCStr(dttET.Rows(0).Item("et_conto")) + "||" + strRet + "|" + vbNewLine +
                                                           "a parità di Anno (|" + NTSCStr(.Item("tm_annpar")) + "|)/Serie (|" + IIf(NTSCStr(.Item("tm_alfpar")).Trim = "", stgMsg, NTSCStr(.Item("tm_alfpar"))).ToString +
                                                           "|)/Numero Partita (|" + NTSCStr(.Item("tm_numpar")) + "|)." + vbNewLine +
                                                            "Confermare comunque l'inserimento del documento?"))
                        Else
                            ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 133201483927635390,
                                                              "Attenzione!" + vbNewLine +
                                                          "Esiste un altro documento di tipo:" + vbNewLine +
                                                       " . '|" + DecodificaTipoDocumento(NTSCStr(dttET.Rows(0).Item("et_tipork"))) + "|' N° |" + NTSCStr(.Item("tm_numdoc")) +
                                                       IIf(NTSCStr(.Item("tm_serie")).Trim <> "", "/" + NTSCStr(.Item("tm_serie")).Trim, "").ToString +
                                                       "| del |" + NTSCStr(.Item("tm_anno")) + "|" + vbNewLine +
                                                       "intestato al conto |" + NTSCStr(dttET.Rows(0).Item("et_conto")) + "||" + strRet + "|" + vbNewLine +
                                                       "a parità di Anno (|" + NTSCStr(.Item("tm_annpar")) + "|)/Serie (|" + IIf(NTSCStr(.Item("tm_alfpar")).Trim = "", stgMsg, NTSCStr(.Item("tm_alfpar"))).ToString +
                                                       "|)/Numero Partita (|" + NTSCStr(.Item("tm_numpar")) + "|)." + vbNewLine +
                                                        "Salvataggio non possibile.")))
                            TestPreSalvaTestmag = False
                            Exit Function
                        End If
                    End With
                    ' The lookup table is released before the prepared question is raised. When no
                    ' other document exists, it is released again after the block.
                    dttTabcaum.Clear()
                    dttTabcaum.Dispose()

                    ThrowRemoteEvent(E)
                    If E.RetValue = "NO" Then
                        TestPreSalvaTestmag = False
                        Exit Function
                    End If
                End If
                dttTabcaum.Clear()
                dttTabcaum.Dispose()
            End If

            If bNew And Not bDisabilitaCheckDateAnteriori And Not bNuovoDaImportExport Then
                ' This runs for new documents unless bDisabilitaCheckDateAnteriori is set or the
                ' document was imported. GetDatdocLastDoc returns the date of the preceding
                ' document of the same type, year and series, puts its type code in strRet, and
                ' returns the following document's date as text in strSerieSuccessiva, left empty
                ' when there is none.
                dDataAgg = oCldBoll.GetDatdocLastDoc(strDittaCorrente, NTSCStr(dttET.Rows(0).Item("et_tipork")),
                                                     NTSCInt(dttET.Rows(0).Item("et_anno")),
                                                     NTSCStr(dttET.Rows(0).Item("et_serie")),
                                                     strRet, NTSCInt(dttET.Rows(0).Item("et_numdoc")), strSerieSuccessiva, strSerieAntecedente)
                ' A preceding document dated after this one needs confirmation; an equal date
                ' passes.
                If dDataAgg > NTSCDate(dttET.Rows(0).Item("et_datdoc")) Then

                    E = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 130433199356145391,
                                                                  "Attenzione!" + vbNewLine +
                                             "Esiste |" + DescrTipork(strRet) + "| con numero ANTECEDENTE al documento che si vuole inserire" + vbNewLine +
                                             "(a parità di anno e serie), con data '|" + dDataAgg.ToShortDateString +
                                             "|'," + vbNewLine +
                                             "successiva rispetto a quella di testata '|" +
                                             NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString + "|'." + vbNewLine +
                                            vbNewLine + "Confermare comunque l'inserimento del documento?"))
                    ThrowRemoteEvent(E)
                    If E.RetValue = "NO" Then
                        TestPreSalvaTestmag = False
                        Exit Function
                    End If
                End If
                ' Autofattura elettronica con numero antecedente
                If bNew AndAlso bDocEmesso AndAlso Not "CBWZ".Contains(NTSCStr(dttET.Rows(0).Item("et_tipork"))) Then
                    ' New issued documents, except types C, B, W and Z, are also compared with
                    ' electronic self-invoices of the same numbering. A row found by
                    ' EsisteAutofatturaStessaNumerazione is shown for confirmation.
                    If oCldBoll.EsisteAutofatturaStessaNumerazione(strDittaCorrente, dttET.Rows(0), dttTabcaum) Then
                        If dttTabcaum.Rows.Count > 0 Then    ' Esiste documento 
                            With dttTabcaum.Rows(0)
                                E = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 132675285431514751,
"Attenzione!" & vbNewLine &
"Esiste un documento elettronico di tipo autofattura (|" & NTSCStr(.Item("tm_tipodoc")) & "|)" & vbNewLine &
"con numero |" & NTSCStr(.Item("tm_numerodoc")) & "| ANTECEDENTE al documento che si vuole inserire" & vbNewLine &
"(a parità di anno e serie), con data |" & NTSCDate(.Item("tm_datadoc")).ToShortDateString &
"|," & vbNewLine &
"successiva rispetto a quella di testata |" & NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString & "|." & vbNewLine & vbNewLine &
"Confermare comunque l'inserimento del documento?"))
                            End With
                            ThrowRemoteEvent(E)
                            If E.RetValue = "NO" Then
                                TestPreSalvaTestmag = False
                                Exit Function
                            End If
                        End If
                    End If
                End If
                ' An empty strSerieSuccessiva skips this test. A following document dated before
                ' this one needs confirmation, while an equal date passes.
                If strSerieSuccessiva <> "" Then
                    If NTSCDate(strSerieSuccessiva) < NTSCDate(dttET.Rows(0).Item("et_datdoc")) Then

                        E = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 130433199329532513,
                        "Attenzione!" + vbNewLine + "Esiste |" + DescrTipork(strSerieAntecedente) + "| con numero SUCCESSIVO al documento che si vuole inserire" + vbNewLine +
                        "(a parità di anno e serie), con data '|" + NTSCDate(strSerieSuccessiva).ToShortDateString +
                        "|'," + vbNewLine +
                        "antecedente rispetto a quella di testata '|" +
                        NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString + "|'." + vbNewLine +
                       vbNewLine + "Confermare comunque l'inserimento del documento?"))
                        ThrowRemoteEvent(E)
                        If E.RetValue = "NO" Then
                            TestPreSalvaTestmag = False
                            Exit Function
                        End If
                    End If
                End If
            End If

            ' Footer expenses are checked next, then the order-state and deletion rules applied
            ' when the document is reopened.
            If Not TestPreSalvaTestmag_TestSpesePiede() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            ' Verifica stato ordine e cancellazioni non permesse alla riapertura
            If Not NetProCheckOrdModifCanc(False) Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            'verifica validità tipo spesa
            If Not TestPreSalvaTestmag_CheckRigheTipoSpesaTS() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            ' Aggiornamento per tipo di ditta intestataria se presente la dichiarazione d'intento
            If Not TestPreSalvaTestmag_CheckDichint(strTipoconto) Then
                TestPreSalvaTestmag = False
                Exit Function
            End If
            ' The declaration type gets strTipoconto only when a declaration number is set, and
            ' "F" otherwise. The second declaration follows the same rule.
            If NTSCInt(dttETC.Rows(0).Item("tm_dinumero")) <> 0 Then
                dttETC.Rows(0).Item("tm_ditipo") = strTipoconto
            Else
                dttETC.Rows(0).Item("tm_ditipo") = "F"
            End If
            If NTSCInt(dttETC.Rows(0).Item("tm_di2numero")) <> 0 Then
                dttETC.Rows(0).Item("tm_di2tipo") = strTipoconto
            Else
                dttETC.Rows(0).Item("tm_di2tipo") = "F"
            End If

            ' Lotteria scontrini
            If Not AbilitatoLotteriaScontrini() Then
                ' The lottery code is cleared whenever the lottery is not enabled, so a stale
                ' value is never saved.
                dttET.Rows(0).Item("et_lotteria") = ""
            End If

            ' Paese di partenza / destinazione
            If dttET.Rows(0).Item("et_codport").ToString = "" Then
                ' An empty port/country code is stored as a single space, the same normalisation
                ' used for et_alfpro.
                dttET.Rows(0).Item("et_codport") = " "
            End If

            ' Rows with zero price or zero quantity, proforma-evaded rows and the corrispettivo
            ' checks follow. The credit-document test further on returns False directly.
            If Not TestPreSalvaTestmag_CheckRighePrezzoAZero() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            If Not TestPreSalvaTestmag_CheckRigheQuantAZero() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            If Not TestPreSalvaTestmag_CheckRigheEvaseProforma() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            If Not TestPreSalvaTestmag_ControlloIncassatoCorrispetivo() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            If Not TestPreSalvaTestmag_VerificaCorrispettivoSenzaResi() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            ' Controlli documento in credito
            If Not TestPreSalvaTestmag_TEstCFSeCredito() Then
                Return False
            End If

            If Not TestPreSalva_CheckContropCADCImpCollegati() Then
                Return False
            End If

            If Not TestPreSalvaTestmag_CheckUltimaRigaDescrittiva() Then
                Return False
            End If

            If Not TestSuDateCompetenzaEconomica() Then
                Return False
            End If

            ' These two adjustments always run, and their results are not tested, so they cannot
            ' stop the save.
            CorreggiFlagSpeIncSuFatture0()

            RigheOmaggioImponPiùIvaSplitPayment()

            ' Avviso pagamento contanti oltre soglia
            If bDocEmesso AndAlso dSogliaMaxContanti > 0 AndAlso NTSCDec(dttET.Rows(0).Item("et_pagato")) > dSogliaMaxContanti AndAlso
                oCldBoll.PagamentoInContanti(NTSCInt(dttET.Rows(0).Item("et_codpaga"))) Then
                ' The cash-threshold message applies to issued documents with a positive
                ' dSogliaMaxContanti, when et_pagato is above it and the payment code is cash. It
                ' only informs and never blocks the save.
                ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 129877642364844157,
                                                             "Attenzione!" & vbNewLine &
                                                             "Il pagamento in contanti sta superando la soglia massima consentita di |" & Format(dSogliaMaxContanti, oApp.FormatImporti) & "| €.")))
            End If

            ' Zero-quantity unloads, OSS article congruity, Intrastat data, commission clearing on
            ' discount-goods rows and priority are the last checks.
            If Not TestPreSalvaTestmag_CheckScarichiQtaZero() Then
                Return False
            End If

            If Not ControllaCongruitaArticoloOSS() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If
            ' Controllo dei dati intrastat
            If Not TestPresalva_Intrastat() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If
            If Not TestPreSalvaTestmag_AzzeraProvvSuRigheScontoMerceNC() Then
                TestPreSalvaTestmag = False
                Exit Function
            End If

            If Not TestPreSalvaTestmag_VerificaPriorità() Then
                Return False
            End If

            ' Reaching this line means every check passed or was confirmed by the user.
            Return True

        Catch err As Exception
            ' Any exception raised during the checks is reported through GestErr, and the save is
            ' refused.
            GestErr(err, Me, "")
            Return False
        End Try
    End Function
#End Region

End Class
