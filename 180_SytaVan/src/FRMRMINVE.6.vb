' Drives a step-by-step data-entry form. Pressing Enter in a field checks the value, writes it
' into the first row of dttDati, resets the field and calls ProssimaRichiesta to move to the next
' prompt. MostraColonneEssenziali then refreshes the grid. The location field ends the cycle: it
' copies dttDati into oCleInve with the warehouse number from edMaga and the ckAggiungi flag, then
' calls SalvaInve. The button handlers switch between the pnFunz, pnInve and pnStrum panels, move
' through grvInve and grvInfo, and delete or split rows of the LISTSAR table in dsInve. Every
' handler sends its exceptions to GestError.
Imports SytaVan.CLN__STD

Partial Public Class FRMRMINVE
    Inherits FRM__CHIL

    ''' <summary>
    ''' Acts only on Enter. For example, "12" passes the numeric check and the COMMESS lookup, so
    ''' lsa_commeca becomes 12 and the field goes back to "0".
    ''' </summary>
    Public Overridable Sub edComm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles edComm.KeyDown
        Try

            '*** Controllo della commessa ***
            lbComm.BackColor = Color.Transparent
            ' The label is reset before the Enter test, so any keystroke clears the red mark left
            ' by an earlier failed entry.
            If e.KeyCode <> Keys.Enter Then Exit Sub

            ' Text that is not numeric marks the label red, sets the field to zero and plays the
            ' error sound, all in one chained statement.
            If Not IsNumeric(edComm.Text) Then lbComm.BackColor = Color.Red : edComm.TextInt = 0 : SuonoErrore() : Exit Sub
            ' A value of zero stops silently. The prompt stays on this field, and the row is left
            ' unchanged.
            If edComm.TextInt = 0 Then Exit Sub

            ' ValCodiceDb checks the typed code against COMMESS for the current company
            ' (DittaCorrente). On failure the field is zeroed and nothing is written to the row.
            If Not oMenu.ValCodiceDb(edComm.Text, DittaCorrente, "COMMESS", "N") Then
                lbComm.BackColor = Color.Red
                SuonoErrore()
                edComm.TextInt = 0
                Exit Sub
            End If

            ' The value is stored as an integer. Setting the field to "0" afterwards leaves it
            ' ready for the next entry.
            dttDati.Rows(0).Item("lsa_commeca") = NTSCInt(edComm.Text)
            edComm.Text = "0"
            ' ProssimaRichiesta gets an empty first argument here, while edUbic_KeyDown passes
            ' "art" or "ubic".
            ProssimaRichiesta("", dttDati.Rows(0))
            MostraColonneEssenziali()
        Catch ex As Exception

            ' GestError receives the exception, the form and the application's error-info and
            ' log-file settings. The same pattern ends every handler in this class.
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Blank or whitespace-only text is ignored. Any other text is stored as typed, without
    ''' trimming, in lsa_matric.
    ''' </summary>
    Public Overridable Sub edMatr_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles edMatr.KeyDown
        Try
            If e.KeyCode <> Keys.Enter Then Exit Sub
            If edMatr.Text.Trim = "" Then Exit Sub

            dttDati.Rows(0).Item("lsa_matric") = edMatr.Text
            edMatr.Text = ""
            ProssimaRichiesta("", dttDati.Rows(0))
            MostraColonneEssenziali()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Text that is not numeric is ignored silently here, with no red label and no sound, unlike
    ''' the commessa field.
    ''' </summary>
    Public Overridable Sub edQta_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles edQta.KeyDown
        Try
            If e.KeyCode <> Keys.Enter Then Exit Sub
            If edQta.Text.Trim = "" Then Exit Sub

            If Not IsNumeric(edQta.Text) Then Exit Sub
            ' Quantities above 9,999,999 need confirmation, and the dialog defaults to No. For
            ' example, "12000000" asks first, while "5" goes straight on.
            If NTSCDec(edQta.Text) > 9999999 Then
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128959405354659411, "Si è scelta una quantità di " & edQta.Text & vbCrLf & "Continuare?")) = DialogResult.No Then
                    Exit Sub
                End If
            End If

            With dttDati.Rows(0)
                Dim dblEsist As Decimal
                ' CalcolaQta receives the article code from the row, the typed quantity and the
                ' unit selected in cbUm. If it returns False, the row and the typed text are both
                ' left as they were.
                If oCleInve.CalcolaQta(NTSCStr(.Item("lsa_codart")), NTSCDec(edQta.Text), cbUm.SelectedValue, dblEsist) = False Then Exit Sub
                ' lsa_esist takes dblEsist as it stands after CalcolaQta.
                .Item("lsa_esist") = dblEsist
            End With

            ' The field is reset to "1" for the next entry rather than cleared.
            edQta.Text = "1"
            ProssimaRichiesta("", dttDati.Rows(0))
            MostraColonneEssenziali()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' This step closes the entry cycle: it validates the location, saves the row and chooses the
    ''' next prompt.
    ''' </summary>
    Public Overridable Sub edUbic_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles edUbic.KeyDown
        Try
            lbUbic.BackColor = Color.Transparent
            If e.KeyCode <> Keys.Enter Then Exit Sub

            ' An empty location never saves. With ckChiediQta checked nothing happens; otherwise
            ' the form goes back to the "art" prompt.
            If edUbic.Text.Trim = "" Then
                If ckChiediQta.Checked = True Then Exit Sub
                ProssimaRichiesta("art", dttDati.Rows(0))
                Exit Sub
            End If

            ' The location is checked by TrascoUbicaz against the warehouse number in edMaga. On
            ' failure the field is cleared and the label turns red.
            If Not oCleInve.TrascoUbicaz(edUbic.Text, NTSCInt(edMaga.Text)) Then
                lbUbic.BackColor = Color.Red
                edUbic.Text = "" : SuonoErrore() : Exit Sub
            End If

            ' A string of twelve dashes is stored as a single space; any other text is stored
            ' unchanged. For example, "------------" becomes " ".
            If edUbic.Text <> "".PadLeft(12, "-"c) Then
                dttDati.Rows(0).Item("lsa_ubicaz") = edUbic.Text
            Else
                dttDati.Rows(0).Item("lsa_ubicaz") = " "
            End If

            '*** Salva dati ***
            oCleInve.CopiaDati(dttDati, NTSCInt(edMaga.Text), ckAggiungi.Checked)
            ' If saving fails, only a message is shown. The grid refresh, the clearing of the
            ' field and the choice of next prompt still run.
            If Not oCleInve.SalvaInve Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128817732414375000, "Errore durante il salvataggio dei dati."))
            End If

            MostraColonneEssenziali()
            ' Column widths are refitted only when the ckBestfit option is checked.
            If ckBestfit.Checked Then grvInve.BestFitColumns()
            edUbic.Text = ""

            ' Trim makes the single space stored for a dash location count as blank. So
            ' "------------" leads to "art", as does a checked ckChiediQta; any other location
            ' keeps the "ubic" prompt for the next entry.
            If ckChiediQta.Checked = True Or NTSCStr(dttDati.Rows(0).Item("lsa_ubicaz")).Trim = "" Then
                ProssimaRichiesta("art", dttDati.Rows(0))
            Else
                ProssimaRichiesta("ubic", dttDati.Rows(0))
            End If
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' cmdFase and cmdTagl also clear their label's red mark before calling Annulla. The other step
    ''' buttons below call only Annulla.
    ''' </summary>
    Public Overridable Sub cmdFase_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFase.Click
        Try
            lbFase.BackColor = Color.Transparent
            Annulla()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdTagl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdTagl.Click
        Try
            lbTagl.BackColor = Color.Transparent
            Annulla()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Each of these buttons simply calls Annulla, with no field-specific work.
    ''' </summary>
    Public Overridable Sub cmdLotto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLotto.Click
        Try
            Annulla()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdComm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdComm.Click
        Try
            Annulla()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdMatr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdMatr.Click
        Try
            Annulla()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdQta_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdQta.Click
        Try
            Annulla()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdUbic_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUbicaz.Click
        Try
            Annulla()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Focus returns to the article field while its label is red, so the user cannot leave an
    ''' invalid code.
    ''' </summary>
    Public Overridable Sub edArtico_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles edArtico.Leave
        Try
            If lbArtico.BackColor = Color.Red Then edArtico.Focus()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Each Leave handler pulls focus back to its field while that field's panel is visible, which
    ''' keeps the user on the active prompt.
    ''' </summary>
    Public Overridable Sub edLotto_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles edLotto.Leave
        Try
            If pnLotto.Visible = True Then edLotto.Focus()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub edComm_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles edComm.Leave
        Try
            If pnComm.Visible = True Then edComm.Focus()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub edUbic_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles edUbic.Leave
        Try
            If pnUbicaz.Visible = True Then edUbic.Focus()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub edQta_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles edQta.Leave
        Try
            If pnQta.Visible = True Then edQta.Focus()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub edMatr_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles edMatr.Leave
        Try
            If pnMatr.Visible = True Then edMatr.Focus()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' The panel-switching buttons show one panel and hide the other, enabling only the visible
    ''' one. Here the form goes from pnInve back to pnFunz.
    ''' </summary>
    Public Overridable Sub cmdIndinve_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdIndinve.Click
        Try
            pnFunz.Visible = True : pnFunz.Enabled = True
            pnInve.Visible = False : pnInve.Enabled = False
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' These four buttons move the current row or column of grvInve. NTSMovePreviousColunn and
    ''' NTSMoveNextColunn are used under those names.
    ''' </summary>
    Public Overridable Sub cmdSuInve_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSuInve.Click
        Try
            grvInve.MovePrev()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdGiuInve_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGiuInve.Click
        Try
            grvInve.MoveNext()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdSxInve_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSxInve.Click
        Try
            grvInve.NTSMovePreviousColunn()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdDxInve_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDxInve.Click
        Try
            grvInve.NTSMoveNextColunn()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' The confirmation dialog defaults to No. The rows are deleted in dsInve first and SalvaInve
    ''' is called afterwards; its result is not checked, so no message appears on failure.
    ''' </summary>
    Public Overridable Sub cmdCancTutto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancTutto.Click
        Try
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128819503888529439, "ATTENZIONE!" & vbCrLf & "Sei sicuro di voler cancellare TUTTE le righe?")) = DialogResult.No Then
                Exit Sub
            End If

            For i As Integer = 0 To dsInve.Tables("LISTSAR").Rows.Count - 1
                dsInve.Tables("LISTSAR").Rows(i).Delete()
            Next
            oCleInve.SalvaInve()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdCancRiga_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancRiga.Click
        Try
            ' The save runs only when NTSDeleteRigaCorrente returns True. The columns are
            ' refreshed either way.
            If grvInve.NTSDeleteRigaCorrente(dcInve, True) Then
                oCleInve.SalvaInve()
            End If
            MostraColonneEssenziali()

        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Splits the selected row. The new quantity must be greater than zero and smaller than the
    ''' row's lsa_esist.
    ''' </summary>
    Public Overridable Sub cmdSpezza_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSpezza.Click
        Dim dttTmp As DataRow
        Dim strMsg As String = ""

        Try
            '*** Controllo Ubicazione ***
            If (grvInve.NTSGetCurrentDataRow Is Nothing) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129973549033565972, "Selezionare una riga per proseguire."))
                Exit Sub
            End If


            '*** Inserimento quantità ***
            dttTmp = grvInve.NTSGetCurrentDataRow
            ' The current lsa_esist value is shown inside the prompt as the upper limit.
            strMsg = oApp.InputBoxNew(oApp.Tr(Me, 128819534628380819, "Quantità da assegnare alla nuova riga (deve essere minore di |" & NTSCStr(dttTmp.Item("lsa_esist")) & "|)"), "")

            ' Dots are turned into commas before any check, so "3.5" is validated as "3,5".
            strMsg = strMsg.Replace(".", ",")
            ' The zero-or-less test and the comparison with lsa_esist below both convert to a
            ' decimal.
            If (Not IsNumeric(strMsg) Or NTSCDec(strMsg) <= 0) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128819534612906525, "Non è stato inserito un numero valido"))
                Exit Sub
            End If

            ' For example, with lsa_esist 10, an input of 3.5 is passed to Spezza, while 10 or 12
            ' is rejected because the new row must be smaller.
            If NTSCDec(strMsg) >= NTSCDec(dttTmp.Item("lsa_esist")) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128819534591805215, "La quantità specificata è superiore o uguale a quella prelevata"))
                Exit Sub
            End If

            '*** Spezza la riga ***
            If Not oCleInve.Spezza(NTSCInt(dttTmp.Item("lsa_codlsar")), NTSCInt(dttTmp.Item("lsa_riga")), NTSCDec(strMsg), dsInve) Then
                Exit Sub
            End If
            ' AcceptChanges commits every pending change in dsInve, not only the split. The
            ' binding is then rebuilt: dcInve points to LISTSAR again, and grInfo is bound to
            ' dcInve.
            dsInve.AcceptChanges()

            dcInve.DataSource = dsInve.Tables("LISTSAR")
            grInfo.DataSource = dcInve

            MostraColonneEssenziali()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' The form goes back from pnStrum to pnFunz.
    ''' </summary>
    Public Overridable Sub cmdIndstrum_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdIndstrum.Click
        Try
            pnStrum.Visible = False : pnStrum.Enabled = False
            pnFunz.Visible = True : pnFunz.Enabled = True
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdInve_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdInve.Click
        Try
            pnFunz.Visible = False : pnFunz.Enabled = False
            pnInve.Visible = True : pnInve.Enabled = True
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Needs a selected row. The article code is loaded into edArtiDett on the "info" panel before
    ''' the detail view is chosen.
    ''' </summary>
    Public Overridable Sub cmdDettArtico_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDettArtico.Click
        Try
            If grvInve.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129973554096387988, "Selezionare una riga per proseguire."))
                Exit Sub
            End If

            PannelloVisibile("info")
            edArtiDett.Text = NTSCStr(grvInve.NTSGetCurrentDataRow.Item("lsa_codart"))
            ' Calling the KeyDown handler with a synthetic Enter runs the same lookup as a code
            ' typed by the user.
            edArtiDett_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.Enter))

            ' strTipoDett selects which detail view opens automatically. Any other value leaves
            ' only the info panel with the article loaded.
            Select Case strTipoDett
                Case "I" : cmdInfoArticolo_Click(Me, Nothing)
                Case "U" : cmdEsisubic_Click(Me, Nothing)
                Case "A" : cmdEsistenza_Click(Me, Nothing)
                Case "B" : cmdBarcode_Click(Me, Nothing)
            End Select
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdStrum_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdStrum.Click
        Try
            pnFunz.Visible = False : pnFunz.Enabled = False
            pnStrum.Visible = True : pnStrum.Enabled = True
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' The options panel is shown first. RejectChanges then discards every uncommitted change in
    ''' dsInve.
    ''' </summary>
    Public Overridable Sub cmdOpz_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOpz.Click
        Try
            PannelloVisibile("opzi")
            dsInve.RejectChanges()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' These four buttons give grvInfo the same navigation that grvInve has.
    ''' </summary>
    Public Overridable Sub cmdSuInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSuInfo.Click
        Try
            grvInfo.MovePrev()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdGiuInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGiuInfo.Click
        Try
            grvInfo.MoveNext()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdSxInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSxInfo.Click
        Try
            grvInfo.NTSMovePreviousColunn()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdDxInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDxInfo.Click
        Try
            grvInfo.NTSMoveNextColunn()
        Catch ex As Exception

            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

End Class
