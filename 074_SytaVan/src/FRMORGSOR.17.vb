' Configures an order-document child form by working through four steps. First it gives four
' quantity editors one shared number format. Next it binds the header controls to "testa."
' columns. Then it reads per-company settings and module bitmasks to show or hide toolbar items,
' panels and grid columns. Finally, on load, it builds an empty dataset whose TESTA and CORPO
' tables feed the dcGsor and dcGsorRighe controllers and restores saved toolbar states.
' LeggiDatiDitta assigns DittaCorrente and hands it to oCleGsor, and Load reads its remembered
' settings under that same company code. Every method sends exceptions to GestError and does not
' rethrow them.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Partial Public Class FRMORGSOR
    Inherits FRM__CHIL

    ''' <summary>
    ''' All four quantity editors use one format string, oCleGsor.strFormatQtaEsistCorpo, so
    ''' changing that value reformats them together. If one NTSSetParam call throws, the editors
    ''' after it in the Try block stay unformatted.
    ''' </summary>
    Public Overridable Sub FormatQtaEsistCorpo()
        Dim sErr As String
        Try
            edDispNetta.NTSSetParam(oMenu, oApp.Tr(Me, 129048471154378121, "Disponibilità netta"), oCleGsor.strFormatQtaEsistCorpo)
            edDispon.NTSSetParam(oMenu, oApp.Tr(Me, 129048471204535655, "Disponibilità"), oCleGsor.strFormatQtaEsistCorpo)
            edOrdinato.NTSSetParam(oMenu, oApp.Tr(Me, 129048471246099219, "Ordinato"), oCleGsor.strFormatQtaEsistCorpo)
            edImpegnato.NTSSetParam(oMenu, oApp.Tr(Me, 129048471282350147, "Impegnato"), oCleGsor.strFormatQtaEsistCorpo)
        Catch ex As Exception
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Reassigns the NTSDbField of each header control and then attaches both data controllers, so
    ''' the whole block must run again if a field name changes.
    ''' </summary>
    Public Overridable Sub Bindcontrols()
        Dim serr As String
        Try
            ' Existing bindings are cleared first, and both NTSFormAddDataBinding calls run only
            ' after every field name is set.
            NTSFormClearDataBinding(Me)
            ' Check boxes take their column through the NTSText child, whereas edit, combo and
            ' label controls take NTSDbField directly.
            ckEt_sospeso.NTSText.NTSDbField = "testa.et_sospeso"
            ckEt_aperto.NTSText.NTSDbField = "testa.et_aperto"
            ckEt_rilasciato.NTSText.NTSDbField = "testa.et_rilasciato"
            ckEt_flevas.NTSText.NTSDbField = "testa.et_flevas"
            ckEt_confermato.NTSText.NTSDbField = "testa.et_confermato"
            ckEt_soloasa.NTSText.NTSDbField = "testa.et_soloasa"
            ckEt_flboll.NTSText.NTSDbField = "testa.et_flboll"
            ckEt_flspinc.NTSText.NTSDbField = "testa.et_flspinc"
            ckEt_scorpo.NTSText.NTSDbField = "testa.et_scorpo"
            ckEt_flstam.NTSText.NTSDbField = "testa.et_flstam"
            edEt_cambio.NTSDbField = "testa.et_cambio"
            edEt_valuta.NTSDbField = "testa.et_valuta"
            edEt_scont2.NTSDbField = "testa.et_scont2"
            edEt_scont1.NTSDbField = "testa.et_scont1"
            edEt_scopag.NTSDbField = "testa.et_scopag"
            edEt_codpaga.NTSDbField = "testa.et_codpaga"
            edEt_datapag.NTSDbField = "testa.et_datapag"
            edEt_listino.NTSDbField = "testa.et_listino"
            edEt_subcommeca.NTSDbField = "testa.et_subcommeca"
            edEt_codcfam.NTSDbField = "testa.et_codcfam"
            edEt_codcena.NTSDbField = "testa.et_codcena"
            edEt_commeca.NTSDbField = "testa.et_commeca"
            edEt_codbanc.NTSDbField = "testa.et_codbanc"
            edEt_banc2.NTSDbField = "testa.et_banc2"
            edEt_banc1.NTSDbField = "testa.et_banc1"
            edEt_cab.NTSDbField = "testa.et_cab"
            edEt_abi.NTSDbField = "testa.et_abi"
            edEt_vettor.NTSDbField = "testa.et_vettor"
            edEt_magimp.NTSDbField = "testa.et_magimp"
            edEt_magaz2.NTSDbField = "testa.et_magaz2"
            edEt_riferim.NTSDbField = "testa.et_riferim"
            edEt_datcons.NTSDbField = "testa.et_datcons"
            edEt_codese.NTSDbField = "testa.et_codese"
            edEt_magaz.NTSDbField = "testa.et_magaz"
            edEt_codagen.NTSDbField = "testa.et_codagen"
            edEt_tipobf.NTSDbField = "testa.et_tipobf"
            edEt_annotco.NTSDbField = "testa.et_annotco"
            edEt_codstag.NTSDbField = "testa.et_codstag"
            cbEt_blocco.NTSDbField = "testa.et_blocco"
            edEt_codagen2.NTSDbField = "testa.et_codagen2"
            edEt_totprov2.NTSDbField = "testa.et_totprov2"
            edEt_totprov.NTSDbField = "testa.et_totprov"
            edEt_impprov.NTSDbField = "testa.et_impprov"
            edEt_datpar.NTSDbField = "testa.et_datpar"
            edEt_numpar.NTSDbField = "testa.et_numpar"
            edEt_alfpar.NTSDbField = "testa.et_alfpar"
            edEt_annpar.NTSDbField = "testa.et_annpar"
            edEt_pesonetto.NTSDbField = "testa.et_pesonetto"
            edEt_peso.NTSDbField = "testa.et_peso"
            edEt_totcoll.NTSDbField = "testa.et_totcoll"
            edEt_porto.NTSDbField = "testa.et_porto"
            cbEt_acuradi.NTSDbField = "testa.et_acuradi"
            edEt_vettor2.NTSDbField = "testa.et_vettor2"
            edEt_coddest2.NTSDbField = "testa.et_coddest2"
            edEt_codaspe.NTSDbField = "testa.et_codaspe"
            edEt_aspetto.NTSDbField = "testa.et_aspetto"
            edEt_caustra.NTSDbField = "testa.et_caustra"
            edEt_abbuonov.NTSDbField = "testa.et_abbuonov"
            edEt_abbuono.NTSDbField = "testa.et_abbuono"
            edEt_pagatov.NTSDbField = "testa.et_pagatov"
            edEt_pagato.NTSDbField = "testa.et_pagato"
            edEt_totomagv.NTSDbField = "testa.et_totomagv"
            edEt_totomag.NTSDbField = "testa.et_totomag"
            edEt_totdocv.NTSDbField = "testa.et_totdocv"
            edEt_totdoc.NTSDbField = "testa.et_totdoc"
            edEt_totmercev.NTSDbField = "testa.et_totmercev"
            edEt_totmerce.NTSDbField = "testa.et_totmerce"
            edEt_bolliv.NTSDbField = "testa.et_bolliv"
            edEt_bolli.NTSDbField = "testa.et_bolli"
            edEt_speincv.NTSDbField = "testa.et_speincv"
            edEt_speinc.NTSDbField = "testa.et_speinc"
            edEt_speimbv.NTSDbField = "testa.et_speimbv"
            edEt_speimb.NTSDbField = "testa.et_speimb"
            edEt_speaccv.NTSDbField = "testa.et_speaccv"
            edEt_speacc.NTSDbField = "testa.et_speacc"
            edEt_note.NTSDbField = "testa.et_note"
            edEt_cup.NTSDbField = "testa.et_cup"
            edEt_cig.NTSDbField = "testa.et_cig"
            edEt_riferimpa.NTSDbField = "testa.et_riferimpa"
            edEt_coddest.NTSDbField = "testa.et_coddest"
            edEt_conto.NTSDbField = "testa.et_conto"
            edet_datdoc.NTSDbField = "testa.et_datdoc"
            edEt_controp.NTSDbField = "testa.et_controp"
            ' Each lb control bound to an xx_ column sits beside the ed control of the matching
            ' et_ column, such as lbXx_contfatt beside edEt_contfatt.
            lbXx_contfatt.NTSDbField = "testa.xx_contfatt"
            edEt_contfatt.NTSDbField = "testa.et_contfatt"

            lbXx_controp.NTSDbField = "testa.xx_controp"

            ' The two chiamata labels can be hidden by LeggiDatiDitta when the module bits are
            ' off, but they are bound here either way.
            lbEt_codchia.NTSDbField = "testa.et_codchia"
            lbEt_codattp.NTSDbField = "testa.et_codattp"

            lbXx_codstag.NTSDbField = "testa.xx_codstag"

            lbXx_tipobf.NTSDbField = "testa.xx_tipobf"
            lbXx_valuta.NTSDbField = "testa.xx_valuta"
            lbXx_codpaga.NTSDbField = "testa.xx_codpaga"
            lbXx_commeca.NTSDbField = "testa.xx_commeca"
            lbXx_codcfam.NTSDbField = "testa.xx_codcfam"
            lbXx_codcena.NTSDbField = "testa.xx_codcena"
            lbXx_codbanc.NTSDbField = "testa.xx_codbanc"
            lbXx_vettor.NTSDbField = "testa.xx_vettor"
            lbXx_magimp.NTSDbField = "testa.xx_magimp"
            lbXx_magaz2.NTSDbField = "testa.xx_magaz2"
            lbXx_codese.NTSDbField = "testa.xx_codese"
            lbXx_magaz.NTSDbField = "testa.xx_magaz"
            lbXx_codagen.NTSDbField = "testa.xx_codagen"
            lbXx_codagen2.NTSDbField = "testa.xx_codagen2"
            lbXx_porto.NTSDbField = "testa.xx_porto"
            lbXx_vettor2.NTSDbField = "testa.xx_vettor2"
            lbXx_coddest2.NTSDbField = "testa.xx_coddest2"
            lbXx_caustra.NTSDbField = "testa.xx_caustra"
            lbXx_coddest.NTSDbField = "testa.xx_coddest"
            lbXx_conto.NTSDbField = "testa.xx_conto"
            lbXx_totquant.NTSDbField = "testa.xx_totquant"

            edEt_coddivi.NTSDbField = "testa.et_coddivi"
            lbXx_coddivi.NTSDbField = "testa.xx_coddivi"

            edEt_codcli.NTSDbField = "testa.et_codcli"
            lbXx_codcli.NTSDbField = "testa.xx_codcli"

            edEt_organig.NTSDbField = "testa.et_organig"
            lbXx_organig.NTSDbField = "testa.xx_organig"

            lbXx_codtes6.NTSDbField = "testa.xx_codtes6"
            lbXx_codtes5.NTSDbField = "testa.xx_codtes5"
            lbXx_codtes4.NTSDbField = "testa.xx_codtes4"
            lbXx_codtes3.NTSDbField = "testa.xx_codtes3"
            lbXx_codtes2.NTSDbField = "testa.xx_codtes2"
            lbXx_codtes.NTSDbField = "testa.xx_codtes"
            edEt_codtes6.NTSDbField = "testa.et_codtes6"
            edEt_codtes5.NTSDbField = "testa.et_codtes5"
            edEt_codtes4.NTSDbField = "testa.et_codtes4"
            edEt_codtes3.NTSDbField = "testa.et_codtes3"
            edEt_codtes2.NTSDbField = "testa.et_codtes2"
            edEt_codtes.NTSDbField = "testa.et_codtes"

            edEt_orpromo.NTSDbField = "testa.et_orpromo"
            edEt_datpromo.NTSDbField = "testa.et_datpromo"

            ' Load sets dcGsor's source to the TESTA table and dcGsorRighe's source to CORPO, and
            ' both are attached here.
            NTSFormAddDataBinding(dcGsor, Me)
            NTSFormAddDataBinding(dcGsorRighe, Me)
        Catch ex As Exception
            serr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only once the company is resolved and InitExt succeeds. It closes the form and
    ''' returns False when the chosen company is empty or InitExt fails. On an exception it exits
    ''' with the default value, False.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta() As Boolean
        Dim bCambioDitta As Boolean = False
        Dim bAbilDisabCambioDitta As Boolean = False
        Dim bTabEmptyAge As Boolean = True
        Dim bTabEmptyNum As Boolean = True
        Dim strErr As String
        Try
            '--------- Codice per l'abilitazione del cambio ditta 
            Dim bDisabilitaCambioDitta As Boolean = CBool(oMenu.GetSettingBusDitt(DittaCorrente, "BSORGSOR", "OPZIONI", ".", "DisabilitaCambioDitta", "0", " ", "0"))
            If bDisabilitaCambioDitta = True Then
                Me.tlbCambioDitta.Enabled = False
                Me.tlbCambioDitta.Visible = False
                ' With the company change disabled, the form is tied to oApp.Ditta whatever
                ' DittaCorrente held on entry.
                DittaCorrente = oApp.Ditta
            Else
                '---------------- cambio ditta
                DittaCorrente = oMenu.CambioDitta(oCallParams, DittaCorrente, "BNORGSOR", "", Moduli, ModuliExt, ModuliSup, ModuliSupExt, ModuliPtn, ModuliPtnExt, bCambioDitta, bAbilDisabCambioDitta)
                ' An empty code returned by CambioDitta means no company was chosen, so the form
                ' closes.
                If DittaCorrente = "" Then
                    Close()
                    LeggiDatiDitta = False
                    Exit Function
                End If
            End If
            '--------------- End Codice per l'abilitazione del cambio ditta
            If bCambioDitta = False Or bAbilDisabCambioDitta = False Then
                tlbCambioDitta.Visible = False
            Else
                GctlSetVisEnab(Me.tlbCambioDitta, True)
            End If
            ' oCleGsor receives the company before InitExt and TabEmpty run, since both follow
            ' this line.
            oCleGsor.strDittaCorrente = DittaCorrente
            '  Attivazione opzioni da parte di eventuali moduli aggiuntivi
            If oCleGsor.InitExt() = False Then
                Close()
                LeggiDatiDitta = False
                Exit Function
            End If
            oCleGsor.strLastTiporkRegistroDoc = ""
            '-------------------------------------------------------------------------------------------
            If oCleGsor.bLottoNew = False Then
                ' The third argument is 9 when bLottoNew is False and 50 when it is True.
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129670382348759766, "Lotto"), 9, True)
            Else
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129670382359960938, "Lotto"), 50, True)
            End If
            ' Single-bit test: for example, lModuliSupDittaDitt = 48 gives 48 And 32 = 32, so the
            ' email button stays visible, while 16 gives 0 and hides it.
            If (oCleGsor.lModuliSupDittaDitt And 32) = 0 Then
                tlbEmail.Visible = False
            Else
                GctlSetVisEnab(tlbEmail, True)
            End If
            ' Valid range is 0 to 15 inclusive. For example, 16 or -1 shows the message and is
            ' reset to 0 for the rest of the session.
            If oCleGsor.nRiportaNoteDaAnaext < 0 Or oCleGsor.nRiportaNoteDaAnaext > 15 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128896408885857104, "Attenzione" & vbCrLf & "L'opzione di registro \Bsorgsor\Opzioni\RiportaNoteDaAnaext può assumere solo valori compresi tra 0 e 15." & vbCrLf & "Pertanto l'opzione sarà impostata al valore predefinito 0."))
                oCleGsor.nRiportaNoteDaAnaext = 0
            End If
            ' Se non modulo standostag ne TCo nasconde le tab relative a TCo e variante
            If (oCleGsor.lModuliExtDittaDitt And 2097152) = 0 And (oCleGsor.lModuliExtDittaDitt And 4) = 0 Then
                Me.tlbVisDettTCO.Visible = False
                Me.tlbDettaglioTCO.Visible = False
                pnTCO.Visible = False
                fmTco.Visible = False
                Me.edEt_codstag.Enabled = False
                Me.edEt_annotco.Enabled = False
                Me.tlbVisDispVariante.Visible = False
            End If
            ' Se non modulo chia  (e' in piu' possibile non avere modulo chia ma avere solo  Bsogestchiamate) nasconde le tab di dettaglio chiamata e TCo
            If (oCleGsor.lModuliExtDittaDitt And 32) = 0 And (oCleGsor.lModuliDittaDitt And 4096) = 0 Then
                Me.tlbApriChiamata.Visible = False
                Me.lbEt_codchiaLabel.Visible = False
                Me.lbEt_codchia.Visible = False
                Me.lbEt_codattpLabel.Visible = False
                Me.lbEt_codattp.Visible = False
            End If
            ' The configurator button disappears only when both its base bit and its extension bit
            ' are clear.
            If (oCleGsor.lModuliDittaDitt And 67108864) = 0 And (oCleGsor.lModuliExtDittaDitt And 1) = 0 Then
                tlbApriConfiguratore.Visible = False
            End If
            ' Hides the contracts tab when this bit of the supplementary mask is clear.
            If (oCleGsor.lModuliSupDittaDitt And 33554432) = 0 Then
                tpContratti.Visible = False
            End If
            ' Both flags start True, so the agent, commission and previous-quantity controls are
            ' hidden unless TabEmpty leaves the matching flag False.
            oCleGsor.TabEmpty(DittaCorrente, bTabEmptyAge, bTabEmptyNum)
            If bTabEmptyAge = True Then
                Me.lbEt_codagen.Visible = False
                Me.edEt_codagen.Visible = False
                Me.lbXx_codagen.Visible = False
                Me.fmProvvigioni.Visible = False
                Me.ec_provv.Visible = False
                Me.ec_provv2.Visible = False
                Me.ec_vprovv.Visible = False
                Me.ec_vprovv2.Visible = False
                Me.ec_ricimp.Visible = False
            End If
            If bTabEmptyNum = True Then
                Me.ec_flevapre.Visible = False
                Me.ec_colpre.Visible = False
                Me.ec_quapre.Visible = False
            End If
            ' Three-state setting read through Val, so a non-numeric string counts as 0. A value
            ' of 1 shows the reopen-after-save button. A value of -1 hides it and also unchecks
            ' and hides Salvanuovo. Any other value hides only the reopen button.
            oCleGsor.bRiapriDocSuSalva = NTSCInt(Val(oMenu.GetSettingBusDitt(DittaCorrente, "Bsorgsor", "Opzioni", ".", "RiapriDocSuSalva", "0", " ", "0")))
            If oCleGsor.bRiapriDocSuSalva = 1 Then
                GctlSetVisEnab(Me.tlbRiapriDopoSalva, True)
            Else
                Me.tlbRiapriDopoSalva.Visible = False
                If oCleGsor.bRiapriDocSuSalva = -1 Then
                    Me.tlbSalvanuovo.Checked = False
                    Me.tlbSalvanuovo.Visible = False
                End If
            End If

            ' True when bit 4 of the supplementary mask is set. For example, 6 And 4 = 4 gives
            ' True.
            oCleGsor.bModSupRme = ((oCleGsor.lModuliSupDittaDitt And 4) <> 0)
            ' GctlSetRoules runs with an empty document type.
            GctlTipoDoc = ""
            GctlSetRoules()
            ' The caption is rebuilt from the current text for the resolved company.
            Me.Text = oMenu.SetCaptionDitt(DittaCorrente, CStr(Me.Text))
            LeggiDatiDitta = True

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
            ' Leaves with the default False, so callers treat an error the same as a refused
            ' company.
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Builds the empty data structures, restores the remembered row order and toolbar states, and
    ''' applies GctlSetRoules. All setup is skipped while bPreload is True.
    ''' </summary>
    Public Overridable Sub FRMORGSOR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErr As String = ""
        Dim strValoreOr As String
        Try
            ' A modal instance cannot be minimised.
            If Me.Modal Then Me.MinimizeBox = False

            ' The Finally block still runs on this early exit and sets the default cursor.
            If bPreload Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            CaricaCombo()
            InitControls()
            NTSFormClearDataBinding(Me)
            ' A fresh dataset with two tables and no columns replaces any previous one. TESTA
            ' feeds dcGsor and CORPO feeds dcGsorRighe.
            dsGsor = New DataSet
            dsGsor.Tables.Add("TESTA")
            dsGsor.Tables.Add("CORPO")
            dcGsor.DataSource = dsGsor.Tables("TESTA")
            dsGsor.AcceptChanges()
            dcGsorRighe.DataSource = dsGsor.Tables("CORPO")
            ' Sets the initial state to 0 before the saved toolbar options are applied.
            SetStato(0, False)

            ' Values "1", "2" and "3" pick code, description or commessa ordering. Any other
            ' value, including the default "0", falls back to row order.
            strValoreOr = oMenu.GetSettingBusDitt(DittaCorrente, "BNORGSOR", "RECENT", ".", "RecordOrdinaModo", "0", " ", "0")
            Select Case strValoreOr
                Case "1"
                    ' The button is pressed first and its handler is then called directly with
                    ' Nothing arguments, so the handler sees the pressed state.
                    Me.tlbOrdinaRigheCodiceArticolo.Down = True
                    tlbOrdinaRigheCodiceArticolo_ItemClick(Nothing, Nothing)
                Case "2"
                    Me.tlbOrdinaRigheDescrizione.Down = True
                    tlbOrdinaRigheDescrizione_ItemClick(Nothing, Nothing)
                Case "3"
                    Me.tlbOrdinaRigheCommessa.Down = True
                    tlbOrdinaRigheCommessa_ItemClick(Nothing, Nothing)
                Case Else
                    Me.tlbOrdinaRigheRiga.Down = True
                    tlbOrdinaRigheRiga_ItemClick(Nothing, Nothing)
            End Select
            edEt_datapag.Enabled = False
            ' Each remembered toggle is read as "0" or "1" and converted with CBool. A malformed
            ' value throws and skips the rest of the setup.
            tlbStampaEtichetteFinale.Checked = CBool(oMenu.GetSettingBusDitt(DittaCorrente, "BSORGSOR", "RECENT", ".", "ReportStampaEtiFin", "0", " ", "0"))
            tlbRiapriDopoSalva.Checked = CBool(oMenu.GetSettingBusDitt(DittaCorrente, "BSORGSOR", "RECENT", ".", "RiapriDopoSalva", "0", " ", "0"))
            tlbSalvanuovo.Checked = CBool(oMenu.GetSettingBusDitt(DittaCorrente, "BSORGSOR", "RECENT", ".", "Salvanuovo", "0", " ", "0"))
            ' The handler is called so that the restored checked state of Salvanuovo takes effect.
            tlbSalvanuovo_ItemClick(Me.tlbSalvanuovo, Nothing)
            ' "XYZ" is the document type only for this GctlSetRoules call and is cleared right
            ' after, so later code sees an empty type.
            GctlTipoDoc = "XYZ"
            GctlSetRoules()
            GctlTipoDoc = ""
        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' The default cursor is restored even when setup fails or exits early.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
