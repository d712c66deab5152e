' Sets up a document-entry form in three steps: display formats for the stock-quantity editors,
' bindings from the header controls to "testa" columns, and company-dependent setup at load.
' Bindcontrols clears all form bindings and sets every control's NTSDbField while validation on
' oCleBoll is suspended. Only then does it attach the three data containers dcBoll, dcBollc and
' dcBollRighe. LeggiDatiDitta picks the current company and gives it to oCleBoll before calling
' InitExt. It then hides toolbar buttons, panels and fields according to module bit masks and
' stored settings. Every method routes exceptions to GestError.
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL_T
    Inherits SytaVan.FRM__CHIL

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Applies one format string, oCleBoll.strFormatQtaEsistCorpo, to the four availability,
    ''' ordered and committed quantity editors, so it must be set on oCleBoll before this runs. Each
    ''' caption comes from oApp.Tr, which takes a numeric key and a fallback text.
    ''' </summary>
    Public Overridable Sub FormatQtaEsistCorpo()
        Try
            edDispNetta.NTSSetParam(oMenu, oApp.Tr(Me, 129048471154378121, "Disponibilità netta"), oCleBoll.strFormatQtaEsistCorpo)
            edDispon.NTSSetParam(oMenu, oApp.Tr(Me, 129048471204535655, "Disponibilità"), oCleBoll.strFormatQtaEsistCorpo)
            edOrdinato.NTSSetParam(oMenu, oApp.Tr(Me, 129048471246099219, "Ordinato"), oCleBoll.strFormatQtaEsistCorpo)
            edImpegnato.NTSSetParam(oMenu, oApp.Tr(Me, 129048471282350147, "Impegnato"), oCleBoll.strFormatQtaEsistCorpo)
        Catch ex As Exception
            ' Exceptions are not rethrown: GestError reports them for this form using the
            ' application's error info and log file.
            Dim strProg As String
            strProg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds all header data bindings from scratch. It can be called again safely because
    ''' existing bindings are cleared first and the flag set at the start is always reset in
    ''' Finally.
    ''' </summary>
    Public Overridable Sub Bindcontrols()
        Try
            ' Suspends oCleBoll validation while bindings are torn down and rebuilt, so value
            ' changes pushed into the controls do not trigger validation. The Finally block turns
            ' it back on even if binding throws.
            oCleBoll.bNonValidare = True
            ' Clears the current bindings so a repeated call does not attach a second set to the
            ' same controls.
            NTSFormClearDataBinding(Me)
            ' Check boxes are bound through their NTSText child, while edit boxes, combo boxes and
            ' labels take NTSDbField directly.
            ckEt_flevas.NTSText.NTSDbField = "testa.et_flevas"
            ckEt_proforma.NTSText.NTSDbField = "testa.et_soloasa"
            ckEt_flboll.NTSText.NTSDbField = "testa.et_flboll"
            ckEt_flspinc.NTSText.NTSDbField = "testa.et_flspinc"
            ckEt_scorpo.NTSText.NTSDbField = "testa.et_scorpo"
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
            edEt_codese.NTSDbField = "testa.et_codese"
            edEt_magaz.NTSDbField = "testa.et_magaz"
            edEt_codagen.NTSDbField = "testa.et_codagen"
            edEt_tipobf.NTSDbField = "testa.et_tipobf"
            edEt_annotco.NTSDbField = "testa.et_annotco"
            edEt_codstag.NTSDbField = "testa.et_codstag"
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
            edEt_pagato2.NTSDbField = "testa.et_pagato2"
            edEt_resto.NTSDbField = "testa.et_resto"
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
            ' Each lbXx_ label is bound to the xx_ column whose suffix matches the et_ code field
            ' bound next to it, e.g. lbXx_contfatt with et_contfatt, so code and description stay
            ' paired.
            lbXx_contfatt.NTSDbField = "testa.xx_contfatt"
            edEt_contfatt.NTSDbField = "testa.et_contfatt"
            lbXx_controp.NTSDbField = "testa.xx_controp"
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
            ckEt_autpag.NTSText.NTSDbField = "testa.et_autpag"
            lbXx_causcap.NTSDbField = "testa.xx_causcap"
            edEt_causcap.NTSDbField = "testa.et_causcap"
            lbXx_causale.NTSDbField = "testa.xx_causale"
            edEt_causale.NTSDbField = "testa.et_causale"
            ' This reassigns ckEt_proforma, which was set to et_soloasa earlier in this method.
            ' Because bindings are attached only at the end, this later value is the one in force.
            ' ckEt_flboll is likewise set three times with the same value.
            ckEt_proforma.NTSText.NTSDbField = "testa.et_proforma"
            ckEt_flboll.NTSText.NTSDbField = "testa.et_flboll"
            ckEt_flprov.NTSText.NTSDbField = "testa.et_flprov"
            ckEt_flscdb.NTSText.NTSDbField = "testa.et_flscdb"
            edEt_numprot.NTSDbField = "testa.et_numprot"
            edEt_alfpro.NTSDbField = "testa.et_alfpro"
            edEt_nregiva.NTSDbField = "testa.et_nregiva"
            edEt_datregef.NTSDbField = "testa.et_datregef"
            edEt_numregef.NTSDbField = "testa.et_numregef"
            ckEt_flcont.NTSText.NTSDbField = "testa.et_flcont"
            edEt_datfat.NTSDbField = "testa.et_datfat"
            edEt_annfat.NTSDbField = "testa.et_annfat"
            edEt_alffat.NTSDbField = "testa.et_alffat"
            edEt_numfat.NTSDbField = "testa.et_numfat"
            lbXx_codrsta.NTSDbField = "testa.xx_codrsta"
            edEt_codrsta.NTSDbField = "testa.et_codrsta"
            lbXx_codport.NTSDbField = "testa.xx_codport"
            edEt_codport.NTSDbField = "testa.et_codport"
            lbXx_codntra.NTSDbField = "testa.xx_codntra"
            edEt_codntra.NTSDbField = "testa.et_codntra"
            edEt_sez3rif.NTSDbField = "testa.et_sez3rif"
            edEt_protrif.NTSDbField = "testa.et_protrif"
            edEt_sezdogrif.NTSDbField = "testa.et_sezdogrif"
            edEt_meserif.NTSDbField = "testa.et_meserif"
            edEt_trimrif.NTSDbField = "testa.et_trimrif"
            edEt_annorif.NTSDbField = "testa.et_annorif"
            cbEt_intrarettif.NTSDbField = "testa.et_intrarettif"
            edEt_paepag.NTSDbField = "testa.et_paepag"
            edEt_codmodi.NTSDbField = "testa.et_codmodi"
            edEt_coderog.NTSDbField = "testa.et_coderog"
            lbXx_codmodi.NTSDbField = "testa.xx_codmodi"
            lbXx_coderog.NTSDbField = "testa.xx_coderog"
            cbEt_intra.NTSDbField = "testa.et_intra"
            ckEt_flelvuo.NTSText.NTSDbField = "testa.et_flelvuo"
            ckEt_fleleff.NTSText.NTSDbField = "testa.et_fleleff"
            edEt_totriemrfv.NTSDbField = "testa.et_totriemrfv"
            edEt_totriemrf.NTSDbField = "testa.et_totriemrf"
            ckEt_salriemrf.NTSText.NTSDbField = "testa.et_salriemrf"
            ckXx_przbol.NTSText.NTSDbField = "testa.xx_przbol"
            edEt_totaccevav.NTSDbField = "testa.et_totaccevav"
            edEt_totacceva.NTSDbField = "testa.et_totacceva"
            ckEt_salacceva.NTSText.NTSDbField = "testa.et_salacceva"
            edEt_oriniz.NTSDbField = "testa.et_oriniz"
            edEt_dtiniz.NTSDbField = "testa.et_dtiniz"
            cbEt_vistato.NTSDbField = "testa.et_vistato"
            edEt_idpick.NTSDbField = "testa.et_idpick"
            edEt_rinnid.NTSDbField = "testa.et_rinnid"
            edEt_codchia.NTSDbField = "testa.et_codchia"
            edEt_codattc.NTSDbField = "testa.et_codattc"
            edEt_numcontr.NTSDbField = "testa.et_numcontr"
            ckEt_fattsep.NTSText.NTSDbField = "testa.et_fattsep"

            ckEt_flboll.NTSText.NTSDbField = "testa.et_flboll"
            ckEt_flfatt.NTSText.NTSDbField = "testa.et_flfatt"

            lbXx_totquant.NTSDbField = "testa.xx_totquant"

            edEt_coddivi.NTSDbField = "testa.et_coddivi"
            lbXx_coddivi.NTSDbField = "testa.xx_coddivi"

            edEt_codcli.NTSDbField = "testa.et_codcli"
            lbXx_codcli.NTSDbField = "testa.xx_codcli"

            ' Bindings are attached only after every NTSDbField above has been set, so any new
            ' control must get its field name before these three calls.
            NTSFormAddDataBinding(dcBoll, Me)
            NTSFormAddDataBinding(dcBollc, Me)
            NTSFormAddDataBinding(dcBollRighe, Me)

        Catch ex As Exception
            Dim strProg As String
            strProg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            oCleBoll.bNonValidare = False
        End Try
    End Sub
    ''' <summary>
    ''' Returns True once a company is chosen and oCleBoll is initialised for it. It closes the form
    ''' and returns False if no company is selected or InitExt fails. On an exception it reports the
    ''' error and falls through to the Boolean default False without closing the form.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta() As Boolean
        Dim bFiliale As Boolean = False
        Dim bInUso As Boolean = False
        Dim bTabEmpty As Boolean = True, bTabEmptyProv As Boolean = True

        Try
            ' Per-company option read with default "0"; CBool turns "0" into False, so switching
            ' company stays allowed unless the setting is set.
            Dim bDitteDisabilitato As Boolean = CBool(oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OPZIONI", ".", "DisabilitaCambioDitta", "0", " ", "0"))

            If bDitteDisabilitato Then
                'Cambio ditta disattivato
                tlbCambioDitta.Enabled = False
                tlbCambioDitta.Visible = False
                ' With switching disabled, the application's own company is used without asking.
                DittaCorrente = oApp.Ditta
            Else
                ' An empty return from CambioDitta means no company was picked, which ends loading
                ' and closes the form.
                DittaCorrente = oMenu.CambioDitta(oCallParams, DittaCorrente, "BNVEBOLL", "", Moduli, ModuliExt, ModuliSup, ModuliSupExt, ModuliPtn, ModuliPtnExt, bFiliale, bInUso)
                If DittaCorrente = "" Then
                    Me.Close()
                    Return False
                End If
            End If

            ' The switch button stays visible only when both bFiliale and bInUso are True; e.g.
            ' bFiliale True with bInUso False hides it. In the disabled branch both stay False, so
            ' the button remains hidden there too.
            If Not bFiliale Or Not bInUso Then
                tlbCambioDitta.Visible = False
            Else
                GctlSetVisEnab(tlbCambioDitta, True)
            End If
            ' The company must be on oCleBoll before InitExt, which runs the company-specific
            ' initialisation; a False result aborts loading.
            oCleBoll.strDittaCorrente = DittaCorrente
            If Not oCleBoll.InitExt() Then
                'Confermare e chiudere l'applicazione
                Me.Close()
                Return False
            End If
            ' Sets the maximum length of the lot column: 9 characters without the bLottoNew
            ' option, 50 with it.
            If Not oCleBoll.bLottoNew Then
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129670382103398438, "Lotto"), 9, True)
            Else
                'Lotto
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129670382120283204, "Lotto"), 50, True)
            End If

            'Riapri documento dopo salva
            oCleBoll.bRiapriDocSuSalva = NTSCInt(Val(oMenu.GetSettingBusDitt(DittaCorrente, "Bsveboll", "Opzioni", ".", "RiapriDocSuSalva", "0", " ", "0")))
            ' Unlike the option read just above, this one comes from GetSettingBus without a
            ' company argument. Val then NTSCInt makes any non-numeric text count as 0.
            nCarProdInVendita = NTSCInt(Val(oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "CarProdInVendita", "0", " ", "0")))
            ' Three cases for bRiapriDocSuSalva. A value of 1 shows the reopen-after-save button.
            ' A value of -1 hides it and also unchecks and hides tlbSalvanuovo. Any other value,
            ' e.g. 0, hides only the reopen button.
            If oCleBoll.bRiapriDocSuSalva = 1 Then
                GctlSetVisEnab(tlbRiapriDopoSalva, True)
            Else
                tlbRiapriDopoSalva.Visible = False
                If oCleBoll.bRiapriDocSuSalva = -1 Then
                    tlbSalvanuovo.Checked = False
                    tlbSalvanuovo.Visible = False
                End If
            End If

            ' Module flags are bit masks, and each And tests a single bit: here bit 65536 of the
            ' company modules controls the row-integration button.
            If Not CBool(oCleBoll.lModuliDittaDitt And 65536) Then
                tlbIntegraRighe.Visible = False
            End If

            ' Bit 32 of the supplementary modules controls the email button.
            If Not CBool(oCleBoll.lModuliSupDittaDitt And 32) Then
                tlbEmail.Visible = False
            End If

            '16/11/2005
            If Not CBool(oCleBoll.lModuliExtDittaDitt And 2097152) And Not CBool(oCleBoll.lModuliExtDittaDitt And 4) Then
                ' The TCO buttons, panels and season/year fields are turned off only when both ext
                ' bits 2097152 and 4 are clear. Either bit alone keeps them.
                tlbVisDettTCO.Visible = False
                tlbDettaglioTCO.Visible = False
                pnTCO.Visible = False
                fmTco.Visible = False
                edEt_codstag.Enabled = False
                edEt_annotco.Enabled = False
                tlbVisDispVariante.Visible = False
            End If
            ' The configurator button is hidden only when bit 67108864 of the company modules and
            ' bit 1 of the ext modules are both clear.
            If Not CBool(oCleBoll.lModuliDittaDitt And 67108864) And Not CBool(oCleBoll.lModuliExtDittaDitt And 1) Then
                tlbApriConfiguratore.Visible = False
            End If
            ' Bit 33554432 of the supplementary modules controls the contracts tab page.
            If Not CBool(oCleBoll.lModuliSupDittaDitt And 33554432) Then
                tpContratti.Visible = False
            End If

            ' TabEmpty fills in both flags for this company, but only bTabEmpty is used here. When
            ' True, the agent fields and every provision column in the grid are hidden.
            Call oCleBoll.TabEmpty(DittaCorrente, bTabEmpty, bTabEmptyProv)
            If bTabEmpty Then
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
            ' The document-type key is cleared before GctlSetRoules runs, so that call works with
            ' an empty type.
            GctlTipoDoc = ""
            GctlSetRoules()

            'imposta il caption del form
            Me.Text = oMenu.SetCaptionDitt(DittaCorrente, Me.Text)
            Return True
        Catch ex As Exception
            ' No Return here, so the function yields False to its caller while the form stays
            ' open.
            Dim strProg As String
            strProg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
#End Region


End Class
