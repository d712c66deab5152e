Partial Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEBOLL))
        CType(Me.edConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNumDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTipobf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnnoDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRiferim.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'edConto
        '
        Me.edConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edConto.Properties.AutoHeight = False
        Me.edConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edConto.Properties.MaxLength = 65536
        Me.edConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edConto.Size = New System.Drawing.Size(84, 20)
        '
        'edNumDoc
        '
        Me.edNumDoc.EditValue = "0"
        Me.edNumDoc.Location = New System.Drawing.Point(116, 48)
        Me.edNumDoc.Name = "edNumDoc"
        Me.edNumDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edNumDoc.Properties.Appearance.Options.UseBackColor = True
        Me.edNumDoc.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumDoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumDoc.Properties.AutoHeight = False
        Me.edNumDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNumDoc.Properties.MaxLength = 65536
        Me.edNumDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumDoc.Size = New System.Drawing.Size(112, 20)
        '
        'edTipobf
        '
        Me.edTipobf.EditValue = "0"
        Me.edTipobf.Location = New System.Drawing.Point(400, 24)
        Me.edTipobf.Name = "edTipobf"
        Me.edTipobf.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTipobf.Properties.Appearance.Options.UseBackColor = True
        Me.edTipobf.Properties.Appearance.Options.UseTextOptions = True
        Me.edTipobf.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTipobf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTipobf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTipobf.Properties.AutoHeight = False
        Me.edTipobf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTipobf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTipobf.Size = New System.Drawing.Size(80, 20)
        '
        'edAnnoDoc
        '
        Me.edAnnoDoc.EditValue = "2008"
        Me.edAnnoDoc.Location = New System.Drawing.Point(4, 48)
        Me.edAnnoDoc.Name = "edAnnoDoc"
        Me.edAnnoDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edAnnoDoc.Properties.Appearance.Options.UseBackColor = True
        Me.edAnnoDoc.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnnoDoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnnoDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnnoDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnnoDoc.Properties.AutoHeight = False
        Me.edAnnoDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnnoDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnnoDoc.Size = New System.Drawing.Size(56, 20)
        '
        'lbDaTipobf
        '
        Me.lbDaTipobf.BackColor = System.Drawing.Color.Transparent
        Me.lbDaTipobf.Location = New System.Drawing.Point(304, 24)
        Me.lbDaTipobf.Name = "lbDaTipobf"
        Me.lbDaTipobf.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.etchedFrame3D
        Me.lbDaTipobf.Size = New System.Drawing.Size(92, 20)
        Me.lbDaTipobf.Text = "Tipo B/F"
        Me.lbDaTipobf.UseMnemonic = False
        '
        'lbDadata
        '
        Me.lbDadata.BackColor = System.Drawing.Color.Transparent
        Me.lbDadata.Location = New System.Drawing.Point(4, 24)
        Me.lbDadata.Name = "lbDadata"
        Me.lbDadata.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.etchedFrame3D
        Me.lbDadata.Size = New System.Drawing.Size(68, 20)
        Me.lbDadata.Text = "Data da"
        Me.lbDadata.UseMnemonic = False
        '
        'lbRiferim
        '
        Me.lbRiferim.BackColor = System.Drawing.Color.Transparent
        Me.lbRiferim.Location = New System.Drawing.Point(4, 96)
        Me.lbRiferim.Name = "lbRiferim"
        Me.lbRiferim.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.etchedFrame3D
        Me.lbRiferim.Size = New System.Drawing.Size(68, 20)
        Me.lbRiferim.Text = "Riferimenti"
        Me.lbRiferim.UseMnemonic = False
        '
        'edRiferim
        '
        Me.edRiferim.Location = New System.Drawing.Point(76, 96)
        Me.edRiferim.Name = "edRiferim"
        Me.edRiferim.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edRiferim.Properties.Appearance.Options.UseBackColor = True
        Me.edRiferim.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRiferim.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRiferim.Properties.AutoHeight = False
        Me.edRiferim.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edRiferim.Properties.MaxLength = 65536
        Me.edRiferim.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRiferim.Size = New System.Drawing.Size(220, 20)
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbApri, Me.tlbSalva, Me.tlbCancella, Me.tlbZoom, Me.tlbRecordCancella, Me.tlbRecordRipristina, Me.tlbMnuRecord, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbStampaPdf, Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbNuovoDocDaPrec, Me.tlbStampaEtichetteRiga, Me.tlbStampaEtichetteFinale, Me.tlbDatiContabiliSintetici, Me.tlbMnuFile, Me.tlbNoteRiga, Me.tlbSelezLottoUbicaz, Me.tlbDettaglioTCO, Me.tlbSelRigheOrdini, Me.tlbSelOrdini, Me.tlbRicaricaGreg, Me.tlbModifNumDoc, Me.tlbImpostaFileTerm, Me.tlbOggettiAssociati, Me.tlbPersVend, Me.tlbPersAcq, Me.tlbNumerazioni, Me.tlbTabBolli, Me.tlbRicalcolaColliQta, Me.tlbZoomBanche, Me.tlbCopiaRiga, Me.tlbIncollaRiga, Me.tlbSeleziona, Me.tlbSelezDaTerm, Me.tlbSelezArtAcc, Me.tlbSelezArtSucc, Me.tlbScarCollegati, Me.tlbLavCollegate, Me.tlbApriDB, Me.tlbPrecMov, Me.tlbGenNumComm, Me.tlbRicalcolaListini, Me.tlbSalvaCondPart, Me.tlbVisDispComm, Me.tlbVisDispVariante, Me.tlbVisDettTCO, Me.tlbInsRiga, Me.tlbNavigazDoc, Me.tlbNotaPrel, Me.tlbStampaEtichetteSovrac, Me.tlbDatiPrivato, Me.tlbSelezAcconti, Me.tlbRegCassa, Me.tlbImportaPVR, Me.tlbRettificaTotdoc, Me.tlbDettConai, Me.tlbDetMatricole, Me.tlbBolleCtoLav, Me.tlbCarichiProdAperti, Me.tlbRicFiscDaRiem, Me.tlbDaDettConai, Me.tlbScaricaMagaz, Me.tlbIntegraRighe, Me.tlbRigheOrdBarcode, Me.tlbApriOrdineCollegato, Me.tlbApriNotaCollegata, Me.tlbApriBollaCtoLavcollegata, Me.tlbApriCarProdCollegato, Me.tlbApriDocCollegati, Me.tlbVisualDettaglioEvasione, Me.tlbApriConfiguratore, Me.tlbGiub, Me.tlbSiub, Me.tlbSchedatrasporto, Me.tlbOrdinaRighe, Me.tlbOrdinaRigheRiga, Me.tlbOrdinaRigheCodiceArticolo, Me.tlbOrdinaRigheDescrizione, Me.tlbOrdinaRigheCommessa, Me.tlbEmail, Me.tlbCambioDitta, Me.tlbExport, Me.tlbImport, Me.tlbSelectDeselect, Me.tlbDaLista, Me.tlbRiordinarighe, Me.tlbInsRigheDaFigliDB, Me.tlbBolleCtoVis, Me.tlbCollaudi, Me.tlbApriDocPrec, Me.tlbApriDocSucc, Me.tlbCancRigheSel, Me.tlbRicalcPrzScnPro, Me.tlbAggCorrFF, Me.tlbNuovo, Me.tlbRipristina, Me.tlbOggettiAssociatiRiga, Me.tlbSalvanuovo, Me.tlbRiapriDopoSalva, Me.tlbRicTotColliPesi, Me.tlbNoteDitta, Me.tlbApriDocTrasfMga, Me.tlbInviaMga, Me.tlbNuovoDaFdin, Me.tlbSelRigheProj, Me.tlbApriDocOriginaleDaTrasfMGA, Me.tlbDettClav, Me.tlbVisWorkflow, Me.tlbNuovoDaFE, Me.tlbIpcl, Me.tlbIpclSelRighe, Me.tlbIpclLiberaRiga, Me.tlbIpclAssegnaRiga, Me.tlbIpclRigheAssegnate, Me.tlbCambioStab, Me.tlbStampaEtichetteFinaleAutomatica, Me.tlbStampaEtichette, Me.tlbStampaEtichetteSovracAutomatica, Me.tlbMenuEtichette, Me.tlbLogAtt, Me.tlbConfigRegCassa, Me.tlbInvioAMes, Me.tlbSkype})
        Me.NtsBarManager1.MaxItemId = 159
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDocPrec, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDocSucc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordCancella, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNotaPrel, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelOrdini), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelRigheOrdini), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDettaglioTCO), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbMnuFile, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbMnuRecord), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaPdf), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbNuovo
        '
        Me.tlbNuovo.Caption = "Nuovo"
        Me.tlbNuovo.Glyph = CType(resources.GetObject("tlbNuovo.Glyph"), System.Drawing.Image)
        Me.tlbNuovo.Id = 127
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbApri
        '
        Me.tlbApri.Caption = "Apri"
        Me.tlbApri.Glyph = CType(resources.GetObject("tlbApri.Glyph"), System.Drawing.Image)
        Me.tlbApri.Id = 1
        Me.tlbApri.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
        Me.tlbApri.Name = "tlbApri"
        Me.tlbApri.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.Id = 2
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 129
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 5
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbApriDocPrec
        '
        Me.tlbApriDocPrec.Caption = "Passa a documento precedente"
        Me.tlbApriDocPrec.Glyph = CType(resources.GetObject("tlbApriDocPrec.Glyph"), System.Drawing.Image)
        Me.tlbApriDocPrec.Id = 119
        Me.tlbApriDocPrec.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys))
        Me.tlbApriDocPrec.Name = "tlbApriDocPrec"
        Me.tlbApriDocPrec.Visible = True
        '
        'tlbApriDocSucc
        '
        Me.tlbApriDocSucc.Caption = "Passa a documento successivo"
        Me.tlbApriDocSucc.Glyph = CType(resources.GetObject("tlbApriDocSucc.Glyph"), System.Drawing.Image)
        Me.tlbApriDocSucc.Id = 120
        Me.tlbApriDocSucc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys))
        Me.tlbApriDocSucc.Name = "tlbApriDocSucc"
        Me.tlbApriDocSucc.Visible = True
        '
        'tlbRecordCancella
        '
        Me.tlbRecordCancella.Caption = "Cancella riga"
        Me.tlbRecordCancella.Glyph = CType(resources.GetObject("tlbRecordCancella.Glyph"), System.Drawing.Image)
        Me.tlbRecordCancella.Id = 6
        Me.tlbRecordCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys))
        Me.tlbRecordCancella.Name = "tlbRecordCancella"
        Me.tlbRecordCancella.Visible = True
        '
        'tlbRecordRipristina
        '
        Me.tlbRecordRipristina.Caption = "Ripristina riga"
        Me.tlbRecordRipristina.Glyph = CType(resources.GetObject("tlbRecordRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRecordRipristina.Id = 7
        Me.tlbRecordRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys))
        Me.tlbRecordRipristina.Name = "tlbRecordRipristina"
        Me.tlbRecordRipristina.Visible = True
        '
        'tlbNotaPrel
        '
        Me.tlbNotaPrel.Caption = "Nota di Prelievo/Arrivo"
        Me.tlbNotaPrel.Glyph = CType(resources.GetObject("tlbNotaPrel.Glyph"), System.Drawing.Image)
        Me.tlbNotaPrel.Id = 69
        Me.tlbNotaPrel.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys))
        Me.tlbNotaPrel.Name = "tlbNotaPrel"
        Me.tlbNotaPrel.Visible = True
        '
        'tlbSelOrdini
        '
        Me.tlbSelOrdini.Caption = "Seleziona Ordini"
        Me.tlbSelOrdini.Glyph = CType(resources.GetObject("tlbSelOrdini.Glyph"), System.Drawing.Image)
        Me.tlbSelOrdini.Id = 30
        Me.tlbSelOrdini.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys))
        Me.tlbSelOrdini.Name = "tlbSelOrdini"
        Me.tlbSelOrdini.Visible = True
        '
        'tlbSelRigheOrdini
        '
        Me.tlbSelRigheOrdini.Caption = "Seleziona righe d'ordine"
        Me.tlbSelRigheOrdini.Glyph = CType(resources.GetObject("tlbSelRigheOrdini.Glyph"), System.Drawing.Image)
        Me.tlbSelRigheOrdini.Id = 29
        Me.tlbSelRigheOrdini.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys))
        Me.tlbSelRigheOrdini.Name = "tlbSelRigheOrdini"
        Me.tlbSelRigheOrdini.Visible = True
        '
        'tlbDettaglioTCO
        '
        Me.tlbDettaglioTCO.Caption = "Dettaglio quantità 'Taglie e colori'"
        Me.tlbDettaglioTCO.Glyph = CType(resources.GetObject("tlbDettaglioTCO.Glyph"), System.Drawing.Image)
        Me.tlbDettaglioTCO.Id = 28
        Me.tlbDettaglioTCO.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys))
        Me.tlbDettaglioTCO.Name = "tlbDettaglioTCO"
        Me.tlbDettaglioTCO.Visible = True
        '
        'tlbMnuFile
        '
        Me.tlbMnuFile.Caption = "Menù &Testata"
        Me.tlbMnuFile.Glyph = CType(resources.GetObject("tlbMnuFile.Glyph"), System.Drawing.Image)
        Me.tlbMnuFile.Id = 24
        Me.tlbMnuFile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovoDocDaPrec), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovoDaFE), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovoDaFdin), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDatiContabiliSintetici), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbModifNumDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDatiPrivato), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRettificaTotdoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRicalcPrzScnPro), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRicTotColliPesi), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRicFiscDaRiem, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAggCorrFF), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoomBanche, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisDettTCO), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImportaPVR, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGenNumComm), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOggettiAssociati), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNavigazDoc), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbApriDocTrasfMga, False), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbApriDocOriginaleDaTrasfMGA, False), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInviaMga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNoteDitta, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSchedatrasporto), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEmail), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSkype), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella, True)})
        Me.tlbMnuFile.Name = "tlbMnuFile"
        Me.tlbMnuFile.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbMnuFile.Visible = True
        '
        'tlbNuovoDocDaPrec
        '
        Me.tlbNuovoDocDaPrec.Caption = "Nuovo documento da precedente"
        Me.tlbNuovoDocDaPrec.Id = 17
        Me.tlbNuovoDocDaPrec.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys))
        Me.tlbNuovoDocDaPrec.Name = "tlbNuovoDocDaPrec"
        Me.tlbNuovoDocDaPrec.Visible = True
        '
        'tlbNuovoDaFE
        '
        Me.tlbNuovoDaFE.Caption = "Nuovo doc. da fattura elettronica"
        Me.tlbNuovoDaFE.Id = 145
        Me.tlbNuovoDaFE.Name = "tlbNuovoDaFE"
        Me.tlbNuovoDaFE.NTSIsCheckBox = False
        Me.tlbNuovoDaFE.Visible = True
        '
        'tlbNuovoDaFdin
        '
        Me.tlbNuovoDaFdin.Caption = "Importa righe da documento differito"
        Me.tlbNuovoDaFdin.Id = 140
        Me.tlbNuovoDaFdin.Name = "tlbNuovoDaFdin"
        Me.tlbNuovoDaFdin.NTSIsCheckBox = False
        Me.tlbNuovoDaFdin.Visible = True
        '
        'tlbDatiContabiliSintetici
        '
        Me.tlbDatiContabiliSintetici.Caption = "Dati contabili sintetici"
        Me.tlbDatiContabiliSintetici.Id = 23
        Me.tlbDatiContabiliSintetici.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys))
        Me.tlbDatiContabiliSintetici.Name = "tlbDatiContabiliSintetici"
        Me.tlbDatiContabiliSintetici.Visible = True
        '
        'tlbModifNumDoc
        '
        Me.tlbModifNumDoc.Caption = "Modifica tipo/numero documento"
        Me.tlbModifNumDoc.Id = 33
        Me.tlbModifNumDoc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys))
        Me.tlbModifNumDoc.Name = "tlbModifNumDoc"
        Me.tlbModifNumDoc.NTSIsCheckBox = False
        Me.tlbModifNumDoc.Visible = True
        '
        'tlbDatiPrivato
        '
        Me.tlbDatiPrivato.Caption = "D&ati anagrafici privato"
        Me.tlbDatiPrivato.Id = 71
        Me.tlbDatiPrivato.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys))
        Me.tlbDatiPrivato.Name = "tlbDatiPrivato"
        Me.tlbDatiPrivato.NTSIsCheckBox = False
        Me.tlbDatiPrivato.Visible = True
        '
        'tlbRettificaTotdoc
        '
        Me.tlbRettificaTotdoc.Caption = "Rettifica totale documento"
        Me.tlbRettificaTotdoc.Id = 76
        Me.tlbRettificaTotdoc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.J), System.Windows.Forms.Keys))
        Me.tlbRettificaTotdoc.Name = "tlbRettificaTotdoc"
        Me.tlbRettificaTotdoc.NTSIsCheckBox = False
        Me.tlbRettificaTotdoc.Visible = True
        '
        'tlbRicalcPrzScnPro
        '
        Me.tlbRicalcPrzScnPro.Caption = "Ricalcola prezzi/sconti/provvigioni"
        Me.tlbRicalcPrzScnPro.Id = 123
        Me.tlbRicalcPrzScnPro.Name = "tlbRicalcPrzScnPro"
        Me.tlbRicalcPrzScnPro.Visible = True
        '
        'tlbRicTotColliPesi
        '
        Me.tlbRicTotColliPesi.Caption = "Ricalcola totale colli e pesi"
        Me.tlbRicTotColliPesi.Id = 135
        Me.tlbRicTotColliPesi.Name = "tlbRicTotColliPesi"
        Me.tlbRicTotColliPesi.Visible = True
        '
        'tlbRicFiscDaRiem
        '
        Me.tlbRicFiscDaRiem.Caption = "Selez. ricevute fisc. da riemettere"
        Me.tlbRicFiscDaRiem.Id = 81
        Me.tlbRicFiscDaRiem.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys))
        Me.tlbRicFiscDaRiem.Name = "tlbRicFiscDaRiem"
        Me.tlbRicFiscDaRiem.NTSIsCheckBox = False
        Me.tlbRicFiscDaRiem.Visible = True
        '
        'tlbAggCorrFF
        '
        Me.tlbAggCorrFF.Caption = "Aggiungi Corrispettivo a Fattura Figurativa"
        Me.tlbAggCorrFF.Id = 124
        Me.tlbAggCorrFF.Name = "tlbAggCorrFF"
        Me.tlbAggCorrFF.NTSIsCheckBox = False
        Me.tlbAggCorrFF.Visible = True
        '
        'tlbZoomBanche
        '
        Me.tlbZoomBanche.Caption = "Zoom banche"
        Me.tlbZoomBanche.Id = 43
        Me.tlbZoomBanche.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys))
        Me.tlbZoomBanche.Name = "tlbZoomBanche"
        Me.tlbZoomBanche.NTSIsCheckBox = False
        Me.tlbZoomBanche.Visible = True
        '
        'tlbVisDettTCO
        '
        Me.tlbVisDettTCO.Caption = "Visualizza dettagli per taglia"
        Me.tlbVisDettTCO.Id = 64
        Me.tlbVisDettTCO.Name = "tlbVisDettTCO"
        Me.tlbVisDettTCO.NTSIsCheckBox = False
        Me.tlbVisDettTCO.Visible = True
        '
        'tlbImportaPVR
        '
        Me.tlbImportaPVR.Caption = "Importa identificativo PVR"
        Me.tlbImportaPVR.Id = 75
        Me.tlbImportaPVR.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control) _
            Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys))
        Me.tlbImportaPVR.Name = "tlbImportaPVR"
        Me.tlbImportaPVR.NTSIsCheckBox = False
        Me.tlbImportaPVR.Visible = True
        '
        'tlbGenNumComm
        '
        Me.tlbGenNumComm.Caption = "Genera numero di commessa"
        Me.tlbGenNumComm.Id = 59
        Me.tlbGenNumComm.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys))
        Me.tlbGenNumComm.Name = "tlbGenNumComm"
        Me.tlbGenNumComm.NTSIsCheckBox = False
        Me.tlbGenNumComm.Visible = True
        '
        'tlbOggettiAssociati
        '
        Me.tlbOggettiAssociati.Caption = "Oggetti associati"
        Me.tlbOggettiAssociati.Id = 36
        Me.tlbOggettiAssociati.Name = "tlbOggettiAssociati"
        Me.tlbOggettiAssociati.NTSIsCheckBox = False
        Me.tlbOggettiAssociati.Visible = True
        '
        'tlbNavigazDoc
        '
        Me.tlbNavigazDoc.Caption = "Analisi flusso documentale"
        Me.tlbNavigazDoc.Id = 66
        Me.tlbNavigazDoc.Name = "tlbNavigazDoc"
        Me.tlbNavigazDoc.NTSIsCheckBox = False
        Me.tlbNavigazDoc.Visible = True
        '
        'tlbApriDocTrasfMga
        '
        Me.tlbApriDocTrasfMga.Caption = "Apri doc. trasferimento con il magazzino automatico"
        Me.tlbApriDocTrasfMga.Id = 137
        Me.tlbApriDocTrasfMga.Name = "tlbApriDocTrasfMga"
        Me.tlbApriDocTrasfMga.Visible = False
        '
        'tlbApriDocOriginaleDaTrasfMGA
        '
        Me.tlbApriDocOriginaleDaTrasfMGA.Caption = "Apri doc. originario che ha generato il trasf. a mag. auto."
        Me.tlbApriDocOriginaleDaTrasfMGA.Id = 142
        Me.tlbApriDocOriginaleDaTrasfMGA.Name = "tlbApriDocOriginaleDaTrasfMGA"
        Me.tlbApriDocOriginaleDaTrasfMGA.NTSIsCheckBox = False
        Me.tlbApriDocOriginaleDaTrasfMGA.Visible = False
        '
        'tlbInviaMga
        '
        Me.tlbInviaMga.Caption = "Invia richiesta al magazzino automatico"
        Me.tlbInviaMga.Id = 138
        Me.tlbInviaMga.Name = "tlbInviaMga"
        Me.tlbInviaMga.Visible = True
        '
        'tlbNoteDitta
        '
        Me.tlbNoteDitta.Caption = "Note ditta"
        Me.tlbNoteDitta.Id = 136
        Me.tlbNoteDitta.Name = "tlbNoteDitta"
        Me.tlbNoteDitta.Visible = True
        '
        'tlbSchedatrasporto
        '
        Me.tlbSchedatrasporto.Caption = "Scheda di trasporto"
        Me.tlbSchedatrasporto.Id = 97
        Me.tlbSchedatrasporto.Name = "tlbSchedatrasporto"
        Me.tlbSchedatrasporto.NTSIsCheckBox = False
        Me.tlbSchedatrasporto.Visible = True
        '
        'tlbEmail
        '
        Me.tlbEmail.Caption = "Visualizza e-mail scambiate"
        Me.tlbEmail.Id = 103
        Me.tlbEmail.Name = "tlbEmail"
        Me.tlbEmail.Visible = True
        '
        'tlbSkype
        '
        Me.tlbSkype.Caption = "Chiama con NethVoice"
        Me.tlbSkype.Id = 122
        Me.tlbSkype.Name = "tlbSkype"
        Me.tlbSkype.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella Documento"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.Id = 3
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbMnuRecord
        '
        Me.tlbMnuRecord.Caption = "&Menù Riga"
        Me.tlbMnuRecord.Glyph = CType(resources.GetObject("tlbMnuRecord.Glyph"), System.Drawing.Image)
        Me.tlbMnuRecord.Id = 8
        Me.tlbMnuRecord.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrecMov), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbScarCollegati, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbLavCollegate), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDettClav, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSeleziona, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDocCollegati), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbIpcl, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNoteRiga, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCopiaRiga, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbIncollaRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInsRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisDispComm, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisDispVariante), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisualDettaglioEvasione), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDetMatricole, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDettConai), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOggettiAssociatiRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRicalcolaColliQta, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRicalcolaListini), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalvaCondPart), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCollaudi, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancRigheSel), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelRigheProj, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInvioAMes, True)})
        Me.tlbMnuRecord.Name = "tlbMnuRecord"
        Me.tlbMnuRecord.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbMnuRecord.Visible = True
        '
        'tlbPrecMov
        '
        Me.tlbPrecMov.Caption = "Mostra precedenti movimenti"
        Me.tlbPrecMov.Id = 57
        Me.tlbPrecMov.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys))
        Me.tlbPrecMov.Name = "tlbPrecMov"
        Me.tlbPrecMov.NTSIsCheckBox = False
        Me.tlbPrecMov.Visible = True
        '
        'tlbScarCollegati
        '
        Me.tlbScarCollegati.Caption = "Scarichi collegati"
        Me.tlbScarCollegati.Id = 53
        Me.tlbScarCollegati.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys))
        Me.tlbScarCollegati.Name = "tlbScarCollegati"
        Me.tlbScarCollegati.NTSIsCheckBox = False
        Me.tlbScarCollegati.Visible = True
        '
        'tlbLavCollegate
        '
        Me.tlbLavCollegate.Caption = "Lavorazioni collegate"
        Me.tlbLavCollegate.Id = 54
        Me.tlbLavCollegate.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys))
        Me.tlbLavCollegate.Name = "tlbLavCollegate"
        Me.tlbLavCollegate.NTSIsCheckBox = False
        Me.tlbLavCollegate.Visible = True
        '
        'tlbDettClav
        '
        Me.tlbDettClav.Caption = "Dettaglio c/lavoro"
        Me.tlbDettClav.Id = 143
        Me.tlbDettClav.Name = "tlbDettClav"
        Me.tlbDettClav.Visible = True
        '
        'tlbSeleziona
        '
        Me.tlbSeleziona.Caption = "SELEZIONA"
        Me.tlbSeleziona.Id = 47
        Me.tlbSeleziona.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRigheOrdBarcode), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezLottoUbicaz), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbBolleCtoLav, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbBolleCtoVis), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCarichiProdAperti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezAcconti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDaDettConai), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbScaricaMagaz), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbIntegraRighe), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezArtAcc, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezArtSucc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezDaTerm, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDaLista), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImport), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInsRigheDaFigliDB), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbExport), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelectDeselect), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGiub, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSiub)})
        Me.tlbSeleziona.Name = "tlbSeleziona"
        Me.tlbSeleziona.Visible = True
        '
        'tlbRigheOrdBarcode
        '
        Me.tlbRigheOrdBarcode.Caption = "Righe d'ordine con barcode"
        Me.tlbRigheOrdBarcode.Id = 85
        Me.tlbRigheOrdBarcode.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Insert), System.Windows.Forms.Keys))
        Me.tlbRigheOrdBarcode.Name = "tlbRigheOrdBarcode"
        Me.tlbRigheOrdBarcode.NTSIsCheckBox = False
        Me.tlbRigheOrdBarcode.Visible = True
        '
        'tlbSelezLottoUbicaz
        '
        Me.tlbSelezLottoUbicaz.Caption = "Lotti / ubicazioni aperti"
        Me.tlbSelezLottoUbicaz.Id = 26
        Me.tlbSelezLottoUbicaz.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys))
        Me.tlbSelezLottoUbicaz.Name = "tlbSelezLottoUbicaz"
        Me.tlbSelezLottoUbicaz.NTSIsCheckBox = False
        Me.tlbSelezLottoUbicaz.Visible = True
        '
        'tlbBolleCtoLav
        '
        Me.tlbBolleCtoLav.Caption = "Bolle c/lav. aperte"
        Me.tlbBolleCtoLav.Id = 79
        Me.tlbBolleCtoLav.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys))
        Me.tlbBolleCtoLav.Name = "tlbBolleCtoLav"
        Me.tlbBolleCtoLav.NTSIsCheckBox = False
        Me.tlbBolleCtoLav.Visible = True
        '
        'tlbBolleCtoVis
        '
        Me.tlbBolleCtoVis.Caption = "Bolle c/to visione aperte"
        Me.tlbBolleCtoVis.Id = 117
        Me.tlbBolleCtoVis.Name = "tlbBolleCtoVis"
        Me.tlbBolleCtoVis.NTSIsCheckBox = False
        Me.tlbBolleCtoVis.Visible = True
        '
        'tlbCarichiProdAperti
        '
        Me.tlbCarichiProdAperti.Border = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.tlbCarichiProdAperti.Caption = "Carichi di prod. aperti (c.to lav NO FASI)"
        Me.tlbCarichiProdAperti.Id = 80
        Me.tlbCarichiProdAperti.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys))
        Me.tlbCarichiProdAperti.Name = "tlbCarichiProdAperti"
        Me.tlbCarichiProdAperti.NTSIsCheckBox = False
        Me.tlbCarichiProdAperti.Visible = True
        '
        'tlbSelezAcconti
        '
        Me.tlbSelezAcconti.Caption = "Precedenti acconti"
        Me.tlbSelezAcconti.Id = 73
        Me.tlbSelezAcconti.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys))
        Me.tlbSelezAcconti.Name = "tlbSelezAcconti"
        Me.tlbSelezAcconti.NTSIsCheckBox = False
        Me.tlbSelezAcconti.Visible = True
        '
        'tlbDaDettConai
        '
        Me.tlbDaDettConai.Caption = "Da dettaglio CONAI"
        Me.tlbDaDettConai.Id = 82
        Me.tlbDaDettConai.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys))
        Me.tlbDaDettConai.Name = "tlbDaDettConai"
        Me.tlbDaDettConai.NTSIsCheckBox = False
        Me.tlbDaDettConai.Visible = True
        '
        'tlbScaricaMagaz
        '
        Me.tlbScaricaMagaz.Caption = "Scarica giacenze di magazzino"
        Me.tlbScaricaMagaz.Id = 83
        Me.tlbScaricaMagaz.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys))
        Me.tlbScaricaMagaz.Name = "tlbScaricaMagaz"
        Me.tlbScaricaMagaz.NTSIsCheckBox = False
        Me.tlbScaricaMagaz.Visible = True
        '
        'tlbIntegraRighe
        '
        Me.tlbIntegraRighe.Caption = "Integra righe"
        Me.tlbIntegraRighe.Id = 84
        Me.tlbIntegraRighe.Name = "tlbIntegraRighe"
        Me.tlbIntegraRighe.NTSIsCheckBox = False
        Me.tlbIntegraRighe.Visible = True
        '
        'tlbSelezArtAcc
        '
        Me.tlbSelezArtAcc.Caption = "Articolo accessorio"
        Me.tlbSelezArtAcc.Id = 51
        Me.tlbSelezArtAcc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control) _
            Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys))
        Me.tlbSelezArtAcc.Name = "tlbSelezArtAcc"
        Me.tlbSelezArtAcc.NTSIsCheckBox = False
        Me.tlbSelezArtAcc.Visible = True
        '
        'tlbSelezArtSucc
        '
        Me.tlbSelezArtSucc.Caption = "Articolo succedaneo"
        Me.tlbSelezArtSucc.Id = 52
        Me.tlbSelezArtSucc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control) _
            Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys))
        Me.tlbSelezArtSucc.Name = "tlbSelezArtSucc"
        Me.tlbSelezArtSucc.NTSIsCheckBox = False
        Me.tlbSelezArtSucc.Visible = True
        '
        'tlbSelezDaTerm
        '
        Me.tlbSelezDaTerm.Caption = "Importa da file terminale"
        Me.tlbSelezDaTerm.Id = 50
        Me.tlbSelezDaTerm.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys))
        Me.tlbSelezDaTerm.Name = "tlbSelezDaTerm"
        Me.tlbSelezDaTerm.NTSIsCheckBox = False
        Me.tlbSelezDaTerm.Visible = True
        '
        'tlbDaLista
        '
        Me.tlbDaLista.Caption = "Importa da lista selezionata"
        Me.tlbDaLista.Id = 110
        Me.tlbDaLista.Name = "tlbDaLista"
        Me.tlbDaLista.Visible = True
        '
        'tlbImport
        '
        Me.tlbImport.Caption = "Importa righe da file"
        Me.tlbImport.Id = 108
        Me.tlbImport.Name = "tlbImport"
        Me.tlbImport.Visible = True
        '
        'tlbInsRigheDaFigliDB
        '
        Me.tlbInsRigheDaFigliDB.Caption = "Inserisci righe da figli di DB"
        Me.tlbInsRigheDaFigliDB.Id = 116
        Me.tlbInsRigheDaFigliDB.Name = "tlbInsRigheDaFigliDB"
        Me.tlbInsRigheDaFigliDB.NTSIsCheckBox = False
        Me.tlbInsRigheDaFigliDB.Visible = True
        '
        'tlbExport
        '
        Me.tlbExport.Caption = "Esporta righe selezionate"
        Me.tlbExport.Id = 107
        Me.tlbExport.Name = "tlbExport"
        Me.tlbExport.Visible = True
        '
        'tlbSelectDeselect
        '
        Me.tlbSelectDeselect.Caption = "Seleziona\deseleziona le righe da esportare"
        Me.tlbSelectDeselect.Id = 109
        Me.tlbSelectDeselect.Name = "tlbSelectDeselect"
        Me.tlbSelectDeselect.Visible = True
        '
        'tlbGiub
        '
        Me.tlbGiub.Caption = "Giacenza ubicazioni"
        Me.tlbGiub.Id = 95
        Me.tlbGiub.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys))
        Me.tlbGiub.Name = "tlbGiub"
        Me.tlbGiub.Visible = True
        '
        'tlbSiub
        '
        Me.tlbSiub.Caption = "Situazione ubicazioni"
        Me.tlbSiub.Id = 96
        Me.tlbSiub.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys))
        Me.tlbSiub.Name = "tlbSiub"
        Me.tlbSiub.Visible = True
        '
        'tlbApriDocCollegati
        '
        Me.tlbApriDocCollegati.Caption = "APRI"
        Me.tlbApriDocCollegati.Id = 91
        Me.tlbApriDocCollegati.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriOrdineCollegato), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriNotaCollegata), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriCarProdCollegato, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriBollaCtoLavcollegata), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDB, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriConfiguratore)})
        Me.tlbApriDocCollegati.Name = "tlbApriDocCollegati"
        Me.tlbApriDocCollegati.Visible = True
        '
        'tlbApriOrdineCollegato
        '
        Me.tlbApriOrdineCollegato.Caption = "Ordine collegato"
        Me.tlbApriOrdineCollegato.Id = 87
        Me.tlbApriOrdineCollegato.Name = "tlbApriOrdineCollegato"
        Me.tlbApriOrdineCollegato.NTSIsCheckBox = False
        Me.tlbApriOrdineCollegato.Visible = True
        '
        'tlbApriNotaCollegata
        '
        Me.tlbApriNotaCollegata.Caption = "Nota di prelievo collegata"
        Me.tlbApriNotaCollegata.Id = 88
        Me.tlbApriNotaCollegata.Name = "tlbApriNotaCollegata"
        Me.tlbApriNotaCollegata.NTSIsCheckBox = False
        Me.tlbApriNotaCollegata.Visible = True
        '
        'tlbApriCarProdCollegato
        '
        Me.tlbApriCarProdCollegato.Caption = "Carico prod. collegato (c.to lav. NO FASI)"
        Me.tlbApriCarProdCollegato.Id = 90
        Me.tlbApriCarProdCollegato.Name = "tlbApriCarProdCollegato"
        Me.tlbApriCarProdCollegato.NTSIsCheckBox = False
        Me.tlbApriCarProdCollegato.Visible = True
        '
        'tlbApriBollaCtoLavcollegata
        '
        Me.tlbApriBollaCtoLavcollegata.Caption = "Bolle c/to lavoro collegato"
        Me.tlbApriBollaCtoLavcollegata.Id = 89
        Me.tlbApriBollaCtoLavcollegata.Name = "tlbApriBollaCtoLavcollegata"
        Me.tlbApriBollaCtoLavcollegata.NTSIsCheckBox = False
        Me.tlbApriBollaCtoLavcollegata.Visible = True
        '
        'tlbApriDB
        '
        Me.tlbApriDB.Caption = "Apri distinta base collegata"
        Me.tlbApriDB.Id = 55
        Me.tlbApriDB.Name = "tlbApriDB"
        Me.tlbApriDB.NTSIsCheckBox = False
        Me.tlbApriDB.Visible = True
        '
        'tlbApriConfiguratore
        '
        Me.tlbApriConfiguratore.Caption = "Apri configuratore"
        Me.tlbApriConfiguratore.Id = 94
        Me.tlbApriConfiguratore.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F11)
        Me.tlbApriConfiguratore.Name = "tlbApriConfiguratore"
        Me.tlbApriConfiguratore.NTSIsCheckBox = False
        Me.tlbApriConfiguratore.Visible = True
        '
        'tlbIpcl
        '
        Me.tlbIpcl.Caption = "Conto lavoro pass. da imp. prod."
        Me.tlbIpcl.Id = 146
        Me.tlbIpcl.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbIpclSelRighe), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbIpclRigheAssegnate), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbIpclLiberaRiga, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbIpclAssegnaRiga)})
        Me.tlbIpcl.Name = "tlbIpcl"
        Me.tlbIpcl.Visible = True
        '
        'tlbIpclSelRighe
        '
        Me.tlbIpclSelRighe.Caption = "Zoom righe imp. prod. da assegnare"
        Me.tlbIpclSelRighe.Id = 147
        Me.tlbIpclSelRighe.Name = "tlbIpclSelRighe"
        Me.tlbIpclSelRighe.NTSIsCheckBox = False
        Me.tlbIpclSelRighe.Visible = True
        '
        'tlbIpclRigheAssegnate
        '
        Me.tlbIpclRigheAssegnate.Caption = "Zoom righe imp. prod. assegnate"
        Me.tlbIpclRigheAssegnate.Id = 150
        Me.tlbIpclRigheAssegnate.Name = "tlbIpclRigheAssegnate"
        Me.tlbIpclRigheAssegnate.NTSIsCheckBox = False
        Me.tlbIpclRigheAssegnate.Visible = True
        '
        'tlbIpclLiberaRiga
        '
        Me.tlbIpclLiberaRiga.Caption = "Libera riga assegnata"
        Me.tlbIpclLiberaRiga.Id = 148
        Me.tlbIpclLiberaRiga.Name = "tlbIpclLiberaRiga"
        Me.tlbIpclLiberaRiga.NTSIsCheckBox = False
        Me.tlbIpclLiberaRiga.Visible = True
        '
        'tlbIpclAssegnaRiga
        '
        Me.tlbIpclAssegnaRiga.Caption = "Assegna riga"
        Me.tlbIpclAssegnaRiga.Id = 149
        '
        'FRMVEBOLL
        '
        CType(Me.edConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTipobf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnnoDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRiferim.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
