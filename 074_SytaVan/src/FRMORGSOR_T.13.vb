' Sets up a document entry form with a header table (TESTA) and a rows table (CORPO). The Load
' handler hides every grid column outside a fixed list and, unless preloading, fills combos,
' creates the DataSet and wires dcGsor and dcGsorRighe to its two tables. It then restores the row
' ordering and the save toggles from the per-company RECENT settings. LeggiDatiDitta picks the
' working company, hands it to oCleGsor and runs InitExt, then shows or hides toolbar items and
' controls by testing bits in the company module masks. Bindcontrols maps each header control to a
' "testa." column and attaches the bindings. Each method catches its own exceptions and passes
' them to GestError.
Imports BE__MENU
Imports BE__FRWK
Imports BEMGDOCU
Imports BN__STD
Imports BE__CZOO
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Partial Public Class FRMORGSOR_T
    Inherits FRM__CHIL

#Region "General Routine"

    ''' <summary>
    ''' Applies the single format string oCleGsor.strFormatQtaEsistCorpo to the four quantity
    ''' editors under the rows grid, each with its own translated caption.
    ''' </summary>
    Public Overridable Sub FormatQtaEsistCorpo()


        '---------------------------------------------------------------------------------------------------
        ' Imposta la formattazione delle quantita' presenti in fondo al corpo (solo
        ' se questa non fosse corretta)
        '---------------------------------------------------------------------------------------------------
        Try
            ' All four editors read the same format string, so changing strFormatQtaEsistCorpo
            ' changes every one of them at once.
            edDispNetta.NTSSetParam(oMenu, oApp.Tr(Me, 129048471154378121, "Disponibilità netta"), oCleGsor.strFormatQtaEsistCorpo)
            edDispon.NTSSetParam(oMenu, oApp.Tr(Me, 129048471204535655, "Disponibilità"), oCleGsor.strFormatQtaEsistCorpo)
            edOrdinato.NTSSetParam(oMenu, oApp.Tr(Me, 129048471246099219, "Ordinato"), oCleGsor.strFormatQtaEsistCorpo)
            edImpegnato.NTSSetParam(oMenu, oApp.Tr(Me, 129048471282350147, "Impegnato"), oCleGsor.strFormatQtaEsistCorpo)

        Catch ex As Exception
            ' GestError reports and logs the exception, and the method then ends normally, so
            ' callers get no signal that the formatting failed.
            Dim strRitorno As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the form's existing bindings first, so each call starts from an empty binding set. It
    ''' then names the "testa." column for every header control and finally attaches the header and
    ''' row binding sources.
    ''' </summary>
    Public Overridable Sub Bindcontrols()

        Try
            NTSFormClearDataBinding(Me)

            ' ******************************************************************************************
            '   TESTA DOC.
            ' ******************************************************************************************
            ckEt_sospeso.NTSText.NTSDbField = "testa.et_sospeso"
            ' Check boxes take their column name through their NTSText sub-control, while the
            ' editors and labels below take it on the control itself.
            ckEt_aperto.NTSText.NTSDbField = "testa.et_aperto"
            ckEt_rilasciato.NTSText.NTSDbField = "testa.et_rilasciato"
            ckEt_flevas.NTSText.NTSDbField = "testa.et_flevas"
            ckEt_confermato.NTSText.NTSDbField = "testa.et_confermato"
            ckEt_soloasa.NTSText.NTSDbField = "testa.et_soloasa"
            ckEt_flboll.NTSText.NTSDbField = "testa.et_flboll"
            ckEt_flspinc.NTSText.NTSDbField = "testa.et_flspinc"
            ckEt_scorpo.NTSText.NTSDbField = "testa.et_scorpo"
            ckEt_flstam.NTSText.NTSDbField = "testa.et_flstam"

            ' Paired names such as et_totdoc and et_totdocv are separate TESTA columns, each bound
            ' to its own editor.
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
            ' Columns prefixed xx_ are bound to labels, usually next to the et_ editor with the
            ' same suffix. Here the label and the editor for contfatt are set side by side.
            lbXx_contfatt.NTSDbField = "testa.xx_contfatt"
            edEt_contfatt.NTSDbField = "testa.et_contfatt"

            lbXx_controp.NTSDbField = "testa.xx_controp"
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
            ' lbXx_totquant is bound to xx_totquant, and no et_ editor is bound to a matching
            ' column.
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

            ' ******************************************************************************************
            '   CORPO DOC

            NTSFormAddDataBinding(dcGsor, Me)
            ' The bindings are attached only after every NTSDbField has been named. The two
            ' binding sources get their DataSource in the Load handler, where the TESTA and CORPO
            ' tables are created.
            NTSFormAddDataBinding(dcGsorRighe, Me)

        Catch ex As Exception
            Dim strRitorno As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

#End Region

#Region "Actions"

    ''' <summary>
    ''' Returns True only when every step completes. It returns False when no company is chosen,
    ''' when InitExt fails (both also close the form) or when an exception is caught, because
    ''' bReturn is set only at the end.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta() As Boolean

        Dim bReturn As Boolean = False
        ' CambioDitta fills these two flags. When company switching is disabled they stay False,
        ' so the toolbar switch button is hidden below.
        Dim bEnabV As Boolean = False
        Dim bEnabA As Boolean = False
        ' Both flags start True and go to TabEmpty. Unless TabEmpty sets them False, the
        ' agent/commission controls and the ec_flevapre, ec_colpre and ec_quapre columns are
        ' hidden.
        Dim bAzi As Boolean = True
        Dim bArt As Boolean = True
        Try

            ' Apertura maschera
            '----------------------------------------------------------------------------------------------------
            If oMenu.GetSettingBusDitt(DittaCorrente, "BSORGSOR", "OPZIONI", ".", "DisabilitaCambioDitta", "0") Then
                tlbCambioDitta.Enabled = False
                tlbCambioDitta.Visible = False
                DittaCorrente = oApp.Ditta
            Else
                '-------------------------------------------------------------------- Cambio ditta
                DittaCorrente = oMenu.CambioDitta(oCallParams, DittaCorrente, "BNORGSOR", "", Moduli, ModuliExt, _
                                ModuliSup, ModuliSupExt, ModuliPtn, ModuliPtnExt, bEnabV, bEnabA)
                ' An empty company from CambioDitta closes the form and exits with the default
                ' False.
                If DittaCorrente = "" Then
                    Me.Close()
                    Exit Function
                End If
            End If
            ' The switch button is shown only when CambioDitta returned both flags True. The
            ' disabled-switching branch leaves both False, so the button stays hidden there.
            If Not bEnabV Or Not bEnabA Then
                tlbCambioDitta.Visible = False
            Else
                GctlSetVisEnab(tlbCambioDitta, True)
            End If

            ' oCleGsor receives the company before InitExt runs and before any option below is
            ' read from it.
            oCleGsor.strDittaCorrente = DittaCorrente

            '-------------------------------------------------- Lettura opzioni/ dati utente / controlli
            If Not oCleGsor.InitExt Then
                Me.Close()
                Exit Function
            End If
            'Nome tipo registro doc fiscale utilizzata per ultima volta con il pulsante [Riapri ultimo]
            oCleGsor.strLastTiporkRegistroDoc = ""

            '------------------------------------------------------------------  legge varie opzioni
            If Not oCleGsor.bLottoNew Then
                ' The lot editor accepts 9 characters in the old lot mode and 50 when bLottoNew is
                ' set.
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129670382283955079, "Lotto"), 9)
            Else
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129670382297402344, "Lotto"), 50)
            End If

            '------------------------------------------------------------------------------ controllo moduli
            If (oCleGsor.lModuliSupDittaDitt And 32) = 0 Then
                tlbEmail.Visible = False
            Else
                GctlSetVisEnab(tlbEmail, True)
            End If
            ' Only 0 to 15 is accepted. A stored 16, or -1, triggers the warning and is replaced
            ' by 0 for this session.
            If oCleGsor.nRiportaNoteDaAnaext < 0 Or oCleGsor.nRiportaNoteDaAnaext > 15 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128896408885857104, "Attenzione" & vbNewLine & _
                    "L'opzione di registro \Bsorgsor\Opzioni\RiportaNoteDaAnaext può assumere solo valori compresi tra 0 e 15." & vbNewLine & _
                    "Pertanto l'opzione sarà impostata al valore predefinito 0."))
                oCleGsor.nRiportaNoteDaAnaext = 0
            End If

            ' The empty Then branch means the controls stay as they are when either bit is set.
            ' Only when both bits are clear are the listed controls hidden or disabled.
            If (oCleGsor.lModuliExtDittaDitt And 2097152) <> 0 Or _
               (oCleGsor.lModuliExtDittaDitt And 4) <> 0 Then
            Else
                ' l'utente non possiede il modulo ortofrutta, nasconde il codice TCO 
                ' e il dettaglio dei dati 
                tlbVisDettTCO.Visible = False
                tlbDettaglioTCO.Visible = False
                pnTCO.Visible = False
                fmTco.Visible = False
                edEt_codstag.Enabled = False
                edEt_annotco.Enabled = False
                tlbVisDispVariante.Visible = False
            End If

            ' Any one of three bits, each taken from a different mask (Ext, Sup and base), keeps
            ' the call-related button and labels visible.
            If (oCleGsor.lModuliExtDittaDitt And 32) <> 0 Or _
               (oCleGsor.lModuliSupDittaDitt And 8) <> 0 Or _
               (oCleGsor.lModuliDittaDitt And 4096) <> 0 Then
            Else
                tlbApriChiamata.Visible = False
                lbEt_codchiaLabel.Visible = False
                lbEt_codchia.Visible = False
                lbEt_codattpLabel.Visible = False
                lbEt_codattp.Visible = False
            End If

            If (oCleGsor.lModuliDittaDitt And 67108864) <> 0 Or _
               (oCleGsor.lModuliExtDittaDitt And 1) <> 0 Then
            Else
                tlbApriConfiguratore.Visible = False
            End If

            ' The contracts tab stays visible only when this bit of the Sup mask is set.
            If (oCleGsor.lModuliSupDittaDitt And 33554432) <> 0 Then
            Else
                tpContratti.Visible = False
            End If

            '----------------------------------------- verifica necessita' di rimuovere frame e controlli 
            '------------------------------------------------------------------------- su aziende escluse
            oCleGsor.TabEmpty(DittaCorrente, bAzi, bArt)

            ' bAzi True hides the agent field with its label and description, the commissions
            ' frame and the five commission columns of the rows grid.
            If bAzi Then
                lbEt_codagen.Visible = False
                edEt_codagen.Visible = False
                lbXx_codagen.Visible = False
                fmProvvigioni.Visible = False
                ec_provv.Visible = False
                ec_provv2.Visible = False
                ec_vprovv.Visible = False
                ec_vprovv2.Visible = False
                ec_ricimp.Visible = False
            End If

            If bArt Then
                ec_flevapre.Visible = False
                ec_colpre.Visible = False
                ec_quapre.Visible = False
            End If

            ' The setting goes through Val and then NTSCInt, so the field holds an integer despite
            ' its name: "1" gives 1 and "-1" gives -1.
            oCleGsor.bRiapriDocSuSalva = CLN__STD.NTSCInt(Val(oMenu.GetSettingBusDitt(DittaCorrente, "Bsorgsor", "Opzioni", ".", _
                                          "RiapriDocSuSalva", "0")))

            ' There are three outcomes. With 1 the reopen-after-save button is shown. With -1 it
            ' is hidden, and Salvanuovo is also unchecked and hidden. Any other value only hides
            ' the reopen button.
            If oCleGsor.bRiapriDocSuSalva = 1 Then
                GctlSetVisEnab(Me.tlbRiapriDopoSalva, True)
            Else
                Me.tlbRiapriDopoSalva.Visible = False
                If oCleGsor.bRiapriDocSuSalva = -1 Then
                    Me.tlbSalvanuovo.Checked = False
                    Me.tlbSalvanuovo.Visible = False
                End If
            End If

            ' bModSupRme is stored as a Boolean derived from bit 4 of the Sup mask.
            oCleGsor.bModSupRme = (oCleGsor.lModuliSupDittaDitt And 4) <> 0

            '----------------------------------------------------------------------------------- variabili
            GctlTipoDoc = ""
            ' GctlSetRoules runs with GctlTipoDoc empty at this point.
            GctlSetRoules()

            '-------------------------------------------------------- titolo maschera con la ditta attuale
            Text = oMenu.SetCaptionDitt(DittaCorrente, Me.Text)
            ' bReturn is set only here, so any earlier exit or caught exception leaves the result
            ' False.
            bReturn = True


        Catch ex As Exception
            Dim strRitorno As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
        Return bReturn
    End Function

#End Region

#Region "Events"

    ''' <summary>
    ''' Runs on form load. Grid column hiding happens even when preloading, and everything else is
    ''' skipped in that case.
    ''' </summary>
    Public Overridable Sub FRMORGSOR_T_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strTmp As String = ""
        Try
            ' A modally shown form loses its minimize box.
            If Me.Modal Then Me.MinimizeBox = False

            '------------------------------------------------------------- nasconde le colonne non previste
            For Each oCol As NTSGridColumn In grvRighe.Columns
                ' Sixteen column names form a whitelist. Every other grid column is hidden,
                ' including ones that LeggiDatiDitta may hide again later.
                Select Case oCol.Name
                    Case "ec_riga", "ec_codart", "ec_descr", "ec_unmis", "ec_colli", "ec_coleva", "ec_flevas", _
                         "ec_prezzo", "ec_scont1", "ec_scont2", "ec_datcons", "ec_confermato", "ec_stasino", _
                         "ec_valore", "ec_valoremm", "ec_note"
                    Case Else
                        oCol.Visible = False
                End Select
            Next

            ' In preload mode the method stops before combos, the DataSet and the settings are set
            ' up. The Finally block still resets the cursor.
            If bPreload Then Exit Sub

            ' The wait cursor covers the whole setup and is always restored in Finally.
            Me.Cursor = Cursors.WaitCursor

            CaricaCombo()
            InitControls()

            NTSFormClearDataBinding(Me)
            ' The DataSet starts with two empty tables, TESTA for the header and CORPO for the
            ' rows. dcGsor and dcGsorRighe are pointed at them before Bindcontrols can attach
            ' bindings.
            dsGsor = New DataSet
            dsGsor.Tables.Add("TESTA")
            dsGsor.Tables.Add("CORPO")
            dcGsor.DataSource = dsGsor.Tables("TESTA")
            dsGsor.AcceptChanges()
            dcGsorRighe.DataSource = dsGsor.Tables("CORPO")

            ' SetStato is called only after both binding sources have their tables.
            SetStato(0, False)

            '---------------------------------------------------------------- ordinamento righe
            Dim strOrdinaModo As String = oMenu.GetSettingBusDitt(DittaCorrente, "BNORGSOR", "RECENT", ".", "RecordOrdinaModo", "0")
            ' The stored mode selects the ordering: "1" is article code, "2" is description and
            ' "3" is commessa. "0", the default, or any other value falls back to ordering by row.
            ' For example, "2" presses the description button and runs its handler.
            Select Case strOrdinaModo
                Case "1"
                    tlbOrdinaRigheCodiceArticolo.Down = True
                    ' The click handler is called directly with Nothing arguments after Down is
                    ' set, so the chosen ordering is applied as if the button had been clicked.
                    tlbOrdinaRigheCodiceArticolo_ItemClick(Nothing, Nothing)
                Case "2"
                    tlbOrdinaRigheDescrizione.Down = True
                    tlbOrdinaRigheDescrizione_ItemClick(Nothing, Nothing)
                Case "3"
                    tlbOrdinaRigheCommessa.Down = True
                    tlbOrdinaRigheCommessa_ItemClick(Nothing, Nothing)
                Case Else
                    tlbOrdinaRigheRiga.Down = True
                    tlbOrdinaRigheRiga_ItemClick(Nothing, Nothing)
            End Select

            edEt_datapag.Enabled = False

            ' CBool turns the stored text into a Boolean, so the default "0" leaves the toggle
            ' unchecked and "1" checks it.
            tlbStampaEtichetteFinale.Checked = CBool(oMenu.GetSettingBusDitt(DittaCorrente, "BSORGSOR", "RECENT", ".", "ReportStampaEtiFin", "0"))
            tlbRiapriDopoSalva.Checked = CBool(oMenu.GetSettingBusDitt(DittaCorrente, "BSORGSOR", "RECENT", ".", "RiapriDopoSalva", "0"))
            tlbSalvanuovo.Checked = CBool(oMenu.GetSettingBusDitt(DittaCorrente, "BSORGSOR", "RECENT", ".", "Salvanuovo", "0"))
            ' The Salvanuovo handler runs once with the restored state, so whatever it does on a
            ' click takes effect at startup.
            tlbSalvanuovo_ItemClick(tlbSalvanuovo, Nothing)

            GctlTipoDoc = "XYZ"
            ' GctlSetRoules runs once with GctlTipoDoc set to "XYZ". The type is then reset to
            ' empty, so later code starts with no document type set.
            GctlSetRoules()
            GctlTipoDoc = ""

        Catch ex As Exception
            Dim strRitorno As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' This runs on success, on a caught exception and on the early preload exit alike.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

#End Region

End Class
