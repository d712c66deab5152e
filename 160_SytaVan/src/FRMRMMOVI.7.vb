' Confirms each value entered on the form through cbFase, cbTagl, edLotto, edComm, edMatr and
' edQta, on a button click or on Enter. Every handler works on the last row of the MOVUBIC table
' in dsMovi, so that row must be added before any of them runs. When strStatus is "P" the value is
' written into that row and ProssimaRichiestaPrel moves to the next prompt. Otherwise the value
' must match an existing MOVUBIC row for strArtico; it is then kept in a form field and
' ProssimaRichiestaColl continues. After a successful step MostraColonneEssenziali refreshes the
' view, and any exception is passed to GestError.
Partial Public Class FRMRMMOVI
    Inherits FRM__CHIL

#Region " Dicharazioni "

#End Region

    Public Overridable Sub cmdFaseok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFaseok.Click
        Try

            ' Clears a previous red mark, so a retry starts from a neutral state.
            lbFase.BackColor = Color.Transparent
            If strStatus = "P" Then
                ' Rows.Count - 1 addresses the row being built. On an empty table the index is -1,
                ' and the resulting exception ends in GestError.
                dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_fase") = cbFase.SelectedValue
                ProssimaRichiestaPrel("", dttDati.Rows(0))
            Else
                ' No row for strArtico with this phase means the choice is not present, so the
                ' label turns red and the flow stops without advancing or refreshing.
                If dsMovi.Tables("MOVUBIC").Select("mu_codart = '" & strArtico & "' AND mu_fase = " & NTSCInt(cbFase.SelectedValue)).Length = 0 Then
                    lbFase.BackColor = Color.Red
                    Exit Sub
                Else
                    ' In this branch the value goes to lFase and is not written to the row,
                    ' because the row set is only checked.
                    lFase = NTSCInt(cbFase.SelectedValue)
                    ProssimaRichiestaColl("", dttDati.Rows(0))
                End If
            End If

            MostraColonneEssenziali()

        Catch ex As Exception

            ' Errors are shown and logged here instead of escaping the event handler.
            Dim strRit As String = GestError(ex, Me, "", (Me.oApp.InfoError), (Me.oApp.ErrorLogFile), True)

        End Try
    End Sub

    Public Overridable Sub cmdTaglok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTaglok.Click
        Try

            lbTagl.BackColor = Color.Transparent
            If strStatus = "P" Then

                dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_tctaglia") = cbTagl.SelectedValue
                ProssimaRichiestaPrel("", dttDati.Rows(0))

            Else

                ' mu_tctaglia is compared as a number here, while strTaglia below keeps the raw
                ' SelectedValue.
                If dsMovi.Tables("MOVUBIC").Select("mu_codart = '" & strArtico & "' AND mu_tctaglia = " & NTSCInt(cbTagl.SelectedValue)).Length = 0 Then
                    lbTagl.BackColor = Color.Red
                    Exit Sub
                Else
                    strTaglia = cbTagl.SelectedValue
                    ProssimaRichiestaColl("", dttDati.Rows(0))
                End If

            End If

            MostraColonneEssenziali()


        Catch ex As Exception

            Dim strRit As String = GestError(ex, Me, "", (Me.oApp.InfoError), (Me.oApp.ErrorLogFile), True)

        End Try
    End Sub

    Public Overridable Sub edLotto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edLotto.KeyDown
        Dim lErrore As Integer = 0
        Dim dttTemp As New DataTable
        Dim strRit As String
        Try

            lbLotto.BackColor = Color.Transparent
            ' Only Enter confirms. Any other key just clears the red mark set by an earlier failed
            ' entry.
            If e.KeyCode <> Keys.Enter Then Exit Sub
            If edLotto.Text.Trim = "" Then Exit Sub
            ' VerificaLotto is given the code from the last row. The lErrore it leaves is then
            ' used as the numeric lot id.
            If Not oCleMovi.VerificaLotto(edLotto.Text, NTSCStr(dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_codart")), lErrore) Then
                lbLotto.BackColor = Color.Red
                SuonoErrore()
                edLotto.Text = ""
                Exit Sub
            End If
            ' This fills dttTemp from ANALOTTI for that id and code. When a row comes back, the
            ' box shows its alo_lottox text; otherwise the typed text stays.
            Me.oMenu.ValCodiceDb(lErrore.ToString, DittaCorrente, "ANALOTTI", "N", "", dttTemp, NTSCStr(dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_codart")), "", "")
            If dttTemp.Rows.Count > 0 Then
                edLotto.Text = NTSCStr(dttTemp.Rows(0).Item("alo_lottox"))
            End If

            If strStatus = "P" Then

                ' The text goes to xx_lottox and the numeric id to mu_lotto. The box is emptied
                ' for the next scan.
                dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("xx_lottox") = edLotto.Text
                dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_lotto") = lErrore
                edLotto.Text = ""

                ProssimaRichiestaPrel("", dttDati.Rows(0))

            Else

                ' The match is on the numeric id, not on the text shown.
                If dsMovi.Tables("MOVUBIC").Select("mu_codart = '" & strArtico & "' AND mu_lotto = " & lErrore).Length = 0 Then
                    lbLotto.BackColor = Color.Red
                    SuonoErrore()
                    edLotto.Text = ""
                    Exit Sub
                Else
                    lLotto = lErrore
                    ProssimaRichiestaColl("", dttDati.Rows(0))
                End If

            End If

            MostraColonneEssenziali()

        Catch ex As Exception

            strRit = GestError(ex, Me, "", (Me.oApp.InfoError), (Me.oApp.ErrorLogFile), True)

        End Try
    End Sub


    Public Overridable Sub edComm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edComm.KeyDown
        Dim strRit As String

        Try

            lbComm.BackColor = Color.Transparent
            If e.KeyCode <> Keys.Enter Then Exit Sub

            ' Non-numeric input is marked red and reset to 0. A plain 0 then leaves silently at
            ' the next check, with no error shown.
            If Not IsNumeric(edComm.Text) Then
                lbComm.BackColor = Color.Red
                edComm.TextInt = 0
                SuonoErrore()
                Exit Sub
            End If
            If edComm.TextInt = 0 Then Exit Sub
            ' With Nothing as the table, ValCodiceDb is used here only to test that the value
            ' exists in COMMESS.
            If Not oMenu.ValCodiceDb(edComm.Text, DittaCorrente, "COMMESS", "N", "", Nothing, "", "", "") Then
                lbComm.BackColor = Color.Red
                SuonoErrore()
                edComm.TextInt = 0
                Exit Sub
            End If

            If strStatus = "P" Then
                ' Both mu_commecap and mu_commecaa receive the same value.
                dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_commecap") = NTSCInt(edComm.Text)
                dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_commecaa") = NTSCInt(edComm.Text)
                edComm.TextInt = 0
                ProssimaRichiestaPrel("", dttDati.Rows(0))
            Else
                ' When bCommecaa is set, the entry is not matched against rows. It is written to
                ' mu_commecaa of the last row, the flag is cleared so the next entry is matched
                ' again, and "ubic" is passed on.
                If Not bCommecaa Then
                    If dsMovi.Tables("MOVUBIC").Select("mu_codart = '" & strArtico & "' AND mu_commecap = " & NTSCInt(edComm.Text)).Length = 0 Then
                        lbComm.BackColor = Color.Red
                        SuonoErrore()
                        edComm.TextInt = 0
                        Exit Sub
                    Else
                        lCommeca = edComm.TextInt
                        edComm.TextInt = 0
                        ProssimaRichiestaColl("", dttDati.Rows(0))
                    End If
                Else
                    dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_commecaa") = NTSCInt(edComm.Text)
                    bCommecaa = False
                    edComm.TextInt = 0
                    ProssimaRichiestaColl("ubic", dttDati.Rows(0))
                End If
            End If

            MostraColonneEssenziali()

        Catch ex As Exception

            strRit = GestError(ex, Me, "", (Me.oApp.InfoError), (Me.oApp.ErrorLogFile), True)

        End Try
    End Sub

    Public Overridable Sub edMatr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edMatr.KeyDown
        Dim strRit As String
        Try

            If e.KeyCode <> Keys.Enter Then Exit Sub
            If edMatr.Text.Trim = "" Then Exit Sub

            If strStatus = "P" Then

                dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_matric") = edMatr.Text
                edMatr.Text = ""

                ProssimaRichiestaPrel("", dttDati.Rows(0))

            Else

                ' mu_matric is text, so the value is quoted in the filter.
                If dsMovi.Tables("MOVUBIC").Select("mu_codart = '" & strArtico & "' AND mu_matric = '" & NTSCStr(edMatr.Text) & "'").Length = 0 Then
                    ' Here the entry box itself turns red, not a label.
                    edMatr.BackColor = Color.Red
                    SuonoErrore()
                    edMatr.Text = ""
                    Exit Sub
                Else
                    strMatric = edMatr.Text
                    edMatr.Text = ""

                    ProssimaRichiestaColl("", dttDati.Rows(0))

                End If

            End If

            MostraColonneEssenziali()

        Catch ex As Exception

            strRit = GestError(ex, Me, "", (Me.oApp.InfoError), (Me.oApp.ErrorLogFile), True)

        End Try
    End Sub

    Public Overridable Sub edQta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edQta.KeyDown
        Dim decQta As Decimal
        Dim strRit As String
        Dim rowUom As DataRow

        Try

            If e.KeyCode <> Keys.Enter Then Exit Sub
            If edQta.Text.Trim = "" Then Exit Sub
            If Not IsNumeric(edQta.Text) Then Exit Sub
            ' Values above 9999999 ask for confirmation, defaulting to No. For example, 10000000
            ' prompts and 9999999 does not.
            If NTSCDec(edQta.Text) > 9999999 Then
                If Me.oApp.MsgBoxInfoYesNo_DefNo(Me.oApp.Tr(Me, 128959408623530808, "Si è scelto una quantità di " & edQta.Text & vbCrLf & "Continuare?")) = vbNo Then Exit Sub
            End If

            rowUom = dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1)
            ' mu_colli and mu_unmis are set before CalcolaQta runs. If CalcolaQta fails, the
            ' handler exits with those two written and mu_quant unchanged.
            rowUom.Item("mu_colli") = edQta.Text
            rowUom.Item("mu_unmis") = cbUm.SelectedValue
            If Not oCleMovi.CalcolaQta(NTSCStr(rowUom.Item("mu_codart")), NTSCDec(edQta.Text), cbUm.SelectedValue, decQta) Then Exit Sub
            ' mu_quant holds the figure converted by CalcolaQta from the typed amount and the
            ' unit.
            rowUom.Item("mu_quant") = decQta
            rowUom = Nothing
            ' The box is reset to 1, ready for the next entry.
            edQta.Text = "1"

            ' Quantity always follows the ProssimaRichiestaPrel path, whatever strStatus holds.
            ProssimaRichiestaPrel("", dttDati.Rows(0))

            MostraColonneEssenziali()

        Catch ex As Exception

            strRit = GestError(ex, Me, "", (Me.oApp.InfoError), (Me.oApp.ErrorLogFile), True)

        End Try
    End Sub

End Class
