' Runs a filtered lookup through oCleBudg.ListaSchema, shows the resulting rows in the grid grSchb
' and lets the user pick one. Apri passes every filter control to ListaSchema, which fills dsSesc.
' It then shows or hides grid columns according to the filter values and the selected type, and
' binds the CASCHEBUT table to the grid through dcSesc. The Validated handlers check each typed
' code against its database table and show its description, resetting an unknown code so Apri
' never filters on it. Confirming, or double-clicking the grid, stores the current row in
' dtrSelRow, sets bOk and closes the form.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP

Partial Public Class FRMCXSESC
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Reloads the grid from the current filter values and adjusts column visibility. Returns True
    ''' only when the whole sequence completes; after an exception it returns the default False,
    ''' once GestError has handled the error.
    ''' </summary>
    Public Overridable Function Apri() As Boolean

        Try
            ' Numeric filters go through NTSCInt, so an empty or non-numeric field is passed as
            ' whatever NTSCInt yields for it. The type, description, revision flag, number and
            ' string filters are passed as they stand, together with DittaCorrente and oPar.bPar1.
            ' The result lands in dsSesc, which the binding further down reads.
            oCleBudg.ListaSchema(NTSCInt(edPbt_codgrua.Text), cbPbt_tipork.SelectedValue, NTSCInt(edPbt_codtcdc.Text), NTSCInt(edPbt_escompg.Text), _
                                edPbt_coddica.Text, ckRevisione.Checked, NTSCInt(edPbt_rev.Text), edPbt_descr.Text, DittaCorrente, oPar.bPar1, _
                                NTSCInt(edNum.Text), edStr.Text, ckNoCongelate.Checked, dsSesc)
            ' A filter left at 0 means "any value", so the matching columns are passed to
            ' GctlSetVisEnab. A specific value hides them. For example, edPbt_codtcdc = "5" hides
            ' pbt_codtcdc and xx_codtcdc.
            If NTSCInt(edPbt_codtcdc.Text) = 0 Then
                GctlSetVisEnab(pbt_codtcdc, True)
                GctlSetVisEnab(xx_codtcdc, True)
            Else
                pbt_codtcdc.Visible = False
                xx_codtcdc.Visible = False
            End If
            ' Same rule as the entity-type filter: the period columns are hidden only when a
            ' specific period code is entered.
            If NTSCInt(edPbt_escompg.Text) = 0 Then
                GctlSetVisEnab(pbt_escompg, True)
                GctlSetVisEnab(xx_escompg, True)
            Else
                pbt_escompg.Visible = False
                xx_escompg.Visible = False
            End If
            ' The revision column is hidden when the revision checkbox is ticked and passed to
            ' GctlSetVisEnab when it is not.
            If ckRevisione.Checked = False Then
                GctlSetVisEnab(pbt_rev, True)
            Else
                pbt_rev.Visible = False
            End If
            ' Each type code sets all twenty type-dependent columns: nine bu_ columns, pbt_coddica
            ' and ten xx_ columns. Every listed case sends only its own bu_/xx_ pair to
            ' GctlSetVisEnab and hides the rest. Any change here must keep each case covering all
            ' twenty, because a column left out keeps whatever state the previous search gave it.
            Select Case cbPbt_tipork.SelectedValue
                Case "E"
                    GctlSetVisEnab(bu_codcena, True)
                    bu_codart.Visible = False
                    bu_fase.Visible = False
                    bu_codcfam.Visible = False
                    bu_codcli.Visible = False
                    bu_coddicv.Visible = False
                    bu_coddivi.Visible = False
                    bu_codstab.Visible = False
                    bu_commeca.Visible = False
                    pbt_coddica.Visible = False
                    GctlSetVisEnab(xx_codcena, True)
                    xx_codart.Visible = False
                    xx_fase.Visible = False
                    xx_codcfam.Visible = False
                    xx_codcli.Visible = False
                    xx_coddicv.Visible = False
                    xx_coddivi.Visible = False
                    xx_codstab.Visible = False
                    xx_commeca.Visible = False
                    xx_coddica.Visible = False
                Case "L"
                    bu_codcena.Visible = False
                    bu_codart.Visible = False
                    bu_fase.Visible = False
                    GctlSetVisEnab(bu_codcfam, True)
                    bu_codcli.Visible = False
                    bu_coddicv.Visible = False
                    bu_coddivi.Visible = False
                    bu_codstab.Visible = False
                    bu_commeca.Visible = False
                    pbt_coddica.Visible = False
                    xx_codcena.Visible = False
                    xx_codart.Visible = False
                    xx_fase.Visible = False
                    GctlSetVisEnab(xx_codcfam, True)
                    xx_codcli.Visible = False
                    xx_coddicv.Visible = False
                    xx_coddivi.Visible = False
                    xx_codstab.Visible = False
                    xx_commeca.Visible = False
                    xx_coddica.Visible = False

                Case "C"
                    bu_codcena.Visible = False
                    bu_codart.Visible = False
                    bu_fase.Visible = False
                    bu_codcfam.Visible = False
                    bu_codcli.Visible = False
                    bu_coddicv.Visible = False
                    bu_coddivi.Visible = False
                    bu_codstab.Visible = False
                    GctlSetVisEnab(bu_commeca, True)
                    pbt_coddica.Visible = False
                    xx_codcena.Visible = False
                    xx_codart.Visible = False
                    xx_fase.Visible = False
                    xx_codcfam.Visible = False
                    xx_codcli.Visible = False
                    xx_coddicv.Visible = False
                    xx_coddivi.Visible = False
                    xx_codstab.Visible = False
                    GctlSetVisEnab(xx_commeca, True)
                    xx_coddica.Visible = False

                Case "D"
                    bu_codcena.Visible = False
                    bu_codart.Visible = False
                    bu_fase.Visible = False
                    bu_codcfam.Visible = False
                    bu_codcli.Visible = False
                    bu_coddicv.Visible = False
                    GctlSetVisEnab(bu_coddivi, True)
                    bu_codstab.Visible = False
                    bu_commeca.Visible = False
                    pbt_coddica.Visible = False
                    xx_codcena.Visible = False
                    xx_codart.Visible = False
                    xx_fase.Visible = False
                    xx_codcfam.Visible = False
                    xx_codcli.Visible = False
                    xx_coddicv.Visible = False
                    GctlSetVisEnab(xx_coddivi, True)
                    xx_codstab.Visible = False
                    xx_commeca.Visible = False
                    xx_coddica.Visible = False

                Case "S"
                    bu_codcena.Visible = False
                    bu_codart.Visible = False
                    bu_fase.Visible = False
                    bu_codcfam.Visible = False
                    bu_codcli.Visible = False
                    bu_coddicv.Visible = False
                    bu_coddivi.Visible = False
                    GctlSetVisEnab(bu_codstab, True)
                    bu_commeca.Visible = False
                    pbt_coddica.Visible = False
                    xx_codcena.Visible = False
                    xx_codart.Visible = False
                    xx_fase.Visible = False
                    xx_codcfam.Visible = False
                    xx_codcli.Visible = False
                    xx_coddicv.Visible = False
                    xx_coddivi.Visible = False
                    GctlSetVisEnab(xx_codstab, True)
                    xx_commeca.Visible = False
                    xx_coddica.Visible = False
                ' "A" is the only case that shows two pairs: the codart columns and the fase
                ' columns.
                Case "A"
                    bu_codcena.Visible = False
                    GctlSetVisEnab(bu_codart, True)
                    GctlSetVisEnab(bu_fase, True)
                    bu_codcfam.Visible = False
                    bu_codcli.Visible = False
                    bu_coddicv.Visible = False
                    bu_coddivi.Visible = False
                    bu_codstab.Visible = False
                    bu_commeca.Visible = False
                    pbt_coddica.Visible = False
                    xx_codcena.Visible = False
                    GctlSetVisEnab(xx_codart, True)
                    GctlSetVisEnab(xx_fase, True)
                    xx_codcfam.Visible = False
                    xx_codcli.Visible = False
                    xx_coddicv.Visible = False
                    xx_coddivi.Visible = False
                    xx_codstab.Visible = False
                    xx_commeca.Visible = False
                    xx_coddica.Visible = False

                Case "K"
                    bu_codcena.Visible = False
                    bu_codart.Visible = False
                    bu_fase.Visible = False
                    bu_codcfam.Visible = False
                    GctlSetVisEnab(bu_codcli, True)
                    bu_coddicv.Visible = False
                    bu_coddivi.Visible = False
                    bu_codstab.Visible = False
                    bu_commeca.Visible = False
                    pbt_coddica.Visible = False
                    xx_codcena.Visible = False
                    xx_codart.Visible = False
                    xx_fase.Visible = False
                    xx_codcfam.Visible = False
                    GctlSetVisEnab(xx_codcli, True)
                    xx_coddicv.Visible = False
                    xx_coddivi.Visible = False
                    xx_codstab.Visible = False
                    xx_commeca.Visible = False
                    xx_coddica.Visible = False

                ' "X", and "Y" below, hide all twenty type-dependent columns.
                Case "X"
                    bu_codcena.Visible = False
                    bu_codart.Visible = False
                    bu_fase.Visible = False
                    bu_codcfam.Visible = False
                    bu_codcli.Visible = False
                    bu_coddicv.Visible = False
                    bu_coddivi.Visible = False
                    bu_codstab.Visible = False
                    bu_commeca.Visible = False
                    pbt_coddica.Visible = False
                    xx_codcena.Visible = False
                    xx_codart.Visible = False
                    xx_fase.Visible = False
                    xx_codcfam.Visible = False
                    xx_codcli.Visible = False
                    xx_coddicv.Visible = False
                    xx_coddivi.Visible = False
                    xx_codstab.Visible = False
                    xx_commeca.Visible = False
                    xx_coddica.Visible = False
                Case "Y"
                    bu_codcena.Visible = False
                    bu_codart.Visible = False
                    bu_fase.Visible = False
                    bu_codcfam.Visible = False
                    bu_codcli.Visible = False
                    bu_coddicv.Visible = False
                    bu_coddivi.Visible = False
                    bu_codstab.Visible = False
                    bu_commeca.Visible = False
                    pbt_coddica.Visible = False
                    xx_codcena.Visible = False
                    xx_codart.Visible = False
                    xx_fase.Visible = False
                    xx_codcfam.Visible = False
                    xx_codcli.Visible = False
                    xx_coddicv.Visible = False
                    xx_coddivi.Visible = False
                    xx_codstab.Visible = False
                    xx_commeca.Visible = False
                    xx_coddica.Visible = False
                ' "Z" is the only case that shows pbt_coddica rather than a bu_ column for the
                ' aggregation code, next to the coddicv pair. This matches
                ' cbPbt_tipork_SelectedValueChanged, which treats edPbt_coddica differently only
                ' for "Z".
                Case "Z"
                    bu_codcena.Visible = False
                    bu_codart.Visible = False
                    bu_fase.Visible = False
                    bu_codcfam.Visible = False
                    bu_codcli.Visible = False
                    GctlSetVisEnab(bu_coddicv, True)
                    bu_coddivi.Visible = False
                    bu_codstab.Visible = False
                    bu_commeca.Visible = False
                    GctlSetVisEnab(pbt_coddica, True)
                    xx_codcena.Visible = False
                    xx_codart.Visible = False
                    xx_fase.Visible = False
                    xx_codcfam.Visible = False
                    xx_codcli.Visible = False
                    GctlSetVisEnab(xx_coddicv, True)
                    xx_coddivi.Visible = False
                    xx_codstab.Visible = False
                    xx_commeca.Visible = False
                    GctlSetVisEnab(xx_coddica, True)
                ' Any value outside the listed codes passes all twenty columns to GctlSetVisEnab.
                Case Else
                    GctlSetVisEnab(bu_codcena, True)
                    GctlSetVisEnab(bu_codart, True)
                    GctlSetVisEnab(bu_fase, True)
                    GctlSetVisEnab(bu_codcfam, True)
                    GctlSetVisEnab(bu_codcli, True)
                    GctlSetVisEnab(bu_coddicv, True)
                    GctlSetVisEnab(bu_coddivi, True)
                    GctlSetVisEnab(bu_codstab, True)
                    GctlSetVisEnab(bu_commeca, True)
                    GctlSetVisEnab(pbt_coddica, True)
                    GctlSetVisEnab(xx_codcena, True)
                    GctlSetVisEnab(xx_codart, True)
                    GctlSetVisEnab(xx_fase, True)
                    GctlSetVisEnab(xx_codcfam, True)
                    GctlSetVisEnab(xx_codcli, True)
                    GctlSetVisEnab(xx_coddicv, True)
                    GctlSetVisEnab(xx_coddivi, True)
                    GctlSetVisEnab(xx_codstab, True)
                    GctlSetVisEnab(xx_commeca, True)
                    GctlSetVisEnab(xx_coddica, True)
            End Select
            ' The data is bound only after the column states are set, and it is rebound on every
            ' search. The grid therefore always shows the table that ListaSchema just filled.
            dcSesc.DataSource = dsSesc.Tables("CASCHEBUT")
            grSchb.DataSource = dcSesc
            Apri = True
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Checks a nonzero entity-type code against TABTCDC and copies the description that
    ''' ValCodiceDb returns into lbXx_codtcdc. A code of 0 means no filter, so the label is simply
    ''' cleared.
    ''' </summary>
    Public Overridable Sub edPbt_codtcdc_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPbt_codtcdc.Validated
        Dim sDesc As String = ""
        Try
            If NTSCInt(edPbt_codtcdc.Text) <> 0 Then
                ' When ValCodiceDb returns False, focus goes back to the field. After the
                ' translated error, the field is reset to "0" and the label cleared, so a later
                ' search runs unfiltered on this code instead of using the bad value.
                If oMenu.ValCodiceDb(edPbt_codtcdc.Text, DittaCorrente, "TABTCDC", "N", sDesc, Nothing, "", "", "") = False Then
                    edPbt_codtcdc.Focus()
                    oApp.MsgBoxErr(oApp.Tr(Me, 129273043606227514, "Tipologia entità inesistente."))
                    edPbt_codtcdc.Text = "0"
                    lbXx_codtcdc.Text = ""
                    Exit Sub
                Else
                    lbXx_codtcdc.Text = sDesc
                End If
            Else
                lbXx_codtcdc.Text = ""
            End If
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the entity-type handler, applied to the group code and checked against TABGRUA.
    ''' </summary>
    Public Overridable Sub edPbt_codgrua_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPbt_codgrua.Validated
        Dim sDesc As String = ""
        Try
            If NTSCInt(edPbt_codgrua.Text) <> 0 Then
                If oMenu.ValCodiceDb(edPbt_codgrua.Text, DittaCorrente, "TABGRUA", "N", sDesc, Nothing, "", "", "") = False Then
                    edPbt_codgrua.Focus()
                    oApp.MsgBoxErr(oApp.Tr(Me, 129133944140796615, "Codice Gruppo Aziende inesistente."))
                    edPbt_codgrua.Text = "0"
                    lbXx_codgrua.Text = ""
                    Exit Sub
                Else
                    lbXx_codgrua.Text = sDesc
                End If
            Else
                lbXx_codgrua.Text = ""
            End If
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow, applied to the period code and checked against TABESCG. A valid value here is
    ''' also what cmdConferma_Click saves as the recent period.
    ''' </summary>
    Public Overridable Sub edPbt_escompg_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPbt_escompg.Validated
        Dim sDesc As String = ""
        Try
            If NTSCInt(edPbt_escompg.Text) <> 0 Then
                If oMenu.ValCodiceDb(edPbt_escompg.Text, DittaCorrente, "TABESCG", "N", sDesc, Nothing, "", "", "") = False Then
                    edPbt_escompg.Focus()
                    oApp.MsgBoxErr(oApp.Tr(Me, 129133944484026600, "Codice Esercizio inesistente."))
                    edPbt_escompg.Text = "0"
                    lbXx_escompg.Text = ""
                    Exit Sub
                Else
                    lbXx_escompg.Text = sDesc
                End If
            Else
                lbXx_escompg.Text = ""
            End If
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the numeric codes, the aggregation code is text. "No filter" is therefore the empty
    ''' string rather than 0, the lookup flag passed to ValCodiceDb is "S" instead of "N", and a bad
    ''' code is reset to "".
    ''' </summary>
    Public Overridable Sub edPbt_coddica_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPbt_coddica.Validated
        Dim sDesc As String = ""
        Try
            If edPbt_coddica.Text <> "" Then
                If oMenu.ValCodiceDb(edPbt_coddica.Text, DittaCorrente, "TABDICA", "S", sDesc, Nothing, "", "", "") = False Then
                    edPbt_coddica.Focus()
                    oApp.MsgBoxErr(oApp.Tr(Me, 129273896348957843, "Codice aggregazione budget inesistente."))
                    edPbt_coddica.Text = ""
                    lbXx_coddica.Text = ""
                Else
                    lbXx_coddica.Text = sDesc
                End If
            Else
                lbXx_coddica.Text = ""
            End If
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Changing the type clears the number and string filters together with their labels. This
    ''' keeps values entered for the previous type from reaching ListaSchema with the new type.
    ''' CaricaFiltriPerTipo is called only after the reset.
    ''' </summary>
    Public Overridable Sub cbPbt_tipork_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPbt_tipork.SelectedValueChanged

        Try
            edNum.Text = "0"
            lbNum.Text = ""
            edStr.Text = ""
            lbStr.Text = ""
            ' Only type "Z" sends the aggregation code field through GctlSetVisEnab. Every other
            ' type just disables it, in line with Apri showing pbt_coddica only for "Z".
            If cbPbt_tipork.SelectedValue = "Z" Then
                GctlSetVisEnab(edPbt_coddica, False)
            Else
                edPbt_coddica.Enabled = False
            End If
            Me.CaricaFiltriPerTipo()
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub ckRevisione_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckRevisione.CheckedChanged

        Try
            ' The revision number can be edited only while the checkbox is ticked. Apri passes
            ' both the flag and the number to ListaSchema whatever their state.
            edPbt_rev.Enabled = (ckRevisione.Checked)
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Closes without touching dtrSelRow or bOk.
    ''' </summary>
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Confirms the current grid row. When no row is current, dtrSelRow and bOk keep their previous
    ''' values, but the form still closes.
    ''' </summary>
    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Try
            If grvSchb.NTSGetCurrentDataRow Is Nothing = False Then
                dtrSelRow = grvSchb.NTSGetCurrentDataRow
                bOk = True
                ' Stores the period field's text, unvalidated at this point, under the
                ' BSCXBUDG/RECENT "Esercizio" setting, and only when a row was chosen.
                oMenu.SaveSettingBus("BSCXBUDG", "RECENT", ".", "Esercizio", edPbt_escompg.Text, ".", "NS.", "NS.", "...")
            End If
            Me.Close()
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Re-runs the search with the current filters. Apri's result is not checked, because Apri
    ''' already reports its own errors.
    ''' </summary>
    Public Overridable Sub cmdRicerca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRicerca.Click

        Try
            Apri()
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' A double-click reuses the confirm logic, so it also closes the form even when no row is
    ''' current. The event arguments are not read by cmdConferma_Click, which is why Nothing is
    ''' passed.
    ''' </summary>
    Public Overridable Sub grvSchb_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grvSchb.DoubleClick

        Try

            cmdConferma_Click(Me, Nothing)
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

End Class
