' Validates each imported PRINOT row that has a non-empty xx_line, writing the first problem found
' into xx_errore and setting the flags xx_flagritenuta, xx_spezzascad, xx_ivadifferita and
' xx_flagnotula on the row. The checks go in a fixed order: account, then causale, then, for rows
' whose pn_scadenz is "S", withholding, the scadenza amount and deferred VAT. After that, an error
' on any row is spread to the other rows of the same registration, and clean rows go on to
' withholding payment, the notula check and the copying of the counterpart. The lookups go through
' oCldIedf, the counterpart rows are appended to tables in dsShared, and the option fields
' nCausaleIvaEsigibilitàDifferita, nIvaDiff, bCa and bCa2 steer the deferred-VAT and counterpart
' steps.
Imports SytaVan.CLN__STD


Partial Public Class CLETXIEDF
    Inherits CLE__BASE


#Region " Dichiarazione variabili globali "




#End Region


#Region " Funzione che testa tutti i dati importati "

    ''' <summary>
    ''' Works on ds in place and returns True once every row has been examined. If an exception is
    ''' reported through ThrowRemoteEvent instead of being rethrown, the function falls off the end
    ''' of the Catch and returns False.
    ''' </summary>
    Overridable Function TestDatiImportati(ByVal strDittaCorrente As String, ByRef ds As DataSet) As Boolean

        Try

            Dim strDataReg As String
            Dim strNumReg As String
            Dim strAnnoProt As String
            Dim strNumProt As String
            Dim strCodDitta As String
            Dim strAnnoComp As String

            ' The filter skips rows whose xx_line is empty, because the later fixed-position
            ' Substring calls need the raw line.
            For Each dr As DataRow In ds.Tables("PRINOT").Select("xx_line<>''", "")

                With dr

                    Dim oTbLibera As New DataTable

                    ' "errore - " counts as clean here: it is only the marker that step 170 puts
                    ' on sibling rows of a faulty registration, so those rows still run their own
                    ' checks.
                    If Trim(NTSCStr(.Item("xx_errore"))) = "" Or NTSCStr(.Item("xx_errore")) = "errore - " Then
                        ' A failed lookup and a lookup that returns no rows both produce the same
                        ' "conto non trovato" error.
                        If Not oCldIedf.ValCodiceDb(NTSCStr(NTSCLng(.Item("pn_conto"))), NTSCStr(.Item("codditt")), "ANAGRA", "N", "", oTbLibera, "", "", "") Then
                            .Item("xx_errore") = "errore - conto non trovato"
                            ' AcceptChanges commits the edit, so the row's RowState goes back to
                            ' Unchanged after each error is written.
                            ds.AcceptChanges()
                        Else
                            If oTbLibera.Rows.Count <= 0 Then
                                .Item("xx_errore") = "errore - conto non trovato"
                                ds.AcceptChanges()
                            End If
                        End If
                    End If

                    If Trim(NTSCStr(.Item("xx_errore"))) = "" Or NTSCStr(.Item("xx_errore")) = "errore - " Then
                        Dim oTbCausale As New DataTable
                        If Not oCldIedf.ValCodiceDb(NTSCStr(NTSCLng(.Item("pn_causale"))), NTSCStr(.Item("codditt")), "TABCAUC", "N", "", oTbCausale, "", "", "") Then
                            .Item("xx_errore") = "errore - causale non trovata"
                            ds.AcceptChanges()
                        Else
                            If oTbCausale.Rows.Count <= 0 Then
                                .Item("xx_errore") = "errore - causale non trovata"
                                ds.AcceptChanges()
                            End If
                        End If
                    End If


                    ' From here on, only rows that are still clean and carry pn_scadenz = "S" have
                    ' their open-item data checked.
                    If (Trim(NTSCStr(.Item("xx_errore"))) = "" Or NTSCStr(.Item("xx_errore")) = "errore - ") And NTSCStr(.Item("pn_scadenz")) = "S" Then

                        ' Six fixed-position slices of xx_line (offsets 208 to 233) are passed in
                        ' this order to each of the three oCldIedf calls below. A line shorter
                        ' than 234 characters throws here and ends in the Catch.
                        strAnnoComp = dr.Item("xx_line").ToString.Substring(208, 9)
                        strAnnoProt = dr.Item("xx_line").ToString.Substring(217, 4)
                        strNumReg = dr.Item("xx_line").ToString.Substring(221, 1)
                        strNumProt = dr.Item("xx_line").ToString.Substring(222, 9)
                        strDataReg = dr.Item("xx_line").ToString.Substring(231, 2)
                        strCodDitta = dr.Item("xx_line").ToString.Substring(233, 1)

                        If oCldIedf.ControllaSeRitenuta(NTSCStr(.Item("codditt")), strAnnoComp, strAnnoProt, strNumReg, strNumProt, strDataReg, strCodDitta) = True Then
                            Dim lngNCodPer As Integer = 0
                            ' The result of ModuliExtDittaDitt is combined with the module flag by
                            ' a bitwise And, and any non-zero result chooses the split variant of
                            ' the percipient lookup.
                            If ModuliExtDittaDitt(strDittaCorrente) And VB_MODULEEXT.GESTIONE_RITENUTE_SPLIT Then
                                lngNCodPer = oCldIedf.RitenuteGetCodPercipiente(strDittaCorrente, True, NTSCInt(strAnnoComp), Nothing)
                            Else
                                lngNCodPer = oCldIedf.RitenuteGetCodPercipiente(strDittaCorrente, False, NTSCInt(strAnnoComp), Nothing)
                            End If
                            ' The row is flagged as a withholding only when a non-zero percipient
                            ' code comes back.
                            If lngNCodPer <> 0 Then
                                .Item("xx_flagritenuta") = "S"
                            End If
                        End If

                        Dim oTbScaden As New DataTable()
                        oCldIedf.LeggiScadenPerTestDati(NTSCStr(.Item("codditt")), strAnnoComp, strAnnoProt, strNumReg, strNumProt, strDataReg, strCodDitta, oTbScaden, Nothing)
                        If oTbScaden.Rows.Count > 0 Then
                            ' Only the first scadenza row returned is examined.
                            If NTSCStr(oTbScaden.Rows(0).Item("sc_flsaldato")).ToUpper = "S" Then
                                .Item("xx_errore") = "errore - scadenza già saldata"
                                ds.AcceptChanges()
                            Else
                                ' The scadenza amount is compared with the negated posting amount.
                                ' Example: with sc_importo 100 and pn_importo -100 the amounts
                                ' match and no flag is set; pn_importo -40 gives 40, and 0 < 40 <
                                ' 100 marks a partial settlement (xx_spezzascad); pn_importo -150
                                ' gives 150, which is an "importo maggiore" error. If both amounts
                                ' are 0, this first branch matches and no error is raised.
                                If NTSCDec(oTbScaden.Rows(0).Item("sc_importo")) = -NTSCDec(.Item("pn_importo")) Then
                                ElseIf -NTSCDec(.Item("pn_importo")) = 0 Then
                                    .Item("xx_errore") = "errore - scadenza con importo a zero"
                                    ds.AcceptChanges()
                                ElseIf NTSCDec(oTbScaden.Rows(0).Item("sc_importo")) < 0 Then
                                    ' Mirror case for a negative scadenza. Example: sc_importo
                                    ' -100 and pn_importo 40 give -40, and since -100 < -40 < 0
                                    ' the scadenza is split.
                                    If NTSCDec(oTbScaden.Rows(0).Item("sc_importo")) < -NTSCDec(.Item("pn_importo")) And -NTSCDec(.Item("pn_importo")) < 0 Then
                                        .Item("xx_spezzascad") = "S"
                                    Else
                                        .Item("xx_errore") = "errore - scadenza con importo maggiore"
                                        ds.AcceptChanges()
                                    End If
                                Else
                                    If 0 < -NTSCDec(.Item("pn_importo")) And -NTSCDec(.Item("pn_importo")) < NTSCDec(oTbScaden.Rows(0).Item("sc_importo")) Then
                                        .Item("xx_spezzascad") = "S"
                                    Else
                                        .Item("xx_errore") = "errore - scadenza con importo maggiore"
                                        ds.AcceptChanges()
                                    End If
                                End If
                            End If
                        Else
                            .Item("xx_errore") = "errore - scadenza non rilevata"
                            ds.AcceptChanges()
                        End If

                        Dim oTb As New DataTable()

                        ' When this returns True, oTb holds the data that IncassoIvaDiff and the
                        ' pn_ied* copies below use.
                        If oCldIedf.ControllaSeIvaEsigibilitàDifferita(NTSCStr(.Item("codditt")), strAnnoComp, strAnnoProt, strNumReg, strNumProt, strDataReg, strCodDitta, oTb) Then
                            .Item("xx_ivadifferita") = "S"

                            '2697 modifiche alla modalità di importazione/esportazione della prima nota IVA differita
                            Dim bTrovatoCausaleGiusta As Boolean = False
                            Dim tbLibera As New DataTable

                            ' The causale from the options must exist and have tb_tipmov "Q". When
                            ' it does, every row of the same registration (same pn_numreg and
                            ' pn_datreg) gets that causale code and its description.
                            If oCldIedf.ValCodiceDb(nCausaleIvaEsigibilitàDifferita.ToString, strDittaCorrente, "TABCAUC", "N", "", tbLibera, "", "", "") Then
                                If tbLibera IsNot Nothing Then
                                    If tbLibera.Rows.Count > 0 Then
                                        If tbLibera.Rows(0)("tb_tipmov").ToString = "Q" Then
                                            bTrovatoCausaleGiusta = True
                                            'inserimento causale iva esigibilita differita nella primanota
                                            Dim dtr() As DataRow = ds.Tables("PRINOT").Select("pn_numreg=" & .Item("pn_numreg").ToString & " AND pn_datreg=" & CDataSQL(NTSCDate(.Item("pn_datreg"))))
                                            For I As Integer = 0 To dtr.Length - 1
                                                dtr(I)("pn_causale") = nCausaleIvaEsigibilitàDifferita
                                                dtr(I)("pn_descauc") = tbLibera.Rows(0)("tb_descauc")
                                            Next
                                        Else
                                            .Item("xx_errore") = oApp.Tr(Me, 128230022698272419, "errore - codice causale contabile IVA Esig. Diff. scelto nelle opzioni non ha come tipo movimento impostato 'Inc.Fatt.Iva e.diff.'.")
                                        End If
                                    End If
                                End If
                            End If


                            ' When the causale was not accepted and no other error was recorded,
                            ' an option value of 0 means the causale was never set; any other
                            ' value means it does not exist.
                            If Not bTrovatoCausaleGiusta AndAlso (Trim(NTSCStr(.Item("xx_errore"))) = "") Then
                                If nCausaleIvaEsigibilitàDifferita = 0 Then
                                    .Item("xx_errore") = oApp.Tr(Me, 128230022698272418, "errore - codice causale contabile IVA Esig. Diff. non impostato nelle opzioni")
                                Else
                                    .Item("xx_errore") = oApp.Tr(Me, 128230022698272415, "errore - codice causale contabile IVA Esig. Diff. impostato nelle opzioni inesistente")
                                End If
                            End If

                            '2180 - inserimento imposta iva nella primanota e pagamento del conto
                            If (Trim(NTSCStr(.Item("xx_errore"))) = "" And nIvaDiff <> -1) Then
                                If Not oTb Is Nothing Then
                                    If oTb.Rows.Count > 0 Then
                                        If IncassoIvaDiff(NTSCInt(.Item("pn_conto")), NTSCStr(.Item("xx_conto")), NTSCInt(.Item("pn_riga")), NTSCDec(.Item("pn_importo")), NTSCStr(.Item("pn_darave")), False, dr, True, oTb) Then
                                            .Item("pn_ieddatregr") = oTb.Rows(0).Item("pn_ieddatregr")
                                            .Item("pn_iednumregr") = oTb.Rows(0).Item("pn_iednumregr")
                                            .Item("pn_iedrigaregr") = oTb.Rows(0).Item("pn_iedrigaregr")
                                        Else
                                            .Item("xx_errore") = strSellIvaDiffMan
                                        End If
                                    End If
                                End If
                            End If

                            ' Runs for every row flagged with deferred VAT, even when an error was
                            ' recorded above.
                            GeneraStronoIvaEsigDiff(dr)
                        End If
                    End If

                    ' A real error (anything other than blank or the bare marker) marks every
                    ' still-clean row of the same registration with "errore - ", so the
                    ' registration is rejected as a whole. Rows already passed in the loop are
                    ' affected too.
                    If Not (Trim(NTSCStr(.Item("xx_errore"))) = "") And Not (NTSCStr(.Item("xx_errore")) = "errore - ") Then
                        Dim dtr() As DataRow = ds.Tables("PRINOT").Select("pn_numreg=" & .Item("pn_numreg").ToString & " AND pn_datreg=" & CDataSQL(NTSCDate(.Item("pn_datreg"))))

                        For i As Integer = 0 To dtr.Length - 1
                            If Trim(NTSCStr(dtr(i).Item("xx_errore"))) = "" Then
                                dtr(i).Item("xx_errore") = "errore - "
                            End If
                        Next

                    End If
                    ' Commits the row's flag and marker changes before the later steps run.
                    ds.AcceptChanges()


                    ' Withholding payment runs only for fully clean rows. A row carrying the
                    ' "errore - " marker is not blank after Trim, so it is skipped.
                    If Trim(NTSCStr(.Item("xx_errore"))) = "" Then
                        If NTSCStr(.Item("xx_flagritenuta")) = "S" Then
                            RitenutePag(NTSCInt(.Item("pn_conto")), .Item("xx_conto").ToString(), 2, NTSCInt(.Item("pn_riga")), _
                                NTSCDec(.Item("pn_importo")), .Item("pn_darave").ToString(), _
                                False, dr, False, True, NTSCStr(.Item("pn_datreg")), NTSCInt(.Item("pn_numreg")), "")
                        End If
                    End If


                    ' The notula check ignores xx_errore and runs for every row that is not a
                    ' withholding.
                    If NTSCStr(.Item("xx_flagritenuta")) <> "S" Then
                        If ControllaSeNotula(NTSCInt(.Item("pn_conto")), NTSCStr(.Item("pn_datreg")), _
                            NTSCInt(.Item("pn_numreg")), NTSCInt(.Item("pn_riga")), .Item("pn_darave").ToString(), _
                            NTSCDec(.Item("pn_importo"))) Then
                            .Item("xx_flagnotula") = "S"
                        End If
                    End If

                    If Trim(NTSCStr(.Item("xx_errore"))) = "" Then
                        ' The counterpart is copied only for clean rows whose xx_flci is not
                        ' blank. bCa takes precedence over bCa2.
                        If NTSCStr(.Item("xx_flci")).Trim <> "" Then


                            '2374 - Inserimento in anagrafica dei dati della controparte iva.
                            'Nelle opzioni dell'import si possono impostare
                            '2 coppie codice/descrizione di riferimento.
                            If bCa Then

                                Dim dt As DataTable
                                ' Clone copies only the schema, so CompilaDaAnacent fills an empty
                                ' table with the same columns. Its rows are then appended to the
                                ' shared table with ImportRow.
                                dt = dsShared.Tables("PRIANAFULL").Clone()
                                If CompilaDaAnacent(dr, dt) Then
                                    For Each drANT As DataRow In dt.Rows
                                        dsShared.Tables("PRIANAFULL").ImportRow(drANT)
                                    Next
                                End If

                            ElseIf bCa2 Then
                                Dim dt As DataTable
                                dt = dsShared.Tables("PRIANA2FULL").Clone()
                                If CompilaDaAnacent2(dr, dt) Then
                                    For Each drANT As DataRow In dt.Rows
                                        dsShared.Tables("PRIANA2FULL").ImportRow(drANT)
                                    Next
                                End If
                            End If
                        End If
                    End If


                End With


            Next

            ' A final commit covers the case where no row was visited or the last row made no
            ' further change.
            ds.AcceptChanges()

            Return True

        Catch ex As Exception

            ' Depending on GestErrorCallThrow, the handled error is either rethrown as an
            ' NTSException or raised as a remote event.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

#End Region


End Class
