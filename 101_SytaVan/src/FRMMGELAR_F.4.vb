' Keeps this form's controls consistent with one another and with the oCleElar entity as the user
' edits them. Validation handlers check currency and promotion codes through oCleElar and look up
' exchange rates for the date in edDatagg. The selection handlers for processing type, promotion
' mode and calculation option enable, disable, reset or fill the fields that depend on them. The
' date and currency handlers share those fields, so changing either one runs another rate lookup,
' and several handlers set option buttons, which in turn run the CheckedChanged handlers below.
' Two functions open modal child forms that are given the same oCleElar entity; one of them copies
' a result back into it.
#Region "Imports"

Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports DevExpress.XtraEditors

#End Region

Partial Public Class FRMMGELAR_F
    Inherits FRM__CHIL

    '#==================================================================================================
    '#                         EVENTI SHARE
    '#==================================================================================================
    Public Overridable Sub edDatagg_Validated( _
                    ByVal sender As Object, _
                    ByVal e As System.EventArgs) _
                    Handles edDatagg.Validated
        ' Runs on leaving the date field: for each of the two currency codes whose integer is not
        ' zero, asks oCleElar.CercaCambioDiOggi for that currency on the new date, passing the
        ' matching rate field's text as the third argument. A zero code is skipped, so its rate
        ' field keeps the "1" that the zero branches of the currency handlers set.
        Try
            If Not NTSCInt(edValpar.Text) = 0 Then
                oCleElar.CercaCambioDiOggi(NTSCInt(edValpar.Text), edDatagg.Text, edCambiopar.Text)
            End If
            If Not NTSCInt(edValelab.Text) = 0 Then
                oCleElar.CercaCambioDiOggi(NTSCInt(edValelab.Text), edDatagg.Text, edCambioelab.Text)
            End If
        Catch ex As Exception
            ' Any exception is handed to GestError and not rethrown, so a failing lookup leaves
            ' the form open; every handler below ends the same way.
            Dim strSmultiLing As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edListelab_Validated( _
                    ByVal sender As Object, _
                    ByVal e As System.EventArgs) _
                    Handles edListelab.Validated
        Try
            ' Only list value 1 keeps the update-price-lists box in play. If the box is already
            ' ticked nothing changes; otherwise GctlSetVisEnab is applied to it with True.
            If NTSCInt(edListelab.Text) = 1 Then
                If Not ckAggiornalistini.Checked Then
                    GctlSetVisEnab(ckAggiornalistini, True)
                End If
            Else
                ' Any other list value clears the tick before hiding the box, so the box is never
                ' left ticked while hidden.
                ckAggiornalistini.Checked = False
                ckAggiornalistini.Visible = False
            End If
        Catch ex As Exception
            Dim strSMLKey As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edValelab_Validated( _
                    ByVal sender As Object, _
                    ByVal e As System.EventArgs) _
                    Handles edValelab.Validated
        Dim strMsgErr, strDescr As String
        strMsgErr = "" : strDescr = ""
        Try
            ' The test is on the raw text, so only exactly "0" takes the reset branch; any other
            ' text, for example "00", is sent to oCleElar for the code check.
            If edValelab.Text <> "0" Then
                'CONTROLLO CODICE VALUTA
                If Not oCleElar.edValelab_Validated(NTSCInt(edValelab.Text), strDescr, strMsgErr) Then
                    ' On a rejected code, strMsgErr holds the text shown to the user.
                    oApp.MsgBoxErr(strMsgErr)
                    ' A rejected code falls back to the no-currency state: code "0", empty
                    ' description, rate "1" and the rate field disabled. This is the same state
                    ' that the zero branch below produces.
                    edValelab.Text = "0"
                    lbXx_Valelab.Text = ""
                    edCambioelab.Text = "1"
                    edCambioelab.Enabled = False
                Else
                    GctlSetVisEnab(edCambioelab, False)
                    ' A valid code gets a rate lookup for the date currently in edDatagg, so
                    ' entering the currency after the date still yields that day's rate.
                    oCleElar.CercaCambioDiOggi(NTSCInt(edValelab.Text), edDatagg.Text, edCambioelab.Text)
                    lbXx_Valelab.Text = strDescr
                End If
            Else
                edValelab.Text = "0"
                lbXx_Valelab.Text = ""
                edCambioelab.Text = "1"
                edCambioelab.Enabled = False
            End If
        Catch ex As Exception
            Dim strMsgErr2 As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edValpar_Validated( _
               ByVal sender As Object, _
               ByVal e As System.EventArgs) _
               Handles edValpar.Validated
        Dim strMsgErr, strDescr As String
        strMsgErr = "" : strDescr = ""
        Try
            ' Mirrors edValelab_Validated, but for the starting currency and its rate field
            ' edCambiopar; keep the two handlers in step when changing either.
            If edValpar.Text <> "0" Then
                'CONTROLLO CODICE VALUTA
                If Not oCleElar.edValpar_Validated(NTSCInt(edValpar.Text), strDescr, strMsgErr) Then
                    oApp.MsgBoxErr(strMsgErr)
                    edValpar.Text = "0"
                    lbXx_Valpar.Text = ""
                    edCambiopar.Text = "1"
                    edCambiopar.Enabled = False
                Else
                    GctlSetVisEnab(edCambiopar, False)
                    oCleElar.CercaCambioDiOggi(NTSCInt(edValpar.Text), edDatagg.Text, edCambiopar.Text)
                    lbXx_Valpar.Text = strDescr
                End If
            Else
                edValpar.Text = "0"
                lbXx_Valpar.Text = ""
                edCambiopar.Text = "1"
                edCambiopar.Enabled = False
            End If
        Catch ex As Exception
            Dim strMsgErr2 As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPromo_Validated( _
                   ByVal sender As Object, _
                   ByVal e As System.EventArgs) _
                   Handles edPromo.Validated
        Dim strMsgErr, strDescr As String
        'VALORIZZO VARIABILI
        '----------------------------------------------------------------------
        strMsgErr = "" : strDescr = ""
        Try
            'CONTROLLO CODICE PROMOZIONE
            If Not oCleElar.edCodtpro_Validated(NTSCInt(edPromo.Text), strDescr, strMsgErr) Then
                ' The promotion code is checked through oCleElar.edCodtpro_Validated; a rejected
                ' code is reset to "0" with an empty description.
                oApp.MsgBoxErr(strMsgErr)
                edPromo.Text = "0"
                lbDesPromo.Text = ""
            Else
                lbDesPromo.Text = strDescr
            End If
            ' Runs after both branches, so when no exception occurs oCleElar.lPromo is set from
            ' the final field text. That is the entered code when it was accepted, or the integer
            ' of "0" after a rejection.
            oCleElar.lPromo = NTSCInt(edPromo.Text)
        Catch ex As Exception
            Dim strMsgErr2 As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cbTipoElaborazione_SelectedIndexChanged( _
                   ByVal sender As Object, _
                   ByVal e As System.EventArgs) _
                   Handles cbTipoElaborazione.SelectedIndexChanged
        Try
            ' Each processing type in the combo sets up which list, account and pricing controls
            ' apply; values outside 1 to 5 leave the form unchanged.
            Select Case NTSCInt(cbTipoElaborazione.SelectedValue)
                Case 1 'LISTINO
                    GctlSetVisEnab(lbListpar, False)
                    GctlSetVisEnab(lbListelab, False)
                    ' Type 1 (price list): the account caption is translated through oApp.Tr, and
                    ' the account is reset to "0" with an empty description and disabled.
                    lbConto.Text = oApp.Tr(Me, 128686435412088589, "Conto")
                    lbConto.Enabled = False
                    GctlSetVisEnab(lbListpar1, False)
                    GctlSetVisEnab(lbListpar2, False)
                    GctlSetVisEnab(lbListpar3, False)
                    GctlSetVisEnab(edListpar, False)
                    GctlSetVisEnab(edListelab, False)
                    edConto.Text = "0"
                    edConto.Enabled = False
                    lbXx_Conto.Text = ""
                    GctlSetVisEnab(opRicarico, False)
                    ' Setting this option runs opPercentuale_CheckedChanged whenever its state
                    ' changes, which zeroes the value and resets the unit combo. ckNetto is
                    ' unticked and disabled here and in every other type.
                    opPercentuale.Checked = True
                    GctlSetVisEnab(ckAggiornalistini, True)
                    ckNetto.Enabled = False
                    ckNetto.Checked = False
                Case 2 'CLIENTE
                    lbListpar.Enabled = False
                    lbListelab.Enabled = False
                    GctlSetVisEnab(lbConto, False)
                    ' Types 2 and 3 differ only in the caption. Both lists are fixed at "1" and
                    ' disabled, and the account field is passed to GctlSetVisEnab.
                    lbConto.Text = oApp.Tr(Me, 128450577437473574, "Cliente")
                    lbListpar1.Enabled = False
                    lbListpar2.Enabled = False
                    lbListpar3.Enabled = False
                    edListpar.Text = "1"
                    edListpar.Enabled = False
                    edListelab.Text = "1"
                    edListelab.Enabled = False
                    GctlSetVisEnab(edConto, False)
                    ' Percentage is checked before markup is cleared. A form that had markup
                    ' selected therefore moves to percentage and runs that handler's resets.
                    If opRicarico.Checked Then
                        opPercentuale.Checked = True
                    End If
                    opRicarico.Checked = False
                    opRicarico.Enabled = False
                    ' The update-lists box is unticked before it is hidden, as in
                    ' edListelab_Validated.
                    ckAggiornalistini.Checked = False
                    ckAggiornalistini.Visible = False
                    ckNetto.Enabled = False
                    ckNetto.Checked = False
                Case 3 'FORNITORE
                    lbListpar.Enabled = False
                    lbListelab.Enabled = False
                    GctlSetVisEnab(lbConto, False)
                    ' Same setup as type 2; only the caption differs.
                    lbConto.Text = oApp.Tr(Me, 128686435287556449, "Fornitore")
                    lbListpar1.Enabled = False
                    lbListpar2.Enabled = False
                    lbListpar3.Enabled = False
                    edListpar.Text = "1"
                    edListpar.Enabled = False
                    edListelab.Text = "1"
                    edListelab.Enabled = False
                    GctlSetVisEnab(edConto, False)
                    If opRicarico.Checked Then
                        opPercentuale.Checked = True
                    End If
                    opRicarico.Checked = False
                    opRicarico.Enabled = False
                    ckAggiornalistini.Checked = False
                    ckAggiornalistini.Visible = False
                    ckNetto.Enabled = False
                    ckNetto.Checked = False
                Case 4, 5 'GIORNALE MAGAZZINO - FATTURE
                    lbListpar.Enabled = False
                    GctlSetVisEnab(lbConto, False)
                    ' Subtracting 4 maps type 4 to 0 and type 5 to 1, which picks the caption
                    ' "Cliente" or "Fornitore".
                    Select Case NTSCInt(cbTipoElaborazione.SelectedValue) - 4
                        Case 0 'MAGAZZINO
                            lbConto.Text = "Cliente"
                        Case 1 'FORNITORE
                            lbConto.Text = "Fornitore"
                    End Select
                    lbListpar1.Enabled = False
                    lbListpar2.Enabled = False
                    lbListpar3.Enabled = False
                    ' Only the starting list is forced to "1" here. edListelab keeps its value and
                    ' goes through GctlSetVisEnab, unlike types 2 and 3 where it is forced to "1"
                    ' and disabled.
                    edListpar.Text = "1"
                    edListpar.Enabled = False
                    GctlSetVisEnab(edConto, False)
                    GctlSetVisEnab(lbListelab, False)
                    GctlSetVisEnab(edListelab, False)
                    GctlSetVisEnab(ckAggiornalistini, True)
                    GctlSetVisEnab(opRicarico, False)
                    GctlSetVisEnab(ckNetto, False)
                    ckNetto.Checked = False
            End Select
        Catch ex As Exception
            Dim strSMLKey As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cbPromozioni_SelectedIndexChanged( _
                    ByVal sender As Object, _
                    ByVal e As System.EventArgs) _
                    Handles cbPromozioni.SelectedIndexChanged
        Try
            ' Promotion mode 1 clears and disables the promotion code and sets
            ' oCleElar.strTipoPromo to "N". Mode 2 enables the code, sets "S" and moves focus to
            ' it. Mode 3 clears and disables the code, sets "T" and also disables edCodtpro.
            Select Case (NTSCInt(cbPromozioni.SelectedValue))
                Case 1 'NO
                    ' This handler does not write oCleElar.lPromo; in this file only
                    ' edPromo_Validated does. Clearing the text here therefore leaves lPromo
                    ' unchanged until the field is validated again.
                    edPromo.Text = "0"
                    edPromo.Enabled = False
                    oCleElar.strTipoPromo = "N"
                    edCodtpro.Enabled = True
                Case 2 'SI
                    edPromo.Enabled = True
                    oCleElar.strTipoPromo = "S"
                    edCodtpro.Enabled = True
                    edPromo.Focus()
                Case 3 'T.I.
                    edPromo.Text = "0"
                    edPromo.Enabled = False
                    oCleElar.strTipoPromo = "T"
                    edCodtpro.Enabled = False
            End Select
        Catch ex As Exception
            Dim strSMLKey As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub opPercentuale_CheckedChanged( _
                ByVal sender As Object, _
                ByVal e As System.EventArgs) _
                Handles opPercentuale.CheckedChanged
        Try
            ' CheckedChanged also fires when an option is unchecked, so each option handler acts
            ' only for the button that became checked.
            If opPercentuale.Checked Then
                GctlSetVisEnab(lbArrotond, False)
                GctlSetVisEnab(lbRicar1, False)
                GctlSetVisEnab(lbRicar2, False)
                lbValore.Enabled = False
                lbAppMis.Enabled = False
                GctlSetVisEnab(edArrotond, False)
                GctlSetVisEnab(edRicar1, False)
                GctlSetVisEnab(edRicar2, False)
                ' Percentage mode zeroes the fixed value and sets the unit combo to "P". Unlike
                ' the markup handler, it leaves the text of edRicar1 and edRicar2 unchanged.
                edValore.Text = "0"
                edValore.Enabled = False
                cbAppMis.Enabled = False
                cbAppMis.SelectedValue = "P"
                GctlSetVisEnab(ckAggiungiIVA, False)
            End If
        Catch ex As Exception
            Dim strSMLKey As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub opRicarico_CheckedChanged( _
                 ByVal sender As Object, _
                 ByVal e As System.EventArgs) _
                 Handles opRicarico.CheckedChanged
        Try
            If opRicarico.Checked Then
                GctlSetVisEnab(lbArrotond, False)
                lbRicar1.Enabled = False
                lbRicar2.Enabled = False
                lbValore.Enabled = False
                lbAppMis.Enabled = False
                ' Markup mode fills the rounding field from oCleElar.strArroPrx through IntSetNum,
                ' then zeroes and disables both markup fields and the value.
                edArrotond.Text = IntSetNum(oCleElar.strArroPrx)
                GctlSetVisEnab(edArrotond, False)
                edRicar1.Text = "0"
                edRicar1.Enabled = False
                edRicar2.Text = "0"
                edRicar2.Enabled = False
                edValore.Text = "0"
                edValore.Enabled = False
                cbAppMis.Enabled = False
                cbAppMis.SelectedValue = "P"
                GctlSetVisEnab(ckAggiungiIVA, False)
            End If
        Catch ex As Exception
            Dim strSMLKey As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub opScorporaIva_CheckedChanged( _
                ByVal sender As Object, _
                ByVal e As System.EventArgs) _
                Handles opScorporaIva.CheckedChanged
        Try
            If opScorporaIva.Checked Then
                ' VAT extraction zeroes the markups and the value, sets the unit to "P" and
                ' disables all of them. It also fills the rounding from oCleElar.strArroPrx and
                ' unticks and disables the add-VAT box.
                edRicar1.Text = "0"
                edRicar2.Text = "0"
                edValore.Text = "0"
                cbAppMis.SelectedValue = "P"
                lbRicar1.Enabled = False
                lbRicar2.Enabled = False
                lbValore.Enabled = False
                lbAppMis.Enabled = False
                edRicar1.Enabled = False
                edRicar2.Enabled = False
                edValore.Enabled = False
                cbAppMis.Enabled = False
                GctlSetVisEnab(lbArrotond, False)
                GctlSetVisEnab(edArrotond, False)
                edArrotond.Text = IntSetNum(oCleElar.strArroPrx)
                ckAggiungiIVA.Checked = False
                ckAggiungiIVA.Enabled = False
            End If
        Catch ex As Exception
            Dim strSMLKey As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub opValore_CheckedChanged( _
                    ByVal sender As Object, _
                    ByVal e As System.EventArgs) _
                    Handles opValore.CheckedChanged
        Try
            If opValore.Checked Then
                lbArrotond.Enabled = False
                lbRicar1.Enabled = False
                lbRicar2.Enabled = False
                ' Value mode is the only option handler here that enables the unit caption. The
                ' value field and unit combo go through GctlSetVisEnab, while the markup fields
                ' are zeroed and disabled.
                lbAppMis.Enabled = True
                GctlSetVisEnab(lbValore, False)
                edArrotond.Text = IntSetNum(oCleElar.strArroPrx)
                edArrotond.Enabled = False
                edRicar1.Text = "0"
                edRicar1.Enabled = False
                edRicar2.Text = "0"
                edRicar2.Enabled = False
                GctlSetVisEnab(edValore, False)
                GctlSetVisEnab(cbAppMis, False)
                cbAppMis.SelectedValue = "P"
                GctlSetVisEnab(ckAggiungiIVA, False)
            End If
        Catch ex As Exception
            Dim strSMLKey As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#Region "FUNCTION"

    Public Overridable Function Salta() As Boolean
        Dim Vista As FRMMGINEA = Nothing
        Dim oMask As New CLE__CLDP

        Try
            ' The order matters. nIneaRichiesta is set to 0 before Init, the shared oCleElar
            ' entity is attached with InitEntity before ShowDialog, and the result is read only
            ' after the modal dialog closes.
            Vista = CType(NTSNewFormModal("FRMMGINEA"), FRMMGINEA)
            Vista.nIneaRichiesta = 0
            Vista.Init(oMenu, oMask, DittaCorrente, Nothing)
            Vista.InitEntity(oCleElar)
            Vista.ShowDialog()

            ' The child form's request value is copied into oCleElar.nRichiesta. The function
            ' returns True only when no exception occurred; otherwise it keeps the Boolean
            ' default, False.
            oCleElar.nRichiesta = Vista.nIneaRichiesta
            Salta = True
        Catch ex As Exception
            Dim strSMLKey As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The child form is disposed whether or not an exception occurred.
            If Vista IsNot Nothing Then
                Vista.Dispose()
            End If
            Vista = Nothing
        End Try

    End Function

    Public Overridable Function visRisult() As Boolean
        Dim Vista As FRMMGVRIS = Nothing
        Dim oMask As New CLE__CLDP

        Try
            ' Same modal pattern as Salta, but for FRMMGVRIS. It is given oCleElar, but nothing is
            ' read back from the form after it closes; the return value is True only without an
            ' exception.
            Vista = CType(NTSNewFormModal("FRMMGVRIS"), FRMMGVRIS)
            Vista.Init(oMenu, oMask, DittaCorrente, Nothing)
            Vista.InitEntity(oCleElar)
            Vista.ShowDialog()

            visRisult = True
        Catch ex As Exception
            Dim strSMLKey As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Vista IsNot Nothing Then
                Vista.Dispose()
            End If
            Vista = Nothing
        End Try
    End Function

#End Region

End Class
