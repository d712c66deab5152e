' Edits the TABPEAC settings data of the current company in one form. On load, oClePeac opens the
' data into dsPeac, dcPeac is pointed at the table, and Bindcontrols maps each control to a
' column. If the table is empty, a record with default values is created. Both the save button and
' the closing event go through Salva, which asks whether to keep, discard or cancel pending
' changes. Closing is cancelled whenever Salva returns False, and dcPeac and dsPeac are disposed
' only after the form has actually closed.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports System.Data
Imports System.Windows.Forms

Partial Public Class FRMMGPEAC
    Inherits FRM__CHIL

    Public Overridable Sub Bindcontrols()
        Try
            ' Bindings already on the form are cleared before the field names are reassigned, and
            ' the new ones are added only at the end of this method.
            NTSFormClearDataBinding(Me)

            ' Each NTSDbField has the form "table.column". Labels named lbXx_ take the matching
            ' xx_ column, and editors named edTb_ take the tb_ column of the same name.
            lbXx_caurcft.NTSDbField = "tabpeac.xx_caurcft"
            edTb_caurcft.NTSDbField = "tabpeac.tb_caurcft"
            lbXx_caurcna.NTSDbField = "tabpeac.xx_caurcna"
            edTb_caurcna.NTSDbField = "tabpeac.tb_caurcna"
            lbXx_caupag.NTSDbField = "tabpeac.xx_caupag"
            edTb_caupag.NTSDbField = "tabpeac.tb_caupag"
            lbXx_caustomac.NTSDbField = "tabpeac.xx_caustomac"
            edTb_caustomac.NTSDbField = "tabpeac.tb_caustomac"

            lbXx_aivainc.NTSDbField = "tabpeac.xx_aivainc"
            edTb_aivainc.NTSDbField = "tabpeac.tb_aivainc"
            edTb_aivainc2.NTSDbField = "tabpeac.tb_aivainc2"
            lbXx_aivainc2.NTSDbField = "tabpeac.xx_aivainc2"
            edTb_aivainc3.NTSDbField = "tabpeac.tb_aivainc3"
            lbXx_aivainc3.NTSDbField = "tabpeac.xx_aivainc3"
            ' These two editors have no paired label here.
            edTb_adatfinivainc3.NTSDbField = "tabpeac.tb_adatfinivainc3"
            edTb_adatfinivainc2.NTSDbField = "tabpeac.tb_adatfinivainc2"
            lbXx_aiva15.NTSDbField = "tabpeac.xx_aiva15"
            edTb_aiva15.NTSDbField = "tabpeac.tb_aiva15"

            lbXx_causcapro.NTSDbField = "tabpeac.xx_causcapro"
            edTb_causcapro.NTSDbField = "tabpeac.tb_causcapro"
            lbXx_caurcftcee.NTSDbField = "tabpeac.xx_caurcftcee"
            edTb_caurcftcee.NTSDbField = "tabpeac.tb_caurcftcee"
            lbXx_caurcnacee.NTSDbField = "tabpeac.xx_caurcnacee"
            edTb_caurcnacee.NTSDbField = "tabpeac.tb_caurcnacee"
            edTb_caurcftextrc.NTSDbField = "tabpeac.tb_caurcftextrc"
            lbXx_caurcftextrc.NTSDbField = "tabpeac.xx_caurcftextrc"
            edTb_caurcnextrc.NTSDbField = "tabpeac.tb_caurcnextrc"
            lbXx_caurcnextrc.NTSDbField = "tabpeac.xx_caurcnextrc"
            edTb_caurcfrc.NTSDbField = "tabpeac.tb_caurcfrc"
            lbXx_caurcfrc.NTSDbField = "tabpeac.xx_caurcfrc"
            edTb_caurcarc.NTSDbField = "tabpeac.tb_caurcarc"
            lbXx_caurcarc.NTSDbField = "tabpeac.xx_caurcarc"
            edTb_caurcfs.NTSDbField = "tabpeac.tb_caurcfs"
            lbXx_caurcfs.NTSDbField = "tabpeac.xx_caurcfs"

            lbXx_atipobf.NTSDbField = "tabpeac.xx_atipobf"
            edTb_atipobf.NTSDbField = "tabpeac.tb_atipobf"
            lbXx_acontro.NTSDbField = "tabpeac.xx_acontro"
            edTb_acontro.NTSDbField = "tabpeac.tb_acontro"
            lbXx_amagazz.NTSDbField = "tabpeac.xx_amagazz"
            edTb_amagazz.NTSDbField = "tabpeac.tb_amagazz"
            lbXx_acaumag.NTSDbField = "tabpeac.xx_acaumag"
            edTb_acaumag.NTSDbField = "tabpeac.tb_acaumag"
            lbXx_ccdaconv.NTSDbField = "tabpeac.xx_ccdaconv"
            edTb_ccdaconv.NTSDbField = "tabpeac.tb_ccdaconv"
            lbXx_ccdfconv.NTSDbField = "tabpeac.xx_ccdfconv"
            edTb_ccdfconv.NTSDbField = "tabpeac.tb_ccdfconv"
            ' These two editors also have no paired label.
            edTb_alistin.NTSDbField = "tabpeac.tb_alistin"
            edTb_listcstd.NTSDbField = "tabpeac.tb_listcstd"
            ' On the check box, the field is set through its NTSText property rather than on the
            ' control itself.
            ckTb_ascorpo.NTSText.NTSDbField = "tabpeac.tb_ascorpo"
            lbXx_aconcauz.NTSDbField = "tabpeac.xx_aconcauz"
            edTb_aconcauz.NTSDbField = "tabpeac.tb_aconcauz"
            lbXx_aconcas.NTSDbField = "tabpeac.xx_aconcas"
            edTb_aconcas.NTSDbField = "tabpeac.tb_aconcas"
            lbXx_aconabat.NTSDbField = "tabpeac.xx_aconabat"
            edTb_aconabat.NTSDbField = "tabpeac.tb_aconabat"
            lbXx_aconabpa.NTSDbField = "tabpeac.xx_aconabpa"
            edTb_aconabpa.NTSDbField = "tabpeac.tb_aconabpa"
            lbXx_aconomag.NTSDbField = "tabpeac.xx_aconomag"
            edTb_aconomag.NTSDbField = "tabpeac.tb_aconomag"
            lbXx_aconribo.NTSDbField = "tabpeac.xx_aconribo"
            edTb_aconribo.NTSDbField = "tabpeac.tb_aconribo"
            lbXx_aconriin.NTSDbField = "tabpeac.xx_aconriin"
            edTb_aconriin.NTSDbField = "tabpeac.tb_aconriin"
            lbXx_aconriac.NTSDbField = "tabpeac.xx_aconriac"
            edTb_aconriac.NTSDbField = "tabpeac.tb_aconriac"
            lbXx_acontimba.NTSDbField = "tabpeac.xx_acontimba"
            edTb_acontimba.NTSDbField = "tabpeac.tb_acontimba"

            lbXx_acontrcauz.NTSDbField = "tabpeac.xx_acontrcauz"
            edTb_acontrcauz.NTSDbField = "tabpeac.tb_acontrcauz"
            lbXx_acontrcas.NTSDbField = "tabpeac.xx_acontrcas"
            edTb_acontrcas.NTSDbField = "tabpeac.tb_acontrcas"
            lbXx_acontrabat.NTSDbField = "tabpeac.xx_acontrabat"
            edTb_acontrabat.NTSDbField = "tabpeac.tb_acontrabat"
            lbXx_acontrabpa.NTSDbField = "tabpeac.xx_acontrabpa"
            edTb_acontrabpa.NTSDbField = "tabpeac.tb_acontrabpa"
            lbXx_acontromag.NTSDbField = "tabpeac.xx_acontromag"
            edTb_acontromag.NTSDbField = "tabpeac.tb_acontromag"
            lbXx_acontrribo.NTSDbField = "tabpeac.xx_acontrribo"
            edTb_acontrribo.NTSDbField = "tabpeac.tb_acontrribo"
            lbXx_acontrriin.NTSDbField = "tabpeac.xx_acontrriin"
            edTb_acontrriin.NTSDbField = "tabpeac.tb_acontrriin"
            lbXx_acontrriac.NTSDbField = "tabpeac.xx_acontrriac"
            edTb_acontrriac.NTSDbField = "tabpeac.tb_acontrriac"
            lbXx_acontrimba.NTSDbField = "tabpeac.xx_acontrimba"
            edTb_acontrimba.NTSDbField = "tabpeac.tb_acontrimba"

            lbXx_tipobfrkj.NTSDbField = "tabpeac.xx_tipobfrkj"
            edTb_tipobfrkj.NTSDbField = "tabpeac.tb_tipobfrkj"
            lbXx_tipobfrkl.NTSDbField = "tabpeac.xx_tipobfrkl"
            edTb_tipobfrkl.NTSDbField = "tabpeac.tb_tipobfrkl"
            lbXx_tipobfrkm.NTSDbField = "tabpeac.xx_tipobfrkm"
            edTb_tipobfrkm.NTSDbField = "tabpeac.tb_tipobfrkm"
            lbXx_tipobfrkt.NTSDbField = "tabpeac.xx_tipobfrkt"
            edTb_tipobfrkt.NTSDbField = "tabpeac.tb_tipobfrkt"
            lbXx_tipobfrko.NTSDbField = "tabpeac.xx_tipobfrko"
            edTb_tipobfrko.NTSDbField = "tabpeac.tb_tipobfrko"
            lbXx_tipobfrkh.NTSDbField = "tabpeac.xx_tipobfrkh"
            edTb_tipobfrkh.NTSDbField = "tabpeac.tb_tipobfrkh"

            ' This runs after every NTSDbField is set, so all of them are bound to dcPeac at once.
            ' The caller must have set dcPeac.DataSource first, as the Load handler does.
            NTSFormAddDataBinding(dcPeac, Me)
        Catch ex As Exception
            Dim msg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMMGPEAC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Controls are initialised before any data is opened or bound.
            InitControls()

            ' If the data cannot be opened, the form closes at once, and no data source or
            ' bindings are set.
            If oClePeac.File_Apri(DittaCorrente, dsPeac) = False Then
                Me.Close()
                Exit Sub
            End If

            ' AcceptChanges marks every loaded row as Unchanged, so the freshly loaded data does
            ' not count as a pending edit.
            dcPeac.DataSource = dsPeac.Tables("TABPEAC")
            dsPeac.AcceptChanges()
            Bindcontrols()
            ' Rules are applied only after the bindings exist.
            GctlSetRoules()

            ' With an empty table, a new record is created. dcPeac moves to the last row, which is
            ' that new record, before default values are applied, so the defaults land on it.
            If dsPeac.Tables("TABPEAC").Rows.Count = 0 Then
                oClePeac.RecordNuovo()
                dcPeac.MoveLast()
                GctlApplicaDefaultValue(False)
            End If
            ' ResetBindings refreshes the bound controls. MoveFirst then shows the first row,
            ' which is the only one when a new record was just added.
            dcPeac.ResetBindings(False)
            dcPeac.MoveFirst()
        Catch ex As Exception
            Dim msg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMMGPEAC_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Salva also returns False when it hits an exception, because the function then ends
            ' without a Return, and Boolean defaults to False. So an error during saving keeps the
            ' form open as well.
            If Salva() = False Then e.Cancel = True
        Catch ex As Exception
            Dim msg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub FRMPEAC_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Both objects are disposed only after closing has not been cancelled, and any error
            ' here is ignored.
            dcPeac.Dispose()
            dsPeac.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Function Salva() As Boolean
        Try
            ' This validation runs before the change check below.
            ValidaLastControl()
            ' If nothing has changed, the user sees no prompt and the method returns True.
            If oClePeac.RecordIsChanged = True Then
                ' A failed check stops the save before the user is asked anything.
                If GctlControllaOutNotEqual() = False Then
                    Return False
                End If

                ' The outcome depends on the answer. Cancel returns False, which also keeps the
                ' form open. Yes writes the data and returns False only if the update fails. No
                ' restores the record at the current position and filter, then returns True.
                Dim ris As DialogResult = oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 128437381259155971, "Salvo la personalizzazione?"))
                If ris = Windows.Forms.DialogResult.Cancel Then
                    Return False
                End If
                If ris = Windows.Forms.DialogResult.Yes Then
                    If oClePeac.File_Aggiorna(False) = False Then
                        Return False
                    End If
                End If
                If ris = Windows.Forms.DialogResult.No Then
                    oClePeac.RecordRipristina(dcPeac.Position, dcPeac.Filter)
                End If
            End If
            ' True means the caller may go on, whether the data was saved, discarded or unchanged.
            Return True
        Catch ex As Exception
            Dim msg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub tlb_Aggiorna_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            ' The result is ignored here, so a refused or failed save only leaves the data as it
            ' is.
            Salva()
        Catch ex As Exception
            Dim msg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            ' The user is asked even when there are no changes. Only Yes restores the record at
            ' dcPeac's current position and filter.
            Dim ris As DialogResult = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128437381474949393, "Ripristinare le modifiche apportate alla personalizzazione?"))
            Select Case ris
                Case Windows.Forms.DialogResult.No
                    Exit Sub
                Case Windows.Forms.DialogResult.Yes
                    oClePeac.RecordRipristina(dcPeac.Position, dcPeac.Filter)
            End Select
        Catch ex As Exception
            Dim msg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbTipiBF_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbTipiBF.ItemClick
        ' A new CLE__CLDP link object is created for each click and passed to the child form.
        Dim oLink As CLE__CLDP = Nothing
        Try
            oLink = New CLE__CLDP
            ' FRMVERKBF is opened as a child of the menu, with the same company as this form.
            oMenu.RunChild("SytaVan", "FRMVERKBF", "", Me.DittaCorrente, "", "BNVERKBF", oLink, "", True, True)
        Catch ex As Exception
            Dim msg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
