' Event handlers for a retail sale-totals form, mostly writing user choices into the data tables
' and flags of oCleGsre and keeping the print-option checkboxes consistent. Sale and return
' ("Reso") print groups are handled by parallel pairs of CheckedChanged and Leave handlers: the
' group turns Crimson unless document or receipt printing is chosen, and the generate button is
' refreshed afterwards. The installment dialog and the promotion checkbox rely on call order:
' ApriScadenze must succeed before the dialog opens, and bNoCaricaPromo is held True only while
' the promotion fields are rewritten. Nearly every handler passes exceptions to CLN__STD.GestError
' instead of letting them propagate.
Imports Microsoft.VisualBasic.ControlChars
Imports System.Drawing.Printing

Partial Public Class FRMRETOTA
    Inherits FRM__CHIL

#Region "Variables"

    '=========================================================================================================

    '=========================================================================================================

#End Region

#Region "Events handles"
    '=========================================================================================================
    Public Overridable Sub cmdScadenze_Click(ByVal sender As Object, _
                  ByVal e As System.EventArgs) _
                  Handles cmdScadenze.Click
        ' oRecet is declared outside the Try so that Finally can dispose the dialog on every exit
        ' path, including early returns and exceptions.
        Dim nIndex As Integer = 0
        Dim oRecet As FRMREDTSC = Nothing

        Try
            ' The wait cursor covers ApriScadenze; if that returns False the method returns here
            ' and Finally restores the default cursor.
            Cursor = Cursors.WaitCursor
            If Not oCleGsre.ApriScadenze Then
                Return
            End If
            Cursor = Cursors.Default

            ' The modal dialog receives the same oCleGsre entity through InitEntity, so it starts
            ' from the form's current data.
            oRecet = NTSNewFormModal("FRMREDTSC")
            oRecet.Init(oMenu, Nothing, DittaCorrente, Nothing)
            oRecet.InitEntity(oCleGsre)

            oRecet.ShowDialog()
            ' When the dialog is cancelled (bOk False) nothing is copied back; Finally still
            ' disposes it.
            If Not oRecet.bOk Then
                Return
            End If

            ' Copies eight installment slots from the dialog's pnSpese controls into header row 0,
            ' pairing control and column names by suffix; for nIndex 3, cbEt_tippaga_3 goes to
            ' et_tippaga_3 and edEt_impsca_3 to et_impsca_3. An exception part-way leaves the
            ' slots already copied in place.
            For nIndex = 1 To 8
                oCleGsre.dttEt.Rows(0)("et_tippaga_" & nIndex.ToString) = _
                    CLN__STD.NTSCInt(CType(oRecet.pnSpese.Controls("cbEt_tippaga_" & nIndex.ToString), NTSComboBox).SelectedValue)
                ' An empty date box is stored as DBNull rather than an empty string, so the column
                ' holds no date for that slot.
                If CType(oRecet.pnSpese.Controls("edEt_datsca_" & nIndex.ToString), NTSTextBoxData).Text = "" Then
                    oCleGsre.dttEt.Rows(0)("et_datsca_" & nIndex.ToString) = DBNull.Value
                Else
                    oCleGsre.dttEt.Rows(0)("et_datsca_" & nIndex.ToString) = _
                        CType(oRecet.pnSpese.Controls("edEt_datsca_" & nIndex.ToString), NTSTextBoxData).Text
                End If
                oCleGsre.dttEt.Rows(0)("et_impsca_" & nIndex.ToString) = _
                    CLN__STD.NTSCDec(CType(oRecet.pnSpese.Controls("edEt_impsca_" & nIndex.ToString), NTSTextBoxNum).Text)
            Next

            ' The modified flag is raised only after all eight slots have been copied without
            ' error.
            oCleGsre.bModifCastScad = True

            ' Setting oRecet to Nothing after disposing keeps Finally from disposing the dialog a
            ' second time.
            oRecet.Dispose()
            oRecet = Nothing
        Catch ex As Exception
            ' GestError logs or shows the error; its returned string is not used further.
            Dim sErrorTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not oRecet Is Nothing Then
                oRecet.Dispose()
            End If
            oRecet = Nothing
            ' Resetting the cursor here covers the early return after a failed ApriScadenze as
            ' well as errors.
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Toggling screen printing does not alter any data; it only recomputes the state of the
    ''' generate button.
    ''' </summary>
    Public Overridable Sub ckPrnScreen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckPrnScreen.CheckedChanged
        Try
            Me.AggiornaPulsanteGenera()
        Catch ex As Exception
            Dim sErrorTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub ckScontrinoStampato_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckScontrinoStampato.CheckedChanged
        Try
            ' Stores the checkbox as "S" or "N" in tm_scostp of the first row of dttEtc.
            oCleGsre.dttEtc.Rows(0)("tm_scostp") = IIf(Me.ckScontrinoStampato.Checked, "S", "N")
        Catch ex As Exception
            Dim sErrorTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the same tm_scostp column as the sale-side checkbox, so whichever of the two changed
    ''' last sets the value.
    ''' </summary>
    Public Overridable Sub ckScontrinoStampatoReso_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckScontrinoStampatoReso.CheckedChanged
        Try
            oCleGsre.dttEtc.Rows(0)("tm_scostp") = IIf(Me.ckScontrinoStampatoReso.Checked, "S", "N")
        Catch ex As Exception
            Dim sErrorTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' The overprint choice is saved as a user setting, "-1" when checked and "0" when not, under
    ''' the key ReportStampaEtiSov.
    ''' </summary>
    Public Overridable Sub ckSovraccollo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckSovraccollo.CheckedChanged
        Try
            'su setting utente salvo anche stato sovraccollo.
            oMenu.SaveSettingBus("BSREGSRE", "RECENT", ".", "ReportStampaEtiSov", CLN__STD.NTSCStr(IIf(Me.ckSovraccollo.Checked, "-1", "0")), " ", ".S.", ".N.", ".N.")
        Catch ex As Exception
            Dim sErrorTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves ckPrnDoc, ckPrnScontrino and ckPrnNoFisc, but only the first two decide
    ''' the highlight.
    ''' </summary>
    Public Overridable Sub STAMPE_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckPrnDoc.CheckedChanged, _
         ckPrnScontrino.CheckedChanged, ckPrnNoFisc.CheckedChanged
        Dim dttaux As New DataTable
        Try

            ' If at least one of document or receipt printing is checked, the whole group is
            ' cleared to Transparent; otherwise it turns Crimson. Example: only ckPrnNoFisc
            ' checked still gives Crimson.
            If Me.ckPrnDoc.Checked = True Or Me.ckPrnScontrino.Checked = True Then
                Me.ckPrnDoc.BackColor = Color.Transparent
                Me.ckPrnScontrino.BackColor = Color.Transparent
                Me.ckPrnNoFisc.BackColor = Color.Transparent
                Me.ckPrnScreen.BackColor = Color.Transparent
                Me.ckScontrinoStampato.BackColor = Color.Transparent
                Me.lbBackColorStampe.BackColor = Color.Transparent
                Me.lbXx_scostp.BackColor = color.Transparent
            Else
                Me.lbBackColorStampe.BackColor = Color.Crimson
                Me.ckPrnDoc.BackColor = Color.Crimson
                Me.ckPrnScontrino.BackColor = Color.Crimson
                Me.ckScontrinoStampato.BackColor = Color.Crimson
                Me.ckPrnScreen.BackColor = Color.Crimson
                Me.lbXx_scostp.BackColor = color.Crimson
                    Me.ckPrnNoFisc.BackColor = Color.Crimson

            End If

            ' Screen preview follows document printing: under IsBis it is locked and forced to
            ' match ckPrnDoc; otherwise it is enabled and may be preset from a personal setting.
            ' With no document printing, preview is disabled and cleared.
            If Me.ckPrnDoc.Checked = True Then
                If CLN__STD.IsBis() Then
                    Me.ckPrnScreen.Enabled = False
                    Me.ckPrnScreen.Checked = Me.ckPrnDoc.Checked
                Else
                    Me.ckPrnScreen.Enabled = True
                    ' And does not short-circuit, so LeggiPers runs even when the preview is
                    ' already checked; only the assignment of the setting's "val" depends on both
                    ' conditions.
                    If Me.ckPrnScreen.Checked = False And oCleGsre.LeggiPers("RetailStpVideoSel", dttaux) Then
                        Me.ckPrnScreen.Checked = dttaux.Rows(0)("val")
                    End If
                End If
            Else
                Me.ckPrnScreen.Enabled = False
                Me.ckPrnScreen.Checked = False
            End If

            ' The "receipt already printed" checkbox appears only when receipt printing is
            ' available (enabled and visible) but not chosen; showing goes through GctlSetVisible,
            ' hiding sets Visible directly.
            If Me.ckPrnScontrino.Checked = False And Me.ckPrnScontrino.Enabled = True And Me.ckPrnScontrino.Visible = True Then
                GctlSetVisible(Me.ckScontrinoStampato)
            Else
                Me.ckScontrinoStampato.Visible = False
            End If

            ' The generate button is refreshed last, after the preview and receipt checkboxes have
            ' settled.
            Me.AggiornaPulsanteGenera()
        Catch ex As Exception
            Dim sErrorTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' On leaving a print checkbox only the Crimson/Transparent highlight is re-applied, with the
    ''' same rule as the CheckedChanged handler.
    ''' </summary>
    Public Overridable Sub STAMPE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckPrnDoc.Leave, _
        ckPrnScontrino.Leave, ckPrnNoFisc.Leave
        Try
            If Me.ckPrnDoc.Checked = True Or Me.ckPrnScontrino.Checked = True Then
                Me.ckPrnDoc.BackColor = Color.Transparent
                Me.ckPrnScontrino.BackColor = Color.Transparent
                Me.ckPrnNoFisc.BackColor = Color.Transparent
                Me.ckPrnScreen.BackColor = Color.Transparent
                Me.ckScontrinoStampato.BackColor = Color.Transparent
                Me.lbBackColorStampe.BackColor = Color.Transparent
                Me.lbXx_scostp.BackColor = color.Transparent

            Else
                Me.lbBackColorStampe.BackColor = Color.Crimson
                Me.ckPrnDoc.BackColor = Color.Crimson
                Me.ckPrnScontrino.BackColor = Color.Crimson
                Me.ckScontrinoStampato.BackColor = Color.Crimson
                Me.ckPrnScreen.BackColor = Color.Crimson
                Me.lbXx_scostp.BackColor = color.Crimson
                    Me.ckPrnNoFisc.BackColor = Color.Crimson
            End If


        Catch ex As Exception
            Dim sErrorTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Return-side mirror of STAMPE_CheckedChanged; unlike the sale side, the preview checkbox
    ''' ckPrnScreenReso is itself one of the handled senders.
    ''' </summary>
    Public Overridable Sub STAMPERESO_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckPrnScontrinoReso.CheckedChanged, _
        ckPrnScreenReso.CheckedChanged, ckPrnDocReso.CheckedChanged
        Dim dttaux As New DataTable
        Try

            If Me.ckPrnDocReso.Checked = True Or Me.ckPrnScontrinoReso.Checked = True Then
                Me.ckPrnDocReso.BackColor = Color.Transparent
                Me.ckPrnScontrinoReso.BackColor = Color.Transparent
                Me.ckPrnScreenReso.BackColor = Color.Transparent
                Me.ckScontrinoStampatoReso.BackColor = Color.Transparent
                Me.lbBackColorStampeReso.BackColor = Color.Transparent

                Me.lbXx_scostp_reso.BackColor = color.Transparent
            Else
                Me.lbBackColorStampeReso.BackColor = Color.Crimson
                Me.ckPrnDocReso.BackColor = Color.Crimson
                Me.ckPrnScontrinoReso.BackColor = Color.Crimson
                Me.ckScontrinoStampatoReso.BackColor = Color.Crimson
                Me.ckPrnScreenReso.BackColor = Color.Crimson
                Me.lbXx_scostp_reso.BackColor = color.Crimson
            End If

            If Me.ckPrnDocReso.Checked = True Then
                If CLN__STD.IsBis() Then
                    Me.ckPrnScreenReso.Enabled = False
                    Me.ckPrnScreenReso.Checked = Me.ckPrnDocReso.Checked
                Else
                    Me.ckPrnScreenReso.Enabled = True
                    ' The sender check keeps the personal setting from re-checking the preview
                    ' immediately after the user has unchecked ckPrnScreenReso itself.
                    If Me.ckPrnScreenReso.Checked = False And Not sender Is Me.ckPrnScreenReso And oCleGsre.LeggiPers("RetailStpVideoSel", dttaux) Then
                        Me.ckPrnScreenReso.Checked = dttaux.Rows(0)("val")
                    End If
                End If

            Else
                ' Clearing Checked here raises CheckedChanged for ckPrnScreenReso and re-enters
                ' this handler; it takes this same branch, finds the value already False and
                ' raises nothing more.
                Me.ckPrnScreenReso.Enabled = False
                Me.ckPrnScreenReso.Checked = False
            End If

            'devo vedere qua se visibile
            Me.ckScontrinoStampatoReso.Visible = Not Me.ckPrnScontrinoReso.Checked And Me.ckPrnScontrinoReso.Enabled And Me.ckPrnScontrinoReso.Visible

            ' Refreshes the return-side generate button, separate from the sale-side one.
            Me.AggiornaPulsanteGeneraReso()
        Catch ex As Exception
            Dim sErrorTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Re-applies only the return-group highlight when focus leaves one of its checkboxes.
    ''' </summary>
    Public Overridable Sub STAMPERESO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckPrnDocReso.Leave, _
ckPrnScontrinoReso.Leave, ckPrnScreenReso.Leave
        Try
            If Me.ckPrnDocReso.Checked = True Or Me.ckPrnScontrinoReso.Checked = True Then
                Me.ckPrnDocReso.BackColor = Color.Transparent
                Me.ckPrnScontrinoReso.BackColor = Color.Transparent

                Me.ckPrnScreenReso.BackColor = Color.Transparent
                Me.ckScontrinoStampatoReso.BackColor = Color.Transparent
                Me.lbBackColorStampeReso.BackColor = Color.Transparent
                Me.lbXx_scostp_reso.BackColor = color.Transparent
            Else
                Me.lbBackColorStampeReso.BackColor = Color.Crimson
                Me.ckPrnDocReso.BackColor = Color.Crimson
                Me.ckPrnScontrinoReso.BackColor = Color.Crimson
                Me.ckScontrinoStampatoReso.BackColor = Color.Crimson
                Me.ckPrnScreenReso.BackColor = Color.Crimson
                Me.lbXx_scostp_reso.BackColor = color.Crimson
            End If
        Catch ex As Exception
            Dim sErrorTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Bold text flags that the change option is active; a new Font is built from the current one
    ''' on each toggle.
    ''' </summary>
    Public Overridable Sub ckUsaResto_CheckedChanged(ByVal sender As Object, _
                                     ByVal e As System.EventArgs) Handles ckUsaResto.CheckedChanged
        Try
            If Me.ckUsaResto.Checked = True Then
                Me.ckUsaResto.Font = New Font(Me.ckUsaResto.Font, FontStyle.Bold)
            Else
                Me.ckUsaResto.Font = New Font(Me.ckUsaResto.Font, FontStyle.Regular)
            End If

        Catch ex As Exception
            Dim sErrorTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Any change in whether receipt printing is enabled makes the non-fiscal print option
    ''' re-evaluate through AbilitaStampaNonFiscale.
    ''' </summary>
    Public Overridable Sub ckPrnScontrino_Enabled(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) Handles ckPrnScontrino.EnabledChanged
        Try
            Me.AbilitaStampaNonFiscale()
        Catch ex As Exception
            Dim sErrorTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub ckPromoAbil_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckPromoAbil.CheckedChanged
        Try
            ' Changes before the form's first activation are ignored, so setting the checkbox
            ' while loading does not reload promotions.
            If Me.NTSActiveFirstOccured = False Then Return
            ' bNoCaricaPromo is True while the date and time fields are rewritten, and cleared
            ' before the explicit reload and recalculation; Finally clears it again if an error
            ' interrupts.
            oCleGsre.bNoCaricaPromo = True

            If Me.ckPromoAbil.Checked Then
                ' Checked: promotion date fixed to 1 Jan 1900 and hour "0", with both fields
                ' disabled. Unchecked: current date, and hour written as hour, comma, then the
                ' minute passed through strSuffisso00.
                Me.edEt_datpromo.NTSTextDB = New DateTime(1900, 1, 1).ToShortDateString
                Me.edEt_orpromo.NTSTextDB = "0"
                Me.edEt_datpromo.Enabled = False
                Me.edEt_orpromo.Enabled = False
            Else
                Me.edEt_datpromo.NTSTextDB = Now.ToShortDateString
                Me.edEt_orpromo.NTSTextDB = Now.Hour & "," & oCleGsre.strSuffisso00(Now.Minute)
                GctlSetVisEnab(Me.edEt_datpromo, False)
                GctlSetVisEnab(Me.edEt_orpromo, False)
            End If

            oCleGsre.bNoCaricaPromo = False
            oCleGsre.CaricaPromozioni()
            oCleGsre.CalcolaPromozioni(True, True)
        Catch ex As Exception
            Dim sErrorTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            oCleGsre.bNoCaricaPromo = False
        End Try
    End Sub

    Public Overridable Sub ckAcconto_CheckedChanged(ByVal sender As Object, _
                                         ByVal e As System.EventArgs) Handles ckAcconto.CheckedChanged
        Dim dttaux As New DataTable
        Try
            ' Any dttEc row with xxo_gift = 'S' blocks an advance; unchecking here raises
            ' CheckedChanged again, and that nested run sees Checked False.
            If oCleGsre.dttEc.Select("xxo_gift = 'S'").Length > 0 And Me.ckAcconto.Checked = True Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130029762626649944, "Non è possibile creare acconti in presenza di Gift Card"))
                Me.ckAcconto.Checked = False
            End If
            SetTipoBF()
            ' bFatturaAcconto takes the final checkbox state, after any reset for gift cards.
            oCleGsre.bFatturaAcconto = Me.ckAcconto.Checked
            ' Enabling of cmdPaga1 comes from the personal setting RetailPaga2Enab whenever it can
            ' be read.
            If oCleGsre.LeggiPers("RetailPaga2Enab", dttaux) Then
                Me.cmdPaga1.Enabled = dttaux.Rows(0)("val")
            End If
            ' With bPaga1Riba, the whole amount due moves to edEt_pagato2 and edEt_pagato is
            ' zeroed.
            If oCleGsre.bPaga1Riba Then
                Me.edEt_pagato2.NTSTextDB = Me.edXx_dapagare.Text
                Me.edEt_pagato.NTSTextDB = "0.00"
            End If
        Catch ex As Exception
            Dim sErrorTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edOperat_KeyDown(ByVal sender As Object, _
                         ByVal e As System.Windows.Forms.KeyEventArgs) Handles edOperat.KeyDown
        Try
            ' Enter validates at once; ValidatedAndChanged also validates, so a single entry can
            ' trigger ValidaOperatore twice.
            If e.KeyCode = Keys.Enter Then
                oCleGsre.ValidaOperatore(edOperat.Text)
            End If

        Catch ex As Exception
            Dim sErrorTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edOperat_ValidatedAndChanged(ByVal sender As Object, _
                                         ByVal e As System.EventArgs) Handles edOperat.ValidatedAndChanged
        Try
            oCleGsre.ValidaOperatore(edOperat.Text)
        Catch ex As Exception
            Dim sErrorTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Turns a percentage into an absolute et_abbuono, taken on xx_dapagare plus the current
    ''' abbuono. Example: xx_dapagare 90, et_abbuono 10, 5% gives (90+10)*5/100 = 5.00, rounded to 2
    ''' decimals.
    ''' </summary>
    Public Overridable Sub edPercAbbuono_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPercAbbuono.ValidatedAndChanged
        Try
            ' A zero percentage exits without touching et_abbuono.
            If CLN__STD.NTSCDec(edPercAbbuono.Text) = 0 Then Exit Sub
            oCleGsre.dttEt.Rows(0)("et_abbuono") = CLN__STD.ArrDbl( _
                    ((CLN__STD.NTSCDec(oCleGsre.dttEt.Rows(0)("xx_dapagare")) + _
                    CLN__STD.NTSCDec(oCleGsre.dttEt.Rows(0)("et_abbuono"))) * _
                    CLN__STD.NTSCDec(edPercAbbuono.Text)) / 100, 2)
            ' Resetting the box to "0" means a later validation hits the zero exit instead of
            ' applying the percentage again.
            edPercAbbuono.Text = "0"
        Catch ex As Exception
            Dim sErrorTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tcPaga_SelectedPageChanged(ByVal sender As Object, _
                             ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) _
                             Handles tcPaga.SelectedPageChanged
        Try
            ' While bBloccoTotali is set, page 0 cannot be selected; the control is sent back to
            ' the page it came from.
            If tcPaga.SelectedTabPageIndex = 0 And bBloccoTotali Then
                tcPaga.SelectedTabPage = e.PrevPage
            End If
        Catch ex As Exception
            Dim sErrorTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edEt_totcoll_KeyPress(ByVal sender As Object, _
                            ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                            Handles edEt_totcoll.KeyPress
        ' Enter leaves bCalcolaColli as it is; any other key clears it.
        If e.KeyChar = Chr(Keys.Enter) Then
        Else
            oCleGsre.bCalcolaColli = False
        End If
    End Sub
    ''' <summary>
    ''' Also handles edEt_oriniz; any key except Enter clears bCalcolaPesoNetto.
    ''' </summary>
    Public Overridable Sub edEt_pesonetto_KeyPress(ByVal sender As Object, _
                               ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                               Handles edEt_oriniz.KeyPress, edEt_pesonetto.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
        Else
            oCleGsre.bCalcolaPesoNetto = False
        End If
    End Sub
    Public Overridable Sub edEt_peso_KeyPress(ByVal sender As Object, _
                            ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                            Handles edEt_peso.KeyPress
        ' Any key except Enter clears bCalcolaPesoLordo.
        If e.KeyChar = Chr(Keys.Enter) Then
        Else
            oCleGsre.bCalcolaPesoLordo = False
        End If
    End Sub

    Public Overridable Sub edDatDoc_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDatDoc.Validated
        Try

            '23/05/2014 allineo data compilazione
            If CLN__STD.NTSCDate(Me.edEt_datcom.Text) <> CLN__STD.NTSCDate(Me.edDatDoc.Text) Then
                Me.edEt_datcom.NTSTextDB = Me.edDatDoc.Text
            End If


        Catch ex As Exception
            Dim sErrorTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    '=========================================================================================================
#End Region

End Class
