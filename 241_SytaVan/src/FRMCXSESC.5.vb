' Checks the code typed in either of the form's two code fields against a lookup table chosen by
' the type selected in cbPbt_tipork. On success it copies that record's codtcdc column into
' edPbt_codtcdc. The numeric field edNum handles types E, C, D, S, A and K, and the text field
' edStr handles L, A and Z. For type A the two fields work together: edStr holds the article and
' edNum a phase of that article, so edStr must be filled first. A failed lookup shows an error and
' resets the field to "0" or "".
Imports SytaVan.CLN__STD

Partial Public Class FRMCXSESC

    Inherits FRM__CHIL

    ''' <summary>
    ''' Looks up edNum in the table for the selected type, where "0" means no code and just clears
    ''' lbNum. After a successful check the code reads the first row of dtb, so it relies on
    ''' ValCodiceDb having filled it. A type with no matching case leaves every field unchanged.
    ''' </summary>
    Public Overridable Sub edNum_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edNum.Validated

        Dim dtb As New DataTable
        Dim ErrTrap As Exception


        Try
            If edNum.Text = "0" Then lbNum.Text = "" : Exit Sub


            Select Case cbPbt_tipork.SelectedValue
                Case "E"
                    ' All numeric lookups pass "N" as the fourth argument and lbNum.Text as the
                    ' fifth; only the table name and the source column for edPbt_codtcdc vary
                    ' between branches.
                    If Not oMenu.ValCodiceDb(edNum.Text, DittaCorrente, "TABCENA", "N", lbNum.Text, dtb, "", "", "") Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129309191164148940, "Centro di Costo insesistente"))
                        edNum.Text = "0" : Exit Sub
                    End If
                    edPbt_codtcdc.Text = NTSCStr(dtb.Rows(0)("tb_codtcdc"))

                Case "C"
                    If Not oMenu.ValCodiceDb(edNum.Text, DittaCorrente, "COMMESS", "N", lbNum.Text, dtb, "", "", "") Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129309191483521896, "Commessa insesistente"))
                        edNum.Text = "0" : Exit Sub
                    End If
                    edPbt_codtcdc.Text = NTSCStr(dtb.Rows(0)("co_codtcdc"))

                Case "D"
                    If Not oMenu.ValCodiceDb(edNum.Text, DittaCorrente, "TABDIVI", "N", lbNum.Text, dtb, "", "", "") Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129309191627895972, "Divisione insesistente"))
                        edNum.Text = "0" : Exit Sub
                    End If
                    edPbt_codtcdc.Text = NTSCStr(dtb.Rows(0)("tb_codtcdc"))

                Case "S"
                    If Not oMenu.ValCodiceDb(edNum.Text, DittaCorrente, "TABSTAB", "N", lbNum.Text, dtb, "", "", "") Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129309191739770256, "Stasbilimento insesistente"))
                        edNum.Text = "0" : Exit Sub
                    End If
                    edPbt_codtcdc.Text = NTSCStr(dtb.Rows(0)("tb_codtcdc"))

                ' A phase is searched within the article in edStr, which is passed as an extra
                ' key. Without an article the message appears and edNum keeps what was typed.
                Case "A"

                    If edStr.Text.Trim = "" Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129309394237915466, "Prima specificare il codice articolo")) : Exit Sub
                    Else
                        If Not oMenu.ValCodiceDb(edNum.Text, DittaCorrente, "ARTFASI", "N", lbNum.Text, dtb, edStr.Text, "", "") Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 129309191761020120, "Fase insesistente"))
                            edNum.Text = "0" : Exit Sub
                        End If
                    End If
                    edPbt_codtcdc.Text = NTSCStr(dtb.Rows(0)("af_codtcdc"))

                Case "K"
                    If Not oMenu.ValCodiceDb(edNum.Text, DittaCorrente, "ANAGRA", "N", lbNum.Text, dtb, "", "", "") Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129309201932205024, "Cliente insesistente"))
                        edNum.Text = "0" : Exit Sub
                    Else
                        ' A found account whose an_tipo is "S" is still rejected and reset to "0",
                        ' so only accounts of another type are accepted.
                        If NTSCStr(dtb.Rows(0)("an_tipo")) = "S" Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 129309201944236197, "Il tipo del conto non deve far parte 'Sottoconto'"))
                            edNum.Text = "0" : Exit Sub
                        End If
                    End If
                    edPbt_codtcdc.Text = NTSCStr(dtb.Rows(0)("an_codtcdc"))

            End Select

        Catch ErrTrap
            ' Any exception, for example from reading a column of dtb, is handed to GestError
            ' together with the form and oApp's error settings.
            Dim strErr As String = CLN__STD.GestError(ErrTrap, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as edNum_Validated for the text-coded types, passing "S" instead of "N" to
    ''' ValCodiceDb. An empty or blank entry clears lbStr.
    ''' </summary>
    Public Overridable Sub edStr_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edStr.Validated
        Dim dtb As New DataTable
        Dim ErrTrap As Exception

        Try


            If edStr.Text.Trim = "" Then lbStr.Text = "" : Exit Sub

            Select Case cbPbt_tipork.SelectedValue
                Case "L"
                    If Not oMenu.ValCodiceDb(edStr.Text, DittaCorrente, "TABCFAM", "S", lbStr.Text, dtb, "", "", "") Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129309201709862697, "Linea\Prodotto insesistente"))
                        edStr.Text = "" : Exit Sub
                    End If
                    edPbt_codtcdc.Text = NTSCStr(dtb.Rows(0)("tb_codtcdc"))
                ' Here the article sets edPbt_codtcdc; validating edNum afterwards replaces it
                ' with the phase's af_codtcdc.
                Case "A"
                    If Not oMenu.ValCodiceDb(edStr.Text, DittaCorrente, "ARTICO", "S", lbStr.Text, dtb, "", "", "") Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129309201716425155, "Articolo insesistente"))
                        edStr.Text = "" : Exit Sub
                    End If
                    edPbt_codtcdc.Text = NTSCStr(dtb.Rows(0)("ar_codtcdc"))

                ' The value is searched within the aggregation code in edPbt_coddica, which must
                ' be filled first. Unlike the other branches, a successful Z lookup leaves
                ' edPbt_codtcdc unchanged.
                Case "Z"
                    If edPbt_coddica.Text.Trim = "" Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129309394332473941, "Prima specificare il codice Aggregazione Budget")) : Exit Sub
                    Else
                        If Not oMenu.ValCodiceDb(edStr.Text, DittaCorrente, "TABDICV", "S", lbStr.Text, dtb, edPbt_coddica.Text, "", "") Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 129309201724862601, "Valore di Aggregazione Budget insesistente"))
                            edStr.Text = "" : Exit Sub
                        End If
                    End If

            End Select

        Catch ErrTrap
            Dim strErr As String = CLN__STD.GestError(ErrTrap, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub



End Class
