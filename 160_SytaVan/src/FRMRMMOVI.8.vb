' Handles the input steps of a two-phase stock movement form: picking, when strStatus is "P", and
' placing for any other status. Pressing Enter in the location box checks the scanned location
' through oCleMovi and writes it into the newest MOVUBIC row when picking, or into grid rows when
' placing. It then saves through oCleMovi.SalvaMovi and asks for the next input through
' ProssimaRichiestaPrel or ProssimaRichiestaColl. Most step buttons cancel the current step with
' AnnullaPrel or AnnullaColl, chosen by strStatus. The Leave handlers pull focus back to an input
' box while its panel or error state is showing, and every handler passes exceptions to GestError.
Imports SytaVan.CLN__STD

Partial Public Class FRMRMMOVI
    Inherits FRM__CHIL

#Region "Gestione Interfaccia"
    ''' <summary>
    ''' Reacts only to Enter with non-blank text. In picking it works on the last MOVUBIC row; in
    ''' placing it works on grid rows. Any early Exit Sub leaves the movement unsaved and skips
    ''' MostraColonneEssenziali.
    ''' </summary>
    Public Overridable Sub edUbic_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edUbic.KeyDown
        Try
            ' Clears any red or yellow highlight from an earlier scan on every key press, so only
            ' the outcome of the current Enter stays visible.
            lbUbic.BackColor = Color.Transparent

            If e.KeyCode <> System.Windows.Forms.Keys.Enter Then Exit Sub
            If edUbic.Text.Trim = "" Then Exit Sub

            Dim FoundRow() As System.Data.DataRow
            Dim dttTemp As DataTable
            '
            If strStatus = "P" Then
                'FASE DI PRELIEVO
                '
                If Not oCleMovi.TrascoUbicaz(edUbic.Text, NTSCInt(edMagapar.Text), strStatus = "C") Then
                    ' TrascoUbicaz rejected the location for the source warehouse: the label turns
                    ' red, the box is emptied and a sound plays so the operator can scan again.
                    ' Inside this branch its third argument is always False.
                    lbUbic.BackColor = Color.Red
                    edUbic.Text = ""
                    SuonoErrore()
                    Exit Sub
                End If

                ' The stock check runs only if oCleMovi asks for it and the article row in dttDati
                ' has neither gesubic nor gesubicart set to "N".
                If oCleMovi.bControllaEsistenzaUbic Then
                    If NTSCStr(dttDati.Rows(0).Item("gesubic")) <> "N" And NTSCStr(dttDati.Rows(0).Item("gesubicart")) <> "N" Then
                        ' +++ controllo la giacenza ubicazione e, se la quantità presente in ubicazione + quella richiesta è maggiore della qta trovata -> info
                        dttTemp = Nothing
                        ' The newest MOVUBIC row is the movement being picked. If TrovaEsistUbic
                        ' returns False, the handler stops before anything is written.
                        If oCleMovi.TrovaEsistUbic(dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1), False, False, dttTemp) = False Then Exit Sub

                        ' Selects the stock row for the source warehouse and the scanned location
                        ' from the table that TrovaEsistUbic filled.
                        FoundRow = dttTemp.Select("xx_maga = " & edMagapar.Text & " AND xx_ubicaz = '" & NTSCStr(edUbic.Text) & "'")
                        ' Warns when no stock row matches or the stock is below the requested
                        ' quantity. For example, xx_quant 3 against mu_quant 5 gives 3 >= 5 =
                        ' False, so the warning is shown.
                        If (FoundRow.Length <> 0 AndAlso NTSCDec(FoundRow(0).Item("xx_quant")) >= NTSCDec(dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_quant"))) = False Then
                            ' strUltimaUbic holds the location the operator already accepted
                            ' despite low stock, so scanning the same location again skips the
                            ' question. It is cleared once a location has enough stock.
                            If strUltimaUbic <> edUbic.Text Then
                                lbUbic.BackColor = Color.Yellow
                                lbArtico.BackColor = Color.Yellow
                                SuonoErrore()
                                ' Any answer but Yes clears the highlights and leaves without
                                ' saving. Yes stores the location as accepted.
                                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129405981833022167, "L'ubicazione '|" & edUbic.Text & "|' non dispone di una quantità sufficiente." & vbCrLf & "Procedere ugualmente con il prelievo?")) <> Windows.Forms.DialogResult.Yes Then
                                    lbUbic.BackColor = Color.Transparent
                                    lbArtico.BackColor = Color.Transparent
                                    Exit Sub
                                Else
                                    strUltimaUbic = edUbic.Text
                                End If
                            End If
                        Else
                            strUltimaUbic = ""
                        End If
                        lbUbic.BackColor = Color.Transparent
                        lbArtico.BackColor = Color.Transparent
                    End If
                End If
                '
                If edUbic.Text <> "".PadLeft(12, "-"c) Then
                    ' Any location other than twelve dashes is written straight into mu_ubicazp.
                    ' Twelve dashes instead sends the row to GestioneUbicazioniP.
                    dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_ubicazp") = edUbic.Text
                    '
                Else
                    ' When GestioneUbicazioniP returns False, the pending row is deleted and
                    ' AcceptChanges removes it from the table outright, so it is not kept as a
                    ' pending delete. Then the next article is requested.
                    If Not oCleMovi.GestioneUbicazioniP(dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1), NTSCInt(edMagapar.Text)) Then
                        '
                        dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Delete()
                        dsMovi.Tables("MOVUBIC").AcceptChanges()
                        '
                        ProssimaRichiestaPrel("art", dttDati.Rows(0))
                        Exit Sub
                    End If
                End If
                '
                If VerificaGiacenzaLotto(dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1)) = False Then
                    ' A failed lot stock check leaves the row filled in but unsaved.
                    Exit Sub
                End If

                '
                If oCleMovi.SalvaMovi() = False Then
                    ' A failed save only shows a message; the flow still goes on to the next
                    ' prompt.
                    oApp.MsgBoxErr(oApp.Tr(Me, 128817732414375000, "Errore durante il salvataggio dei dati."))
                End If
                '
                If ckBestfit.Checked Then
                    ' Column widths are refitted only when the operator asked for it.
                    Me.grvMovi.BestFitColumns()
                End If
                edUbic.Text = ""
                'Commecaa PRELIEVO>>>
                If ckPrelColl.Checked AndAlso _
                    ((NTSCStr(dttDati.Rows(0).Item("gesubicdest")) = "S" AndAlso NTSCStr(dttDati.Rows(0).Item("gesubicart")) = "S") OrElse _
                     (NTSCStr(dttDati.Rows(0).Item("gescomm")) = "S" AndAlso ckCommecaa.Checked)) Then
                    ' In combined pick-and-place mode, when either destination location handling
                    ' or job handling applies, placing starts at once. lIDMovUB keeps the
                    ' mu_idmovub of the row just picked, and the next prompt is for a job or a
                    ' location.
                    cmdColloca_Click(Me, Nothing)
                    lIDMovUB = NTSCInt(dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_idmovub"))
                    If ckCommecaa.Checked Then
                        bCommecaa = True
                        ProssimaRichiestaColl("comm", dttDati.Rows(0))
                    Else
                        ProssimaRichiestaColl("ubic", dttDati.Rows(0))
                    End If
                Else
                    ' Otherwise picking goes on with the next article.
                    ProssimaRichiestaPrel("art", dttDati.Rows(0))
                End If
                'Commecaa <<< PRELIEVO
                '
            Else
                'FASE DI COLLOCAMENTO
                If Not oCleMovi.TrascoUbicaz(edUbic.Text, NTSCInt(edMagaDest.Text), strStatus = "C") Then
                    ' Placing checks the location against the destination warehouse. The third
                    ' argument is True only for status "C".
                    lbUbic.BackColor = Color.Red
                    edUbic.Text = ""
                    SuonoErrore()
                    Exit Sub
                End If
                '
                If ckCollvel.Checked Then
                    ' Fast placing, when ckCollvel is checked. Twelve dashes goes to
                    ' GestioneUbicazioniA instead of being used as a location.
                    If edUbic.Text <> "".PadLeft(12, "-"c) Then
                        ' In pallet mode, every grid row whose mu_ubicaza is blank or only dashes
                        ' gets this location and the destination warehouse and is marked done.
                        ' Trimming "-" makes twelve dashes count as blank.
                        If oCleMovi.bGeneraPallet Then
                            For i As Integer = 0 To Me.grvMovi.RowCount - 1
                                If NTSCStr(Me.grvMovi.GetDataRow(i).Item("mu_ubicaza")).Trim.Trim(New Char() {"-"c}) = "" Then
                                    Me.grvMovi.GetDataRow(i).Item("mu_ubicaza") = edUbic.Text
                                    Me.grvMovi.GetDataRow(i).Item("mu_magaz2") = edMagaDest.Text
                                    Me.grvMovi.GetDataRow(i).Item("xx_status") = "V"
                                    ' Opaque light green marks a completed row in the grid.
                                    Me.grvMovi.GetDataRow(i).Item("backcolor_row") = Color.FromArgb(255, 136, 255, 136).ToArgb
                                End If
                            Next
                        Else
                            ' Refuses a destination that matches both the source location and the
                            ' source warehouse of the focused row, except in job mode. And does
                            ' not short-circuit, so all three tests are evaluated.
                            If Not ckCommecaa.Checked And edUbic.Text = NTSCStr(Me.grvMovi.GetDataRow(Me.grvMovi.FocusedRowHandle).Item("mu_ubicazp")) _
                                And NTSCInt(edMagaDest.Text) = NTSCInt(Me.grvMovi.GetDataRow(Me.grvMovi.FocusedRowHandle).Item("mu_magaz1")) Then
                                lbUbic.BackColor = Color.Red
                                edUbic.Text = ""
                                SuonoErrore()
                                oApp.MsgBoxErr(oApp.Tr(Me, 129242667712600618, "Specificare un'ubicazione diversa da quella di partenza"))
                                Exit Sub
                            End If
                            Me.grvMovi.GetDataRow(Me.grvMovi.FocusedRowHandle).Item("mu_ubicaza") = edUbic.Text
                        End If
                    Else
                        If oCleMovi.GestioneUbicazioniA(Me.grvMovi.NTSGetCurrentDataRow, NTSCInt(edMagaDest.Text)) = False Then
                            ' L'OPERATORE HA PREMUTO ESC -> PASSO AL PROSSIMO ARTICOLO
                            '
                            ProssimaRichiestaColl("art", dttDati.Rows(0))
                            Exit Sub
                        End If
                    End If
                    ' Runs after both the pallet path and the single-row path, so the focused row
                    ' is always marked "V" with the destination warehouse.
                    Me.grvMovi.GetDataRow(Me.grvMovi.FocusedRowHandle).Item("mu_magaz2") = edMagaDest.Text
                    Me.grvMovi.GetDataRow(Me.grvMovi.FocusedRowHandle).Item("xx_status") = "V"
                    Me.grvMovi.GetDataRow(Me.grvMovi.FocusedRowHandle).Item("backcolor_row") = Color.FromArgb(255, 136, 255, 136).ToArgb
                Else
                    ' Non-fast placing works on row lRiga. With twelve dashes, mu_ubicaza is left
                    ' untouched, but the row is still marked done below.
                    If edUbic.Text <> "".PadLeft(12, "-"c) Then
                        If Not ckCommecaa.Checked And edUbic.Text = NTSCStr(Me.grvMovi.GetDataRow(lRiga).Item("mu_ubicazp")) _
                            And NTSCInt(edMagaDest.Text) = NTSCInt(Me.grvMovi.GetDataRow(lRiga).Item("mu_magaz1")) Then
                            lbUbic.BackColor = Color.Red
                            edUbic.Text = ""
                            SuonoErrore()
                            oApp.MsgBoxErr(oApp.Tr(Me, 129242668510110826, "Specificare un'ubicazione diversa da quella di partenza"))
                            Exit Sub
                        End If
                        Me.grvMovi.GetDataRow(lRiga).Item("mu_ubicaza") = edUbic.Text
                    End If
                    Me.grvMovi.GetDataRow(lRiga).Item("mu_magaz2") = edMagaDest.Text
                    Me.grvMovi.GetDataRow(lRiga).Item("xx_status") = "V"
                    Me.grvMovi.GetDataRow(lRiga).Item("backcolor_row") = Color.FromArgb(255, 136, 255, 136).ToArgb
                End If
                '
                If oCleMovi.SalvaMovi() = False Then
                    ' As in picking, a failed save is only reported.
                    oApp.MsgBoxErr(oApp.Tr(Me, 128818446860017569, "Errore durante il salvataggio dei dati."))
                End If
                '
                If ckBestfit.Checked Then
                    Me.grvMovi.BestFitColumns()
                End If
                edUbic.Text = ""

                If ckPrelColl.Checked Then
                    ' In combined mode, after placing the form returns to picking.
                    ProssimaRichiestaColl("", dttDati.Rows(0))
                    cmdPrelievo_Click(Me, Nothing)
                Else
                    If ckCollvel.Checked Then
                        ' Fast placing counts rows not yet marked "V". When none are left, the
                        ' prelievo, testata and piede buttons are enabled again. Otherwise it asks
                        ' for the next job or location.
                        FoundRow = dsMovi.Tables("MOVUBIC").Select("xx_status <> 'V'")
                        If FoundRow.Length = 0 Then
                            cmdPrelievo.Enabled = True
                            cmdTestata.Enabled = True
                            cmdPiede.Enabled = True
                        Else
                            If ckCommecaa.Checked Then
                                bCommecaa = True
                                ProssimaRichiestaColl("comm", dttDati.Rows(0))
                            Else
                                ProssimaRichiestaColl("ubic", dttDati.Rows(0))
                            End If
                        End If
                    Else
                        ' Non-fast placing moves on to the next article.
                        ProssimaRichiestaColl("art", dttDati.Rows(0))
                    End If
                End If
                '
            End If

            ' Reached only when no branch left early.
            Me.MostraColonneEssenziali()
            '
        Catch ex As Exception
            ' Any exception goes to GestError together with the form and the application's error
            ' settings.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Cancels the current step of the active phase. The same pattern is used by the size, lot,
    ''' serial and quantity buttons.
    ''' </summary>
    Public Overridable Sub cmdFase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFase.Click
        Try
            ' Clears the step label's highlight before cancelling.
            lbFase.BackColor = Color.Transparent
            If strStatus = "P" Then
                'FASE DI PRELIEVO
                AnnullaPrel()
            Else
                'FASE DI COLLOCAMENTO
                AnnullaColl()
            End If
            '
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same phase-based cancel as cmdFase, clearing lbTagl first.
    ''' </summary>
    Public Overridable Sub cmdTagl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTagl.Click
        Try
            lbTagl.BackColor = Color.Transparent
            If strStatus = "P" Then
                'FASE DI PRELIEVO
                AnnullaPrel()
            Else
                'FASE DI COLLOCAMENTO
                AnnullaColl()
            End If
            '
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Phase-based cancel without resetting any label colour.
    ''' </summary>
    Public Overridable Sub cmdLotto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLotto.Click
        Try
            If strStatus = "P" Then
                'FASE DI PRELIEVO
                AnnullaPrel()
            Else
                'FASE DI COLLOCAMENTO
                AnnullaColl()
            End If
            '
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' In picking this cancels the step. In placing it skips the job step instead of cancelling:
    ''' bCommecaa is reset, then set again only in fast mode with job handling, before the next
    ''' request.
    ''' </summary>
    Public Overridable Sub cmdComm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdComm.Click
        Try
            If strStatus = "P" Then
                'FASE DI PRELIEVO
                AnnullaPrel()
            Else
                'FASE DI COLLOCAMENTO
                bCommecaa = False
                ' Chooses the next prompt the same way the end of a placing Enter does.
                If ckCollvel.Checked Then
                    If ckCommecaa.Checked Then
                        bCommecaa = True
                        ProssimaRichiestaColl("comm", dttDati.Rows(0))
                    Else
                        ProssimaRichiestaColl("ubic", dttDati.Rows(0))
                    End If
                Else
                    ProssimaRichiestaColl("art", dttDati.Rows(0))
                End If
                '
                Me.MostraColonneEssenziali()
                If ckPrelColl.Checked Then
                    '
                    Me.grvMovi.FocusedRowHandle = Me.grvMovi.RowCount - 1
                    ' In combined mode the last grid row is focused and deleted, and the data is
                    ' saved only if the deletion happened.
                    If Me.grvMovi.NTSDeleteRigaCorrente(Me.dcMovi, False, Nothing) Then
                        oCleMovi.SalvaMovi()
                    End If
                    '
                    Me.MostraColonneEssenziali()
                End If
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Phase-based cancel for the serial number step.
    ''' </summary>
    Public Overridable Sub cmdMatr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMatr.Click
        Try
            If strStatus = "P" Then
                'FASE DI PRELIEVO
                AnnullaPrel()
            Else
                'FASE DI COLLOCAMENTO
                AnnullaColl()
            End If
            '
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Phase-based cancel for the quantity step.
    ''' </summary>
    Public Overridable Sub cmdQta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQta.Click
        Try
            If strStatus = "P" Then
                'FASE DI PRELIEVO
                AnnullaPrel()
            Else
                'FASE DI COLLOCAMENTO
                AnnullaColl()
            End If
            '
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Wired to cmdUbicaz. In placing, RejectChanges first throws away every unsaved change in
    ''' dsMovi, and then the next prompt is chosen as in cmdComm_Click.
    ''' </summary>
    Public Overridable Sub cmdUbic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUbicaz.Click
        Try
            If strStatus = "P" Then
                'FASE DI PRELIEVO
                AnnullaPrel()
                '
            Else
                'FASE DI COLLOCAMENTO
                Me.dsMovi.RejectChanges()
                '
                If ckCollvel.Checked Then
                    If ckCommecaa.Checked Then
                        bCommecaa = True
                        ProssimaRichiestaColl("comm", dttDati.Rows(0))
                    Else
                        ProssimaRichiestaColl("ubic", dttDati.Rows(0))
                    End If
                Else
                    ProssimaRichiestaColl("art", dttDati.Rows(0))
                End If
                '
                Me.MostraColonneEssenziali()
                ' As in cmdComm_Click, combined mode drops the last grid row and saves after a
                ' successful deletion.
                If ckPrelColl.Checked Then
                    '
                    Me.grvMovi.FocusedRowHandle = Me.grvMovi.RowCount - 1
                    If Me.grvMovi.NTSDeleteRigaCorrente(Me.dcMovi, False, Nothing) Then
                        oCleMovi.SalvaMovi()
                    End If
                    '
                    Me.MostraColonneEssenziali()
                End If
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' A red article label means the last article input failed, so focus is sent back to the
    ''' article box until it is fixed.
    ''' </summary>
    Public Overridable Sub edArtico_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edArtico.Leave
        Try
            If lbArtico.BackColor = Color.Red Then
                edArtico.Focus()
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' While the lot panel is shown, the operator cannot leave the lot box.
    ''' </summary>
    Public Overridable Sub edLotto_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edLotto.Leave
        Try
            If Me.pnLotto.Visible Then
                Me.edLotto.Focus()
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps focus in the job box while its panel is visible.
    ''' </summary>
    Public Overridable Sub edComm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edComm.Leave
        Try
            If Me.pnComm.Visible Then
                Me.edComm.Focus()
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps focus in the location box while its panel is visible, so the Enter handling above
    ''' stays reachable.
    ''' </summary>
    Public Overridable Sub edUbic_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edUbic.Leave
        Try
            If Me.pnUbicaz.Visible Then
                Me.edUbic.Focus()
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps focus in the quantity box while its panel is visible.
    ''' </summary>
    Public Overridable Sub edQta_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edQta.Leave
        Try
            If Me.pnQta.Visible Then
                Me.edQta.Focus()
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps focus in the serial box while its panel is visible.
    ''' </summary>
    Public Overridable Sub edMatr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edMatr.Leave
        Try
            If Me.pnMatr.Visible Then
                Me.edMatr.Focus()
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class
