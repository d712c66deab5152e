' Event handlers for the header controls of the FRMVEBOLL document form. They react to validation,
' key presses, check and selection changes, and tab switches by enabling, showing, clearing or
' filling related controls, and they hand checks, saves and totals to the business object
' oCleBoll. Most handlers read form-level state shared with the rest of the partial class:
' oCleBoll, the dsBoll dataset with its TESTA and CORPO tables, the load flag bInLoadDoc, the
' bContoCambiato/nUltContoZoom pair and the bInCambioTab re-entry guard. Exceptions in the guarded
' handlers go to GestErr instead of propagating.
Imports DevExpress.XtraTab
Imports DevExpress.Tile
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports StampaEtichette
Imports System
Imports PassDaIP

Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL

    ''' <summary>
    ''' Runs after the account code is validated. It re-checks whether the user may see the account,
    ''' opens the private registry for the private-customer account, sets the exchange-rate and
    ''' currency fields, offers the declaration-of-intent zoom once per newly chosen account, and
    ''' finally refreshes the withholding and detail fields.
    ''' </summary>
    Public Overridable Sub edEt_conto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_conto.Validated
        Dim sOldTipo As String = ""
        Dim oSmartDic As New CLE__CLDP
        Dim dsParam As DataSet = Nothing
        Try
            ' Nothing is done without a business object, while a document is loading, or when
            ' TESTA is missing or has no row, because later steps read TESTA row 0.
            If oCleBoll Is Nothing Then Exit Sub
            If bInLoadDoc Then Exit Sub
            If Not (Not dsBoll Is Nothing AndAlso dsBoll.Tables.Contains("TESTA")) OrElse dsBoll.Tables("TESTA").Rows.Count = 0 Then Exit Sub
            'controllo visibilità del conto
            If NTSCInt(edEt_conto.Text) = NTSCInt(edEt_conto.NTSOldValue) And NTSCInt(edEt_conto.Text) <> 0 Then
                'modificato già dal F8, il lead è stato verificato in ogni caso anche se non ha cliente inserito
            ElseIf oCleBoll.bModuloCRM And oCleBoll.bIsCRMUser Then
                ' A non-blank xx_tipo on the header row selects the per-type check. A blank one
                ' falls back to the generic permission flag bAmm.
                If NTSCStr(dsBoll.Tables("TESTA").Rows(0).Item("xx_tipo")).Trim <> "" Then
                    If NTSCStr(dsBoll.Tables("TESTA").Rows(0).Item("xx_tipo")) = "C" Then
                        ' Visibility for type "C" comes from the CRM lookup for the current lead.
                        ' Any other non-blank type skips the check entirely.
                        oCleBoll.bAccvis = oMenu.CercaAccessiCrmDaLead(DittaCorrente, oCleBoll.lLead, oCleBoll.bAccmod)
                        If Not oCleBoll.bAccvis Then
                            ' When access is denied, the account is reset to 0 and its description
                            ' label is cleared before the error is shown, so a hidden account
                            ' never stays on the document.
                            oCleBoll.bNonValidare = False
                            edEt_conto.Text = "0"
                            Me.lbXx_conto.Text = ""
                            oApp.MsgBoxErr(oApp.Tr(Me, 128776114797006000, "L'utente |'" & oApp.User.Nome & "'| NON è abilitato alla visualizzazione dei dati relativi al Cliente di questo documento."))
                        End If
                    End If
                Else
                    ' With a blank type, only users holding bAmm keep the account. Everyone else
                    ' gets the same reset to 0 as above.
                    If Not oCleBoll.bAmm Then
                        oCleBoll.bNonValidare = False
                        edEt_conto.Text = "0"
                        lbXx_conto.Text = ""
                        oApp.MsgBoxErr(oApp.Tr(Me, 128520466482044000, "L'utente |'" & oApp.User.Nome & "'| NON è abilitato alla visualizzazione dei dati relativi ai fornitori."))

                    End If
                End If
            End If

            ' The private-customer account (lConclpriv) opens the private registry for every
            ' document type except C, F and I. If the account was reset to 0 above, this only
            ' fires when lConclpriv is itself 0.
            If NTSCInt(edEt_conto.Text) = oCleBoll.lConclpriv And Not ((cbTipoDoc.SelectedValue = "C") Or (cbTipoDoc.SelectedValue = "F") Or (cbTipoDoc.SelectedValue = "I")) Then
                Call ApriAnagraficaPrivata(oCleBoll.bApriAnagraficaPrivata)
            End If

            ' The exchange rate is editable only when a currency is set; currency 0 means no
            ' foreign currency and keeps edEt_cambio disabled.
            If NTSCInt(edEt_valuta.Text) = 0 Then
                edEt_cambio.Enabled = False

            Else
                GctlSetEnable(edEt_cambio)
            End If

            ' Currency-dependent fields are recalculated only for a real, non-zero account.
            If edEt_conto.TextInt <> 0 Then
                SettaCampiValuta()
            End If

            ' The declaration zoom runs only in linking mode "0", with the tab strip visible, and
            ' only after the account has been flagged as changed.
            If oCleBoll.strTipoAggancioDic = "0" Then
                If tsBoll.Visible Then
                    If bContoCambiato Then
                        'Chiamo Zoom su dichiarazioni di intento nel caso in cui il cliente non sia privato, la tipologia di documento sia valida e the_pdich sia settato su NO
                        If NTSCInt(edEt_conto.Text) <> 0 And NTSCInt(edEt_conto.Text) <> nUltContoZoom Then
                            ' The condition above skips the zoom when the account is 0 or equals
                            ' nUltContoZoom, so validating the same account twice does not reopen
                            ' it.
                            With dsBoll.Tables("TESTA").Rows(0)
                                ' The header's own xx_tipo is preferred. Only when it is null or
                                ' blank is the type looked up from the account code through
                                ' RitornaTipoConto.
                                If .Item("xx_tipo").Equals(DBNull.Value) = False AndAlso NTSCStr(dsBoll.Tables("TESTA").Rows(0).Item("xx_tipo")).Trim <> "" Then
                                    sOldTipo = NTSCStr(dsBoll.Tables("TESTA").Rows(0).Item("xx_tipo"))
                                Else
                                    sOldTipo = oCleBoll.RitornaTipoConto(NTSCInt(edEt_conto.Text))
                                End If

                                'Se collegamento magazzino con la contabilità è attivo e il campo ana_dichinte è uguale a "S" oppure il collegamento magazzino - gestione delle dichiarazioni è attivo e il campo ana_dichinte è uguale a "C" e sono riferite ad un cliente o analogamente "F" e sono riferite ad un fornitore allora posso aprire lo zoom delle dichiarazioni di intento.
                                If (oCleBoll.lModuliSupDittaDitt And 2097152) <> 0 And (oCleBoll.strTipoCollegamento_MG_DI = "S" Or (oCleBoll.strTipoCollegamento_MG_DI = "C" And sOldTipo = "C") Or (oCleBoll.strTipoCollegamento_MG_DI = "F" And sOldTipo = "F")) And cbTipoDoc.SelectedValue <> "Z" And cbTipoDoc.SelectedValue <> "W" And cbTipoDoc.SelectedValue <> ")" Then
                                    ' Beyond the module bit and link-type test on the line above
                                    ' (link "S", or "C"/"F" matching the account type, and
                                    ' document type not Z, W or ")"), the automatic handling needs
                                    ' strAnaditacDi2Dich to be "N".
                                    If oCleBoll.strAnaditacDi2Dich = "N" Then
                                        ' For a subject with declarations, GetDichint fills
                                        ' dsParam with the candidate rows for the account and
                                        ' document date. If it returns False, the fields are left
                                        ' untouched.
                                        If oCleBoll.IsSoggettoconDichiarazioni(NTSCInt(edEt_conto.Text)) Then
                                            If oCleBoll.GetDichint(dsParam, NTSCInt(edEt_conto.Text), edet_datdoc.Text) Then
                                                'se è selezionato il flag in tabella e la tabella "DICHINT" contiene un solo record, allora viene selezionato automaticamente.
                                                If oCleBoll.bSelDichAutomaticamente And dsParam.Tables("DICHINT").Rows.Count = 1 Then
                                                    ' Auto-selection copies number and year from the
                                                    ' single DICHINT row. With two or more rows, or with
                                                    ' the flag off, the zoom is shown instead.
                                                    edTm_dinumero.NTSTextDB = dsParam.Tables("DICHINT").Rows(0).Item("di_numero").ToString
                                                    edTm_dianno.NTSTextDB = dsParam.Tables("DICHINT").Rows(0).Item("di_anno").ToString
                                                Else
                                                    'estrae dati nello zoom DICHINT 
                                                    SetFastZoom(edTm_dinumero.Text, oSmartDic)
                                                    ' The zoom is seeded with the current number in
                                                    ' strIn. oSmartDic carries the current year, the
                                                    ' account, the document date and the dataset already
                                                    ' fetched, so the zoom lists only those
                                                    ' declarations.
                                                    NTSZOOM.strIn = edTm_dinumero.Text
                                                    oSmartDic.nAnnpar = edTm_dianno.TextInt
                                                    oSmartDic.lContoCF = oCleBoll.lContoCF
                                                    oSmartDic.strDatreg = edet_datdoc.Text
                                                    oSmartDic.oParam = dsParam
                                                    NTSZOOM.ZoomStrIn("ZOOMDICHINT", DittaCorrente, oSmartDic)
                                                    ' A changed number or year means a declaration was
                                                    ' chosen and is written back. If both come back
                                                    ' unchanged, for example "0" and year 0 after
                                                    ' closing the zoom, all six first- and
                                                    ' second-declaration fields are reset to "0".
                                                    If NTSZOOM.strIn <> edTm_dinumero.Text Or NTSCStr(oSmartDic.nAnnpar) <> edTm_dianno.Text Then
                                                        'scrive i dati estratti dallo zoom nel campo di testo
                                                        edTm_dinumero.NTSTextDB = NTSZOOM.strIn
                                                        edTm_dianno.NTSTextDB = NTSCStr(oSmartDic.nAnnpar)
                                                    Else
                                                        edTm_dinumero.NTSTextDB = "0"
                                                        edTm_dianno.NTSTextDB = "0"
                                                        edTm_diimporto.NTSTextDB = "0"
                                                        edTm_di2numero.NTSTextDB = "0"
                                                        edTm_di2anno.NTSTextDB = "0"
                                                        edTm_di2importo.NTSTextDB = "0"
                                                    End If
                                                End If
                                            End If
                                        Else

                                            ' An account without declarations must not keep
                                            ' numbers, years or amounts left from a previous
                                            ' account, so all six fields are zeroed.
                                            edTm_dinumero.NTSTextDB = "0"
                                            edTm_dianno.NTSTextDB = "0"
                                            edTm_diimporto.NTSTextDB = "0"
                                            edTm_di2numero.NTSTextDB = "0"
                                            edTm_di2anno.NTSTextDB = "0"
                                            edTm_di2importo.NTSTextDB = "0"
                                        End If

                                    End If
                                End If
                            End With

                        End If
                        ' The flag is cleared and the account remembered even when the zoom was
                        ' skipped. The next validation of the same account therefore does nothing
                        ' here until bContoCambiato is set again.
                        bContoCambiato = False
                        nUltContoZoom = NTSCInt(edEt_conto.Text)
                    End If
                End If
            End If

            ' These two refreshes run on every validation that passed the early guards, whatever
            ' branch was taken above.
            MostraNascondiCampiRitenuta()
            VisualizzaNascondiDettaglioClav()

        Catch ex As Exception

            ' Any failure in the steps above is reported through GestErr and leaves the fields as
            ' they were at that point.
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Empty. Because it is Overridable, a derived form can add handling for this field.
    ''' </summary>
    Public Overridable Sub edEt_codese_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_codese.Validated
    End Sub

    ''' <summary>
    ''' The payment date is enabled only when the payment code is non-zero and GetTipoPag returns 4
    ''' for it. Every other case, including code 0, disables it.
    ''' </summary>
    Public Overridable Sub edEt_codpaga_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_codpaga.Validated
        Try
            If oCleBoll Is Nothing Then Exit Sub
            If NTSCInt(edEt_codpaga.Text) = 0 Then
                edEt_datapag.Enabled = False
            Else
                If oCleBoll.GetTipoPag(edEt_codpaga.Text) = 4 Then
                    GctlSetEnable(edEt_datapag)
                Else
                    edEt_datapag.Enabled = False
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Each currency change recalculates the currency-dependent fields through SettaCampiValuta.
    ''' Unlike the account handler, there is no load-time guard.
    ''' </summary>
    Public Overridable Sub edEt_valuta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_valuta.Validated
        Try
            If oCleBoll Is Nothing Then Exit Sub
            SettaCampiValuta()

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' On leaving the exchange-rate field, the user is offered to store the rate for the document
    ''' date. The offer needs a non-zero rate that differs from the value held on entry, and a
    ''' non-zero currency.
    ''' </summary>
    Public Overridable Sub edEt_cambio_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_cambio.Leave
        Try
            If NTSCDec(edEt_cambio.Text) <> 0 And NTSCDec(edEt_cambio.Text) <> NTSCDec(edEt_cambio.NTSOldValue) _
                                        And NTSCInt(edEt_valuta.Text) <> 0 Then

                ' When rows exist, the row grid is moved to its first column before the prompt is
                ' shown.
                If dsBoll.Tables("CORPO").Rows.Count > 0 Then grvRighe.NTSMoveFirstColunn()
                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128521436577992000, "Inserire il cambio indicato nella tabella dei CAMBI per la valuta '|" & edEt_valuta.Text & "|'")) = Windows.Forms.DialogResult.Yes Then
                    ' CDate requires the document date text to be a valid date. If it is not, the
                    ' exception reaches GestErr and nothing is stored.
                    oCleBoll.AggiornaCambio(edEt_valuta.Text, CDate(edet_datdoc.Text).ToShortDateString, edEt_cambio.Text, True)
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' With the price-splitting flag on, the VAT-inclusive price and VAT value columns are shown,
    ''' and the plain price and value columns are locked.
    ''' </summary>
    Public Overridable Sub ckEt_scorpo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckEt_scorpo.CheckedChanged
        If ckEt_scorpo.Checked Then
            ec_preziva.Visible = True
            xxo_valoreiva.Visible = True
            GctlSetVisEnab(ec_preziva, False)
            ec_prezzo.Enabled = False
            ec_valore.Enabled = False
        Else
            ' With the flag off, the VAT columns are hidden again. Price and value become editable
            ' only when no currency is set; for a foreign currency (valuta not 0) both stay
            ' disabled.
            ec_preziva.Visible = False
            ec_preziva.Enabled = False
            xxo_valoreiva.Visible = False
            If NTSCInt(edEt_valuta.Text) = 0 Then
                GctlSetVisEnab(ec_prezzo, False)
                GctlSetEnable(ec_valore)
            Else
                ec_prezzo.Enabled = False
                ec_valore.Enabled = False
            End If
        End If
    End Sub

    Public Overridable Sub ckEt_enasman_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckEt_enasman.CheckedChanged
        Try
            ' The enabled state follows the checkbox even while a document loads. Only the totals
            ' recalculation below is skipped during load.
            edEt_altriprev.Enabled = ckEt_enasman.Checked
            If bInLoadDoc Then Exit Sub

            ' Totals are recalculated only on unchecking; checking merely enables edEt_altriprev.
            If ckEt_enasman.Checked = False Then
                oCleBoll.CalcolaTotali()
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub ckEt_proforma_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckEt_proforma.CheckedChanged
        Try
            ' The proforma toggle matters only for new documents, with the tab strip visible and
            ' the checkbox enabled. Otherwise nothing changes.
            If Not tsBoll.Visible Then Exit Sub
            If Not oCleBoll.bNew Then Exit Sub
            If Not ckEt_proforma.Enabled Then Exit Sub
            If ckEt_proforma.Checked Then
                GctlSetVisible(ckEt_proevasa)

            Else
                ' Unchecking proforma clears ckEt_proevasa before hiding it, so a hidden checkbox
                ' cannot stay set.
                ckEt_proevasa.Checked = False
                ckEt_proevasa.Visible = False
            End If
        Catch ex As Exception
            GestErr(ex, Me)

        End Try
    End Sub

    Public Overridable Sub ckEt_flscdb_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckEt_flscdb.CheckedChanged
        Try
            ' When ckEt_flscdb is checked, the three base-currency fields are handled by
            ' GctlSetVisEnab. The currency versions are included only when edEt_valuta is
            ' non-zero.
            If ckEt_flscdb.Checked Then
                GctlSetVisEnab(edEt_speinc, False)
                GctlSetVisEnab(edEt_bolli, False)
                GctlSetVisEnab(edEt_totomag, False)
                If NTSCInt(edEt_valuta.Text) = 0 Then
                Else
                    GctlSetVisEnab(edEt_speincv, False)
                    GctlSetVisEnab(edEt_bolliv, False)
                    GctlSetVisEnab(edEt_totomagv, False)
                End If
            Else
                ' When it is unchecked, all six fields are disabled regardless of currency.
                edEt_speinc.Enabled = False
                edEt_bolli.Enabled = False
                edEt_totomag.Enabled = False
                edEt_speincv.Enabled = False
                edEt_bolliv.Enabled = False
                edEt_totomagv.Enabled = False
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub cbEt_vistato_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEt_vistato.SelectedIndexChanged
        Try
            ' The values T, E and P cannot be picked by hand. When the combo is enabled and
            ' focused, the selection reverts to the stored et_vistato of dttET row 0 and an error
            ' is shown. Changes made in code while the combo is unfocused are accepted.
            If cbEt_vistato.Enabled And (cbEt_vistato.SelectedValue = "T" Or cbEt_vistato.SelectedValue = "E" Or cbEt_vistato.SelectedValue = "P") Then
                If cbEt_vistato.Focused Then
                    cbEt_vistato.SelectedValue = oCleBoll.dttET.Rows(0).Item("et_vistato").ToString
                    oApp.MsgBoxErr(oApp.Tr(Me, 128665514656250000, "Non si può indicare manualmente il valore scelto"))
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub cbEt_intrarettif_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEt_intrarettif.SelectedValueChanged
        Try
            ' Only "S" enables the reference year, quarter and month fields; any other value
            ' disables all three.
            If cbEt_intrarettif.SelectedValue = "S" Then
                GctlSetVisEnab(edEt_annorif, False)
                GctlSetVisEnab(edEt_trimrif, False)
                GctlSetVisEnab(edEt_meserif, False)
            Else
                edEt_annorif.Enabled = False
                edEt_trimrif.Enabled = False
                edEt_meserif.Enabled = False
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub edEt_totcoll_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edEt_totcoll.KeyPress
        ' Any key other than Enter counts as manual typing of the package count. From then on
        ' oCleBoll stops computing it automatically.
        If e.KeyChar <> Chr(Keys.Enter) Then
            oCleBoll.bCalcolaColli = False
        End If
    End Sub

    Public Overridable Sub edEt_pesonetto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edEt_pesonetto.KeyPress
        ' Same rule for net weight: typing switches off its automatic calculation.
        If e.KeyChar <> Chr(Keys.Enter) Then
            oCleBoll.bCalcolaPesoNetto = False
        End If
    End Sub

    Public Overridable Sub edEt_peso_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edEt_peso.KeyPress
        ' Same rule for gross weight.
        If e.KeyChar <> Chr(Keys.Enter) Then
            oCleBoll.bCalcolaPesoLordo = False
        End If
    End Sub

    Public Overridable Sub edEt_totcoll_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_totcoll.ValidatedAndChanged
        Try
            ' Under IsBis, a value that differs from the non-empty text held on entry also counts
            ' as a manual edit and switches off the automatic package count. An empty entry text
            ' never does.
            If IsBis() Then
                If edEt_totcoll.NTSTextEnter <> "" AndAlso edEt_totcoll.NTSTextEnter <> edEt_totcoll.Text Then
                    oCleBoll.bCalcolaColli = False
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub edEt_pesonetto_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_pesonetto.ValidatedAndChanged
        Try
            ' Same entry-text comparison as for the package count, applied to net weight.
            If IsBis() Then
                If edEt_pesonetto.NTSTextEnter <> "" AndAlso edEt_pesonetto.NTSTextEnter <> edEt_pesonetto.Text Then
                    oCleBoll.bCalcolaPesoNetto = False
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub edEt_peso_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_peso.ValidatedAndChanged
        Try
            ' Same entry-text comparison, applied to gross weight.
            If IsBis() Then
                If edEt_peso.NTSTextEnter <> "" AndAlso edEt_peso.NTSTextEnter <> edEt_peso.Text Then
                    oCleBoll.bCalcolaPesoLordo = False
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub tsBoll_SelectedPageChanged(ByVal sender As Object, ByVal e As TabPageChangedEventArgs) Handles tsBoll.SelectedPageChanged
        Try

            ' Tab changes are ignored while the form is unloading. They are also ignored while
            ' bInCambioTab is set, because the handler sets that flag around its own
            ' SelectedTabPageIndex changes to stop them re-entering.
            If oCleBoll.bInUnload Then Exit Sub
            If bInCambioTab Then Exit Sub

            ' Without shared data, only the first page is handled.
            If oCleBoll.dsShared Is Nothing AndAlso tsBoll.SelectedTabPageIndex <> 0 Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            ' Moving from page 1 back to page 0 sets the credit-check flags in oCleBoll: mode "S"
            ' marks leaving the header, mode "C" clears the from-account-validation flag, and any
            ' other mode changes nothing.
            If e.Page.Equals(tsBoll.TabPages(0)) And e.PrevPage.Equals(tsBoll.TabPages(1)) Then
                If oCleBoll.strContrFidoInsolinInsDoc = "S" Then oCleBoll.bInUscitaDaTestata = True Else If oCleBoll.strContrFidoInsolinInsDoc = "C" Then oCleBoll.bDaValidazioneConto = False
            End If

            ' Arriving from any page other than 1 while the grid panel is visible requires
            ' OkTestata to pass. If it fails and page 0 is visible, the selection is forced back
            ' to page 0.
            If Not e.PrevPage.Equals(tsBoll.TabPages(1)) Then
                If pnGriglia.Visible Then
                    If Not oCleBoll.OkTestata() Then
                        If CType(tsBoll.TabPages(0), NTSTabPage).Visible Then
                            bInCambioTab = True
                            tsBoll.SelectedTabPageIndex = 0
                            bInCambioTab = False
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' Leaving page 1 or page 5 with a non-zero document number either keeps the user on
            ' page 1 (when bNoLeaveGrRigheOutNotEqual is set) or saves at the current row
            ' position.
            If (e.PrevPage.Equals(tsBoll.TabPages(1)) Or e.PrevPage.Equals(tsBoll.TabPages(5))) Then

                If NTSCInt(edNumDoc.Text) <> 0 Then
                    If bNoLeaveGrRigheOutNotEqual Then
                        bInCambioTab = True
                        tsBoll.SelectedTabPageIndex = 1
                        bInCambioTab = False
                        Exit Sub
                    Else
                        ' A failed save returns to page 1. A successful one clears the form
                        ' bindings, recalculates totals and binds the controls again so they show
                        ' the recalculated values.
                        If oCleBoll.RecordSalva(dcBollRighe.Position, False) = False Then 'Salva il documento
                            bInCambioTab = True
                            tsBoll.SelectedTabPageIndex = 1
                            bInCambioTab = False
                            Exit Sub
                        Else
                            NTSFormClearDataBinding(Me)
                            oCleBoll.CalcolaTotali()
                            Bindcontrols()
                        End If
                    End If
                End If
            End If

            ' Page 1 enables the row toolbar. Menu and restore stay off for document type "I".
            If e.Page.Equals(tsBoll.TabPages(1)) Then
                GctlSetEnable(tlbStampaEtichetteRiga)
                If cbTipoDoc.SelectedValue.ToString <> "I" Then
                    GctlSetEnable(tlbMnuRecord)
                    GctlSetEnable(tlbRecordRipristina)
                End If
                If Not oCleBoll.dttETC Is Nothing Then
                    'impedisce la cancellazione delle righe generate dalle ca2
                    If NTSCStr(oCleBoll.dttETC.Rows(0).Item("tm_retail")) <> "S" AndAlso bCa2InCG = False AndAlso oCleBoll.bInEvasioneDaFattFigurativa = False Then
                        GctlSetEnable(tlbRecordCancella)
                        GctlSetEnable(tlbDettaglioTCO)
                    End If
                End If
                ' The bottom wing panel is shown unless the grid layout is disabled. The article
                ' wing is loaded in both cases.
                If Not Me.bNoLayoutGrid Then
                    GctlSetVisible(pnWingBottom)
                End If
                CaricaWingArticolo()
                VisualizzaNascondiDettaglioClPassDaIP()

                ' When the barcode input is visible, focus goes to it so scanning can start at
                ' once.
                If edBarcodeIn.Visible Then edBarcodeIn.Focus()

            Else
                ' Any page other than 1 disables every row command, hides the bottom wing and
                ' shows the account wing instead.
                tlbStampaEtichetteRiga.Enabled = False
                tlbMnuRecord.Enabled = False
                tlbRecordCancella.Enabled = False
                tlbRecordRipristina.Enabled = False
                tlbDettaglioTCO.Enabled = False
                pnWingBottom.Visible = False
                VisualizzaWingConto()

            End If
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            ' The cursor is restored in Finally, so the early Exit Sub paths inside the Try also
            ' reset it.
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    Public Overridable Sub edEt_note_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Enter-as-Tab is suspended while the notes field has focus.
            NTSDisableEnterComeTab()
        Catch ex As Exception
            GestErr(ex, Me)

        End Try
    End Sub

    Public Overridable Sub edEt_note_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' It is switched back on when the notes field loses focus. This handler and its Enter
            ' counterpart must stay paired.
            NTSEnableEnterComeTab()

        Catch ex As Exception
            GestErr(ex, Me)

        End Try
    End Sub

    '---------------------- Gestione Rientro Merce

    Public Overridable Sub edEt_tipobf_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_tipobf.Validated
        ' Changing tipobf, the causale or the main warehouse all call MagazzinoSecondario, which
        ' sets up the secondary-warehouse field, before the detail sections are refreshed.
        Try
            MagazzinoSecondario()
            VisualizzaNascondiDettaglioClav()

        Catch ex As Exception
            GestErr(ex, Me)

        End Try
    End Sub

    Public Overridable Sub edEt_causale_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_causale.Validated
        Try
            ' The causale affects both detail sections, so both refreshes run after the
            ' secondary-warehouse update.
            MagazzinoSecondario()
            VisualizzaNascondiDettaglioClav()
            VisualizzaNascondiDettaglioClPassDaIP()
        Catch ex As Exception
            GestErr(ex, Me)

        End Try
    End Sub

    Public Overridable Sub edEt_magaz_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_magaz.Validated
        Try
            ' After the main warehouse is validated, focus moves to the secondary warehouse only
            ' if MagazzinoSecondario left it enabled.
            MagazzinoSecondario()
            If edEt_magaz2.Enabled Then edEt_magaz2.Focus()
            VisualizzaNascondiDettaglioClPassDaIP()
        Catch ex As Exception
            GestErr(ex, Me)

        End Try
    End Sub

    ''' <summary>
    ''' A changed secondary warehouse only refreshes the detail section tied to the warehouses.
    ''' </summary>
    Public Overridable Sub edEt_magaz2_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_magaz2.ValidatedAndChanged
        Try
            VisualizzaNascondiDettaglioClPassDaIP()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

End Class
