' Validates a document before it is saved or deleted, reading the header from the first row of
' dttET and the body lines from dttEC. TestPreSalva runs a fixed chain of checks and stops at the
' first one that fails, showing a translated message through ThrowRemoteEvent and returning False.
' Within that chain it calls TestPreSalva_CheckContropartite and then TestPreSalva_CheckAcconti.
' Only when every check passes does it change et_ccambiati, which keeps the low bit in step with
' bModifCastScad. Each method sends exceptions to GestError and then either throws an NTSException
' or raises an event, as GestErrorCallThrow decides; after the event the function returns the
' default False.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports SytaVan.CLN__STD

Partial Public Class CLEPABOLL
	Inherits CLE__BASN

    ' ritorna true se passa i controlli di coerenza richiesti
    ' per il salvataggio dei dati
    Public Overridable Function TestPreSalva() As Boolean
        ' Reused in the credit-note IVA loop as the "code accepted" flag for one header IVA slot.
        ' It is reset before each slot.
        Dim bModifAccontoNoAssociaz As Boolean
        ' dttFattSoIva receives the IVA codes of the invoice being credited, and dttCodIvaSo
        ' receives one TABCIVA lookup; the Finally block clears both.
        Dim dttFattSoIva As New DataTable
        Dim dttCodIvaSo As New DataTable
        ' nA walks the header slots et_codiva_1..8 and nB walks the invoice slots tm_codiva_1..8.
        Dim nA As Integer = 0
        Dim nB As Integer
        nB = 0
        bModifAccontoNoAssociaz = False
        ' Collects the non-zero invoice IVA codes, each followed by two spaces, for the refusal
        ' message.
        Dim MsgDeb As String = ""
        Try
            ' While the object is unloading, the save is refused without any message.
            If bInUnload Then Return False
            'Verifico che sul documento ci sia almeno un movimento altrimenti non lo salvo
            If dttET.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222099843750, "Impossibile salvare: non è presente nessun documento da trattare")))
                Return False
            ElseIf NTSCInt(dttET.Rows(0)("et_conto")) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222100156250, "Il codice cliente è obbligatorio: inserirlo prima di salvare")))
                Return False
            ElseIf bNew Then
                ' Equal dates are blocked too, because the test is <= dtUlap.
                If (NTSCDate(dttET.Rows(0)("et_datdoc")) <= dtUlap) Then
                    'Se sto inserendo un nuovo movimento e la data documento è <= a quella di ultimo aggiornamento prog di magazzino allora lo blocco                    
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128734886976397839, "Impossibile salvare il documento in quanto la data del documento è precedente o uguale alla data ultimo aggiornamento progressivi di magazzino; è consentito solo ripristinare.")))
                    Return False
                End If
            Else
                ' For an existing document only the stored (Original) date is compared, so editing
                ' the date in memory does not change this outcome.
                If (NTSCDate(dttET.Rows(0)("et_datdoc", DataRowVersion.Original)) <= dtUlap) Then
                    'Se sto modificando un movimento e la data documento originale è <= a quella di ultimo aggiornamento prog di magazzino allora lo blocco
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128734886999173839, "Impossibile salvare il documento in quanto la data del documento è precedente o uguale alla data ultimo aggiornamento progressivi di magazzino; è consentito solo ripristinare.")))
                    Return False
                End If

            End If
            ' A row whose ec_codvpar is a single space is rejected here. An empty body matches
            ' nothing here, so it falls through to the next branch.
            If dttEC.Select("ec_codvpar = ' '").Length > 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128547908506380000, "Impossibile salvare: nel corpo del documento sono presenti righe senza voce di parcellazione")))
                Return False
            ElseIf dttEC.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222100937500, "Impossibile salvare: non è presente nessuna riga nel corpo del documento")))
                Return False
            End If

            ' verifica coerenza anno documento con la sua data
            Dim nIntAnno As Integer
            Dim dtaDatdoc As Date
            nIntAnno = NTSCInt(dttET.Rows(0)("et_anno"))
            dtaDatdoc = NTSCDate(dttET.Rows(0)("et_datdoc"))
            ' A document whose et_datdoc lies in the year after et_anno is refused, even if it is
            ' only one day past the year end.
            If nIntAnno <> dtaDatdoc.Year Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128782409552895000, "La data del documento non è compresa nell'anno del documento.")))
                Return False
            End If
            'Verifico che la data incasso sia inserita
            If NTSCStr(dttET.Rows(0)("et_vistato")) = "S" Then
                ' NTSCStr plus Trim treat a null or blank incasso date alike, as missing.
                If NTSCStr(dttET.Rows(0)("et_dtinc")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129709391303377948, "Se selezionato il flag 'incassato' la data di incasso è obbligatoria")))
                    Return False
                End If
            End If

            ' Verifica che sia indicato un codice di pagamento diverso da 0 in testata
            If NTSCInt(dttET.Rows(0)("et_codpaga")) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128674178512652500, "Indicare un codice di pagamento diverso da 0 prima di salvare.")))
                Return False
            Else
                ' CheckExpireDate gets the document date as a short date string, and a True result
                ' refuses the save.
                If Me.CheckExpireDate(NTSCDate(dttET.Rows(0)("et_datdoc")).ToShortDateString) Then Return False
            End If
            If Not Me.TestPreSalva_CheckContropartite() Then
                Return False
            End If
            'Controllo che gli importi non siano negativi
            With dttET.Rows(0)
                ' Or does not short-circuit, so every field is read. The last term is the net
                ' payable: with totdoc 100, ritenut 20 and altriprev 90 it gives -10 and is
                ' refused, although each field is positive.
                If NTSCDec(.Item("et_totdoc")) < 0 Or NTSCDec(.Item("et_compens")) < 0 Or NTSCDec(.Item("et_ritenut")) < 0 Or _
                    NTSCDec(.Item("et_nonsoggiva")) < 0 Or NTSCDec(.Item("et_altriprev")) < 0 Or _
                    (NTSCDec(.Item("et_totdoc")) - NTSCDec(.Item("et_ritenut")) - NTSCDec(.Item("et_altriprev"))) < 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129709367840628737, "Il documento non può avere i seguenti campi con valori negativi: " + vbCrLf + _
                                              "Totale documento, Totale compensi, Cassa commercialisti, Ritenuta fiscale, Enasarco/altri prev., Totale da pagare")))
                    Return False
                End If
            End With

            ' For a credit note, each non-zero header IVA code must appear on the credited
            ' invoice, which is read with type "1" and et_annfat/et_alffat/et_numfat, or be a code
            ' whose tb_tipiva is not 1.
            If Me.dttET.Rows(0)("et_tipork").ToString = "2" Then  'Verifico se tipo documento è nota di credito
                If Not Me.oCldBoll.GetCodivaFattura(Me.strDittaCorrente, "1", NTSCInt(Me.dttET.Rows(0)("et_annfat")), NTSCStr(Me.dttET.Rows(0)("et_alffat")), NTSCInt(Me.dttET.Rows(0)("et_numfat")), dttFattSoIva) Then
                    Return False
                End If
                ' If no invoice row comes back, the IVA comparison is skipped entirely.
                If dttFattSoIva.Rows.Count > 0 Then
                    nA = 1
                    Do
                        bModifAccontoNoAssociaz = False
                        ' An empty slot (code 0) needs no match.
                        If NTSCInt(dttET.Rows(0)("et_codiva_" & nA.ToString)) <> 0 Then
                            nB = 1
                            Do
                                ' On a match nB is forced to 8, so the following increment makes
                                ' it 9 and ends the inner loop early.
                                If NTSCInt(dttET.Rows(0)("et_codiva_" & nA.ToString)) = NTSCInt(dttFattSoIva.Rows(0)("tm_codiva_" & nB.ToString)) Then
                                    nB = 8
                                    bModifAccontoNoAssociaz = True
                                End If
                                nB = nB + 1
                            Loop Until nB > 8
                            If Not bModifAccontoNoAssociaz Then
                                ' The unmatched code is looked up in TABCIVA. Any type other than
                                ' 1 is accepted without an invoice match.
                                Me.oCldBoll.ValCodiceDb(NTSCInt(dttET.Rows(0)("et_codiva_" & nA.ToString)).ToString, Me.strDittaCorrente, "TABCIVA", "N", "", dttCodIvaSo, "", "", "")
                                If NTSCInt(dttCodIvaSo.Rows(0)("tb_tipiva")) <> 1 Then
                                    bModifAccontoNoAssociaz = True
                                End If
                                ' Cleared so that the next slot's lookup does not see this row.
                                dttCodIvaSo.Clear()
                                If Not bModifAccontoNoAssociaz Then
                                    ' Builds the list of the invoice's codes for the message,
                                    ' skipping zeros.
                                    nB = 1
                                    Do
                                        If NTSCInt(dttFattSoIva.Rows(0)("tm_codiva_" & nB.ToString)) <> 0 Then
                                            MsgDeb = MsgDeb & NTSCInt(dttFattSoIva.Rows(0)("tm_codiva_" & nB.ToString)).ToString & "  "
                                        End If
                                        nB = nB + 1
                                    Loop Until nB > 8
                                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129709405469802841, "La nota di accredito a storno fattura può utilizzare solo codici IVA diversi da 'Imponibile' " + vbCrLf + _
                                                                          "o presenti sulla fattura da stornare. I codici IVA presenti sulla fattura sono: " + vbCrLf) _
                                                                          + MsgDeb))
                                    ' The invoice table is cleared before the early return.
                                    ' Finally would clear it too.
                                    dttFattSoIva.Clear()
                                    Return False
                                End If
                            End If
                        End If
                        nA = nA + 1
                    Loop Until nA > 8
                End If
                dttFattSoIva.Clear()
            End If
            ' Deposit checks run only after the header, counterpart and IVA checks have passed.
            If Not Me.TestPreSalva_CheckAcconti() Then
                Return False
            End If
            ' When bModifCastScad is set, ApriScadenze must succeed or the save is refused.
            If bModifCastScad Then
                If Not ApriScadenze() Then
                    Return False
                End If
            End If
            ' Bit 1 of et_ccambiati mirrors bModifCastScad. With the flag off, 3 becomes 2; with
            ' the flag on, 2 becomes 3. Other bits stay as they are. A refused save never reaches
            ' this step, so the field is left unchanged.
            If (NTSCInt(dttET.Rows(0)("et_ccambiati")) And 1) <> 0 Then
                If Not bModifCastScad Then
                    dttET.Rows(0)("et_ccambiati") = NTSCInt(dttET.Rows(0)("et_ccambiati")) - 1
                End If
            Else
                If bModifCastScad Then
                    dttET.Rows(0)("et_ccambiati") = NTSCInt(dttET.Rows(0)("et_ccambiati")) + 1
                End If
            End If

            Return True
        Catch ex As Exception
            ' GestErrorCallThrow chooses whether the caller gets an exception or an event.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ' After the event the function ends without a Return, so it yields False.
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ' Runs on every exit path, including the early returns inside the loops.
            dttFattSoIva.Clear()
            dttCodIvaSo.Clear()
        End Try
    End Function

    ''' <summary>
    ''' First requires every priced body row to have a non-zero counterpart and IVA code. Then, for
    ''' each counterpart used by non-D rows whose period is invalid (ec_datini &gt;= ec_datfin), it
    ''' asks oCldBoll whether that account demands a competence period, and refuses if it does.
    ''' Returns True only when no row fails.
    ''' </summary>
    Public Overridable Function TestPreSalva_CheckContropartite() As Boolean
        Dim objDtr() As DataRow = Nothing
        Dim bObblig As Boolean
        Dim dttContr As New DataTable
        Dim nRecC As Integer = 0
        Dim oGrpBy As CLEGROUPBY = Nothing
        Dim strErr As String
        Try
            bObblig = False
            ' Rows with a zero price may keep a zero counterpart or IVA code.
            objDtr = dttEC.Select("ec_prezzo <> 0 AND (ec_controp = 0 OR ec_codiva = 0)")
            If objDtr.Length > 0 Then
                ' Only the first offending row is reported.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667203774375000, "La riga |" + objDtr(0)("ec_riga").ToString + "| (voce |" + objDtr(0)("ec_codvpar").ToString + "|) possiede il Codice IVA e/o Contropartita pari a 0.")))
                Return False
            Else
                oGrpBy = New CLEGROUPBY
                dttContr.Clear()
                'Filtro il dataTable sui campi di raggruppamento in modo da avere un rif per ogni contropartita
                If Not oGrpBy.NTSGroupBy(dttEC, dttContr, "ec_controp, ec_codvpar", "ec_codvpar <> 'D' AND ec_datini >= ec_datfin", "ec_controp") Then Return False
                For nRecC = 0 To dttContr.Rows.Count - 1
                    'se non è una voce D 
                    If NTSCStr(dttContr.Rows(nRecC)("ec_codvpar")) <> "D" Then
                        ' bObblig is read after the call as that account's answer. A failed call
                        ' refuses the save without a message here.
                        If Not Me.oCldBoll.SalvaDocumentoTestDataComp(strDittaCorrente, NTSCInt(dttContr.Rows(nRecC)("ec_controp")), bObblig) Then Return False
                        If bObblig Then
                            ' Selects the source rows again to name the first one that uses this
                            ' counterpart. The grouped row guarantees at least one match.
                            objDtr = dttEC.Select("ec_codvpar <> 'D' AND ec_datini >= ec_datfin AND ec_controp = " & NTSCInt(dttContr.Rows(nRecC)("ec_controp")).ToString)
                            strErr = "La riga |" + objDtr(0)("ec_riga").ToString + "| (voce |" + objDtr(0)("ec_codvpar").ToString + "|) " + vbCrLf + _
                            "possiede una contropartita il cui codice conto richiede obbligatoriamente l'indicazione di un periodo competenza economica valido " + vbCrLf + _
                            "('Data inizio comp. economica' deve essere inferiore alla 'data fine comp. economica')"
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667211955781250, strErr)))
                            Return False
                        End If
                    End If
                Next
                Return True
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ' The grouped table is cleared on every exit.
            dttContr.Clear()
        End Try
    End Function


    ''' <summary>
    ''' Invoiced documents (et_flfatt "S") skip all checks. A deposit document may have no spegen,
    ''' no abbuono and at most one body row. On another new document not yet checked, it offers to
    ''' select the customer's open deposits. Otherwise it checks that the amounts taken from each
    ''' deposit stay within its residual.
    ''' </summary>
    Public Overridable Function TestPreSalva_CheckAcconti() As Boolean
        Dim dttAcc, dttCons As New DataTable
        Dim dttPresAcc As New DataTable
        Dim evntArgs As NTSEventArgs = Nothing
        Dim oGrpBy As New CLEGROUPBY
        Dim dr As DataRow
        Dim ndblTotvale As Decimal = 0
        Dim dblRes As Decimal = 0

        Try

            If dttET.Rows(0)("et_flfatt").ToString = "S" Then Return True
            ' These rules apply only when the document itself is a deposit.
            If NTSCStr(dttET.Rows(0)("et_ftacc")) = "S" Then

                If NTSCDec(dttET.Rows(0)("et_spegen")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129709407946439202, "Per documenti di acconto non è possibile indicare spese generali sul piede.")))
                    Return False
                End If

                If NTSCDec(dttET.Rows(0)("et_abbuono")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129709407766630882, "Per documenti di acconto non è possibile indicare abbuoni.")))
                    Return False
                End If

                ' The test is > 1, so an empty body passes this check; TestPreSalva has already
                ' refused an empty body.
                If dttEC.Rows.Count > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129709410887264371, "Per documenti di acconto nel corpo deve essereci una sola riga")))
                    Return False
                End If

            Else

                ' bAccontiVerificati makes the prompt appear once: once it is set, the residual
                ' check below runs instead.
                If bNew And Not bAccontiVerificati Then
                    If Not Me.oCldBoll.VerificaPresenzaAcconti(Me.strDittaCorrente, NTSCInt(dttET.Rows(0)("et_conto")), NTSCDate(dttET.Rows(0)("et_datdoc")).ToShortDateString, dttPresAcc) Then
                        Return False
                    Else
                        ' No result row, or a Records count of 0, means there are no open
                        ' deposits, and the save goes on.
                        If dttPresAcc.Rows.Count = 0 OrElse NTSCInt(dttPresAcc.Rows(0)("Records")) = 0 Then
                            Return True
                        Else
                            evntArgs = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 129709444700413788, "Esistono precedenti documenti di acconto da evadere su questo cliente." + vbCrLf + "Procedere alla selezione?"))
                            ThrowRemoteEvent(evntArgs)
                            ' Answering NO lets the save continue without linking any deposit.
                            If evntArgs.RetValue = "NO" Then Return True

                            ' Any answer other than NO raises the AddAcconti: request and returns
                            ' False, so the save stops while deposits are selected.
                            ThrowRemoteEvent(New NTSEventArgs("AddAcconti:", ""))
                            Return False
                        End If
                    End If
                Else

                    ' Groups the body rows that are linked to a deposit (ec_acnum > 0) by deposit
                    ' key, summing ec_valore into Consid.
                    If Not oGrpBy.NTSGroupBy(Me.dttEC, dttAcc, "ec_actipo, ec_acanno, ec_acserie, ec_acnum,  Sum(ec_valore) AS Consid", "ec_acnum > 0", "ec_actipo, ec_acanno, ec_acserie, ec_acnum") Then
                        Return False
                    End If
                    For Each dr In dttAcc.Rows
                        ' The document's own key is passed with number 0 when new.
                        ' GetValevaAcconti returns the residual rows in dttCons and a total in
                        ' ndblTotvale.
                        If Not oCldBoll.GetValevaAcconti(strDittaCorrente, dttET.Rows(0)("et_tipork").ToString, NTSCInt(dttET.Rows(0)("et_anno")), dttET.Rows(0)("et_serie").ToString, NTSCInt(IIf(bNew, 0, dttET.Rows(0)("et_numdoc"))), dr("ec_actipo").ToString, NTSCInt(dr("ec_acanno")), dr("ec_acserie").ToString, NTSCInt(dr("ec_acnum")), dttCons, ndblTotvale) Then
                            Return False
                        Else
                            If dttCons.Rows.Count > 0 Then
                                ' Resid plus Consid, rounded to 3 decimals. The message shows
                                ' Consid negated, so amounts taken are negative: Resid 100 with
                                ' Consid -30 gives 70 and is accepted, while Consid -120 gives -20
                                ' and is refused.
                                dblRes = ArrDbl(NTSCDec(dttCons.Rows(0)("Resid")) + NTSCDec(dr("Consid")), 3)
                                ' For a saved document, ndblTotvale is also subtracted before the
                                ' range test.
                                If Not bNew Then dblRes = dblRes - ndblTotvale
                                ' The result must stay between 0 and the residual. A positive
                                ' Consid that raises it above Resid is refused too.
                                If dblRes < 0 Or dblRes > NTSCDec(dttCons.Rows(0)("Resid")) Then
                                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128668880604843750, "L'importo considerato (|" + (NTSCDec(dr("Consid")) * -1).ToString(oApp.FormatImporti) + "|), riferito al documento di acconto anno |" + _
                                                        dr("ec_acanno").ToString + "|, serie '|" + dr("ec_acserie").ToString + "|', numero |" + _
                                                        dr("ec_acnum").ToString + "|, eccede la parte residua.")))
                                    Return False
                                End If
                            End If
                        End If
                    Next

                End If

            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ' All three work tables are cleared whether the method returns or fails.
            dttPresAcc.Clear()
            dttAcc.Clear()
            dttCons.Clear()
        End Try
    End Function

    '
    ' Ritorna true se legalmente effettuabile il delete
    '
    Public Overridable Function TestPreCancella() As Boolean
        Dim objDtr() As DataRow = Nothing

        Dim evntArgs As NTSEventArgs = Nothing
        Try
            ' A document opened under the password block can never be deleted.
            If bDocNonModificabile Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128661133309843750, "Impossibile eliminare il documento per blocco con password nell'apertura.")))
                Return False
            End If
            'Verifico che la data non sia <= a quella dell'ultimo aggiornamento progressivi di magazzino
            If Not bNew Then
                ' A new document has nothing stored, so only existing ones are compared with
                ' dtUlap, using the stored date rather than any edited one.
                If (NTSCDate(dttET.Rows(0)("et_datdoc", DataRowVersion.Original)) <= dtUlap) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128661141092656250, "Impossibile cancellare il documento in quanto la data del documento è precedente o uguale alla data ultimo aggiornamento progressivi di magazzino; è consentito solo ripristinare")))
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            ' Same error routing as the save checks; the event branch returns False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
End Class
