' Shows or hides the period pickers according to the chosen periodicity. The periodicity combo's
' selection handler controls both period combos and their shared label. Any exception is passed to
' GestError with the application's error information and log file.
Imports SytaVan.CLN__STD

Partial Public Class FRMCGLIQI
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

    Public WithEvents cbPeriodo As SytaVan.NTSComboBox
#End Region

    Public Overridable Sub cbPeriodicita_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPeriodicita.SelectedIndexChanged
        Try
            ' The value "A" takes no period, so both period combos and their label are hidden.
            If cbPeriodicita.SelectedValue = "A" Then
                cbPeriodo.Visible = False
                cbPeriodoT.Visible = False
                lbPeriodo.Visible = False
            Else
                ' The value "T" uses cbPeriodoT, and any other value uses cbPeriodo. In each case
                ' the other combo is hidden, so at most one period combo shows.
                If cbPeriodicita.SelectedValue = "T" Then
                    cbPeriodo.Visible = False
                    GctlSetVisEnab(cbPeriodoT, True)
                    GctlSetVisEnab(lbPeriodo, True)
                Else
                    cbPeriodoT.Visible = False
                    GctlSetVisEnab(cbPeriodo, True)
                    GctlSetVisEnab(lbPeriodo, True)
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbPeriodo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPeriodo.SelectedIndexChanged
        Try
        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbTipostampa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTipostampa.SelectedIndexChanged
        Try
        Catch Ex As Exception
            GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
