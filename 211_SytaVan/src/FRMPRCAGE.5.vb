' Runs the agent-code screen's logic: it prints the agent code report for the current company,
' checks four code fields against their tables and fills the matching description labels, and
' drives the commission sub-control ceProvv. When a handler's oCleCage.ValCodiceDB lookup fails,
' it shows a message, resets the field to "0" and clears the label. Aggiorna repeats the four
' checks and then opens the commission grid, while DecodAfterPosition only refreshes the labels
' and shows no messages. The commission page opens only once edTb_codcage is disabled, and every
' method hands exceptions to GestError and then ends.
Partial Public Class FRMPRCAGE
    Inherits FRM__CHIL

    '-------------------------------------------------------------------------------
    'Stampa
    '-------------------------------------------------------------------------------
    Overridable Sub Stampa(ByVal nDestin As Integer)

        Dim xPRiga, PCount As Integer
        Dim vParPE As Object
        Dim xWhere As String = ""

        Try
            ' The selection formula keeps only TABCAGE rows whose codditt equals DittaCorrente,
            ' with the value placed between single quotes.
            xWhere = "{TABCAGE.codditt} = '" & DittaCorrente & "'"

            ' A Nothing result ends printing with nothing run; otherwise the result is a
            ' two-dimensional array with one column per report.
            vParPE = oMenu.ReportPEInit(oApp.Ditta, Me, "BSPRCAGE", "Reports1", " ", 0, nDestin, "BSPRCAGE.RPT", False, "Codici agenti", False)
            If vParPE Is Nothing Then Exit Sub


            ' For each column, row 0 is passed as the job number to both calls, and row 2 is
            ' resolved against xWhere. The selection formula is therefore set before ReportPEVai
            ' runs that job.
            For i As Integer = LBound(vParPE, 2) To UBound(vParPE, 2)
                PCount = oMenu.PESetSelectionFormula(NTSCInt(vParPE.GetValue(0, i)), CrpeResolveFormula(Me, CType(vParPE.GetValue(2, i), String), xWhere))

                PCount = oMenu.ReportPEVai(NTSCInt(vParPE.GetValue(0, i)))
            Next
        Catch e As Exception
            ' A failure in any step, including ReportPEInit, is logged and shown by GestError, and
            ' no later report in the loop runs.
            Dim sMsg As String = GestError(e, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub



    Overridable Sub edTb_codforn_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edTb_codforn.Validated
        Dim sDescri As String
        Dim sMsg As String

        Try

            ' A code of "0" means no link, so the label is cleared, but the lookup below still
            ' runs with the label text as its description argument.
            If edTb_codforn.Text = "0" Then lbDesAnag.Text = ""
            ' On a failed lookup in ANAGRA the field is reset to "0" and the label emptied, so the
            ' form does not keep an unknown code after leaving the field.
            If oCleCage.ValCodiceDB(edTb_codforn.Text, "N", "ANAGRA", lbDesAnag.Text) = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129472396764093093, "Codice anagrafico inesistente"))
                edTb_codforn.Text = "0"
                lbDesAnag.Text = ""
            End If

        Catch ex As Exception
            sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Overridable Sub edTb_codsup_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edTb_codsup.Validated

        Dim sDescri As String
        Dim sMsg As String

        Try
            If edTb_codsup.Text = "0" Then lbDessup.Text = ""

            ' The supervisor is compared as text with the agent's own code before any lookup. For
            ' example, codcage "15" and codsup "15" show the message, and Exit Sub leaves "15" in
            ' the field.
            If edTb_codsup.Text = edTb_codcage.Text Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128727716723448090, "Il codice agente superiore non può essere uguale al codice agente corrente."))
                Exit Sub
            End If

            ' The same lookup and reset pattern as the other handlers, here against TABCAGE.
            If Not (oCleCage.ValCodiceDB(edTb_codsup.Text, "N", "TABCAGE", lbDessup.Text)) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128726803051669432, "Codice agente inesistente"))
                edTb_codsup.Text = "0"
                lbDessup.Text = ""
            End If

        Catch ex As Exception
            sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Overridable Sub edTb_codcaui_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edTb_codcaui.Validated
        Dim sDescri As String
        Dim sMsg As String

        Try

            If edTb_codcaui.Text = "0" Then lbDescausa.Text = ""

            ' The lookup runs against TABCAUC; a failure resets the field to "0".
            If Not (oCleCage.ValCodiceDB(edTb_codcaui.Text, "N", "TABCAUC", lbDescausa.Text)) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128726803590888182, "Codice causale incasso"))
                edTb_codcaui.Text = "0"
                lbDescausa.Text = ""
            End If

        Catch ex As Exception
            sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
    Overridable Sub edTb_codtben_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edTb_codtben.Validated
        Dim sDescri As String
        Dim sMsg As String

        Try
            If edTb_codtben.Text = "0" Then lbDestabena.Text = ""

            ' The lookup runs against TABENAS; a failure resets the field to "0".
            If Not (oCleCage.ValCodiceDB(edTb_codtben.Text, "N", "TABENAS", lbDestabena.Text)) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129472396431536906, "Codice tab. enasarco"))
                edTb_codtben.Text = "0"
                lbDestabena.Text = ""
            End If

        Catch ex As Exception
            sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    '-----------------------------------------------------------------------------------------
    ' cbTb_tiptab_SelectedValueChanged
    '-----------------------------------------------------------------------------------------
    Overridable Sub cbTb_tiptab_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTb_tiptab.SelectedValueChanged
        Dim sMsg As String
        Dim sSelectedValue As String
        Try


            ' "A" and "T" both map to reference "A", and "C" maps to "C". Any other value leaves
            ' strRifer as it was.
            sSelectedValue = cbTb_tiptab.SelectedValue
            Select Case (sSelectedValue)
                Case "A", "T"
                    ceProvv.strRifer = "A"
                Case "C"
                    ceProvv.strRifer = "C"
            End Select

            ' The ceProvv handler is called directly so that it picks up the strRifer just set.
            Call ceProvv.cbTipoProv_SelectedIndexChanged(Me, Nothing)

        Catch ex As Exception
            sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    'SelectedPageChanged
    '-------------------------------------------------------------------------------
    Overridable Sub tsCage_SelectedPageChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tsCage.SelectedPageChanged
        Dim sMsg As String

        Try

            ' Index 2 is the third page, the commissions page. While edTb_codcage is still enabled
            ' the record has not been saved, so the user is sent back to page 0 and the grid is
            ' not opened.
            If tsCage.SelectedTabPageIndex = 2 Then

                If edTb_codcage.Enabled Then

                    tsCage.SelectedTabPageIndex = 0

                    oApp.MsgBoxErr(oApp.Tr(Me, 128727741789695349, "Prima di accedere alle percentuali provvigioni è necessario salvare"))
                    Exit Sub

                End If

                ' Type 6 and the agent code are set before ApriProvvigioni so the grid opens for
                ' this agent. The agent selectors are hidden because the code is fixed by the
                ' form.
                ceProvv.TipoProvv = 6
                ceProvv.PerCodcage = NTSCInt(edTb_codcage.Text)
                ceProvv.per_codcage.Visible = False
                ceProvv.xx_codcage.Visible = False

                Call ceProvv.ApriProvvigioni()

            End If
        Catch ex As Exception
            sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    '-------------------------------------------------------------------------------
    'Aggiorna
    '-------------------------------------------------------------------------------
    Overridable Sub Aggiorna(ByVal bNuovo As Boolean)
        Dim sDescri As String
        Dim sMsg As String

        ' All four checks run in turn. A failure shows its own message and resets only that field,
        ' then the next check goes on.
        Try
            If edTb_codforn.Text = "0" Then lbDesAnag.Text = ""
            If oCleCage.ValCodiceDB(edTb_codforn.Text, "N", "ANAGRA", lbDesAnag.Text) = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128726803304325682, "Codice anagrafico inesistente"))
                edTb_codforn.Text = "0"
                lbDesAnag.Text = ""
            End If

            If edTb_codsup.Text = "0" Then lbDessup.Text = ""

            If Not (oCleCage.ValCodiceDB(edTb_codsup.Text, "N", "TABCAGE", lbDessup.Text)) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129472396685991593, "Codice agente inesistente"))
                edTb_codsup.Text = "0"
                lbDessup.Text = ""
            End If

            If edTb_codcaui.Text = "0" Then lbDescausa.Text = ""

            If Not (oCleCage.ValCodiceDB(edTb_codcaui.Text, "N", "TABCAUC", lbDescausa.Text)) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129472396538535961, "Codice causale incasso"))
                edTb_codcaui.Text = "0"
                lbDescausa.Text = ""
            End If

            If edTb_codtben.Text = "0" Then lbDestabena.Text = ""

            If Not (oCleCage.ValCodiceDB(edTb_codtben.Text, "N", "TABENAS", lbDestabena.Text)) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128726803776825682, "Codice tab. enasarco"))
                edTb_codtben.Text = "0"
                lbDestabena.Text = ""
            End If

            ' An existing record opens commissions for its own code, for example "27" gives
            ' PerCodcage 27. A new record opens them with agent 0.
            If bNuovo = False Then
                ceProvv.TipoProvv = 6
                ceProvv.PerCodcage = NTSCInt(edTb_codcage.Text)
                ceProvv.per_codcage.Visible = False
                ceProvv.xx_codcage.Visible = False

                Call ceProvv.ApriProvvigioni()
            Else
                ceProvv.TipoProvv = 6
                ceProvv.PerCodcage = 0
                ceProvv.per_codcage.Visible = False
                ceProvv.xx_codcage.Visible = False

                Call ceProvv.ApriProvvigioni()
            End If

        Catch e As Exception
            sMsg = GestError(e, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Overridable Sub DecodAfterPosition()
        ' sDescri is shared by all four lookups. A label takes its value only when that lookup
        ' returns True, so a failed lookup cannot copy an earlier description.
        Dim sDescri As String = ""
        Dim sMsg As String

        Try

            ' Each label is cleared first, so a "0" code or an unknown code leaves it empty. No
            ' message is shown, which suits refreshing the form after moving to a record.
            lbDesAnag.Text = ""
            If Not (edTb_codforn.Text = "0") Then
                If (oCleCage.ValCodiceDB(edTb_codforn.Text, "N", "ANAGRA", sDescri)) Then
                    lbDesAnag.Text = sDescri
                End If
            End If

            lbDessup.Text = ""
            If Not (edTb_codsup.Text = "0") Then
                If (oCleCage.ValCodiceDB(edTb_codsup.Text, "N", "TABCAGE", sDescri)) Then
                    lbDessup.Text = sDescri
                End If
            End If

            lbDescausa.Text = ""
            If Not (edTb_codcaui.Text = "0") Then
                If (oCleCage.ValCodiceDB(edTb_codcaui.Text, "N", "TABCAUC", sDescri)) Then
                    lbDescausa.Text = sDescri
                End If
            End If

            lbDestabena.Text = ""
            If Not (edTb_codtben.Text = "0") Then
                If (oCleCage.ValCodiceDB(edTb_codtben.Text, "N", "TABENAS", sDescri)) Then
                    lbDestabena.Text = sDescri
                End If
            End If

        Catch e As Exception
            sMsg = GestError(e, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
End Class
