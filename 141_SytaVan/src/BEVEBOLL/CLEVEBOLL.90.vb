' Provides pre-save checks and document-editing helpers for a document class. They work on the
' header table dttET, the extra header row in dttETC, the row table dttEC and, for production
' loads, the linked unload rows in dttECIMP. Most checks read these in-memory tables and ask the
' data layer oCldBoll for database facts. They then use ThrowRemoteEvent with an NTSEventArgs to
' show a message or a Yes/No question, and read the answer from RetValue. A Boolean result tells
' the caller whether to go on, and False comes back both when the user answers NO and after an
' exception has been passed to CLN__STD.GestErr. AllineaDocDich writes rows instead: it replaces
' the declaration-of-intent adjustment rows, saves each one through RecordSalva and then
' recalculates totals with CalcolaTotali.
Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ''' <summary>
    ''' Asks the user to confirm when the series or number passed in differs from the one parsed
    ''' from tm_numdocex in the first dttETC row. bAlfpar and bNumpar say which of the two
    ''' comparisons to make. Returns False as soon as the user answers NO to either question, or on
    ''' error, and True otherwise; the method only asks and returns whether to proceed.
    ''' </summary>
    Public Overridable Function ModificaDocumentoRicevutoCompleto(ByVal bAlfpar As Boolean, ByVal strAlfpar As String, ByVal bNumpar As Boolean, ByVal lNumpar As Integer) As Boolean

        Dim lNumpartita As Long = 0
        Dim strSerievalr As String = ""
        Dim oEventArgs As NTSEventArgs = Nothing
        Dim dtrTestata As DataRow

        Try

            dtrTestata = dttETC.Rows(0)

            'Non accetto "/" (nè erano ammessi vecchiamente in SerieDoc) in serie partita
            If InStr(CLN__STD.NTSCStr(dtrTestata.Item("tm_numdocex")), "/") > 0 Then
                ' The number is the text before the first slash, so "123/AB" gives 123; without a
                ' slash the whole value is converted, so "123" also gives 123.
                lNumpartita = CLN__STD.NTSCLng(Mid(CLN__STD.NTSCStr(dtrTestata.Item("tm_numdocex")), 1, InStr(CLN__STD.NTSCStr(dtrTestata.Item("tm_numdocex")), "/") - 1))
            Else
                lNumpartita = CLN__STD.NTSCLng(dtrTestata.Item("tm_numdocex"))
            End If


            'Preparo la serie dal numero ricevuto
            If InStr(CLN__STD.NTSCStr(dtrTestata.Item("tm_numdocex")), "/") > 0 Then
                ' The series is everything after the first slash, so "123/AB" gives "AB"; with no
                ' slash it stays empty, so any non-empty strAlfpar then counts as changed.
                strSerievalr = Mid(CLN__STD.NTSCStr(dtrTestata.Item("tm_numdocex")), InStr(CLN__STD.NTSCStr(dtrTestata.Item("tm_numdocex")), "/") + 1)
            End If

            If bAlfpar Then
                If strAlfpar <> strSerievalr Then
                    ' MSG_YESNO asks a Yes/No question; after ThrowRemoteEvent returns, RetValue
                    ' holds "NO" when the user declines.
                    oEventArgs = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, _
                                                                        132494762376100723, _
                                                                        "Attenzione!" & vbCrLf & _
                                                                        "E' stata modificata la serie partita." & vbCrLf & _
                                                                        "Modificarla anche nel numero documento ricevuto completo?"))
                    ThrowRemoteEvent(oEventArgs)
                    If oEventArgs.RetValue = "NO" Then
                        ModificaDocumentoRicevutoCompleto = False
                        Exit Function
                    End If
                End If
            End If

            If bNumpar Then
                ' Only reached when the series question was not declined, so a NO to either
                ' question ends the method with False.
                If lNumpar <> lNumpartita Then
                    oEventArgs = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, _
                                                                        132494769570543481, _
                                                                        "Attenzione!" & vbCrLf & _
                                                                        "E' stato modificato il numero partita." & vbCrLf & _
                                                                        "Modificarlo anche nel numero documento ricevuto completo?"))
                    ThrowRemoteEvent(oEventArgs)
                    If oEventArgs.RetValue = "NO" Then
                        ModificaDocumentoRicevutoCompleto = False
                        Exit Function
                    End If
                End If
            End If


            dtrTestata = Nothing

            ModificaDocumentoRicevutoCompleto = True
        Catch ex As System.Exception
            ' Errors are handed to GestErr and the method returns False, the same result as a NO
            ' answer.
            Call CLN__STD.GestErr(ex, Me)
            ModificaDocumentoRicevutoCompleto = False
        End Try

    End Function

    ''' <summary>
    ''' Blocks saving when a row posted to a counter-account managed by economic competence still
    ''' carries the 1900 start and end dates tested below. Returns True when the check does not
    ''' apply or no such row exists, and False after showing the blocking message or on error.
    ''' </summary>
    Public Overridable Function TestSuDateCompetenzaEconomica() As Boolean

        'Verifichiamo che non ci sia una riga di contropartita con le date di competenza economica valorizzate a 1900
        Dim nRiga As Integer = 0
        Dim oRighe() As DataRow = Nothing
        Dim dttGruppo As New DataTable
        Dim oGroupBy As New CLEGROUPBY
        Dim oEventArgs As NTSEventArgs = Nothing
        Try

            ' The check runs only for document types Z, W and ")" and only when
            ' bNoSalvaDocTestDateComp is True; every other combination returns True at once.
            If (CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "Z" _
                AndAlso CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "W" _
                AndAlso CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) <> ")") _
                OrElse bNoSalvaDocTestDateComp = False Then
                TestSuDateCompetenzaEconomica = True
                Exit Function
            End If

            oGroupBy = New CLEGROUPBY
            dttGruppo.Clear()

            ' Groups the matching rows of dttEC by ec_controp, so each counter-account is tested
            ' only once against the database; rows with ec_codart 'D' and rows with
            ' counter-account 0 are left out of the grouping.
            If oGroupBy.NTSGroupBy(dttEC, dttGruppo, "ec_controp", "ec_codart <> 'D' AND ec_controp > 0 AND ec_datini = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900"))) & " AND ec_datfin = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(CLN__STD.IntSetDate("02/01/1900"))), "ec_controp") AndAlso dttGruppo.Rows.Count > 0 Then

                For nRiga = 0 To dttGruppo.Rows.Count - 1
                    With dttGruppo.Rows(nRiga)
                        ' Only accounts that oCldBoll reports as managed by economic competence
                        ' block the save; for other accounts the 1900 dates are accepted.
                        If oCldBoll.ContoContropartitaGestitoaCompetenzaEconomica(strDittaCorrente, CLN__STD.NTSCInt(.Item("ec_controp"))) = True Then
                            ' Uses the same filter as the grouping but narrowed to one account, so
                            ' oRighe holds at least one row and oRighe(0) is the first offending
                            ' row reported to the user.
                            oRighe = dttEC.Select("ec_codart <> 'D' AND ec_controp = " & CLN__STD.NTSCStr(.Item("ec_controp")) & " AND ec_datini = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900"))) & " AND ec_datfin = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(CLN__STD.IntSetDate("02/01/1900"))))
                            oEventArgs = New NTSEventArgs("", oApp.Tr(Me, _
                                                                        132606194669919706, _
                                                                        "Attenzione!" & vbCrLf & _
                                                                        "Esistono righe con data di competenza economica non valida." & vbCrLf & _
                                                                        " . Data di inizio: |" & CLN__STD.NTSCStr(CLN__STD.IntSetDate("01/01/1900")) & "|" & vbCrLf & _
                                                                        " . Data di fine: |" & CLN__STD.NTSCStr(CLN__STD.IntSetDate("02/01/1900")) & "|" & vbCrLf & _
                                                                        "Prima riga trovata: |" & CLN__STD.NTSCStr(oRighe(0).Item("ec_riga")) & "|" & vbCrLf & _
                                                                        "Salvataggio documento non possibile."))
                            ' No answer is read back here; the first blocking account ends the
                            ' method with False.
                            ThrowRemoteEvent(oEventArgs)
                            TestSuDateCompetenzaEconomica = False
                            Exit Function
                        End If
                    End With
                Next

            End If

            If CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "T" Then

                ' The same test is applied to the linked unload rows in dttECIMP, and its message
                ' also gives ec_prriga, the load row the offending unload row refers to.
                If Not dttECIMP Is Nothing AndAlso dttECIMP.Rows.Count > 0 Then

                    oGroupBy = New CLEGROUPBY
                    dttGruppo.Clear()

                    ' In this branch, a failed grouping or no candidate rows ends the method
                    ' directly with True.
                    If oGroupBy.NTSGroupBy(dttECIMP, dttGruppo, "ec_controp", "ec_codart <> 'D' AND ec_controp > 0 AND ec_datini = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900"))) & " AND ec_datfin = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(CLN__STD.IntSetDate("02/01/1900"))), "ec_controp") = False OrElse dttGruppo.Rows.Count = 0 Then
                        TestSuDateCompetenzaEconomica = True
                        Exit Function
                    End If

                    For nRiga = 0 To dttGruppo.Rows.Count - 1
                        With dttGruppo.Rows(nRiga)
                            If oCldBoll.ContoContropartitaGestitoaCompetenzaEconomica(strDittaCorrente, CLN__STD.NTSCInt(.Item("ec_controp"))) = True Then
                                oRighe = dttECIMP.Select("ec_codart <> 'D' AND ec_controp = " & CLN__STD.NTSCStr(.Item("ec_controp")) & " AND ec_datini = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900"))) & " AND ec_datfin = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(CLN__STD.IntSetDate("02/01/1900"))))
                                oEventArgs = New NTSEventArgs("", oApp.Tr(Me, _
                                                                            132606197236484496, _
                                                                            "Attenzione!" & vbCrLf & _
                                                                            "Negli Scarichi Collegati esistono righe con data di competenza economica non valida." & vbCrLf & _
                                                                            " . Data di inizio: |" & CLN__STD.NTSCStr(CLN__STD.IntSetDate("01/01/1900")) & "|" & vbCrLf & _
                                                                            " . Data di fine: |" & CLN__STD.NTSCStr(CLN__STD.IntSetDate("02/01/1900")) & "|" & vbCrLf & _
                                                                            "Prima riga trovata: |" & CLN__STD.NTSCStr(oRighe(0).Item("ec_riga")) & "|" & vbCrLf & _
                                                                            "relativa alla riga di Carico N°: |" & CLN__STD.NTSCStr(oRighe(0).Item("ec_prriga")) & "|" & vbCrLf & _
                                                                            "Salvataggio documento non possibile."))
                                ThrowRemoteEvent(oEventArgs)
                                TestSuDateCompetenzaEconomica = False
                                Exit Function
                            End If
                        End With
                    Next


                End If

            End If

            TestSuDateCompetenzaEconomica = True

        Catch ex As System.Exception
            Call CLN__STD.GestErr(ex, Me)
            TestSuDateCompetenzaEconomica = False
        Finally
            ' The work table is cleared and disposed on every path, including the early Exit
            ' Function returns.
            dttGruppo.Clear()
            dttGruppo.Dispose()
            oRighe = Nothing
            oGroupBy = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Acts only on a new document of type A, B, L or M whose rows come from orders. It checks
    ''' whether advance invoices exist for those order commitments, then either lets the interface
    ''' pick them through the SelFtDaAcc event or imports them automatically. Returns False only
    ''' when the user answers NO or on error, and True when nothing applies.
    ''' </summary>
    Public Overridable Function RitornaRigheAcconti() As Boolean
        Dim dttAcconti As New DataTable

        Try

            ' Only for new documents of types A, B, L or M.
            If Me.bNew AndAlso _
               (CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "A" OrElse _
                CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "B" OrElse _
                CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "L" OrElse _
                CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "M") Then

                ' A row is linked to an order only when it has both an order year and an order
                ' number; with no such rows there is nothing to look up.
                If dttEC.Select("ec_oranno > 0 AND ec_ornum > 0").Length > 0 Then

                    Dim dttImpegni As New DataTable
                    Dim oGroupby As New CLEGROUPBY

                    ' Grouping on type, year, series and number gives one row per distinct order,
                    ' and these rows go to oCldBoll together with the header row and
                    ' strWhereDaTabellaACCONTI.
                    If oGroupby.NTSGroupBy(dttEC, dttImpegni, "ec_ortipo, ec_oranno, ec_orserie, ec_ornum", "ec_oranno > 0 AND ec_ornum > 0", "ec_ortipo, ec_oranno, ec_orserie, ec_ornum") AndAlso _
                      dttImpegni.Rows.Count > 0 AndAlso _
                      oCldBoll.AccontiFatturatiConImpegniOrdiniInEvasione(strDittaCorrente, dttET.Rows(0), dttImpegni, strWhereDaTabellaACCONTI) = True Then

                        ' Set before the user is asked, so it stays True even when the selection
                        ' is refused.
                        Me.bAccontiFatturatiConImpegniOrdiniInEvasione = True

                        If Me.bEvadiAutomAcconti = False Then

                            Dim oEventArgs As NTSEventArgs = Nothing

                            ' SelFtDaAcc lets the interface handle the choice of advances; a
                            ' RetValue of "NO" makes the method return False.
                            oEventArgs = New NTSEventArgs("SelFtDaAcc", "")

                            ThrowRemoteEvent(oEventArgs)

                            If oEventArgs.RetValue = "NO" Then
                                RitornaRigheAcconti = False
                                Exit Function
                            End If

                        Else

                            ' In automatic mode the advances read with strWhereDaTabellaACCONTI
                            ' are passed to ImportaAcconti, and bAccontiVerificati records that
                            ' this step ran.
                            If oCldBoll.RitornaDataTableDaTabellaAcconti(strDittaCorrente, strWhereDaTabellaACCONTI, dttAcconti) Then

                                bAccontiVerificati = True
                                ImportaAcconti(dttAcconti)

                            End If

                        End If

                    End If

                End If

            End If

            RitornaRigheAcconti = True

        Catch ex As System.Exception
            Call CLN__STD.GestErr(ex, Me)
            Return False
        Finally
            ' dttAcconti is released on every path, including the early return.
            dttAcconti.Clear()
            dttAcconti.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the two 'D' rows that adjust the document for an overrun dRes on a declaration of
    ''' intent: a reversal row and a VAT-recovery row, both keyed by ec_desint. Each row is saved
    ''' through RecordSalva and dropped if that fails. The declaration amounts on dttETC may then be
    ''' updated, and totals are recalculated.
    ''' </summary>
    Public Overridable Function AllineaDocDich(ByVal dRes As Decimal, ByVal nAnno As Integer, ByVal nNumero As Integer) As Boolean

        ' This local flag is separate from the class member bNew; it tells the Catch block that
        ' the last row of dttEC was added here and must be removed.
        Dim bNew As Boolean = False
        Dim strDichiarazione As String = ""
        Dim dtbCiclo As New DataTable

        Dim dResRiga As Decimal = 0
        Dim dSconti As Decimal = 0
        Dim dStornovalConv As Decimal = 0
        Dim dPreziva As Decimal = 0
        Dim dStorno As Decimal = 0
        Dim dStornoval As Decimal = 0

        Try

            ' Together, -9999 and -999999999 mean no declaration and give an empty key; otherwise
            ' the key is year/number, so nAnno 24 and nNumero 15 give "24/15".
            If nAnno = -9999 AndAlso nNumero = -999999999 Then
                strDichiarazione = ""
            Else
                strDichiarazione = nAnno.ToString & "/" & nNumero.ToString
            End If

            Dim oRigheCanc() As DataRow

            ' Removes earlier rows for the same declaration, so a repeated call replaces them
            ' instead of adding more; Delete is followed by AcceptChanges so they do not stay in
            ' the table as deleted rows.
            oRigheCanc = dttEC.Select("ec_codart = 'D' And ec_desint = " & CLN__STD.CStrSQL(strDichiarazione))
            For nCont As Integer = 0 To oRigheCanc.Length - 1
                Call oRigheCanc(nCont).Delete()
                Call oRigheCanc(nCont).AcceptChanges()
            Next

            dttEC.Rows.Add(dttEC.NewRow)
            bNew = True


            With dttEC.Rows(dttEC.Rows.Count - 1)

                .Item("codditt") = "."
                .Item("codditt") = strDittaCorrente
                .Item("ec_codart") = "D"
                .Item("ec_descr") = "Storno per splafonamento dich. d'intento"
                .Item("ec_desint") = strDichiarazione
                .Item("ec_colli") = 0
                ' The reversal row uses quantity -1 and price -dRes, so dRes 100 gives ec_quant -1
                ' and ec_prezzo -100.
                .Item("ec_quant") = -1

                ' When et_scorpo is "S" nothing is computed, so ec_prezvalc, ec_preziva and
                ' ec_prezzo are written as 0 from the initial values.
                If dttET.Rows(0).Item("et_scorpo").ToString = "S" Then
                Else

                    If CLN__STD.NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then

                        dPreziva = 0
                        dStorno = -dRes
                        ' For a foreign-currency document, -dRes is also passed through ConvImpEur
                        ' with the document's currency, date and exchange rate into ec_prezvalc,
                        ' while ec_prezzo keeps -dRes.
                        dStornovalConv = oCldDocu.ConvImpEur(True, -dRes, CLN__STD.NTSCInt(dttET.Rows(0).Item("et_valuta")), CLN__STD.NTSCDate(dttET.Rows(0).Item("et_datdoc")), CLN__STD.NTSCDec(dttET.Rows(0).Item("et_cambio")), False)
                        dStornoval = dStornovalConv

                    Else

                        dPreziva = 0
                        dStorno = -dRes
                        dStornoval = 0

                    End If

                End If

                .Item("ec_prezvalc") = dStornoval
                .Item("ec_preziva") = dPreziva
                .Item("ec_prezzo") = dStorno

                .Item("ec_scont1") = 0
                .Item("ec_scont2") = 0
                .Item("ec_scont3") = 0
                .Item("ec_scont4") = 0
                .Item("ec_scont5") = 0
                .Item("ec_scont6") = 0
                .Item("ec_scontp") = 0
                .Item("ec_scontv") = 0

                If bSoloFatturaRigheDichiarazione = True Then
                    .Item("ec_stasino") = "D"
                End If

            End With

            ' bInIncollaRiga is raised around RecordSalva and reset in both branches and again in
            ' Finally, so an error cannot leave it set.
            bInIncollaRiga = True
            If Not Me.RecordSalva(dttEC.Rows.Count - 1, False, Nothing) Then
                bInIncollaRiga = False
                ' A row that RecordSalva rejects is deleted, so no unsaved adjustment row stays in
                ' dttEC.
                dttEC.Rows(dttEC.Rows.Count - 1).Delete()
            End If
            bInIncollaRiga = False

            bNew = False

            'Imposto la riga per inserire l'eventuale iva
            dttEC.Rows.Add(dttEC.NewRow)
            bNew = True

            With dttEC.Rows(dttEC.Rows.Count - 1)

                .Item("codditt") = "."
                .Item("codditt") = strDittaCorrente
                .Item("ec_codart") = "D"
                .Item("ec_descr") = "Recupero iva"
                .Item("ec_desint") = strDichiarazione
                .Item("ec_colli") = 0
                ' The VAT-recovery row repeats the reversal row's amounts with quantity +1 and
                ' adds a VAT code.
                .Item("ec_quant") = 1

                If dttET.Rows(0).Item("et_scorpo").ToString = "S" Then
                Else

                    If CLN__STD.NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then

                        dPreziva = 0
                        dStorno = -dRes
                        dStornovalConv = oCldDocu.ConvImpEur(True, -dRes, CLN__STD.NTSCInt(dttET.Rows(0).Item("et_valuta")), CLN__STD.NTSCDate(dttET.Rows(0).Item("et_datdoc")), CLN__STD.NTSCDec(dttET.Rows(0).Item("et_cambio")), False)
                        dStornoval = dStornovalConv

                    Else

                        dPreziva = 0
                        dStorno = -dRes
                        dStornoval = 0

                    End If

                End If

                .Item("ec_prezvalc") = dStornoval
                .Item("ec_preziva") = dPreziva
                .Item("ec_prezzo") = dStorno

                .Item("ec_scont1") = 0
                .Item("ec_scont2") = 0
                .Item("ec_scont3") = 0
                .Item("ec_scont4") = 0
                .Item("ec_scont5") = 0
                .Item("ec_scont6") = 0
                .Item("ec_scontp") = 0
                .Item("ec_scontv") = 0
                If bSoloFatturaRigheDichiarazione = True Then
                    .Item("ec_stasino") = "D"
                End If

                'Codice IVA
                Call oCldBoll.ValCodiceDb("1", strDittaCorrente, "TABPECG", "N", "", dtbCiclo, "", "", "")
                ' When ValCodiceDb returns a TABPECG record, its tb_codivapn becomes the row's VAT
                ' code; otherwise the code is 0.
                If dtbCiclo.Rows.Count > 0 Then
                    .Item("ec_codiva") = CLN__STD.NTSCInt(dtbCiclo.Rows(0).Item("tb_codivapn"))
                Else
                    .Item("ec_codiva") = 0
                End If

            End With

            bInIncollaRiga = True
            If Not Me.RecordSalva(dttEC.Rows.Count - 1, False, Nothing) Then
                bInIncollaRiga = False
                dttEC.Rows(dttEC.Rows.Count - 1).Delete()
            End If
            bInIncollaRiga = False

            ' Applies only when strAnaditacDi2Dich is "S" and a real declaration was given. dRes
            ' is then added to tm_diimporto when year and number match the first declaration on
            ' dttETC, and to tm_di2importo otherwise.
            If strAnaditacDi2Dich = "S" AndAlso _
                (nAnno <> -9999 OrElse nNumero <> -999999999) Then
                'Lo storno potrebbe essere riferito sia alla Dich2 (Se esiste) che alla Dich1 o a nessuna delle due
                If CLN__STD.NTSCInt(dttETC.Rows(0).Item("tm_dianno")) = nAnno AndAlso CLN__STD.NTSCInt(dttETC.Rows(0).Item("tm_dinumero")) = nNumero Then
                    'E' riferito alla Dich1
                    dttETC.Rows(0).Item("tm_diimporto") = CLN__STD.NTSCDec(dttETC.Rows(0).Item("tm_diimporto")) + dRes
                Else
                    'Imposto o ricalcolo lo storno anche sulla 2^ dichiarazione
                    dttETC.Rows(0).Item("tm_di2importo") = CLN__STD.NTSCDec(dttETC.Rows(0).Item("tm_di2importo")) + dRes
                End If
            End If

            ' Totals are recalculated only after both rows and the declaration amounts are in
            ' place.
            Call CalcolaTotali()

            Return True

        Catch ex As System.Exception

            ' Removes the last row of dttEC once the local bNew has been set by an added row.
            If bNew Then dttEC.Rows(dttEC.Rows.Count - 1).Delete()

            Call CLN__STD.GestErr(ex, Me)
            Return False

        Finally

            bInIncollaRiga = False

        End Try

    End Function

    ''' <summary>
    ''' Asks oCldBoll for the type of account lConto in the current company; returns an empty string
    ''' if the lookup throws.
    ''' </summary>
    Public Overridable Function RitornaTipoConto(ByVal lConto As Integer) As String

        Try

            Return oCldBoll.RitornaTipoConto(lConto, strDittaCorrente)

        Catch ex As System.Exception
            Call CLN__STD.GestErr(ex, Me)
            Return ""

        End Try

    End Function
    ''' <summary>
    ''' Warns before saving a production load (type T) when some load rows have linked unload rows
    ''' in dttECIMP with zero quantity, and lists those load rows. The user may still choose to
    ''' save. Returns False only on a NO answer or on error.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestmag_CheckScarichiQtaZero() As Boolean

        Dim strRiga As String

        Try
            strRiga = ""

            ' There is nothing to check when the option is off, when the document is not type T,
            ' or when no unload row has quantity 0.
            If bCheckScarichiQtaZeroInSalv = False _
                OrElse (CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "T") _
                OrElse (dttECIMP Is Nothing OrElse dttECIMP.Rows.Count = 0) _
                OrElse (dttECIMP.Select("ec_quant = 0").Length = 0) Then
                'Solo nei Carichi di Produzione e solo se ci sono righe da Scaricare quelle da controllare 
                Return True
            End If

            'I controlli sono effettuati solo per le righe Carico
            With dttEC
                For i = 0 To .Rows.Count - 1
                    With .Rows(i)
                        ' A load row is listed when at least one unload row points to it through
                        ' ec_prriga with quantity 0; load row 3 with an unload row having
                        ' ec_prriga 3 and ec_quant 0 adds " . Riga N°3".
                        If dttECIMP.Select("ec_prriga = " & CLN__STD.NTSCInt(.Item("ec_riga")) & " AND ec_quant = 0").Length > 0 Then
                            'Sono le righe Carico 
                            strRiga = strRiga & " . Riga N°" & CLN__STD.NTSCStr(.Item("ec_riga")) & vbNewLine
                        End If

                    End With


                Next i
            End With

            If strRiga <> "" Then

                Dim strTMP As String
                ' Builds year/series/number for the message and leaves the series out when it is a
                ' single blank: et_anno 5, series "A" and number 12 give "5/A/12", while series "
                ' " gives "5/12".
                strTMP = String.Format("{0}/{1}{2}", dttET.Rows(0).Item("et_anno"), (IIf(CLN__STD.NTSCStr(dttET.Rows(0).Item("et_serie")) = " ", "", CLN__STD.NTSCStr(dttET.Rows(0).Item("et_serie")) & "/")).ToString, dttET.Rows(0).Item("et_numdoc"))
                Dim oEventarg As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, _
                                                                       132975233766246195, _
                                                                       "Attenzione!" & vbNewLine & _
                                                                       String.Format("Le seguenti Righe di Carico di Produzione {0} presentano degli scarichi con quantità nulla.", strTMP) & vbNewLine & _
                                                                       strRiga & _
                                                                       "Questo potrebbe essere originato da modifiche manuali sulle quantità dell'Ordine di Produzione oppure da una errata sequenza di evasione dell'Ordine in presenza di Test su Esistenza." & vbNewLine & _
                                                                       "Verificare eventuali incoerenze di scarico  per i materiali consumati." & vbNewLine & _
                                                                       "Completare il salvataggio?"))
                ' A RetValue of "NO" makes the method return False; any other answer returns True.
                ThrowRemoteEvent(oEventarg)
                If oEventarg.RetValue = "NO" Then
                    Return False
                End If
            End If

            Return True

        Catch ex As System.Exception
            Call CLN__STD.GestErr(ex, Me)
            Return False

        End Try
    End Function

End Class
