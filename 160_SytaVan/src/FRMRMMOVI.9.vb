' Button handlers for a movement-entry form built on FRM__CHIL, all working against the current
' row of grvMovi and the MOVUBIC table of dsMovi. Two handlers open child forms through
' oMenu.RunChild, passing values in a fresh CLE__CLDP held in oCallParams. When
' bSelezionaUbicDaGiacenza is set, they copy the location the child left in strPar3 into edUbic
' and replay an Enter key on it. Delete and split handlers change dsMovi and hand persistence to
' oCleMovi. The three detail handlers fill grInfo from an oCleMovi lookup and record which one ran
' in strTipoDett, so cmdDettArtico_Click can repeat it; every handler sends exceptions to
' GestError.
Partial Public Class FRMRMMOVI
    Inherits FRM__CHIL

    Public Overridable Sub cmdSiub_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiub.Click
        Try

            oCallParams = New CLE__CLDP

            ' With status "P", the location typed in edUbic is cut back by one level before it is
            ' passed on. Otherwise no location is sent and strArtico is used as the article.
            If strStatus = "P" Then
                ' Padding to 12 dashes lets every Substring below succeed on short input, and
                ' characters past the twelfth are never read. The five segments are 2, 2, 3, 3 and
                ' 2 characters wide.
                Dim strUNI As String = edUbic.Text.PadRight(12, "-"c)
                Dim ubizona As String = strUNI.Substring(0, 2)
                Dim ubicorsia As String = strUNI.Substring(2, 2)
                Dim ubipiano As String = strUNI.Substring(4, 3)
                Dim ubiposizione As String = strUNI.Substring(7, 3)
                Dim ubisottoposizione As String = strUNI.Substring(10, 2)

                ' Only the rightmost segment holding something other than dashes is blanked.
                ' Example: "A1B2003004" pads to "A1B2003004--", the last segment is all dashes, so
                ' "004" is cleared and strPar1 becomes "A1B2003-----". An all-dash input passes
                ' through unchanged.
                If ubisottoposizione.Trim("-"c) <> "" Then
                    ubisottoposizione = ""
                Else
                    If ubiposizione.Trim("-"c) <> "" Then
                        ubiposizione = ""
                    Else
                        If ubipiano.Trim("-"c) <> "" Then
                            ubipiano = ""
                        Else
                            If ubicorsia.Trim("-"c) <> "" Then
                                ubicorsia = ""
                            Else
                                If ubizona.Trim("-"c) <> "" Then
                                    ubizona = ""
                                End If
                            End If
                        End If
                    End If
                End If

                oCallParams.strPar1 = (ubizona & ubicorsia & ubipiano & ubiposizione & ubisottoposizione).PadRight(12, "-"c)
                ' The article comes from the last row of MOVUBIC. With an empty table the index is
                ' -1, which throws and ends in the Catch below.
                oCallParams.strPar2 = NTSCStr(dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1)("mu_codart"))
            Else
                oCallParams.strPar1 = ""
                oCallParams.strPar2 = strArtico
            End If

            ' NTSCInt converts the destination warehouse text into an integer, and the best-fit
            ' checkbox goes along as bPar1.
            oCallParams.dPar1 = NTSCInt(edMagaDest.Text)
            oCallParams.bPar1 = ckBestfit.Checked

            oMenu.RunChild("SytaVan", "FRMRMSIUB", oApp.Tr(Me, 128885197022015890, "Situazione"), DittaCorrente, "", "BNRMSIUB", oCallParams, Nothing, True, True)
            ' strPar3 is read as soon as RunChild returns. A non-blank value replaces edUbic, and
            ' edUbic_KeyDown is then run with edUbicaz as sender and an Enter key, as if the user
            ' had confirmed the field.
            If bSelezionaUbicDaGiacenza Then
                If oCallParams.strPar3.Trim <> "" Then
                    edUbic.Text = oCallParams.strPar3
                    edUbic_KeyDown(edUbicaz, New KeyEventArgs(Keys.Enter))
                End If
            End If
        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdGiub_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGiub.Click
        Try

            oCallParams = New CLE__CLDP

            oCallParams.strPar1 = ""
            oCallParams.dPar1 = NTSCInt(edMagaDest.Text)
            oCallParams.bPar1 = ckBestfit.Checked
            ' strPar3 is cleared before the call, so the value checked afterwards is whatever the
            ' child left there.
            oCallParams.strPar3 = ""

            oMenu.RunChild("SytaVan", "FRMRMGIUB", oApp.Tr(Me, 128885197050919550, "Giacenza"), DittaCorrente, "", "BNRMGIUB", oCallParams, Nothing, True, True)
            If bSelezionaUbicDaGiacenza Then
                If oCallParams.strPar3.Trim <> "" Then
                    edUbic.Text = oCallParams.strPar3
                    edUbic_KeyDown(edUbicaz, New KeyEventArgs(Keys.Enter))
                End If
            End If
        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdIndmovi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdIndmovi.Click
        Try
            ' Each panel's Enabled state changes together with its Visible state, so the panel
            ' that is hidden also stops taking input.
            pnFunz.Visible = True
            pnFunz.Enabled = True
            pnMovi.Visible = False
            pnMovi.Enabled = False
        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdSuMovi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSuMovi.Click
        Try

            grvMovi.MovePrev()

        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdGiuMovi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGiuMovi.Click
        Try

            grvMovi.MoveNext()

        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdSxMovi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSxMovi.Click
        Try

            grvMovi.NTSMovePreviousColunn()

        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdDxMovi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDxMovi.Click
        Try

            grvMovi.NTSMoveNextColunn()

        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' The confirmation defaults to No. Any answer other than No goes on to delete.
    ''' </summary>
    Public Overridable Sub cmdCancTutto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancTutto.Click
        Try

            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128819503888529439, "ATTENZIONE!" & vbCrLf & _
                                          "Sei sicuro di voler cancellare TUTTE le righe?")) = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            ' Rows are marked for deletion by index from first to last. SalvaMovi is then called
            ' once for the whole batch.
            For intCont As Integer = 0 To dsMovi.Tables("MOVUBIC").Rows.Count - 1
                dsMovi.Tables("MOVUBIC").Rows(intCont).Delete()
            Next
            oCleMovi.SalvaMovi()
        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdCancRiga_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancRiga.Click
        Try
            ' Saving happens only when the grid reports that the row was actually deleted. The
            ' column layout is refreshed in either case.
            If grvMovi.NTSDeleteRigaCorrente(dcMovi, True, Nothing) Then oCleMovi.SalvaMovi()
            MostraColonneEssenziali()
        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Splits the current row so that a user-given quantity goes to a new row. The work is done by
    ''' oCleMovi.Spezza, and this handler then rebinds and redraws the grid.
    ''' </summary>
    Public Overridable Sub cmdSpezza_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSpezza.Click
        Dim dtrMovi As DataRow
        Dim strQuant As String = ""
        Try
            If grvMovi.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129973551465505716, "Selezionare una riga per proseguire."))
                Exit Sub
            End If

            dtrMovi = grvMovi.NTSGetCurrentDataRow

            ' Rows with a mu_idpall value or a mu_ubicaza value are refused, so only rows that
            ' have neither can be split.
            If NTSCStr(dtrMovi("mu_idpall")).Trim <> "" Or NTSCStr(dtrMovi("mu_ubicaza")).Trim <> "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128819536588145447, "La riga da spezzare non deve essere di una Unità di Carico o essere già collocata."))
                Exit Sub
            End If

            strQuant = oApp.InputBoxNew(oApp.Tr(Me, 128819534628380819, "Quantità da assegnare alla nuova riga (deve essere minore di |" & NTSCStr(dtrMovi("mu_quant")) & "|)"), "N", False)
            ' Dots become commas before the numeric checks, so "2.5" is tested as "2,5".
            strQuant = strQuant.Replace(".", ",")

            ' The quantity must be numeric and greater than zero, and strictly below mu_quant.
            ' With mu_quant 10, an entry of 0 or 10 is rejected and 4 is passed to Spezza.
            If Not IsNumeric(strQuant) Or NTSCDec(strQuant) <= 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128819534612906525, "Non è stato inserito un numero valido"))
                Exit Sub
            End If
            If NTSCDec(strQuant) >= NTSCDec(dtrMovi("mu_quant")) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128819534591805215, "La quantità specificata è superiore o uguale a quella prelevata"))
                Exit Sub
            End If

            ' If Spezza returns False, the grid and dataset are left as they are.
            If Not oCleMovi.Spezza(NTSCInt(dtrMovi("mu_idmovub")), NTSCDec(strQuant), dsMovi) Then Exit Sub

            dcMovi.DataSource = dsMovi.Tables("MOVUBIC")

            ' AcceptChanges clears the Added, Modified and Deleted states of every row in dsMovi.
            ' From then on the rows count as unchanged for any later save.
            dsMovi.AcceptChanges()
            ' The grid's data source is assigned again, and colours and visible columns are then
            ' reapplied to the new binding.
            grvMovi.GridControl.DataSource = dcMovi

            ImpostaColoriGriglia()
            MostraColonneEssenziali()

        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdIndstrum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdIndstrum.Click
        Try

            ' Returns from the pnStrum panel to the function panel.
            pnStrum.Visible = False
            pnStrum.Enabled = False

            pnFunz.Visible = True
            pnFunz.Enabled = True

        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdIndinfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdIndinfo.Click
        Try
            pnInfo.Visible = False
            pnInfo.Enabled = False

            pnFunz.Visible = True
            pnFunz.Enabled = True

            ' pnUbic is shown again here because cmdDettArtico_Click hides it.
            pnUbic.Visible = True

        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdEsistenza_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEsistenza.Click
        ' A new table and BindingSource are made on each call, so grInfo never shares a table with
        ' an earlier lookup.
        Dim dtab As New DataTable
        Dim bsrc As New BindingSource

        Try
            If grvMovi Is Nothing OrElse grvMovi.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' The caption holds the article code and mu_tctaglia. This view has no lot or commessa
            ' filter, so those controls are hidden.
            lbArticolo.Text = NTSCStr(grvMovi.NTSGetCurrentDataRow("mu_codart")) & " " & NTSCStr(grvMovi.NTSGetCurrentDataRow("mu_tctaglia"))
            ckInfoLotto.Visible = False
            ckInfoComm.Visible = False
            lbNLotto.Visible = False
            lbNComm.Visible = False

            ' When TrovaEsistArt returns False, grInfo keeps its previous content and columns, but
            ' the caption has already changed.
            If Not oCleMovi.TrovaEsistArt(grvMovi.NTSGetCurrentDataRow(), dtab) Then Exit Sub

            ' Only the warehouse and quantity columns are meaningful for this per-article view.
            xx_ubicaz.Visible = False
            xx_barcode.Visible = False
            xx_lotto.Visible = False
            xx_comm.Visible = False

            xx_maga.Visible = True
            xx_quant.Visible = True

            bsrc.DataSource = dtab
            dtab.AcceptChanges()
            grInfo.DataSource = bsrc

            If ckBestfit.Checked Then grvInfo.BestFitColumns()

            ' The green label marks which of the three detail views is shown, and strTipoDett
            ' stores the same choice for cmdDettArtico_Click.
            lbEsiart.BackColor = Color.Green
            lbUbiart.BackColor = Color.Transparent
            lbBarcode.BackColor = Color.Transparent

            strTipoDett = "A"

        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdEsisubic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEsisubic.Click
        Dim dtab As New DataTable
        Dim bsrc As New BindingSource

        Try

            If grvMovi Is Nothing OrElse grvMovi.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            lbArticolo.Text = NTSCStr(grvMovi.NTSGetCurrentDataRow("mu_codart")) & " " & NTSCStr(grvMovi.NTSGetCurrentDataRow("mu_tctaglia"))

            ' The lot checkbox and label appear only when mu_lotto is non-zero. The label shows
            ' xx_lottox and falls back to the raw mu_lotto when that is blank.
            If NTSCInt(grvMovi.NTSGetCurrentDataRow("mu_lotto")) <> 0 Then
                ' Positions are computed left to right: the lot checkbox starts where lbArticolo
                ' ends, and its label follows it.
                ckInfoLotto.Left = lbArticolo.Left + lbArticolo.Width
                lbNLotto.Text = NTSCStr(grvMovi.NTSGetCurrentDataRow("xx_lottox"))
                If lbNLotto.Text.Trim = "" Then lbNLotto.Text = NTSCStr(grvMovi.NTSGetCurrentDataRow("mu_lotto"))
                lbNLotto.Left = ckInfoLotto.Left + ckInfoLotto.Width
                ckInfoLotto.Visible = True
                lbNLotto.Visible = True
            Else
                ckInfoLotto.Visible = False
                lbNLotto.Visible = False
            End If
            If NTSCInt(grvMovi.NTSGetCurrentDataRow("mu_commecap")) <> 0 Then
                lbNComm.Text = NTSCStr(grvMovi.NTSGetCurrentDataRow("mu_commecap"))
                ' The commessa controls follow the lot label when it is shown, and otherwise sit
                ' directly after lbArticolo.
                If ckInfoLotto.Visible Then ckInfoComm.Left = lbNLotto.Left + lbNLotto.Width Else ckInfoComm.Left = lbArticolo.Left + lbArticolo.Width
                lbNComm.Left = ckInfoComm.Left + ckInfoComm.Width
                ckInfoComm.Visible = True
                lbNComm.Visible = True
            Else
                ckInfoComm.Visible = False
                lbNComm.Visible = False
            End If

            ' A checked box hides the matching column because the lookup then takes that value
            ' into account. Checked is read even when the box is hidden, so a state left from an
            ' earlier row still applies.
            If ckInfoLotto.Checked Then
                xx_lotto.Visible = False
            Else
                xx_lotto.Visible = True
            End If
            If ckInfoComm.Checked Then
                xx_comm.Visible = False
            Else
                xx_comm.Visible = True
            End If

            ' The two checkbox states go to TrovaEsistUbic together with the current row. On False
            ' the grid is left unchanged.
            If Not oCleMovi.TrovaEsistUbic(grvMovi.NTSGetCurrentDataRow(), ckInfoLotto.Checked, ckInfoComm.Checked, dtab) Then Exit Sub

            xx_barcode.Visible = False

            xx_maga.Visible = True
            xx_quant.Visible = True
            xx_ubicaz.Visible = True

            bsrc.DataSource = dtab
            dtab.AcceptChanges()
            grInfo.DataSource = bsrc

            If ckBestfit.Checked Then grvInfo.BestFitColumns()

            lbEsiart.BackColor = Color.Transparent
            lbUbiart.BackColor = Color.Green
            lbBarcode.BackColor = Color.Transparent

            strTipoDett = "U"
        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdBarcode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBarcode.Click
        Dim dtab As New DataTable
        Dim bsrc As New BindingSource
        Try
            If grvMovi Is Nothing OrElse grvMovi.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            lbArticolo.Text = NTSCStr(grvMovi.NTSGetCurrentDataRow("mu_codart")) & " " & NTSCStr(grvMovi.NTSGetCurrentDataRow("mu_tctaglia"))
            ckInfoLotto.Visible = False
            ckInfoComm.Visible = False
            lbNLotto.Visible = False
            lbNComm.Visible = False

            ' Bar codes are looked up by article code only. The filter set below then narrows them
            ' to the row's mu_tctaglia.
            If Not oCleMovi.TrovaBC(NTSCStr(grvMovi.NTSGetCurrentDataRow("mu_codart")), dtab) Then Exit Sub

            xx_ubicaz.Visible = False

            xx_maga.Visible = False
            xx_quant.Visible = False

            xx_barcode.Visible = True

            bsrc.DataSource = dtab
            dtab.AcceptChanges()
            grInfo.DataSource = bsrc

            ' The filter is applied after binding, and CStrSQL quotes the value for the filter
            ' expression. Rows whose bc_tagl differs stay in dtab but are not shown.
            bsrc.Filter = "bc_tagl = " & CStrSQL(grvMovi.NTSGetCurrentDataRow("mu_tctaglia"))

            If ckBestfit.Checked Then grvInfo.BestFitColumns()

            lbEsiart.BackColor = Color.Transparent
            lbUbiart.BackColor = Color.Transparent
            lbBarcode.BackColor = Color.Green

            strTipoDett = "B"
        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdDettArtico_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDettArtico.Click
        Try
            If grvMovi.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129973560488171610, "Selezionare una riga per proseguire."))
                Exit Sub
            End If

            pnInfo.Visible = False
            pnInfo.Enabled = False

            ' pnMenu and pnUbic are hidden so the information panel covers the form.
            ' cmdIndinfo_Click restores pnUbic but not pnMenu.
            pnMenu.Visible = False
            pnUbic.Visible = False

            pnInformazioni.Visible = True
            pnInformazioni.Enabled = True
            pnInformazioni.BringToFront()

            ' The last detail view is repeated for the current row. Its handler is called with a
            ' null event argument, which none of those handlers reads. Any other strTipoDett
            ' value, such as one never set, leaves grInfo as it was.
            Select Case strTipoDett
                Case "U"
                    cmdEsisubic_Click(Me, Nothing)
                Case "A"
                    cmdEsistenza_Click(Me, Nothing)
                Case "B"
                    cmdBarcode_Click(Me, Nothing)
            End Select

        Catch ex As Exception
            Dim strCatchErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

End Class
