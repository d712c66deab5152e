' Saves pending edits and reloads the form's data when the company changes. Salva first validates
' the last control, then picks a save path using oCleNume.IsInCodice for strTipoSelected. On that
' path the grid's current row is saved through grvDati and the answer is acted on; otherwise
' oCleNume saves only when its record changed. LeggiDatiDitta switches company through oMenu and
' closes the form if no company is returned or oCleNume cannot load it. It then re-selects the
' type list entry, which shares strTipoSelected with Salva.
Imports SytaVan.CLN__STD


Partial Public Class FRM__NUME
    Inherits SytaVan.FRM__CHIL

#Region " NTSMenuItem"
#End Region


#Region " NTSListbox "
#End Region

#Region " NTSGridView"
#End Region

#Region " Gestione salvataggio automatico"
    Public Overridable Function Salva() As Boolean

        Dim statusReturn As DialogResult


        Try

            ' Commits the value still being edited in the focused control, so the change checks
            ' below see it.
            ValidaLastControl()

            If oCleNume.IsInCodice(strTipoSelected) Then

                statusReturn = grvDati.NTSSalvaRigaCorrente(dcNume, oCleNume.RecordIsChanged, False)
                ' Abort falls through and returns True without saving; No restores the row at the
                ' current position and filter.
                Select Case statusReturn
                    Case Windows.Forms.DialogResult.Cancel
                        Return False
                    Case Windows.Forms.DialogResult.Abort
                    Case Windows.Forms.DialogResult.No
                        'Ripristino
                        oCleNume.Ripristina(dcNume.Position, dcNume.Filter)
                    Case Windows.Forms.DialogResult.Yes
                        If Not GctlControllaOutNotEqual() Then Return False
                        If Not oCleNume.Salva(False) Then Return False
                End Select

            Else
                If oCleNume.RecordIsChanged Then
                    If Not oCleNume.Salva(False) Then Return False
                End If
            End If

            Return True

        Catch ex As Exception
            Dim strMessage As String
            strMessage = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function
#End Region

    Public Overridable Sub LeggiDatiDitta()
        Dim blnModuloPresente As Boolean = False
        Dim blnLicenseOK As Boolean = False


        Try

            DittaCorrente = oMenu.CambioDitta(oCallParams, DittaCorrente, "BN__NUME", "", Moduli, ModuliExt, ModuliSup, ModuliSupExt, ModuliPtn, ModuliPtnExt, blnModuloPresente, blnLicenseOK)

            If DittaCorrente = "" Then Me.Close() : Return

            ' The change-company button is shown only when the module is present and the license
            ' is valid.
            If Not blnModuloPresente Or Not blnLicenseOK Then
                tlbCambioDitta.Enabled = False
                tlbCambioDitta.Visible = False
            Else
                GctlSetVisEnab(tlbCambioDitta, True)
            End If

            If Not oCleNume.LeggiDatiDitta(DittaCorrente) Then Me.Close() : Return

            Text = oMenu.SetCaptionDitt(DittaCorrente, Text)

            Dim iIndexOld As Integer
            iIndexOld = liTipo.SelectedIndex
            ' Clearing the index and strTipoSelected first means restoring the old index is a real
            ' change of selection, not a no-op.
            liTipo.SelectedIndex = -1
            strTipoSelected = ""
            liTipo.SelectedIndex = iIndexOld


        Catch ex As Exception
            Dim strMessage As String
            strMessage = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

End Class
