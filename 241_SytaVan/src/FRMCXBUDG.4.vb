' Event handlers for a budget form that works on a budget grid (grvBudg) and on the monthly rows
' of its focused line (grvMesi, bound through dcBudgMesi to table CABUDGET of dsBudgMesi).
' grvBudg_NTSFocusedRowChanged reloads dsBudgMesi through oCleBudg.ApriMesi and enables the
' quantity and value columns according to the line's type. Other handlers split totals across
' those monthly rows, save them, restore them, recalculate formulas and totals, and open a form of
' linked data. Handlers that change data first check oCleBudg.bNoModifica and stop with a message
' when it is set. The handlers that recalculate then call the focused-row handler again so the
' monthly grid shows fresh data.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__CPL
Imports SytaVan.CLN__SQL
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Columns


Partial Public Class FRMCXBUDG
    Inherits FRM__CHIL

    ''' <summary>
    ''' Splits a quantity and/or a value entered in FRMCXSUDD evenly over the monthly rows already
    ''' loaded in dsBudgMesi, with the last row taking the rounding remainder.
    ''' </summary>
    Public Overridable Sub tlbSuddividi_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSuddividi.ItemClick
        Dim frmSudd As FRMCXSUDD = Nothing
        Dim Obj As New CLE__CLDP
        Dim nQtaSing As Decimal, nQtaRett As Decimal, nInd As Integer

        Try
            ' The dialog is created before the lock check, but the Finally block disposes it on
            ' every exit, including Exit Sub.
            frmSudd = NTSNewFormModal("FRMCXSUDD")

            If oCleBudg.bNoModifica Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129373119910770815, "Impossibile suddividere nei mesi nei budget di revisioni bloccata\congelata."))
                Exit Sub
            End If

            ' bPar1 tells the split form whether the line manages quantities ("S"); bPar2 is False
            ' only for lines of type "F".
            If NTSCStr(grvBudg.NTSGetCurrentDataRow()("pb_gestqtab")) = "S" Then
                Obj.bPar1 = True
            Else
                Obj.bPar1 = False
            End If
            If Not (NTSCStr(grvBudg.NTSGetCurrentDataRow()("pb_tipovoc")) = "F") Then
                Obj.bPar2 = True
            Else
                Obj.bPar2 = False
            End If

            If Not frmSudd.Init(oMenu, Obj, DittaCorrente, Nothing) Then
                Exit Sub
            End If

            ' The split form shares the same oCleBudg entity as this form.
            frmSudd.InitEntity(oCleBudg)

            frmSudd.ShowDialog()
            If frmSudd.bOk Then

                ' Quantity is split only for lines with pb_gestqtab = "S", and only when the zero
                ' checkbox is ticked or a non-zero amount was entered.
                If NTSCStr(grvBudg.NTSGetCurrentDataRow()("pb_gestqtab")) = "S" And _
                        (frmSudd.ckQta.Checked Or NTSCDec(frmSudd.edQta.Text) <> 0) Then
                    ' Each row gets total / row count, and the last row gets total minus the other
                    ' rows, so the sum matches the input exactly. For example, 100 over 3 rows
                    ' gives 33.33… to each of the first two rows and a slightly larger remainder
                    ' to the third. With one row the loop does not run and that row gets the whole
                    ' total. With no rows the division throws, and the Catch handles it.
                    If Not frmSudd.ckQta.Checked Then
                        nQtaSing = NTSCDec(frmSudd.edQta.Text) / dsBudgMesi.Tables("CABUDGET").Rows.Count
                        nQtaRett = NTSCDec(frmSudd.edQta.Text) - (nQtaSing * (dsBudgMesi.Tables("CABUDGET").Rows.Count - 1))
                    Else
                        ' A ticked checkbox means every monthly row is set to zero.
                        nQtaSing = 0
                        nQtaRett = 0
                    End If
                    For nInd = 0 To dsBudgMesi.Tables("CABUDGET").Rows.Count - 2
                        dsBudgMesi.Tables("CABUDGET").Rows(nInd)("bu_qta") = nQtaSing
                    Next
                    ' After the loop, nInd equals Rows.Count - 1, so this line writes the last
                    ' row.
                    dsBudgMesi.Tables("CABUDGET").Rows(nInd)("bu_qta") = nQtaRett
                End If
                ' Value is split the same way as quantity, but for any line type, since this check
                ' does not test pb_gestqtab.
                If frmSudd.ckVal.Checked Or NTSCDec(frmSudd.edVal.Text) <> 0 Then
                    If Not frmSudd.ckVal.Checked Then
                        nQtaSing = NTSCDec(frmSudd.edVal.Text) / dsBudgMesi.Tables("CABUDGET").Rows.Count
                        nQtaRett = NTSCDec(frmSudd.edVal.Text) - (nQtaSing * (dsBudgMesi.Tables("CABUDGET").Rows.Count - 1))
                    Else
                        nQtaSing = 0
                        nQtaRett = 0
                    End If
                    For nInd = 0 To dsBudgMesi.Tables("CABUDGET").Rows.Count - 2
                        dsBudgMesi.Tables("CABUDGET").Rows(nInd)("bu_val") = nQtaSing
                    Next
                    dsBudgMesi.Tables("CABUDGET").Rows(nInd)("bu_val") = nQtaRett
                End If
            End If

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Dispose runs whether the dialog was confirmed, cancelled or failed.
            If Not frmSudd Is Nothing Then frmSudd.Dispose()
            frmSudd = Nothing
        End Try
    End Sub

    Public Overridable Sub tlbCambioDitta_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCambioDitta.ItemClick
        Try
            ' Switching company reloads the company data through LeggiDatiDitta.
            LeggiDatiDitta()

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help is raised by simulating an F1 key press, so whatever handles F1 on the form takes
        ' over.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Close()

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRecSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecSalva.ItemClick
        Try
            If oCleBudg.bNoModifica Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129373119897646655, "Impossibile salvare i budget di revisioni bloccata\congelata."))
                Exit Sub
            End If

            ' Saves the monthly rows of the current budget line through the entity.
            oCleBudg.SalvaMesi()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRecRiprist_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecRiprist.ItemClick
        Try
            ' The current position and filter of the monthly binding are passed so the entity can
            ' restore the current row; the grid then re-syncs its focused row.
            oCleBudg.Ripristina(dcBudgMesi.Position, dcBudgMesi.Filter)
            grvMesi.NTSRipristinaRigaCorrenteAfter()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbCalcFormule_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCalcFormule.ItemClick
        Try
            ' The nested Try lets the Finally reset the cursor even when the lock check exits
            ' early or an error is logged.
            Try
                If oCleBudg.bNoModifica Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129373120014514175, "Impossibile ricalcolare le formule nei budget di revisioni bloccata\congelata."))
                    Exit Sub
                End If
                Me.Cursor = Cursors.WaitCursor
                oCleBudg.CalcolaFormule()
                ' Called with Nothing to reload the monthly rows of the focused line after the
                ' formulas change the data.
                grvBudg_NTSFocusedRowChanged(Me, Nothing)
            Catch ex As Exception
                Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            End Try
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbRicTotali_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicTotali.ItemClick
        Try
            Try
                If oCleBudg.bNoModifica Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129373120188721775, "Impossibile ricalcolare i totali nei budget di revisioni bloccata\congelata."))
                    Exit Sub
                End If
                Me.Cursor = Cursors.WaitCursor
                oCleBudg.RicalcolaTotali()
                ' Same reload as after formula recalculation, so the monthly grid shows the new
                ' totals.
                grvBudg_NTSFocusedRowChanged(Me, Nothing)
            Catch ex As Exception
                Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            End Try
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbCollegati_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCollegati.ItemClick
        Dim frmColl As FRMCXCOLL = Nothing
        Dim Obj As New CLE__CLDP

        Try
            frmColl = NTSNewFormModal("FRMCXCOLL")

            ' Nothing opens when no budget line is focused; the Finally still disposes the created
            ' form.
            If grvBudg.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
            ' The focused budget row itself is passed to the linked-data form.
            Obj.ctlPar1 = grvBudg.NTSGetCurrentDataRow()

            If Not frmColl.Init(oMenu, Obj, DittaCorrente, Nothing) Then
                Exit Sub
            End If
            frmColl.InitEntity(oCleBudg)

            frmColl.ShowDialog()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmColl Is Nothing Then frmColl.Dispose()
            frmColl = Nothing
        End Try
    End Sub

    Public Overridable Sub grvBudg_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvBudg.NTSFocusedRowChanged
        Try
            If grvBudg.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
            ' ApriMesi fills dsBudgMesi with the months of the line identified by pb_riga together
            ' with lCodNum and strCodstr. A False result leaves the grid and note unchanged.
            If Not oCleBudg.ApriMesi(NTSCInt(grvBudg.NTSGetCurrentDataRow()("pb_riga")), lCodNum, strCodstr, dsBudgMesi) Then
                Exit Sub
            End If
            dcBudgMesi.DataSource = dsBudgMesi.Tables("CABUDGET")
            grMesi.DataSource = dcBudgMesi
            ' The note is read from the first monthly row; an empty month table throws here, and
            ' the Catch handles it.
            edXx_note.Text = NTSCStr(dsBudgMesi.Tables("CABUDGET").Rows(0)("bu_note"))
            ' Type "I" enables value and enables quantity only when pb_gestqtab is "S". Type "F"
            ' follows the same quantity rule but locks value. Any other type locks both.
            If NTSCStr(grvBudg.NTSGetCurrentDataRow()("pb_tipovoc")) = "I" Then
                If NTSCStr(grvBudg.NTSGetCurrentDataRow()("pb_gestqtab")) = "S" Then
                    bu_qta.Enabled = True
                Else
                    bu_qta.Enabled = False
                End If
                bu_val.Enabled = True
            Else
                If NTSCStr(grvBudg.NTSGetCurrentDataRow()("pb_tipovoc")) = "F" Then
                    If NTSCStr(grvBudg.NTSGetCurrentDataRow()("pb_gestqtab")) = "S" Then
                        bu_qta.Enabled = True
                    Else
                        bu_qta.Enabled = False
                    End If
                    bu_val.Enabled = False
                Else
                    bu_qta.Enabled = False
                    bu_val.Enabled = False
                End If
            End If
            ' Marks every loaded row as unchanged, so only edits made after loading appear as
            ' pending changes in the dataset.
            dsBudgMesi.AcceptChanges()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvMesi_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvMesi.NTSBeforeRowUpdate
        Try
            ' Committing a row in the monthly grid saves the months at once.
            oCleBudg.SalvaMesi()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvBudg_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvBudg.NTSBeforeRowUpdate
        Try
            ' Before leaving an edited budget line, its months are saved and the note box text is
            ' stored for that line's pb_riga.
            oCleBudg.SalvaMesi()
            oCleBudg.SalvaNoteMesi(NTSCInt(grvBudg.NTSGetCurrentDataRow()("pb_riga")), edXx_note.Text)

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
