' Handles a document's row-level side tables and pre-save and pre-delete checks. Before saving or
' deleting, it warns about job orders linked to closed or multiple projects and asks for
' confirmation when rows have linked tests, which can block the delete. RicalcolaPrezzoCONAI
' rewrites the prices of the dttMOVCONA rows through the commercial-conditions engine. The
' Apri/Salva pairs move the child rows of one document row (CORPOIMP, LAVCENT and MOVMATR) out of
' dsShared into a separate DataSet for editing, then import them back. Each Salva must follow its
' Apri, because Apri removes those rows from dsShared for good. The CORPOIMP and LAVCENT pairs
' also share dtrHT as the row being edited.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_VEPN
Imports System.Data.Common

Partial Public Class CLEVEBOLL
	Inherits CLEMGDOCU

#Region "Dichiarazioni"

#End Region

#Region "Private"

    ''' <summary>
    ''' Delegates to oCldBoll. On an exception GestErr runs and Nothing is returned, because
    ''' dttLottiCl starts as Nothing.
    ''' </summary>
    Public Overridable Function GetLottoContoLavoro(ByVal strDitta As String, ByVal dtrMovcla As DataRow) As DataTable

        Dim dttLottiCl As DataTable = Nothing

        Try
            dttLottiCl = oCldBoll.GetLottoContoLavoro(strDitta, dtrMovcla)
        Catch Err As Exception
            GestErr(Err, Me)
        End Try

        Return dttLottiCl

    End Function

    ''' <summary>
    ''' Only informs: it collects one message about the projects linked to the document's job orders
    ''' and returns True on every normal path. It returns False only by falling out of the Catch,
    ''' which leaves the Boolean default.
    ''' </summary>
    Public Overridable Function CorpoTestPreSalvaCancella_Impiantisti() As Boolean

        Dim dttImp As New DataTable
        Dim dttImp_FilGroupBy As New DataTable
        Dim strMsg As String = ""
        Dim dtrImp As DataRow
        Dim dtrImpCorrenti As DataRow

        Try

            'Se IPR_STATUS è settato a chiuso avvisa che gli impiantisti non saranno valorizzati
            If dttEC.Select("ec_ivmid = 0").Length > 0 Then
                ' A single row with ec_ivmid = 0 skips the whole project check.
                Return True
            End If

            ' When the caller is BNIMFATT, no warning is built.
            If strProgChiamante = "BNIMFATT" Then
                Return True
            End If

            Dim oGroupBy As New CLEGROUPBY()
            ' Builds one row for each distinct nonzero ec_commeca. For example, rows with job
            ' orders 5, 5, 7 and 0 yield two groups, 5 and 7. The SUM column is produced but not
            ' read below.
            oGroupBy.NTSGroupBy(dttEC, dttImp_FilGroupBy, "ec_commeca, SUM(ec_valore)", "ec_commeca <> 0", "ec_commeca")

            For Each dtrImp In dttImp_FilGroupBy.Rows

                ' Fills dttImp with the projects linked to this job order. The branches below
                ' depend only on how many rows it holds and on their ipr_status.
                oCldBoll.GetImprevenDaCommeca(strDittaCorrente, NTSCInt(dtrImp("ec_commeca")), dttImp, Nothing)

                ' Exactly one project with status "C" adds a warning. One project in any other
                ' status, or no project at all, adds nothing.
                If dttImp.Rows.Count = 1 AndAlso NTSCStr(dttImp.Rows(0)("ipr_status")) = "C" Then
                    'Se lo stato è a 'Chiuso' avvisa che non verranno modificate le righe del progetto quindi dovra essere editato a mano
                    dtrImpCorrenti = dttImp.Rows(0)
                    ' The series is appended with a slash only when it is not blank. For example,
                    ' project 12 with series "A" prints "12/A", while a blank series prints "12".
                    strMsg &= "La commessa " & NTSCInt(dtrImp("ec_commeca")) & " indicata nelle righe del documento fa riferimento ad un Progetto in stato 'Chiuso'" & vbCrLf & "(progetto: " & NTSCInt(dtrImpCorrenti("ipr_idproj")) & NTSCStr(IIf(String.IsNullOrWhiteSpace(NTSCStr(dtrImpCorrenti("ipr_serie"))), "", "/" & NTSCStr(dtrImpCorrenti("ipr_serie")))) & " anno: " & NTSCInt(dtrImpCorrenti("ipr_anno")) & " (revisione " & NTSCInt(dtrImpCorrenti("ipr_vers")) & ", stato 'Chiuso')." & vbCrLf & "Le modifiche NON saranno riportate sul progetto che sarà da aggiornare manualmente." & vbCrLf
                    dtrImpCorrenti = Nothing
                ElseIf dttImp.Rows.Count > 1 Then
                    'Elenca tutti i progetti collegati alla commessa
                    strMsg &= "La commessa " & NTSCInt(dtrImp("ec_commeca")) & " indicata nelle righe del documento fa riferimento a più progetti." & vbCrLf & "Le modifiche verranno riportate solo se presente un solo progetto in stato 'Accettato', altrimenti occorrerà aggiornare manualmente il progetto interessato:" & vbCrLf
                    ' With several projects, each one is listed. Only status "A" prints as
                    ' 'Accettato'; every other status prints as 'Chiuso'.
                    For Each dtrImpTemp As DataRow In dttImp.Rows
                        dtrImpCorrenti = dtrImpTemp
                        strMsg &= "- Progetto: " & NTSCInt(dtrImpCorrenti("ipr_idproj")) & NTSCStr(IIf(String.IsNullOrWhiteSpace(NTSCStr(dtrImpCorrenti("ipr_serie"))), "", "/" & NTSCStr(dtrImpCorrenti("ipr_serie")))) & " anno: " & NTSCInt(dtrImpCorrenti("ipr_anno")) & " (revisione " & NTSCInt(dtrImpCorrenti("ipr_vers")) & ", stato " & NTSCStr(IIf(NTSCStr(dtrImpCorrenti("ipr_status")) = "A", "'Accettato'", "'Chiuso'")) & ")" & vbCrLf
                        dtrImpCorrenti = Nothing
                    Next
                End If
            Next

            If Not String.IsNullOrWhiteSpace(strMsg) Then
                ' The accumulated text is raised once, after all job orders are checked, through
                ' the translation lookup.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133011457534959406, strMsg)))
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Returns False, and so stops the delete, only when the user answers NO. Without the module
    ''' bit, or with no flagged rows, it returns True.
    ''' </summary>
    Public Overridable Function CorpoTestPreSalvaCancella_Collaudi() As Boolean
        Dim bCollaudi As Boolean = False
        Dim strMsg As String = ""
        Dim dtrEC As DataRow
        Try

            ' Bit 134217728 of lModuliDittaDitt must be set for the test check to run.
            If (lModuliDittaDitt And 134217728) = 0 Then
                Return True
            End If

            For Each dtrEC In dttEC.Rows
                If NTSCStr(dtrEC("ec_flelab")) = "S" Then
                    bCollaudi = True
                    ' Each row with ec_flelab = "S" adds a line such as "- Riga 3 - Articolo: ABC"
                    ' to the question.
                    strMsg &= vbCrLf & String.Format("- Riga {0} - Articolo: {1}", NTSCInt(dtrEC("ec_riga")), NTSCStr(dtrEC("ec_codart")))
                End If
            Next

            If bCollaudi Then
                Dim dlgRes As New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 133168700804398771, "Attenzione!" & vbCrLf & "Nel documento sono presenti le seguenti righe con collaudi associati che saranno cancellati contestualmente al documento:" & strMsg & vbCrLf & "Procedere ugualmente alla cancellazione?"))
                ThrowRemoteEvent(dlgRes)
                ' Any reply other than "NO" lets the delete go on.
                If dlgRes.RetValue = "NO" Then
                    Return False
                End If
            End If
            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' For each dttMOVCONA row, asks the commercial-conditions engine for a price on list
    ''' nConaiListinoContributo, using the row's article and quantity and the document date. It then
    ''' writes the price and, for foreign-currency documents, the converted value.
    ''' </summary>
    Public Overridable Function RicalcolaPrezzoCONAI() As Boolean
        Dim dPrezzo As Decimal = 0
        Dim dPrezzoEur As Decimal = 0
        Dim dtrMovcona As DataRow

        Try

            If dttMOVCONA Is Nothing OrElse dttMOVCONA.Rows.Count = 0 Then
                ' Nothing to recompute counts as success.
                Return True
            End If

            ' The conditions object must exist before bCalcolaPrezzo and Input are set on it.
            SettaCondCommerciali_IstanziaNTSCondCommerciali()
            oCondCommerciali.bCalcolaPrezzo = True

            For Each dtrMovcona In dttMOVCONA.Rows
                With oCondCommerciali.Input
                    .strDitta = strDittaCorrente
                    .strCodart = NTSCStr(dtrMovcona("mma_codart"))
                    .nListino = nConaiListinoContributo
                    .strTipoval = "P"
                    .bConspromo = True

                    ' The date comes from the first header row, so dttET must hold at least one
                    ' row.
                    .dtDatdoc = NTSCDate(dttET.Rows(0)("et_datdoc"))
                    .dQuant = NTSCDec(dtrMovcona("mma_quant"))
                End With
                oCleComm.CercaCondCommerciali(oCondCommerciali)
                dPrezzo = oCondCommerciali.OutputPrezzo.dPrezzo

                With dttET.Rows(0)
                    ' ConvImpEur runs only when the header currency code is nonzero, and its
                    ' result is what goes to mma_prezval.
                    If NTSCInt(.Item("et_valuta")) <> 0 Then
                        dPrezzoEur = oCldDocu.ConvImpEur(True, dPrezzo, NTSCInt(.Item("et_valuta")), NTSCDate(.Item("et_datdoc")), NTSCDec(.Item("et_cambio")))
                    End If
                End With

                With dtrMovcona
                    .Item("mma_prezzo") = dPrezzo
                    .Item("mma_prezval") = dPrezzoEur
                End With
            Next

            ' Marks the rewritten prices as unchanged, so they do not show up as pending edits of
            ' dttMOVCONA.
            dttMOVCONA.AcceptChanges()

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Moves the CORPOIMP rows whose ec_prriga equals the row's ec_riga into a new dsOut and
    ''' deletes them from dsShared. dtrHT keeps the parent row until SalvaScarichiCollegatiRiga
    ''' clears it.
    ''' </summary>
    Public Overridable Function ApriScarichiCollegatiRiga(ByVal drEC As DataRow, ByRef dsOut As DataSet) As Boolean

        Dim strSort As String = "ec_riga"
        Dim drow As DataRow
        Dim drowNew As DataRow

        Try
            If drEC Is Nothing Then
                Return False
            Else
                dtrHT = drEC
            End If

            ' The xx_sel column is added before Clone, so dsOut inherits it together with its "N"
            ' default.
            If Not dsShared.Tables("CORPOIMP").Columns.Contains("xx_sel") Then
                dsShared.Tables("CORPOIMP").Columns.Add("xx_sel")
                dsShared.Tables("CORPOIMP").Columns("xx_sel").DefaultValue = "N"
            End If

            dsOut = New DataSet
            dsOut.Tables.Add(dsShared.Tables("CORPOIMP").Clone)

            ' nOrdrig picks the primary sort column, and any other value keeps ec_riga. ec_riga is
            ' always the tie-breaker.
            Select Case nOrdrig
                Case 0
                    strSort = "ec_riga"
                Case 1
                    strSort = "ec_codart"
                Case 2
                    strSort = "ec_descr"
                Case 3
                    strSort = "ec_commeca"
            End Select

            ' Select returns an array snapshot, so deleting rows inside the loop does not disturb
            ' it. For parent row 10 the filter is "ec_prriga = 10".
            For Each drow In dsShared.Tables("CORPOIMP").Select("ec_prriga = " & NTSCInt(drEC("ec_riga")).ToString, strSort & " ASC, ec_riga ASC")
                dsOut.Tables("CORPOIMP").ImportRow(drow)
                drow.Delete()
            Next
            For Each drowNew In dsShared.Tables("CORPOIMP").Rows
                ' Fields of a deleted row cannot be read or written, so those rows are skipped
                ' when resetting the selection flag.
                If drowNew.RowState = DataRowState.Deleted Then
                    Continue For
                End If
                drowNew("xx_sel") = "N"
            Next
            ' Committing drops the moved rows from dsShared; until the Salva call they exist only
            ' in dsOut.
            dsShared.Tables("CORPOIMP").AcceptChanges()
            Return True

        Catch ex As Exception
            ' Restores the deleted rows and the reset flags. The function then returns the Boolean
            ' default, False.
            dsShared.Tables("CORPOIMP").RejectChanges()
            GestErr(ex, Me)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Imports back the edited rows that have a positive ec_riga, empties dsIn, and recalculates
    ''' the parent row. If the parent row then holds changes, it is saved through RecordSalva at its
    ''' index in dttEC.
    ''' </summary>
    Public Overridable Function SalvaScarichiCollegatiRiga(ByRef drEC As DataRow, ByRef dsIn As DataSet) As Boolean

        Dim Ix As Integer

        Try

            If drEC Is Nothing Then
                Return False
            End If

            ' Walking backwards keeps the indexes valid when Delete removes a newly added row from
            ' the collection.
            For Ix = dsIn.Tables("CORPOIMP").Rows.Count - 1 To 0 Step -1
                If dsIn.Tables("CORPOIMP").Rows(Ix).RowState = DataRowState.Deleted Then
                    Continue For
                End If
                ' Rows with ec_riga of zero or less are dropped instead of imported.
                If NTSCInt(dsIn.Tables("CORPOIMP").Rows(Ix)("ec_riga")) > 0 Then
                    dsShared.Tables("CORPOIMP").ImportRow(dsIn.Tables("CORPOIMP").Rows(Ix))
                Else
                    dsIn.Tables("CORPOIMP").Rows(Ix).Delete()
                End If
            Next

            ' Empties the caller's DataSet, so it cannot be reused after this call.
            dsIn.Tables.Clear()

            ' Commits the imported rows, so a later RejectChanges will not remove them.
            dsShared.Tables("CORPOIMP").AcceptChanges()
            SetHasChangesET = True
            ValorizzaProduzione(drEC)
            SettaValoriRiga(drEC)

            ' The row is saved only when ValorizzaProduzione or SettaValoriRiga left it modified.
            If drEC.RowState <> DataRowState.Unchanged Then

                ' Users are told only when project management is active and the row has a positive
                ' task id.
                If bModPM And NTSCInt(drEC("ec_pmtaskid")) > 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 128776116291998000, "ATTENZIONE:" & vbCrLf & "Prima del salvataggio della riga si procede alla rivalorizzazione del 'Carico da Produzione'." & vbCrLf & "A causa di ciò verranno ricalcolati anche i valori dei campi relativi al Project Management.")))
                End If
                SistemaPMSalconDaQta(drEC)

                ' A failed row save returns False, but the rows imported into dsShared stay
                ' committed.
                If Not RecordSalva(dttEC.Rows.IndexOf(drEC)) Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            dsShared.Tables("CORPOIMP").RejectChanges()
            If dsIn.Tables.Contains("CORPOIMP") Then dsIn.Tables("CORPOIMP").RejectChanges()
            GestErr(ex, Me)
        Finally
            ' dtrHT is cleared on both success and failure.
            dtrHT = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Works like ApriScarichiCollegatiRiga for LAVCENT, selecting rows by lce_riga and ordering
    ''' them by lce_rigaa.
    ''' </summary>
    Public Overridable Function ApriLavorazioniCollegateRiga(ByVal drEC As DataRow, ByRef dsOut As DataSet) As Boolean

        Dim drow() As DataRow = Nothing
        Dim Ix As Integer

        Try
            If drEC Is Nothing Then
                Return False
            Else
                dtrHT = drEC
            End If

            ' Commits any pending edits first, so the RejectChanges in Catch restores only the
            ' deletions made here.
            dsShared.Tables("LAVCENT").AcceptChanges()

            dsOut = New DataSet
            dsOut.Tables.Add(dsShared.Tables("LAVCENT").Clone)

            drow = dsShared.Tables("LAVCENT").Select("lce_riga = " & NTSCInt(drEC("ec_riga")).ToString, "lce_rigaa")
            For Ix = 0 To drow.Length - 1
                dsOut.Tables("LAVCENT").ImportRow(drow(Ix))
                drow(Ix).Delete()
            Next
            dsShared.Tables("LAVCENT").AcceptChanges()
            ' dsOut starts with no pending changes, so later edits in it are the only ones
            ' tracked.
            dsOut.Tables("LAVCENT").AcceptChanges()

            Return True

        Catch ex As Exception
            dsShared.Tables("LAVCENT").RejectChanges()
            GestErr(ex, Me)
        Finally
        End Try

    End Function

    Public Overridable Function SalvaLavorazioniCollegateRiga(ByRef drEC As DataRow, ByRef dsIn As DataSet) As Boolean

        Dim Ix As Integer

        Try

            If drEC Is Nothing Then
                Return False
            End If

            ' Backwards for the same reason as in SalvaScarichiCollegatiRiga. Here the key that
            ' must be positive is lce_rigaa.
            For Ix = dsIn.Tables("LAVCENT").Rows.Count - 1 To 0 Step -1
                If dsIn.Tables("LAVCENT").Rows(Ix).RowState = DataRowState.Deleted Then
                    Continue For
                End If
                If NTSCInt(dsIn.Tables("LAVCENT").Rows(Ix)("lce_rigaa")) > 0 Then
                    dsShared.Tables("LAVCENT").ImportRow(dsIn.Tables("LAVCENT").Rows(Ix))
                Else
                    dsIn.Tables("LAVCENT").Rows(Ix).Delete()
                End If
            Next

            ' Leaves the caller's DataSet without tables.
            dsIn.Tables.Clear()

            dsShared.Tables("LAVCENT").AcceptChanges()
            SetHasChangesET = True
            ValorizzaProduzione(drEC)
            SettaValoriRiga(drEC)

            If drEC.RowState <> DataRowState.Unchanged Then

                If bModPM And NTSCInt(drEC("ec_pmtaskid")) > 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 128776116308378000, "ATTENZIONE:" & vbCrLf & "Prima del salvataggio della riga si procede alla rivalorizzazione del 'Carico da Produzione'." & vbCrLf & "A causa di ciò verranno ricalcolati anche i valori dei campi relativi al Project Management.")))
                End If
                SistemaPMSalconDaQta(drEC)

                If Not RecordSalva(dttEC.Rows.IndexOf(drEC)) Then
                    Return False
                End If

            End If

            Return True

        Catch ex As Exception
            dsShared.Tables("LAVCENT").RejectChanges()
            If dsIn.Tables.Contains("LAVCENT") Then dsIn.Tables("LAVCENT").RejectChanges()
            GestErr(ex, Me)
        Finally
            dtrHT = Nothing
        End Try

    End Function

    ''' <summary>
    ''' A serial-number row is moved only when both mma_riga and mma_tipork match the document row.
    ''' This pair does not set or clear dtrHT.
    ''' </summary>
    Public Overridable Function ApriMatricoleCollegateRiga(ByVal drEC As DataRow, ByRef dsOut As DataSet) As Boolean
        Try
            If drEC Is Nothing Then
                Return False
            End If

            dsOut = New DataSet
            dsOut.Tables.Add(dsShared.Tables("MOVMATR").Clone())
            dsOut.Tables(0).TableName = "MOVMATR"

            For i As Integer = 0 To dsShared.Tables("MOVMATR").Rows.Count - 1
                If NTSCInt(dsShared.Tables("MOVMATR").Rows(i).Item("mma_riga")) = NTSCInt(drEC.Item("ec_riga")) _
                        AndAlso NTSCStr(dsShared.Tables("MOVMATR").Rows(i).Item("mma_tipork")) = NTSCStr(drEC.Item("ec_tipork")) Then

                    ' Each match is copied to dsOut before it is deleted, and the following
                    ' AcceptChanges removes it from dsShared.
                    dsOut.Tables("MOVMATR").ImportRow(dsShared.Tables("MOVMATR").Rows(i))
                    dsShared.Tables("MOVMATR").Rows(i).Delete()
                End If
            Next

            dsShared.Tables("MOVMATR").AcceptChanges()
            dsOut.Tables("MOVMATR").AcceptChanges()
            Return True

        Catch ex As Exception
            dsShared.Tables("MOVMATR").RejectChanges()
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Imports the rows with a positive mma_riga and only flags the header as changed. Unlike the
    ''' other Salva methods, it does not recalculate or save the document row.
    ''' </summary>
    Public Overridable Function SalvaMatricoleCollegateRiga(ByRef drEC As DataRow, ByRef dsIn As DataSet) As Boolean
        Try
            If drEC Is Nothing Then
                Return False
            End If

            For i As Integer = 0 To dsIn.Tables("MOVMATR").Rows.Count - 1
                If dsIn.Tables("MOVMATR").Rows(i).RowState <> DataRowState.Deleted Then
                    If NTSCInt(dsIn.Tables("MOVMATR").Rows(i).Item("mma_riga")) > 0 Then
                        dsShared.Tables("MOVMATR").ImportRow(dsIn.Tables("MOVMATR").Rows(i))
                    Else
                        dsIn.Tables("MOVMATR").Rows(i).Delete()
                    End If
                End If
            Next
            ' Leaves the caller's DataSet without tables.
            dsIn.Tables.Clear()

            dsShared.Tables("MOVMATR").AcceptChanges()
            SetHasChangesET = True
            Return True

        Catch ex As Exception
            dsShared.Tables("MOVMATR").RejectChanges()
            dsIn.Tables("MOVMATR").RejectChanges()
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' After the base handler succeeds, copies the new ec_commeca into ec_commeca2 when ec_commeca2
    ''' still equals strPrevCelValue, ec_magaz2 is nonzero and bAggiornaCommeca2DaCommeca is set.
    ''' For example, with a previous value of 100, ec_commeca2 at 100 and a new entry of 200,
    ''' ec_commeca2 becomes 200; with ec_commeca2 at 150 it stays 150.
    ''' </summary>
    Public Overrides Function AfterColUpdate_CORPO_ec_commeca(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean

        Dim nec_commeca As Integer

        Try
            ' A failure in the base handler stops here and skips the copy.
            If Not MyBase.AfterColUpdate_CORPO_ec_commeca(sender, e) Then
                Return False
            End If

            nec_commeca = NTSCInt(e.Row("ec_commeca2"))

            ' Both sides are compared as trimmed text, so the integer ec_commeca2 is turned into a
            ' string first.
            If strPrevCelValue.Trim = nec_commeca.ToString.Trim Then
                If NTSCInt(e.Row("ec_magaz2")) <> 0 Then
                    If bAggiornaCommeca2DaCommeca Then
                        e.Row("ec_commeca2") = e.ProposedValue
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try
    End Function

#End Region


End Class
