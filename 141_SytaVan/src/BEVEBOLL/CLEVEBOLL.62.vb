' Builds and maintains the CONAI contribution lines of a document and guards the editing of its
' payment schedule. ScriviRigaDaConai turns one contribution row into one or two detail rows in
' dttEC, saving each at once through RecordSalva. AggiornaConai and AggiornaConaiFase run when a
' detail row is added or its article or phase changes. They fetch the contribution children
' through oCldBoll.GetArticoFigliconai, ask the user through remote MSG_NOYES events, delete the
' linked dttMOVCONA rows by line number and write new ones through ScriviRigaConai. ApriScadenze
' checks the header row dttET.Rows(0) before instalments are edited, clearing the eight instalment
' slots when a check fails and otherwise recalculating the standard due dates.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_STR
Imports SytaVan.CLNFRASI
Imports System.Math
Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU


#Region "Fatturazione Conai"

    ''' <summary>
    ''' Writes the detail rows for one contribution row dtrIn, which carries mma_codart, QuantConai,
    ''' MinPerescon, MinContrib and MinContribv. It returns True when every row it added was saved.
    ''' It returns False when the article code is blank, a save fails or an exception is raised,
    ''' because the function then ends without an explicit value.
    ''' </summary>
    Public Overridable Function ScriviRigaDaConai(ByRef dtrIn As DataRow) As Boolean
        Dim nDeltaQuant As Decimal = 0
        Dim bDisabilitaMsgPrezzoZeroOLD As Boolean
        Dim bRipristinaMsgPrezzoZero As Boolean = False
        Try
            ' Flag raised for the whole call and cleared in Finally, so it is reset on every exit
            ' path, including the early returns.
            bInImportConai = True
            Dim bIsEstero As Boolean
            Dim dtrEcNew, dtrEcFound As DataRow

            'Fatturazione Conai: se l'articolo su cui vengono riportate le quantità è un articolo
            'di tipo "CONTRIBUTO CONAI" allora riporto il contributo conai come nuova riga.
            If Not dtrIn("mma_codart").Equals(DBNull.Value) AndAlso
            NTSCStr(dtrIn("mma_codart")).Trim <> "" Then
                ' Articles flagged mma_conaiprod = 'S' in dttMOVCONA get a single row with zero
                ' quantity and zero prices, and the percentage and remainder logic below is
                ' skipped.
                If dttMOVCONA.Select("mma_codart = " & CStrSQL(NTSCStr(dtrIn("mma_codart"))) &
                                   " AND mma_conaiprod = 'S'").Length > 0 Then
                    dttEC.Rows.Add(dttEC.NewRow())
                    dtrEcNew = dttEC.Rows(dttEC.Rows.Count - 1)
                    dtrEcNew!codditt = "."
                    dtrEcNew!codditt = strDittaCorrente
                    dtrEcNew!ec_codart = NTSCStr(dtrIn("mma_codart"))
                    If NTSCStr(dtrEcNew!ec_codart).Trim = "" Then
                        ' RejectChanges on a row still in the Added state removes it from dttEC,
                        ' so a blank article leaves no trace in the table.
                        dttEC.Rows(dttEC.Rows.Count - 1).RejectChanges()
                        Return False
                    End If
                    ' Quantities, prices, discounts and commissions are forced to zero so that no
                    ' defaults or pricing carry into this marker row.
                    dtrEcNew!ec_colli = 0
                    dtrEcNew!ec_quant = 0
                    dtrEcNew!ec_prezvalc = 0
                    dtrEcNew!ec_prezzo = 0
                    dtrEcNew!ec_prelist = 0
                    dtrEcNew!ec_scont1 = 0
                    dtrEcNew!ec_scont2 = 0
                    dtrEcNew!ec_scont3 = 0
                    dtrEcNew!ec_scont4 = 0
                    dtrEcNew!ec_scont5 = 0
                    dtrEcNew!ec_scont6 = 0
                    dtrEcNew!ec_provv = 0
                    dtrEcNew!ec_provv2 = 0
                    dtrEcNew!ec_provv3 = 0
                    dtrEcNew = Nothing

                    ' Saves by row index, so the row must still be the last one in dttEC; on
                    ' failure the added row is deleted, which for an Added row removes it.
                    If Not RecordSalva(dttEC.Rows.Count - 1, False) Then
                        dttEC.Rows(dttEC.Rows.Count - 1).Delete()
                        Return False
                    End If
                    'Evitiamo il salvataggio della riga tramite ScriviRigaDettaglio
                    Return True
                End If
            End If

            ' Starts as the full contribution quantity and is only reduced below when the customer
            ' counts as foreign.
            nDeltaQuant = NTSCDec(dtrIn("QuantConai"))

            bIsEstero = False
            ' A customer is foreign when an_gescon is "E". When nNoConaiSuDestDiv1Estere is -1, an
            ' "S" customer shipping to a non-zero destination that oCldBoll reports as foreign
            ' also counts.
            If dttEt_conto.Rows(0)("an_gescon").ToString() = "E" Then
                bIsEstero = True
            Else
                If nNoConaiSuDestDiv1Estere = -1 Then
                    If NTSCStr(dttEt_conto.Rows(0)("an_gescon")) = "S" Then
                        If NTSCInt(dttET.Rows(0)!et_coddest) <> 0 Then
                            If oCldBoll.DestinazioneDiversaEstera(strDittaCorrente,
                                                  NTSCInt(dttET.Rows(0)!et_conto),
                                                  NTSCInt(dttET.Rows(0)!et_coddest)) Then
                                bIsEstero = True
                            End If
                        End If
                    End If
                End If
            End If

            If bIsEstero Then
                ' Foreign customers pay only the non-exempt share; for example QuantConai 200 with
                ' MinPerescon 25 gives 200 * (75 / 100) = 150 chargeable units, leaving 50.
                If NTSCDec(dtrIn("MinPerescon")) <> 0 Then
                    nDeltaQuant = nDeltaQuant * ((100 - NTSCDec(dtrIn("MinPerescon"))) / 100)
                End If
            End If

            dttEC.Rows.Add(dttEC.NewRow())
            dtrEcNew = dttEC.Rows(dttEC.Rows.Count - 1)
            dtrEcNew!codditt = "."
            dtrEcNew!codditt = strDittaCorrente
            dtrEcNew!ec_codart = dtrIn("mma_codart").ToString()
            If NTSCStr(dtrEcNew!ec_codart).Trim = "" Then
                dttEC.Rows(dttEC.Rows.Count - 1).RejectChanges()
                Return False
            End If
            dtrEcNew!ec_colli = 0
            dtrEcNew!ec_quant = nDeltaQuant
            ' The currency price is filled only when the document has a currency code above zero;
            ' MinContrib is always copied to ec_prezzo.
            If NTSCInt(dttET.Rows(0)!et_valuta) > 0 Then dtrEcNew!ec_prezvalc = NTSCDec(dtrIn("MinContribv"))
            dtrEcNew!ec_prezzo = NTSCDec(dtrIn("MinContrib"))
            dtrEcNew!ec_prelist = 0
            dtrEcNew!ec_scont1 = 0
            dtrEcNew!ec_scont2 = 0
            dtrEcNew!ec_scont3 = 0
            dtrEcNew!ec_scont4 = 0
            dtrEcNew!ec_scont5 = 0
            dtrEcNew!ec_scont6 = 0
            dtrEcNew!ec_provv = 0
            dtrEcNew!ec_provv2 = 0
            dtrEcNew!ec_provv3 = 0
            dtrEcNew = Nothing

            'Evitiamo il salvataggio della riga tramite ScriviRigaDettaglio
            If Not RecordSalva(dttEC.Rows.Count - 1, False) Then
                dttEC.Rows(dttEC.Rows.Count - 1).Delete()
                Return False
            End If

            ' Uses the original QuantConai, so for a non-foreign customer the difference is 0 and
            ' no second row is written; with MinPerescon 100 the priced row has quantity 0 and the
            ' whole quantity goes here.
            If NTSCDec(dtrIn("QuantConai")) - nDeltaQuant > 0 Then
                bDisabilitaMsgPrezzoZeroOLD = bDisabilitaMsgPrezzoZero
                bRipristinaMsgPrezzoZero = True
                ' The zero-price warning is muted while the remainder line is saved, and the
                ' previous setting is restored when the method exits.
                bDisabilitaMsgPrezzoZero = True
                ' At this point the last row in dttEC is the priced row just saved, so it is the
                ' one marked with ec_stasino "D" before the remainder row is added.
                If bSoloFatturaRigheConai AndAlso NTSCStr(dttET.Rows(0)!et_tipork) = "B" Then
                    dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_stasino") = "D"
                End If
                ' Rows.Add with no values appends a row with column defaults and returns it, so
                ' the With block fills that new row.
                With dttEC.Rows.Add()
                    .Item("codditt") = "."
                    .Item("codditt") = strDittaCorrente
                    .Item("ec_codart") = dtrIn("mma_codart").ToString()
                    If NTSCStr(.Item("ec_codart")).Trim = "" Then
                        dttEC.Rows(dttEC.Rows.Count - 1).RejectChanges()
                        Return False
                    End If

                    .Item("ec_colli") = 0
                    ' The exempt remainder, 50 in the example above, is written at zero price,
                    ' which is why the zero-price warning was muted.
                    .Item("ec_quant") = NTSCDec(dtrIn("QuantConai")) - nDeltaQuant
                    .Item("ec_prezvalc") = 0
                    .Item("ec_prezzo") = 0
                    .Item("ec_prelist") = 0
                    .Item("ec_scont1") = 0
                    .Item("ec_scont2") = 0
                    .Item("ec_scont3") = 0
                    .Item("ec_scont4") = 0
                    .Item("ec_scont5") = 0
                    .Item("ec_scont6") = 0
                    .Item("ec_provv") = 0
                    .Item("ec_provv2") = 0
                    .Item("ec_provv3") = 0

                    If bSoloFatturaRigheConai AndAlso NTSCStr(dttET.Rows(0)!et_tipork) = "B" Then
                        .Item("ec_stasino") = "D"
                    End If

                End With
                'Evitiamo il salvataggio della riga tramite ScriviRigaDettaglio
                If Not RecordSalva(dttEC.Rows.Count - 1, False) Then
                    dttEC.Rows(dttEC.Rows.Count - 1).Delete()
                    Return False
                End If
                ' Restores the warning setting on success; Finally repeats the restore so a failed
                ' save or an exception cannot leave it muted.
                bDisabilitaMsgPrezzoZero = bDisabilitaMsgPrezzoZeroOLD
            End If
            Return True

        Catch ex As Exception
            ' After the error is handled the function yields False, and Finally still resets
            ' bInImportConai and the warning flag.
            GestErr(ex, Me)
        Finally
            bInImportConai = False
            If bRipristinaMsgPrezzoZero Then bDisabilitaMsgPrezzoZero = bDisabilitaMsgPrezzoZeroOLD
        End Try
    End Function

    ''' <summary>
    ''' Keeps the contribution detail in dttMOVCONA in step with the article on detail row dtrEC.
    ''' Rows in the Added state get their children written; a Modified row whose article code
    ''' changed has old and new children compared, and the user decides what is removed or written.
    ''' </summary>
    Public Overridable Sub AggiornaConai(ByRef dtrEC As DataRow)
        Try
            Dim strCodArt As String
            Dim strCodArtOld As String
            Dim dtt, dttDaCanc As New DataTable
            Dim drw() As DataRow
            Dim y As Integer = 0
            Dim e As NTSEventArgs = Nothing
            Dim dtrFir As DataRow

            ' Nothing is done for a missing or detached row, or for document types "W" and ")".
            If dtrEC Is Nothing OrElse dtrEC.RowState = DataRowState.Detached Then Exit Sub
            If NTSCStr(dttET.Rows(0)("et_tipork")) = "W" Then Exit Sub
            If NTSCStr(dttET.Rows(0)("et_tipork")) = ")" Then Exit Sub

            If dtrEC.RowState = DataRowState.Added Then
                strCodArt = NTSCStr(dtrEC!ec_codart)
                ' The article's last phase ar_ultfase comes from dttArti, so an Added row with no
                ' article data loaded writes nothing.
                If dttArti.Rows.Count > 0 Then
                    oCldBoll.GetArticoFigliconai(strDittaCorrente, strCodArt, dtt, NTSCInt(dttArti.Rows(0).Item("ar_ultfase")) _
                                             , NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString, NTSCInt(dtrEC!ec_codutcn))
                    ' One ScriviRigaConai call per child row returned for the article, document
                    ' date and ec_codutcn.
                    For y = 0 To dtt.Rows.Count - 1
                        ScriviRigaConai(dtt.Rows(y), dtrEC)
                    Next
                End If
            End If

            ' The Original row version holds the code before the edit, so the change is detected
            ' only while the row is still Modified and not yet accepted.
            If dtrEC.RowState = DataRowState.Modified Then
                strCodArtOld = NTSCStr(dtrEC("ec_codart", DataRowVersion.Original))
                strCodArt = NTSCStr(dtrEC!ec_codart)
                If strCodArt <> strCodArtOld Then

                    oCldBoll.GetArticoFigliconai(strDittaCorrente, strCodArt, dtt, NTSCInt(dttArti.Rows(0).Item("ar_ultfase")) _
                                             , NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString, NTSCInt(dtrEC!ec_codutcn))
                    oCldBoll.GetArticoFigliconai(strDittaCorrente, strCodArtOld, dttDaCanc, NTSCInt(dttArti.Rows(0).Item("ar_ultfase")) _
                                            , NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString, NTSCInt(dtrEC!ec_codutcn))

                    ' Both old and new article have children: the user is asked first to delete
                    ' the old detail and then to write the new one, and each answer is
                    ' independent.
                    If dttDaCanc.Rows.Count > 0 And dtt.Rows.Count > 0 Then
                        'faccio aggiornare prima al cliente che cancella perchè se prima lo faccio
                        'aggiornarel alfornitore mi si cancella tutto il dettaglio conai 
                        e = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 131357657893836585, "Cancellare il dettaglio conai del precedente articolo |" & strCodArtOld & "|?"))
                        ThrowRemoteEvent(e)
                        If e.RetValue = "YES" Then
                            For y = 0 To dttDaCanc.Rows.Count - 1
                                ' Deletion is keyed on the document line number ec_riga, so every
                                ' dttMOVCONA row of that line is deleted; the dttDaCanc rows only
                                ' decide that the question is asked.
                                drw = dttMOVCONA.Select("mma_riga=" & NTSCInt(dtrEC!ec_riga))
                                For Each dtrFir In drw
                                    dtrFir.Delete()
                                Next
                            Next
                        End If

                        ' Runs whatever the answer was; deleted rows are removed from dttMOVCONA
                        ' here, before the new children are written.
                        dttMOVCONA.AcceptChanges()

                        e = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 131357660283419868, "Rilevare il dettaglio conai dell' articolo |" & strCodArt & "|?"))
                        ThrowRemoteEvent(e)
                        If e.RetValue = "YES" Then
                            For y = 0 To dtt.Rows.Count - 1
                                ScriviRigaConai(dtt.Rows(y), dtrEC)
                            Next
                        End If
                        ' Each case ends the method, so at most one of the three branches runs;
                        ' when neither article has children nothing happens.
                        Exit Sub
                    End If

                    ' Only the new article has children, so there is nothing to delete and the
                    ' user is only asked to write the new detail.
                    If dttDaCanc.Rows.Count = 0 And dtt.Rows.Count > 0 Then
                        e = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 131357695476057968, "Rilevare il dettaglio conai dell' articolo |" & strCodArt & "|?"))
                        ThrowRemoteEvent(e)
                        If e.RetValue = "YES" Then
                            For y = 0 To dtt.Rows.Count - 1
                                ScriviRigaConai(dtt.Rows(y), dtrEC)
                            Next
                        End If
                        Exit Sub
                    End If

                    ' Only the old article had children: on YES its detail is deleted and the
                    ' deletions are committed; on NO dttMOVCONA is left untouched.
                    If dtt.Rows.Count = 0 And dttDaCanc.Rows.Count > 0 Then
                        e = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 131357642620625325, "Cancellare il dettaglio conai del precedente articolo |" & strCodArtOld & "|?"))
                        ThrowRemoteEvent(e)
                        If e.RetValue = "YES" Then
                            For y = 0 To dttDaCanc.Rows.Count - 1
                                drw = dttMOVCONA.Select("mma_riga=" & NTSCInt(dtrEC!ec_riga))
                                For Each dtrFir In drw
                                    dtrFir.Delete()
                                Next
                            Next
                            dttMOVCONA.AcceptChanges()
                        End If
                        Exit Sub
                    End If

                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as AggiornaConai, but it is driven by a change of the phase ec_fase on the same
    ''' article. Children are looked up with the row's own phase rather than the article's
    ''' ar_ultfase.
    ''' </summary>
    Public Overridable Sub AggiornaConaiFase(ByRef dtrEC As DataRow)
        Try
            Dim ls_Fase As Integer
            Dim ls_FaseOld As Integer
            Dim dtt, dttDaCanc As New DataTable
            Dim drw() As DataRow
            Dim y As Integer = 0
            Dim e As NTSEventArgs = Nothing
            Dim dtrFir As DataRow

            If dtrEC Is Nothing OrElse dtrEC.RowState = DataRowState.Detached Then Exit Sub
            If NTSCStr(dttET.Rows(0)("et_tipork")) = "W" Then Exit Sub
            If NTSCStr(dttET.Rows(0)("et_tipork")) = ")" Then Exit Sub

            If dtrEC.RowState = DataRowState.Added Then
                ls_Fase = NTSCInt(dtrEC!ec_fase)
                ' Unlike AggiornaConai, an Added row is handled without checking dttArti, because
                ' the phase is read from dtrEC itself.
                oCldBoll.GetArticoFigliconai(strDittaCorrente, NTSCStr(dtrEC!ec_codart), dtt, ls_Fase _
                                             , NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString, NTSCInt(dtrEC!ec_codutcn))
                For y = 0 To dtt.Rows.Count - 1
                    ScriviRigaConai(dtt.Rows(y), dtrEC)
                Next
            End If

            If dtrEC.RowState = DataRowState.Modified Then
                ls_FaseOld = NTSCInt(dtrEC("ec_fase", DataRowVersion.Original))
                ls_Fase = NTSCInt(dtrEC!ec_fase)
                ' Old and new children are fetched for the same ec_codart, differing only in the
                ' phase passed.
                If ls_Fase <> ls_FaseOld Then
                    oCldBoll.GetArticoFigliconai(strDittaCorrente, NTSCStr(dtrEC!ec_codart), dtt, ls_Fase _
                              , NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString, NTSCInt(dtrEC!ec_codutcn))
                    oCldBoll.GetArticoFigliconai(strDittaCorrente, NTSCStr(dtrEC!ec_codart), dttDaCanc, ls_FaseOld _
                              , NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString, NTSCInt(dtrEC!ec_codutcn))

                    ' Both phases have children: delete the old detail on YES, commit, then offer
                    ' the new phase's detail.
                    If dttDaCanc.Rows.Count > 0 And dtt.Rows.Count > 0 Then
                        'faccio aggiornare prima al cliente che cancella perchè se prima lo faccio
                        'aggiornarel alfornitore mi si cancella tutto il dettaglio conai 
                        e = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 132361686640023045, "Cancellare il dettaglio conai della precedente fase |" & ls_FaseOld.ToString & "|?"))
                        ThrowRemoteEvent(e)
                        If e.RetValue = "YES" Then
                            For y = 0 To dttDaCanc.Rows.Count - 1
                                drw = dttMOVCONA.Select("mma_riga=" & NTSCInt(dtrEC!ec_riga))
                                For Each dtrFir In drw
                                    dtrFir.Delete()
                                Next
                            Next
                        End If
                        ' Committed even when the user refused, matching the article case.
                        dttMOVCONA.AcceptChanges()

                        e = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 132361686788017358, "Rilevare il dettaglio conai della fase |" & ls_Fase.ToString & "|?"))
                        ThrowRemoteEvent(e)
                        If e.RetValue = "YES" Then
                            For y = 0 To dtt.Rows.Count - 1
                                ScriviRigaConai(dtt.Rows(y), dtrEC)
                            Next
                        End If

                        Exit Sub
                    End If
                    ' Only the new phase has children: the user is only asked to write them.
                    If dttDaCanc.Rows.Count = 0 And dtt.Rows.Count > 0 Then
                        e = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 132361686897860980, "Rilevare il dettaglio conai della fase |" & ls_Fase.ToString & "|?"))
                        ThrowRemoteEvent(e)
                        If e.RetValue = "YES" Then
                            For y = 0 To dtt.Rows.Count - 1
                                ScriviRigaConai(dtt.Rows(y), dtrEC)
                            Next
                        End If
                        Exit Sub
                    End If
                    ' Only the old phase had children: on YES the line's detail is deleted and
                    ' committed.
                    If dtt.Rows.Count = 0 And dttDaCanc.Rows.Count > 0 Then
                        e = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 132361687005626034, "Cancellare il dettaglio conai della precedente fase |" & ls_FaseOld.ToString & "|?"))
                        ThrowRemoteEvent(e)
                        If e.RetValue = "YES" Then
                            For y = 0 To dttDaCanc.Rows.Count - 1
                                drw = dttMOVCONA.Select("mma_riga=" & NTSCInt(dtrEC!ec_riga))
                                For Each dtrFir In drw
                                    dtrFir.Delete()
                                Next
                            Next
                            dttMOVCONA.AcceptChanges()
                        End If
                        Exit Sub
                    End If
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

#End Region

#Region "Scadenze"
    ''' <summary>
    ''' Checks that instalments may be edited and recalculates the standard schedule. It returns
    ''' False, after a message, when the payment code is missing, the document type code is unknown
    ''' or the document is to be summarised; each of these cases also resets slots 1 to 8 of the
    ''' header instalments.
    ''' </summary>
    Public Overridable Function ApriScadenze() As Boolean
        Dim w As NTSEventArgs
        Dim nI As Integer = 0
        Dim dttTPBF As New DataTable
        Try

            ' A payment code of 0 means no terms exist to build instalments from.
            If NTSCInt(dttET.Rows(0)!et_codpaga) = 0 Then
                w = New NTSEventArgs("", oApp.Tr(Me, 128669122852656250, _
                                                    "Inserire il codice pagamento prima di modificare le rate delle scadenze."))
                ThrowRemoteEvent(w)

                ' Clears each of the eight instalment slots: payment type 0, due date null, and
                ' amount and currency amount 0.
                For nI = 1 To 8
                    dttET.Rows(0)("et_tippaga_" & nI.ToString) = 0
                    dttET.Rows(0)("et_datsca_" & nI.ToString) = DBNull.Value
                    dttET.Rows(0)("et_impsca_" & nI.ToString) = 0
                    dttET.Rows(0)("et_impscav_" & nI.ToString) = 0
                Next

                Return False
            End If

            ' Looks up et_tipobf in TABTPBF and fills dttTPBF; an empty result means the code is
            ' invalid.
            oCldBoll.ValCodiceDb(NTSCInt(dttET.Rows(0)("et_tipobf")).ToString, strDittaCorrente, "TABTPBF", "N", , dttTPBF)
            If dttTPBF.Rows.Count = 0 Then
                w = New NTSEventArgs("", oApp.Tr(Me, 128669125857031250, _
                                                "Il codice Tipo Bolla/Fattura inserito non è valido."))
                ThrowRemoteEvent(w)

                For nI = 1 To 8
                    dttET.Rows(0)("et_tippaga_" & nI.ToString) = 0
                    dttET.Rows(0)("et_datsca_" & nI.ToString) = DBNull.Value
                    dttET.Rows(0)("et_impsca_" & nI.ToString) = 0
                    dttET.Rows(0)("et_impscav_" & nI.ToString) = 0
                Next

                Return False
            End If

            ' Only document types whose tb_flresocl is "S" or "F" go through the summary check
            ' below.
            If dttTPBF.Rows(0)("tb_flresocl").ToString = "S" OrElse
               dttTPBF.Rows(0)("tb_flresocl").ToString = "F" Then
                ' The double negative reduces to: et_tipork is B, F, M, T or W, or it is ")";
                ' those documents cannot have their instalments edited here.
                If Not (dttET.Rows(0)("et_tipork").ToString() <> "B" AndAlso
                dttET.Rows(0)("et_tipork").ToString() <> "F" AndAlso
                dttET.Rows(0)("et_tipork").ToString() <> "M" AndAlso
                dttET.Rows(0)("et_tipork").ToString() <> "T" AndAlso
                dttET.Rows(0)("et_tipork").ToString() <> "W") OrElse dttET.Rows(0)("et_tipork").ToString() = ")" Then

                    w = New NTSEventArgs("", oApp.Tr(Me, 128669126719843750,
                                                     "Non è possibile modificare le rate scadenze su documenti da riepilogare."))
                    ThrowRemoteEvent(w)

                    For nI = 1 To 8
                        dttET.Rows(0)("et_tippaga_" & nI.ToString) = 0
                        dttET.Rows(0)("et_datsca_" & nI.ToString) = DBNull.Value
                        dttET.Rows(0)("et_impsca_" & nI.ToString) = 0
                        dttET.Rows(0)("et_impscav_" & nI.ToString) = 0
                    Next

                    Return False
                End If
            End If


            ' The type row has served its purpose once the checks pass; Finally clears the table
            ' again on every exit.
            dttTPBF.Clear()


            ' The result of the standard calculation, called with True, becomes the method's
            ' result.
            If CalcolaScadenzeStandard(True) = False Then
                Return False
            End If

            Return True
        Catch ex As Exception
            ' After an exception the function returns False.
            GestErr(ex, Me)
        Finally
            dttTPBF.Clear()
        End Try
    End Function
#End Region


End Class
