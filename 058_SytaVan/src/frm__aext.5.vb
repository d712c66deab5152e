' Lets the user pick an extension type code through a modal dialog, then loads, edits, saves,
' restores or deletes that type's row of `tabaext` through `oCleAext`, with the data shown through
' the `dcAext` binding source over `dsAext`. `Apri` opens a record and drives the sequence of
' loading, binding (`Bindcontrols`), rules and default values. `Salva` and
' `tlbRipristina_ItemClick` settle pending changes, and `SetStato` switches the panel and toolbar
' between idle (0), editing an existing record (1) and a new record (2). The `nEditMode` field and
' `charTipork` are shared by these methods and pick prompts, labels and whether delete is allowed.
' Every handler catches exceptions and passes them to `GestError` without rethrowing.
Imports SytaVan.CLN__STD


Partial Public Class FRM__AEXT
    Inherits FRM__CHIL
  
#Region " Codice generato da Progettazione Windows Form "

    '---------------------------------------------------------------------------------------
    Public Overridable Sub Bindcontrols()
        '-----------------------------------------------------------------------------------
        Try

            ' Existing bindings are removed first, so that controls are not left attached to a
            ' previous data source when the field names are assigned again.
            NTSFormClearDataBinding(Me)

            ' Each control's `NTSDbField` names the `tabaext` column it shows; the binding call at
            ' the end of the method reads these names, so all of them must be set before it.
            CType(Me.edTb_check1, NTSTextBox).NTSDbField = "tabaext.tb_check1"
            CType(Me.edTb_check2, NTSTextBox).NTSDbField = "tabaext.tb_check2"
            CType(Me.edTb_check3, NTSTextBox).NTSDbField = "tabaext.tb_check3"
            CType(Me.edTb_check4, NTSTextBox).NTSDbField = "tabaext.tb_check4"
            CType(Me.edTb_check5, NTSTextBox).NTSDbField = "tabaext.tb_check5"
            CType(Me.edTb_check6, NTSTextBox).NTSDbField = "tabaext.tb_check6"
            CType(Me.edTb_check7, NTSTextBox).NTSDbField = "tabaext.tb_check7"
            CType(Me.edTb_check8, NTSTextBox).NTSDbField = "tabaext.tb_check8"
            CType(Me.edTb_check9, NTSTextBox).NTSDbField = "tabaext.tb_check9"
            CType(Me.edTb_check10, NTSTextBox).NTSDbField = "tabaext.tb_check10"
            CType(Me.edTb_combo1, NTSTextBox).NTSDbField = "tabaext.tb_combo1"
            CType(Me.edTb_combo2, NTSTextBox).NTSDbField = "tabaext.tb_combo2"
            CType(Me.edTb_combo3, NTSTextBox).NTSDbField = "tabaext.tb_combo3"
            CType(Me.edTb_data1, NTSTextBox).NTSDbField = "tabaext.tb_data1"
            CType(Me.edTb_data2, NTSTextBox).NTSDbField = "tabaext.tb_data2"
            CType(Me.edTb_data3, NTSTextBox).NTSDbField = "tabaext.tb_data3"
            CType(Me.edTb_data4, NTSTextBox).NTSDbField = "tabaext.tb_data4"
            CType(Me.edTb_data5, NTSTextBox).NTSDbField = "tabaext.tb_data5"
            CType(Me.edTb_descr1, NTSTextBox).NTSDbField = "tabaext.tb_descr1"
            CType(Me.edTb_descr2, NTSTextBox).NTSDbField = "tabaext.tb_descr2"
            CType(Me.edTb_descr3, NTSTextBox).NTSDbField = "tabaext.tb_descr3"
            CType(Me.edTb_descr4, NTSTextBox).NTSDbField = "tabaext.tb_descr4"
            CType(Me.edTb_descr5, NTSTextBox).NTSDbField = "tabaext.tb_descr5"
            CType(Me.edTb_descr6, NTSTextBox).NTSDbField = "tabaext.tb_descr6"
            CType(Me.edTb_descr7, NTSTextBox).NTSDbField = "tabaext.tb_descr7"
            CType(Me.edTb_descr8, NTSTextBox).NTSDbField = "tabaext.tb_descr8"
            CType(Me.edTb_descr9, NTSTextBox).NTSDbField = "tabaext.tb_descr9"
            CType(Me.edTb_descr10, NTSTextBox).NTSDbField = "tabaext.tb_descr10"
            CType(Me.edTb_desext1, NTSTextBox).NTSDbField = "tabaext.tb_desext1"
            CType(Me.edTb_desext2, NTSTextBox).NTSDbField = "tabaext.tb_desext2"
            CType(Me.edTb_desext3, NTSTextBox).NTSDbField = "tabaext.tb_desext3"
            CType(Me.edTb_destab1, NTSTextBox).NTSDbField = "tabaext.tb_destab1"
            CType(Me.edTb_destab2, NTSTextBox).NTSDbField = "tabaext.tb_destab2"
            CType(Me.edTb_destab3, NTSTextBox).NTSDbField = "tabaext.tb_destab3"
            CType(Me.edTb_destab4, NTSTextBox).NTSDbField = "tabaext.tb_destab4"
            CType(Me.edTb_destab5, NTSTextBox).NTSDbField = "tabaext.tb_destab5"
            CType(Me.edTb_destab6, NTSTextBox).NTSDbField = "tabaext.tb_destab6"
            CType(Me.edTb_helpcom1_A, NTSTextBox).NTSDbField = "tabaext.tb_helpcom1_A"
            CType(Me.edTb_helpcom1_B, NTSTextBox).NTSDbField = "tabaext.tb_helpcom1_B"
            CType(Me.edTb_helpcom1_C, NTSTextBox).NTSDbField = "tabaext.tb_helpcom1_C"
            CType(Me.edTb_helpcom1_D, NTSTextBox).NTSDbField = "tabaext.tb_helpcom1_D"
            CType(Me.edTb_helpcom1_E, NTSTextBox).NTSDbField = "tabaext.tb_helpcom1_E"
            CType(Me.edTb_helpcom1_F, NTSTextBox).NTSDbField = "tabaext.tb_helpcom1_F"
            CType(Me.edTb_helpcom1_G, NTSTextBox).NTSDbField = "tabaext.tb_helpcom1_G"
            CType(Me.edTb_helpcom1_H, NTSTextBox).NTSDbField = "tabaext.tb_helpcom1_H"
            CType(Me.edTb_helpcom1_I, NTSTextBox).NTSDbField = "tabaext.tb_helpcom1_I"
            CType(Me.edTb_helpcom1_L, NTSTextBox).NTSDbField = "tabaext.tb_helpcom1_L"
            CType(Me.edTb_helpcom2_A, NTSTextBox).NTSDbField = "tabaext.tb_helpcom2_A"
            CType(Me.edTb_helpcom2_B, NTSTextBox).NTSDbField = "tabaext.tb_helpcom2_B"
            CType(Me.edTb_helpcom2_C, NTSTextBox).NTSDbField = "tabaext.tb_helpcom2_C"
            CType(Me.edTb_helpcom2_D, NTSTextBox).NTSDbField = "tabaext.tb_helpcom2_D"
            CType(Me.edTb_helpcom2_E, NTSTextBox).NTSDbField = "tabaext.tb_helpcom2_E"
            CType(Me.edTb_helpcom3_A, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_A"
            CType(Me.edTb_helpcom3_B, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_B"
            CType(Me.edTb_helpcom3_C, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_C"
            CType(Me.edTb_helpcom3_D, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_D"
            CType(Me.edTb_helpcom3_E, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_E"
            CType(Me.edTb_helpcom3_F, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_F"
            CType(Me.edTb_helpcom3_G, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_G"
            CType(Me.edTb_helpcom3_H, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_H"
            CType(Me.edTb_helpcom3_I, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_I"
            CType(Me.edTb_helpcom3_L, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_L"
            CType(Me.edTb_helpcom3_M, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_M"
            CType(Me.edTb_helpcom3_N, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_N"
            CType(Me.edTb_helpcom3_O, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_O"
            CType(Me.edTb_helpcom3_P, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_P"
            CType(Me.edTb_helpcom3_Q, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_Q"
            CType(Me.edTb_helpcom3_R, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_R"
            CType(Me.edTb_helpcom3_S, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_S"
            CType(Me.edTb_helpcom3_T, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_T"
            CType(Me.edTb_helpcom3_U, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_U"
            CType(Me.edTb_helpcom3_V, NTSTextBox).NTSDbField = "tabaext.tb_helpcom3_V"
            CType(Me.edTb_memo1, NTSTextBox).NTSDbField = "tabaext.tb_memo1"
            CType(Me.edTb_memo2, NTSTextBox).NTSDbField = "tabaext.tb_memo2"
            CType(Me.edTb_num1, NTSTextBox).NTSDbField = "tabaext.tb_num1"
            CType(Me.edTb_num2, NTSTextBox).NTSDbField = "tabaext.tb_num2"
            CType(Me.edTb_num3, NTSTextBox).NTSDbField = "tabaext.tb_num3"
            CType(Me.edTb_num4, NTSTextBox).NTSDbField = "tabaext.tb_num4"
            CType(Me.edTb_num5, NTSTextBox).NTSDbField = "tabaext.tb_num5"
            CType(Me.edTb_num6, NTSTextBox).NTSDbField = "tabaext.tb_num6"
            CType(Me.edTb_num7, NTSTextBox).NTSDbField = "tabaext.tb_num7"
            CType(Me.edTb_num8, NTSTextBox).NTSDbField = "tabaext.tb_num8"
            CType(Me.edTb_num9, NTSTextBox).NTSDbField = "tabaext.tb_num9"
            CType(Me.edTb_num10, NTSTextBox).NTSDbField = "tabaext.tb_num10"
            CType(Me.edTb_tipo1, NTSTextBox).NTSDbField = "tabaext.tb_tipo1"
            CType(Me.edTb_tipo2, NTSTextBox).NTSDbField = "tabaext.tb_tipo2"
            CType(Me.edTb_tipo3, NTSTextBox).NTSDbField = "tabaext.tb_tipo3"

            ' The `mbTb_helptipo` controls have their `NTSDbField` set directly, without the
            ' `CType` cast used for the text boxes above.
            mbTb_helptipo1.NTSDbField = "tabaext.tb_helptipo1"
            mbTb_helptipo2.NTSDbField = "tabaext.tb_helptipo2"
            mbTb_helptipo3.NTSDbField = "tabaext.tb_helptipo3"

            ' Binds every control whose field was set above to `dcAext`; this comes last because
            ' it needs the field names already in place.
            NTSFormAddDataBinding(dcAext, Me)

        Catch ex As Exception
            ' Binding errors are reported and logged through `GestError`; the form stays open,
            ' possibly with partial bindings.
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    '---------------------------------------------------------------------------------------
    Public Overridable Sub FRM__AEXT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '-----------------------------------------------------------------------------------
        Try

            ' Control setup happens on Load; no record is bound until `Apri` runs.
            InitControls()

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '---------------------------------------------------------------------------------------
    Public Overridable Sub FRM__AEXT_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '-----------------------------------------------------------------------------------
        Try

            ' `Salva(True)` asks whether to keep pending changes before leaving; a False result
            ' (Cancel, a failed check or save, or a caught exception) cancels the close, so the
            ' form stays open.
            If Not Salva(True) Then
                e.Cancel = True
                Exit Sub
            End If

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '---------------------------------------------------------------------------------------
    Public Overridable Sub FRM__AEXT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '-----------------------------------------------------------------------------------
        Try

            ' Releases the binding source and the dataset once the form is gone; any exception
            ' here is ignored, because the form is already closed.
            dcAext.Dispose()
            dsAext.Dispose()

        Catch
        End Try

    End Sub

    '---------------------------------------------------------------------------------------
    Public Overridable Function Apri(ByVal nModalita As Integer) As Boolean
        '-----------------------------------------------------------------------------------
        Dim dlg As FRM__AEMD = Nothing
        Try

            ' Opens the selection dialog as a modal child form; it is disposed in the Finally
            ' block on every path, including the early exit after `Me.Close()`.
            dlg = CType(NTSNewFormModal("FRM__AEMD"), FRM__AEMD)

            ' Bindings are cleared before the dialog runs, so the controls are not tied to rows
            ' that `RecordApri` is about to replace.
            NTSFormClearDataBinding(Me)

            dlg.Init(oMenu, oCallParams, DittaCorrente, Nothing)

            ' The second argument is True only for `nModalita` 2 (new record), which tells the
            ' dialog whether the chosen type is being created or opened.
            dlg.InitEnviroment(oCleAext, (nModalita = 2))

            dlg.ShowDialog()

            ' If the dialog is not confirmed, `Apri` returns False and leaves the state and data
            ' unchanged, apart from the bindings cleared above.
            If dlg.bConfermato Then

                ' The chosen type code is kept on the form; `SetStato` uses it for the label and
                ' `SalvaRecordInAnaext` uses it for the prompts and the generation call.
                charTipork = dlg.charTipork

                ' The edit mode is set before loading, so the panel, toolbar and type label are
                ' ready when the data arrives.
                SetStato(nModalita)

                ' If the record cannot be loaded, the form closes, which runs `FormClosing` and
                ' therefore `Salva(True)`.
                If Not oCleAext.RecordApri(dsAext, charTipork) Then
                    Me.Close()
                    Exit Function
                End If

                dcAext.DataSource = dsAext.Tables("TABAEXT")

                ' Accepting the loaded rows makes them the unchanged baseline, so only later edits
                ' count as changes.
                dsAext.AcceptChanges()

                ' When the type has no stored row, `RecordNuovo` creates one after the baseline
                ' was accepted, so the new row is not part of that accepted state.
                If dsAext.Tables("TABAEXT").Rows.Count = 0 Then
                    oCleAext.RecordNuovo(charTipork)
                End If

                ' Bindings are rebuilt after the data source and any new row are in place;
                ' `GctlSetRoules` then applies control rules to the bound controls.
                Bindcontrols()

                GctlSetRoules()

                ' `ResetBindings(False)` refreshes values without a schema change, and `MoveFirst`
                ' puts the single row of this type in the controls before default values are
                ' applied.
                dcAext.ResetBindings(False)
                dcAext.MoveFirst()

                GctlApplicaDefaultValue(False)

                Apri = True

            End If

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            ' Runs on success, cancel and failure, so the dialog never outlives this call.
            If Not dlg Is Nothing Then
                dlg.Dispose()
            End If
            dlg = Nothing
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    Public Overridable Function Salva(ByVal bEsci As Boolean) As Boolean
        '-----------------------------------------------------------------------------------
        Dim Result As DialogResult

        Try

            ' Commits the value of the control being edited, so a change typed but not yet left
            ' still counts in `RecordIsChanged`.
            ValidaLastControl()

            ' With no changes, no prompt appears and `Salva` returns True directly; when `bEsci`
            ' is False, the form still goes back to state 0 first.
            If oCleAext.RecordIsChanged Then

                ' A failed check ends the save with False before the user is asked anything, which
                ' blocks both saving and, from `FormClosing`, closing.
                If Not GctlControllaOutNotEqual() Then
                    Salva = False
                    Exit Function
                End If

                ' Four prompt texts are chosen by two conditions: `bEsci` (closing the form or
                ' not) and `nEditMode`, where 1 means an existing record and any other value means
                ' a new one.
                If bEsci Then
                    If nEditMode = 1 Then
                        Result = oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 128497185151718750, "Salvare le modifiche apportate al record prima di uscire?"))
                    Else
                        Result = oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 128497185211093750, "Salvare il nuovo record inserito prima di uscire?"))
                    End If
                Else
                    If nEditMode = 1 Then
                        Result = oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 128497185238281250, "Salvare le modifiche apportate al record?"))
                    Else
                        Result = oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 128497185271406250, "Salvare il nuovo record inserito?"))
                    End If
                End If

                ' Cancel returns False. Yes saves through `RecordSalva(False)` and stops with
                ' False if that fails. No discards the edits.
                Select Case Result
                    Case DialogResult.Cancel
                        Salva = False
                        Exit Function

                    Case DialogResult.Yes

                        If Not oCleAext.RecordSalva(False) Then
                            Salva = False
                            Exit Function
                        End If

                        ' Only a newly created type (mode 2) offers to generate attributes for
                        ' existing records.
                        If nEditMode = 2 Then
                            SalvaRecordInAnaext()
                        End If

                    Case DialogResult.No
                        ' Passing Nothing as the sender makes `tlbRipristina_ItemClick` restore
                        ' without asking again. For example, when closing with mode 1 and the user
                        ' answering No, the edits are restored, the state becomes 0 and `Salva`
                        ' returns True, so the close goes ahead.
                        tlbRipristina_ItemClick(Nothing, Nothing)

                End Select

            End If

            ' When the form is closing, the state is left as it is; otherwise the form returns to
            ' idle so another record can be opened.
            If Not bEsci Then
                SetStato(0)
            End If

            Salva = True

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function

    '---------------------------------------------------------------------------------------
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        '-----------------------------------------------------------------------------------
        Try

            ' Mode 2 opens the selection dialog for creating a new type.
            Apri(2)

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '---------------------------------------------------------------------------------------
    Public Overridable Sub tlbApri_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
        '-----------------------------------------------------------------------------------
        Try

            ' Mode 1 opens the selection dialog for an existing type.
            Apri(1)

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '---------------------------------------------------------------------------------------
    Public Overridable Sub tlb_Aggiorna_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        '-----------------------------------------------------------------------------------
        Try

            ' Saves without closing; the Boolean result is not needed here because `Salva` already
            ' shows its prompts.
            Salva(False)

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '---------------------------------------------------------------------------------------
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        '-----------------------------------------------------------------------------------
        Dim Result As DialogResult

        Try

            ' Checks `bHasChanges` rather than the `RecordIsChanged` used by `Salva`; with no
            ' changes, only the state is reset.
            If oCleAext.bHasChanges Then

                ' A Nothing sender means the call came from the No branch of `Salva`, where the
                ' user already chose to discard, so no second prompt appears.
                If sender Is Nothing Then
                    Result = DialogResult.Yes
                Else
                    If nEditMode = 1 Then
                        Result = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128497270625156250, "Ripristinare le modifiche apportate al record aperto?"))
                    Else
                        Result = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128497270666406250, "Annulare l'inserimento del nuovo record?"))
                    End If
                End If

                Select Case Result
                    Case DialogResult.No
                        Exit Sub

                    Case DialogResult.Yes
                        ' Restores the current row at the binding source's position, passing the
                        ' current filter to `RecordRipristina`.
                        oCleAext.RecordRipristina(dcAext.Position, dcAext.Filter)

                End Select

            End If

            ' Reached unless the user answered No; the form returns to idle after restoring, or
            ' when there was nothing to restore.
            SetStato(0)

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '---------------------------------------------------------------------------------------
    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        '-----------------------------------------------------------------------------------
        Dim Result As DialogResult

        Try

            ' When `TestPreCancella` returns False, the confirmation warns that related records
            ' exist for this type and that their attributes will no longer be viewable.
            If oCleAext.TestPreCancella() Then
                Result = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128497216941250000, "Confermare la cancellazione del record?"))
            Else
                Result = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128497216973437500, "Attenzione!" & vbCrLf & "Esistono dei records relativi alla tipologia di estensioni." & vbCrLf & "Cancellando la tipologia non sara' piu' possibile visualizzare gli attributi inseriti." & vbCrLf & "Procedere con la cancellazione dei record?"))
            End If

            If Result = DialogResult.Yes Then

                ' Bindings are cleared before the row is removed, so the controls do not try to
                ' show a deleted row.
                NTSFormClearDataBinding(Me)

                dcAext.RemoveAt(dcAext.Position)

                ' `RecordSalva(True)` writes the deletion; on failure the current item is
                ' refreshed and the controls are bound again, while on success the form returns to
                ' idle.
                If Not oCleAext.RecordSalva(True) Then
                    dcAext.ResetItem(dcAext.Position)
                    Bindcontrols()
                Else
                    SetStato(0)
                End If

            End If

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '----------------------------------------------------------------------------------------
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        '------------------------------------------------------------------------------------
        System.Windows.Forms.SendKeys.SendWait("{F1}")

    End Sub

    '---------------------------------------------------------------------------------------
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        '-----------------------------------------------------------------------------------

        Me.Close()

    End Sub

    '---------------------------------------------------------------------------------------
    Public Overridable Function SetStato(ByVal nEditMode As Integer) As Boolean
        '-----------------------------------------------------------------------------------
        Try

            ' The parameter has the same name as the field, so `Me.` is needed to store the new
            ' mode where `Salva` and the restore handler read it.
            Me.nEditMode = nEditMode

            ' Mode 0 hides the edit panel and allows only New and Open; any other value shows the
            ' panel on its first tab and allows Save and Restore.
            If nEditMode = 0 Then

                pnAext.Visible = False

                tlbNuovo.Enabled = True
                tlbApri.Enabled = True
                tlbSalva.Enabled = False
                tlbRipristina.Enabled = False
                tlbCancella.Enabled = False

            Else

                pnAext.Visible = True
                tabAext.SelectedTabPage = NtsTabPage1

                tlbNuovo.Enabled = False
                tlbApri.Enabled = False
                tlbSalva.Enabled = True
                tlbRipristina.Enabled = True

                ' Sets the type label from the single-letter code, for example "C" shows the
                ' customer label; a code not listed leaves the previous text.
                Select Case charTipork
                    Case "C"c
                        lbTipork.Text = oApp.Tr(Me, 128499024772031250, "Clienti")
                    Case "F"c
                        lbTipork.Text = oApp.Tr(Me, 128499024815781250, "Fornitori")
                    Case "D"c
                        lbTipork.Text = oApp.Tr(Me, 128499024851718750, "Destinazioni diverse clienti")
                    Case "E"c
                        lbTipork.Text = oApp.Tr(Me, 128499024878593750, "Destinazioni diverse fornitori")
                    Case "L"c
                        lbTipork.Text = oApp.Tr(Me, 128499024905156250, "Leads")
                    Case "M"c
                        lbTipork.Text = oApp.Tr(Me, 128499024941093750, "Matricole")
                    Case "U"c
                        lbTipork.Text = oApp.Tr(Me, 128794187903480867, "Ubicazioni")
                    Case "A"c
                        lbTipork.Text = oApp.Tr(Me, 130440261753285935, "Articoli")
                End Select

                ' Delete is enabled only for an existing record (mode 1); a new record (mode 2)
                ' cannot be deleted before it is saved.
                If nEditMode = 1 Then

                    tlbCancella.Enabled = True

                ElseIf nEditMode = 2 Then

                    tlbCancella.Enabled = False
                End If

            End If

            ' Returns True unless an exception was caught above.
            SetStato = True

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    Public Overridable Function SalvaRecordInAnaext() As Boolean
        '-----------------------------------------------------------------------------------
        Dim sTipo As String = ""
        ' `sTipo` completes the confirmation question, and `sTab` names the records in the failure
        ' message; both stay empty for a code not listed below.
        Dim sTab As String = ""

        Try
            ' Type "A" returns True immediately, with no prompt and no generation.
            Select Case charTipork
                Case "C"c
                    sTipo = oApp.Tr(Me, 128497295655156250, "Cliente?")
                    sTab = oApp.Tr(Me, 12849729565515625, "clienti")
                Case "F"c
                    sTipo = oApp.Tr(Me, 128497295702968750, "Fornitore?")
                    sTab = oApp.Tr(Me, 128497295655156252, "fornitori")
                Case "D"c
                    sTipo = oApp.Tr(Me, 128497295739375000, "Destinazione diversa cliente?")
                    sTab = oApp.Tr(Me, 128497295655156253, "destinazioni diverse clienti")
                Case "E"c
                    sTipo = oApp.Tr(Me, 128497295779375000, "Destinazione diversa fornitore?")
                    sTab = oApp.Tr(Me, 128497295655156254, "destinazioni diverse fornitori")
                Case "L"c
                    sTipo = oApp.Tr(Me, 128497295818906250, "Lead?")
                    sTab = oApp.Tr(Me, 128497295655156255, "leads")
                Case "M"c
                    sTipo = oApp.Tr(Me, 128794204364413505, "Matricola?")
                    sTab = oApp.Tr(Me, 128794204401757972, "matricole")
                Case "U"c
                    sTipo = oApp.Tr(Me, 128497295863906250, "Ubicazione?")
                    sTab = oApp.Tr(Me, 128497295655156256, "ubicazioni")
                Case "A"c
                    Return True
            End Select

            ' The translated question is joined with `sTipo` after translation, so the type word
            ' is added to the text returned by `oApp.Tr`.
            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128497296109062500, "Si desidera procedere con la generazione in automatico" & vbCrLf & _
                                                  "degli attributi appena definiti per ogni ") & sTipo) = DialogResult.Yes Then
                ' A False result from `oCleAext.SalvaRecordInAnaext` shows that no records of this
                ' kind exist and that no attributes were created, with `sTab` placed between the
                ' pipe characters of the message.
                If Not oCleAext.SalvaRecordInAnaext(charTipork) Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128498781440468750, "Non esistono |" & sTab & "|. " & _
                                                            "Impossibile creare gli attributi."))
                    Exit Function
                End If
            End If
        Catch ex As Exception
            ' A failure here is only reported; the type record was already saved by `Salva` before
            ' this method was called.
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function


#End Region

End Class
