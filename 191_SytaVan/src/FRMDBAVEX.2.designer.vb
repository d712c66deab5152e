Partial Class FRMDBAVEX
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMDBAVEX))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbSalva = New SytaVan.NTSBarButtonItem()
        Me.tlbVersa = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbCancella = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbAvvioMultiplo = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbCambiaSupporto = New SytaVan.NTSBarMenuItem()
        Me.tlbVisVersato = New SytaVan.NTSBarMenuItem()
        Me.tlbApriVeboll = New SytaVan.NTSBarMenuItem()
        Me.tlbApriOrgsor = New SytaVan.NTSBarMenuItem()
        Me.tlbImpostazManuale = New SytaVan.NTSBarMenuItem()
        Me.tlbStampaCodici = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.lbCodcope = New SytaVan.NTSLabel()
        Me.edCodcope = New SytaVan.NTSTextBoxNum()
        Me.lbIdRiga = New SytaVan.NTSLabel()
        Me.edIdRiga = New SytaVan.NTSTextBoxStr()
        Me.lbQtaBuona = New SytaVan.NTSLabel()
        Me.edQtaBuona = New SytaVan.NTSTextBoxNum()
        Me.lbQtaScartata = New SytaVan.NTSLabel()
        Me.edQtaScartata = New SytaVan.NTSTextBoxNum()
        Me.lbQtaTotale = New SytaVan.NTSLabel()
        Me.edNote = New SytaVan.NTSMemoBox()
        Me.pnTop = New SytaVan.NTSPanel()
        Me.edTempoImpiegato = New SytaVan.NTSTextBoxNum()
        Me.lbTempoImpiegato = New SytaVan.NTSLabel()
        Me.cmdSospese = New SytaVan.NTSButton()
        Me.cmdBloccaRefresh = New SytaVan.NTSButton()
        Me.lbCausSosp = New SytaVan.NTSLabel()
        Me.cbCausSosp = New SytaVan.NTSComboBox()
        Me.lbRiparti = New SytaVan.NTSLabel()
        Me.ckModicaMat = New SytaVan.NTSCheckBox()
        Me.ckASaldo = New SytaVan.NTSCheckBox()
        Me.fmAzione = New SytaVan.NTSGroupBox()
        Me.opAzione3 = New SytaVan.NTSRadioButton()
        Me.opAzione2 = New SytaVan.NTSRadioButton()
        Me.opAzione1 = New SytaVan.NTSRadioButton()
        Me.opAzione0 = New SytaVan.NTSRadioButton()
        Me.lbXx_Centro = New SytaVan.NTSLabel()
        Me.edCentro = New SytaVan.NTSTextBoxStr()
        Me.lbCentro = New SytaVan.NTSLabel()
        Me.lbXx_CodcopeSupp = New SytaVan.NTSLabel()
        Me.edCodcopeSupp = New SytaVan.NTSTextBoxNum()
        Me.lbCodcopeSupp = New SytaVan.NTSLabel()
        Me.edQtaTotale = New SytaVan.NTSTextBoxNum()
        Me.ckSupporto = New SytaVan.NTSCheckBox()
        Me.lbNote = New SytaVan.NTSLabel()
        Me.lbXx_Codcope = New SytaVan.NTSLabel()
        Me.lbDescr = New SytaVan.NTSMemoBox()
        Me.cmdVersa = New SytaVan.NTSButton()
        Me.cmdElabora = New SytaVan.NTSButton()
        Me.cmdAggiorna = New SytaVan.NTSButton()
        Me.grAvex = New SytaVan.NTSGrid()
        Me.grvAvex = New SytaVan.NTSGridView()
        Me.lce_progr = New SytaVan.NTSGridColumn()
        Me.lce_tipork = New SytaVan.NTSGridColumn()
        Me.lce_anno = New SytaVan.NTSGridColumn()
        Me.lce_serie = New SytaVan.NTSGridColumn()
        Me.lce_numdoc = New SytaVan.NTSGridColumn()
        Me.lce_riga = New SytaVan.NTSGridColumn()
        Me.lce_rigaa = New SytaVan.NTSGridColumn()
        Me.lce_barcode = New SytaVan.NTSGridColumn()
        Me.lce_ortipo = New SytaVan.NTSGridColumn()
        Me.lce_oranno = New SytaVan.NTSGridColumn()
        Me.lce_orserie = New SytaVan.NTSGridColumn()
        Me.lce_ornum = New SytaVan.NTSGridColumn()
        Me.lce_orriga = New SytaVan.NTSGridColumn()
        Me.lce_orfase = New SytaVan.NTSGridColumn()
        Me.lce_codart = New SytaVan.NTSGridColumn()
        Me.lce_desart = New SytaVan.NTSGridColumn()
        Me.lce_codlavo = New SytaVan.NTSGridColumn()
        Me.lce_deslavo = New SytaVan.NTSGridColumn()
        Me.lce_flattrezz = New SytaVan.NTSGridColumn()
        Me.lce_ump = New SytaVan.NTSGridColumn()
        Me.lce_qtaresi = New SytaVan.NTSGridColumn()
        Me.lce_start = New SytaVan.NTSGridColumn()
        Me.lce_stop = New SytaVan.NTSGridColumn()
        Me.lce_tempese = New SytaVan.NTSGridColumn()
        Me.lce_tempesees = New SytaVan.NTSGridColumn()
        Me.lce_qtaesdav = New SytaVan.NTSGridColumn()
        Me.lce_qtascart = New SytaVan.NTSGridColumn()
        Me.lce_flevas = New SytaVan.NTSGridColumn()
        Me.lce_stato = New SytaVan.NTSGridColumn()
        Me.lce_qtavers = New SytaVan.NTSGridColumn()
        Me.lce_tempvers = New SytaVan.NTSGridColumn()
        Me.xx_tempvers = New SytaVan.NTSGridColumn()
        Me.lce_commeca = New SytaVan.NTSGridColumn()
        Me.lce_descomm = New SytaVan.NTSGridColumn()
        Me.lce_subcommeca = New SytaVan.NTSGridColumn()
        Me.lce_dessubc = New SytaVan.NTSGridColumn()
        Me.lce_codcent = New SytaVan.NTSGridColumn()
        Me.lce_descent = New SytaVan.NTSGridColumn()
        Me.lce_codcope = New SytaVan.NTSGridColumn()
        Me.lce_descope = New SytaVan.NTSGridColumn()
        Me.lce_note = New SytaVan.NTSGridColumn()
        Me.lce_flfinale = New SytaVan.NTSGridColumn()
        Me.lce_unlav = New SytaVan.NTSGridColumn()
        Me.lce_qtaes = New SytaVan.NTSGridColumn()
        Me.lce_modmat = New SytaVan.NTSGridColumn()
        Me.lce_causosp = New SytaVan.NTSGridColumn()
        Me.xx_causosp = New SytaVan.NTSGridColumn()
        Me.lce_codcopesup = New SytaVan.NTSGridColumn()
        Me.xx_codcopesup = New SytaVan.NTSGridColumn()
        Me.lce_progrgrup = New SytaVan.NTSGridColumn()
        Me.pnGrid = New SytaVan.NTSPanel()
        Me.tmTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodcope.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edIdRiga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQtaBuona.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQtaScartata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.edTempoImpiegato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbCausSosp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckModicaMat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckASaldo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmAzione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmAzione.SuspendLayout()
        CType(Me.opAzione3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opAzione2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opAzione1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opAzione0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCentro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodcopeSupp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQtaTotale.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckSupporto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbDescr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grAvex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvAvex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGrid.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        '
        'frmAuto
        '
        Me.frmAuto.Appearance.BackColor = System.Drawing.Color.Black
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbSalva, Me.tlbRipristina, Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti, Me.tlbCancella, Me.tlbVersa, Me.tlbZoom, Me.tlbAvvioMultiplo, Me.tlbCambiaSupporto, Me.tlbVisVersato, Me.tlbApriVeboll, Me.tlbApriOrgsor, Me.tlbImpostazManuale, Me.tlbStampaCodici})
        Me.NtsBarManager1.MaxItemId = 36
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVersa), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAvvioMultiplo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.GlyphPath = ""
        Me.tlbSalva.Id = 0
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbVersa
        '
        Me.tlbVersa.Caption = "Versa"
        Me.tlbVersa.Glyph = CType(resources.GetObject("tlbVersa.Glyph"), System.Drawing.Image)
        Me.tlbVersa.GlyphPath = ""
        Me.tlbVersa.Id = 22
        Me.tlbVersa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9)
        Me.tlbVersa.Name = "tlbVersa"
        Me.tlbVersa.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.GlyphPath = ""
        Me.tlbRipristina.Id = 2
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.GlyphPath = ""
        Me.tlbCancella.Id = 21
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 23
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbAvvioMultiplo
        '
        Me.tlbAvvioMultiplo.Caption = "Avvia lavorazioni multiple"
        Me.tlbAvvioMultiplo.Glyph = CType(resources.GetObject("tlbAvvioMultiplo.Glyph"), System.Drawing.Image)
        Me.tlbAvvioMultiplo.GlyphPath = ""
        Me.tlbAvvioMultiplo.Id = 29
        Me.tlbAvvioMultiplo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7)
        Me.tlbAvvioMultiplo.Name = "tlbAvvioMultiplo"
        Me.tlbAvvioMultiplo.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 15
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCambiaSupporto), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisVersato), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriVeboll), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriOrgsor), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostazManuale, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaCodici)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbCambiaSupporto
        '
        Me.tlbCambiaSupporto.Caption = "Trasforma in supporto di..."
        Me.tlbCambiaSupporto.GlyphPath = ""
        Me.tlbCambiaSupporto.Id = 30
        Me.tlbCambiaSupporto.Name = "tlbCambiaSupporto"
        Me.tlbCambiaSupporto.NTSIsCheckBox = False
        Me.tlbCambiaSupporto.Visible = True
        '
        'tlbVisVersato
        '
        Me.tlbVisVersato.Caption = "Visualizza lavorazioni già versate"
        Me.tlbVisVersato.GlyphPath = ""
        Me.tlbVisVersato.Id = 31
        Me.tlbVisVersato.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L)
        Me.tlbVisVersato.Name = "tlbVisVersato"
        Me.tlbVisVersato.NTSIsCheckBox = True
        Me.tlbVisVersato.Visible = True
        '
        'tlbApriVeboll
        '
        Me.tlbApriVeboll.Caption = "Apri Carico da produzione collegato"
        Me.tlbApriVeboll.GlyphPath = ""
        Me.tlbApriVeboll.Id = 32
        Me.tlbApriVeboll.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B)
        Me.tlbApriVeboll.Name = "tlbApriVeboll"
        Me.tlbApriVeboll.NTSIsCheckBox = False
        Me.tlbApriVeboll.Visible = True
        '
        'tlbApriOrgsor
        '
        Me.tlbApriOrgsor.Caption = "Apri Ordine di produzione collegato"
        Me.tlbApriOrgsor.GlyphPath = ""
        Me.tlbApriOrgsor.Id = 33
        Me.tlbApriOrgsor.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O)
        Me.tlbApriOrgsor.Name = "tlbApriOrgsor"
        Me.tlbApriOrgsor.NTSIsCheckBox = False
        Me.tlbApriOrgsor.Visible = True
        '
        'tlbImpostazManuale
        '
        Me.tlbImpostazManuale.Caption = "Impostazione manuale tempi"
        Me.tlbImpostazManuale.GlyphPath = ""
        Me.tlbImpostazManuale.Id = 34
        Me.tlbImpostazManuale.Name = "tlbImpostazManuale"
        Me.tlbImpostazManuale.NTSIsCheckBox = True
        Me.tlbImpostazManuale.Visible = True
        '
        'tlbStampaCodici
        '
        Me.tlbStampaCodici.Caption = "Stampa codici di controllo"
        Me.tlbStampaCodici.GlyphPath = ""
        Me.tlbStampaCodici.Id = 35
        Me.tlbStampaCodici.Name = "tlbStampaCodici"
        Me.tlbStampaCodici.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 11
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'lbCodcope
        '
        Me.lbCodcope.AutoSize = True
        Me.lbCodcope.BackColor = System.Drawing.Color.Transparent
        Me.lbCodcope.Location = New System.Drawing.Point(10, 8)
        Me.lbCodcope.Name = "lbCodcope"
        Me.lbCodcope.NTSDbField = ""
        Me.lbCodcope.Size = New System.Drawing.Size(128, 13)
        Me.lbCodcope.TabIndex = 9
        Me.lbCodcope.Text = "Responsabile lavorazione"
        Me.lbCodcope.Tooltip = ""
        Me.lbCodcope.UseMnemonic = False
        '
        'edCodcope
        '
        Me.edCodcope.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edCodcope.EditValue = "0"
        Me.edCodcope.Location = New System.Drawing.Point(145, 5)
        Me.edCodcope.Name = "edCodcope"
        Me.edCodcope.NTSDbField = ""
        Me.edCodcope.NTSFormat = "0"
        Me.edCodcope.NTSForzaVisZoom = False
        Me.edCodcope.NTSOldValue = ""
        Me.edCodcope.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodcope.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodcope.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodcope.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodcope.Properties.AutoHeight = False
        Me.edCodcope.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodcope.Properties.MaxLength = 65536
        Me.edCodcope.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodcope.Size = New System.Drawing.Size(72, 20)
        Me.edCodcope.TabIndex = 8
        '
        'lbIdRiga
        '
        Me.lbIdRiga.AutoSize = True
        Me.lbIdRiga.BackColor = System.Drawing.Color.Transparent
        Me.lbIdRiga.Location = New System.Drawing.Point(9, 32)
        Me.lbIdRiga.Name = "lbIdRiga"
        Me.lbIdRiga.NTSDbField = ""
        Me.lbIdRiga.Size = New System.Drawing.Size(111, 13)
        Me.lbIdRiga.TabIndex = 7
        Me.lbIdRiga.Text = "Id. riga di lavorazione"
        Me.lbIdRiga.Tooltip = ""
        Me.lbIdRiga.UseMnemonic = False
        '
        'edIdRiga
        '
        Me.edIdRiga.Cursor = System.Windows.Forms.Cursors.Default
        Me.edIdRiga.EditValue = ""
        Me.edIdRiga.Location = New System.Drawing.Point(144, 31)
        Me.edIdRiga.Name = "edIdRiga"
        Me.edIdRiga.NTSDbField = ""
        Me.edIdRiga.NTSForzaVisZoom = False
        Me.edIdRiga.NTSOldValue = ""
        Me.edIdRiga.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edIdRiga.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edIdRiga.Properties.AutoHeight = False
        Me.edIdRiga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edIdRiga.Properties.MaxLength = 65536
        Me.edIdRiga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edIdRiga.Size = New System.Drawing.Size(206, 20)
        Me.edIdRiga.TabIndex = 6
        '
        'lbQtaBuona
        '
        Me.lbQtaBuona.AutoSize = True
        Me.lbQtaBuona.BackColor = System.Drawing.Color.Transparent
        Me.lbQtaBuona.Location = New System.Drawing.Point(171, 151)
        Me.lbQtaBuona.Name = "lbQtaBuona"
        Me.lbQtaBuona.NTSDbField = ""
        Me.lbQtaBuona.Size = New System.Drawing.Size(82, 13)
        Me.lbQtaBuona.TabIndex = 11
        Me.lbQtaBuona.Text = "Quantità buona"
        Me.lbQtaBuona.Tooltip = ""
        Me.lbQtaBuona.UseMnemonic = False
        '
        'edQtaBuona
        '
        Me.edQtaBuona.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.edQtaBuona.EditValue = "0"
        Me.edQtaBuona.Location = New System.Drawing.Point(302, 148)
        Me.edQtaBuona.Name = "edQtaBuona"
        Me.edQtaBuona.NTSDbField = ""
        Me.edQtaBuona.NTSFormat = "0"
        Me.edQtaBuona.NTSForzaVisZoom = False
        Me.edQtaBuona.NTSOldValue = ""
        Me.edQtaBuona.Properties.Appearance.Options.UseTextOptions = True
        Me.edQtaBuona.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQtaBuona.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQtaBuona.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQtaBuona.Properties.AutoHeight = False
        Me.edQtaBuona.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQtaBuona.Properties.MaxLength = 65536
        Me.edQtaBuona.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQtaBuona.Size = New System.Drawing.Size(81, 20)
        Me.edQtaBuona.TabIndex = 10
        '
        'lbQtaScartata
        '
        Me.lbQtaScartata.AutoSize = True
        Me.lbQtaScartata.BackColor = System.Drawing.Color.Transparent
        Me.lbQtaScartata.Location = New System.Drawing.Point(389, 152)
        Me.lbQtaScartata.Name = "lbQtaScartata"
        Me.lbQtaScartata.NTSDbField = ""
        Me.lbQtaScartata.Size = New System.Drawing.Size(38, 13)
        Me.lbQtaScartata.TabIndex = 13
        Me.lbQtaScartata.Text = "Scarto"
        Me.lbQtaScartata.Tooltip = ""
        Me.lbQtaScartata.UseMnemonic = False
        '
        'edQtaScartata
        '
        Me.edQtaScartata.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQtaScartata.EditValue = "0"
        Me.edQtaScartata.Location = New System.Drawing.Point(433, 148)
        Me.edQtaScartata.Name = "edQtaScartata"
        Me.edQtaScartata.NTSDbField = ""
        Me.edQtaScartata.NTSFormat = "0"
        Me.edQtaScartata.NTSForzaVisZoom = False
        Me.edQtaScartata.NTSOldValue = ""
        Me.edQtaScartata.Properties.Appearance.Options.UseTextOptions = True
        Me.edQtaScartata.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQtaScartata.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQtaScartata.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQtaScartata.Properties.AutoHeight = False
        Me.edQtaScartata.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQtaScartata.Properties.MaxLength = 65536
        Me.edQtaScartata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQtaScartata.Size = New System.Drawing.Size(56, 20)
        Me.edQtaScartata.TabIndex = 12
        Me.edQtaScartata.UseWaitCursor = False
        '
        'lbQtaTotale
        '
        Me.lbQtaTotale.AutoSize = True
        Me.lbQtaTotale.BackColor = System.Drawing.Color.Transparent
        Me.lbQtaTotale.Location = New System.Drawing.Point(707, 165)
        Me.lbQtaTotale.Name = "lbQtaTotale"
        Me.lbQtaTotale.NTSDbField = ""
        Me.lbQtaTotale.Size = New System.Drawing.Size(80, 13)
        Me.lbQtaTotale.TabIndex = 15
        Me.lbQtaTotale.Text = "Quantità totale"
        Me.lbQtaTotale.Tooltip = ""
        Me.lbQtaTotale.UseMnemonic = False
        '
        'edNote
        '
        Me.edNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNote.Location = New System.Drawing.Point(145, 202)
        Me.edNote.Name = "edNote"
        Me.edNote.NTSDbField = ""
        Me.edNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNote.Size = New System.Drawing.Size(642, 55)
        Me.edNote.TabIndex = 18
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.edTempoImpiegato)
        Me.pnTop.Controls.Add(Me.lbTempoImpiegato)
        Me.pnTop.Controls.Add(Me.cmdSospese)
        Me.pnTop.Controls.Add(Me.cmdBloccaRefresh)
        Me.pnTop.Controls.Add(Me.lbCausSosp)
        Me.pnTop.Controls.Add(Me.cbCausSosp)
        Me.pnTop.Controls.Add(Me.lbRiparti)
        Me.pnTop.Controls.Add(Me.ckModicaMat)
        Me.pnTop.Controls.Add(Me.ckASaldo)
        Me.pnTop.Controls.Add(Me.fmAzione)
        Me.pnTop.Controls.Add(Me.lbXx_Centro)
        Me.pnTop.Controls.Add(Me.edCentro)
        Me.pnTop.Controls.Add(Me.lbCentro)
        Me.pnTop.Controls.Add(Me.lbXx_CodcopeSupp)
        Me.pnTop.Controls.Add(Me.edCodcopeSupp)
        Me.pnTop.Controls.Add(Me.lbCodcopeSupp)
        Me.pnTop.Controls.Add(Me.edQtaBuona)
        Me.pnTop.Controls.Add(Me.edQtaTotale)
        Me.pnTop.Controls.Add(Me.edQtaScartata)
        Me.pnTop.Controls.Add(Me.ckSupporto)
        Me.pnTop.Controls.Add(Me.lbNote)
        Me.pnTop.Controls.Add(Me.lbXx_Codcope)
        Me.pnTop.Controls.Add(Me.lbDescr)
        Me.pnTop.Controls.Add(Me.cmdVersa)
        Me.pnTop.Controls.Add(Me.cmdElabora)
        Me.pnTop.Controls.Add(Me.cmdAggiorna)
        Me.pnTop.Controls.Add(Me.edIdRiga)
        Me.pnTop.Controls.Add(Me.edNote)
        Me.pnTop.Controls.Add(Me.lbIdRiga)
        Me.pnTop.Controls.Add(Me.edCodcope)
        Me.pnTop.Controls.Add(Me.lbCodcope)
        Me.pnTop.Controls.Add(Me.lbQtaTotale)
        Me.pnTop.Controls.Add(Me.lbQtaBuona)
        Me.pnTop.Controls.Add(Me.lbQtaScartata)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 30)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.NTSActiveTrasparency = True
        Me.pnTop.Size = New System.Drawing.Size(799, 265)
        Me.pnTop.TabIndex = 19
        Me.pnTop.Text = "NtsPanel1"
        '
        'edTempoImpiegato
        '
        Me.edTempoImpiegato.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTempoImpiegato.EditValue = "0"
        Me.edTempoImpiegato.Location = New System.Drawing.Point(302, 175)
        Me.edTempoImpiegato.Name = "edTempoImpiegato"
        Me.edTempoImpiegato.NTSDbField = ""
        Me.edTempoImpiegato.NTSFormat = "0"
        Me.edTempoImpiegato.NTSForzaVisZoom = False
        Me.edTempoImpiegato.NTSOldValue = ""
        Me.edTempoImpiegato.Properties.Appearance.Options.UseTextOptions = True
        Me.edTempoImpiegato.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTempoImpiegato.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTempoImpiegato.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTempoImpiegato.Properties.AutoHeight = False
        Me.edTempoImpiegato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTempoImpiegato.Properties.MaxLength = 65536
        Me.edTempoImpiegato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTempoImpiegato.Size = New System.Drawing.Size(81, 20)
        Me.edTempoImpiegato.TabIndex = 51
        Me.edTempoImpiegato.Visible = False
        '
        'lbTempoImpiegato
        '
        Me.lbTempoImpiegato.AutoSize = True
        Me.lbTempoImpiegato.BackColor = System.Drawing.Color.Transparent
        Me.lbTempoImpiegato.Location = New System.Drawing.Point(171, 178)
        Me.lbTempoImpiegato.Name = "lbTempoImpiegato"
        Me.lbTempoImpiegato.NTSDbField = ""
        Me.lbTempoImpiegato.Size = New System.Drawing.Size(125, 13)
        Me.lbTempoImpiegato.TabIndex = 50
        Me.lbTempoImpiegato.Text = "Tempo impieg (hh,mmss)"
        Me.lbTempoImpiegato.Tooltip = ""
        Me.lbTempoImpiegato.UseMnemonic = False
        Me.lbTempoImpiegato.Visible = False
        '
        'cmdSospese
        '
        Me.cmdSospese.AllowFocus = False
        Me.cmdSospese.ImagePath = ""
        Me.cmdSospese.ImageText = ""
        Me.cmdSospese.Location = New System.Drawing.Point(12, 242)
        Me.cmdSospese.Name = "cmdSospese"
        Me.cmdSospese.NTSContextMenu = Nothing
        Me.cmdSospese.Size = New System.Drawing.Size(89, 20)
        Me.cmdSospese.TabIndex = 49
        Me.cmdSospese.Text = "No vis. sospese"
        '
        'cmdBloccaRefresh
        '
        Me.cmdBloccaRefresh.AllowFocus = False
        Me.cmdBloccaRefresh.ImagePath = ""
        Me.cmdBloccaRefresh.ImageText = ""
        Me.cmdBloccaRefresh.Location = New System.Drawing.Point(12, 222)
        Me.cmdBloccaRefresh.Name = "cmdBloccaRefresh"
        Me.cmdBloccaRefresh.NTSContextMenu = Nothing
        Me.cmdBloccaRefresh.Size = New System.Drawing.Size(89, 20)
        Me.cmdBloccaRefresh.TabIndex = 48
        Me.cmdBloccaRefresh.Text = "Blocca aggior."
        '
        'lbCausSosp
        '
        Me.lbCausSosp.AutoSize = True
        Me.lbCausSosp.BackColor = System.Drawing.Color.Transparent
        Me.lbCausSosp.Location = New System.Drawing.Point(171, 125)
        Me.lbCausSosp.Name = "lbCausSosp"
        Me.lbCausSosp.NTSDbField = ""
        Me.lbCausSosp.Size = New System.Drawing.Size(107, 13)
        Me.lbCausSosp.TabIndex = 47
        Me.lbCausSosp.Text = "Causale sospensione"
        Me.lbCausSosp.Tooltip = ""
        Me.lbCausSosp.UseMnemonic = False
        '
        'cbCausSosp
        '
        Me.cbCausSosp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbCausSosp.DataSource = Nothing
        Me.cbCausSosp.DisplayMember = ""
        Me.cbCausSosp.Location = New System.Drawing.Point(302, 122)
        Me.cbCausSosp.Name = "cbCausSosp"
        Me.cbCausSosp.NTSDbField = ""
        Me.cbCausSosp.Properties.AutoHeight = False
        Me.cbCausSosp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbCausSosp.Properties.DropDownRows = 30
        Me.cbCausSosp.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbCausSosp.SelectedValue = ""
        Me.cbCausSosp.Size = New System.Drawing.Size(187, 20)
        Me.cbCausSosp.TabIndex = 46
        Me.cbCausSosp.ValueMember = ""
        '
        'lbRiparti
        '
        Me.lbRiparti.AutoSize = True
        Me.lbRiparti.BackColor = System.Drawing.Color.Transparent
        Me.lbRiparti.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbRiparti.Location = New System.Drawing.Point(609, 111)
        Me.lbRiparti.Name = "lbRiparti"
        Me.lbRiparti.NTSDbField = ""
        Me.lbRiparti.Size = New System.Drawing.Size(69, 13)
        Me.lbRiparti.TabIndex = 45
        Me.lbRiparti.Text = "F8 - Riparti"
        Me.lbRiparti.Tooltip = ""
        Me.lbRiparti.UseMnemonic = False
        '
        'ckModicaMat
        '
        Me.ckModicaMat.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckModicaMat.Location = New System.Drawing.Point(389, 176)
        Me.ckModicaMat.Name = "ckModicaMat"
        Me.ckModicaMat.NTSCheckValue = "S"
        Me.ckModicaMat.NTSUnCheckValue = "N"
        Me.ckModicaMat.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckModicaMat.Properties.Appearance.Options.UseBackColor = True
        Me.ckModicaMat.Properties.AutoHeight = False
        Me.ckModicaMat.Properties.Caption = "Modifica materiali"
        Me.ckModicaMat.Size = New System.Drawing.Size(109, 19)
        Me.ckModicaMat.TabIndex = 44
        '
        'ckASaldo
        '
        Me.ckASaldo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckASaldo.Location = New System.Drawing.Point(495, 149)
        Me.ckASaldo.Name = "ckASaldo"
        Me.ckASaldo.NTSCheckValue = "S"
        Me.ckASaldo.NTSUnCheckValue = "N"
        Me.ckASaldo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckASaldo.Properties.Appearance.Options.UseBackColor = True
        Me.ckASaldo.Properties.AutoHeight = False
        Me.ckASaldo.Properties.Caption = "A saldo"
        Me.ckASaldo.Size = New System.Drawing.Size(64, 19)
        Me.ckASaldo.TabIndex = 43
        '
        'fmAzione
        '
        Me.fmAzione.AllowDrop = True
        Me.fmAzione.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmAzione.Appearance.Options.UseBackColor = True
        Me.fmAzione.Controls.Add(Me.opAzione3)
        Me.fmAzione.Controls.Add(Me.opAzione2)
        Me.fmAzione.Controls.Add(Me.opAzione1)
        Me.fmAzione.Controls.Add(Me.opAzione0)
        Me.fmAzione.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmAzione.Location = New System.Drawing.Point(12, 109)
        Me.fmAzione.Name = "fmAzione"
        Me.fmAzione.Size = New System.Drawing.Size(134, 90)
        Me.fmAzione.TabIndex = 42
        Me.fmAzione.Text = "Azione da eseguire"
        '
        'opAzione3
        '
        Me.opAzione3.Cursor = System.Windows.Forms.Cursors.Default
        Me.opAzione3.Location = New System.Drawing.Point(5, 71)
        Me.opAzione3.Name = "opAzione3"
        Me.opAzione3.NTSCheckValue = "S"
        Me.opAzione3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opAzione3.Properties.Appearance.Options.UseBackColor = True
        Me.opAzione3.Properties.AutoHeight = False
        Me.opAzione3.Properties.Caption = "Completato + versa"
        Me.opAzione3.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opAzione3.Size = New System.Drawing.Size(120, 19)
        Me.opAzione3.TabIndex = 46
        '
        'opAzione2
        '
        Me.opAzione2.Cursor = System.Windows.Forms.Cursors.Default
        Me.opAzione2.Location = New System.Drawing.Point(5, 54)
        Me.opAzione2.Name = "opAzione2"
        Me.opAzione2.NTSCheckValue = "S"
        Me.opAzione2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opAzione2.Properties.Appearance.Options.UseBackColor = True
        Me.opAzione2.Properties.AutoHeight = False
        Me.opAzione2.Properties.Caption = "Completato"
        Me.opAzione2.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opAzione2.Size = New System.Drawing.Size(84, 19)
        Me.opAzione2.TabIndex = 45
        '
        'opAzione1
        '
        Me.opAzione1.Cursor = System.Windows.Forms.Cursors.Default
        Me.opAzione1.Location = New System.Drawing.Point(5, 37)
        Me.opAzione1.Name = "opAzione1"
        Me.opAzione1.NTSCheckValue = "S"
        Me.opAzione1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opAzione1.Properties.Appearance.Options.UseBackColor = True
        Me.opAzione1.Properties.AutoHeight = False
        Me.opAzione1.Properties.Caption = "Sospendi"
        Me.opAzione1.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opAzione1.Size = New System.Drawing.Size(74, 19)
        Me.opAzione1.TabIndex = 44
        '
        'opAzione0
        '
        Me.opAzione0.Cursor = System.Windows.Forms.Cursors.Default
        Me.opAzione0.Location = New System.Drawing.Point(5, 20)
        Me.opAzione0.Name = "opAzione0"
        Me.opAzione0.NTSCheckValue = "S"
        Me.opAzione0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opAzione0.Properties.Appearance.Options.UseBackColor = True
        Me.opAzione0.Properties.AutoHeight = False
        Me.opAzione0.Properties.Caption = "Inizia"
        Me.opAzione0.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opAzione0.Size = New System.Drawing.Size(50, 19)
        Me.opAzione0.TabIndex = 43
        '
        'lbXx_Centro
        '
        Me.lbXx_Centro.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_Centro.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_Centro.Location = New System.Drawing.Point(221, 84)
        Me.lbXx_Centro.Name = "lbXx_Centro"
        Me.lbXx_Centro.NTSDbField = ""
        Me.lbXx_Centro.Size = New System.Drawing.Size(284, 20)
        Me.lbXx_Centro.TabIndex = 41
        Me.lbXx_Centro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_Centro.Tooltip = ""
        Me.lbXx_Centro.UseMnemonic = False
        '
        'edCentro
        '
        Me.edCentro.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCentro.EditValue = ""
        Me.edCentro.Location = New System.Drawing.Point(144, 83)
        Me.edCentro.Name = "edCentro"
        Me.edCentro.NTSDbField = ""
        Me.edCentro.NTSForzaVisZoom = False
        Me.edCentro.NTSOldValue = ""
        Me.edCentro.Properties.Appearance.Options.UseTextOptions = True
        Me.edCentro.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCentro.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCentro.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCentro.Properties.AutoHeight = False
        Me.edCentro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCentro.Properties.MaxLength = 65536
        Me.edCentro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCentro.Size = New System.Drawing.Size(72, 20)
        Me.edCentro.TabIndex = 39
        '
        'lbCentro
        '
        Me.lbCentro.AutoSize = True
        Me.lbCentro.BackColor = System.Drawing.Color.Transparent
        Me.lbCentro.Location = New System.Drawing.Point(9, 86)
        Me.lbCentro.Name = "lbCentro"
        Me.lbCentro.NTSDbField = ""
        Me.lbCentro.Size = New System.Drawing.Size(84, 13)
        Me.lbCentro.TabIndex = 40
        Me.lbCentro.Text = "Centro di lavoro"
        Me.lbCentro.Tooltip = ""
        Me.lbCentro.UseMnemonic = False
        '
        'lbXx_CodcopeSupp
        '
        Me.lbXx_CodcopeSupp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_CodcopeSupp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_CodcopeSupp.Location = New System.Drawing.Point(221, 58)
        Me.lbXx_CodcopeSupp.Name = "lbXx_CodcopeSupp"
        Me.lbXx_CodcopeSupp.NTSDbField = ""
        Me.lbXx_CodcopeSupp.Size = New System.Drawing.Size(284, 20)
        Me.lbXx_CodcopeSupp.TabIndex = 38
        Me.lbXx_CodcopeSupp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_CodcopeSupp.Tooltip = ""
        Me.lbXx_CodcopeSupp.UseMnemonic = False
        '
        'edCodcopeSupp
        '
        Me.edCodcopeSupp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodcopeSupp.EditValue = "0"
        Me.edCodcopeSupp.Location = New System.Drawing.Point(144, 57)
        Me.edCodcopeSupp.Name = "edCodcopeSupp"
        Me.edCodcopeSupp.NTSDbField = ""
        Me.edCodcopeSupp.NTSFormat = "0"
        Me.edCodcopeSupp.NTSForzaVisZoom = False
        Me.edCodcopeSupp.NTSOldValue = ""
        Me.edCodcopeSupp.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodcopeSupp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodcopeSupp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodcopeSupp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodcopeSupp.Properties.AutoHeight = False
        Me.edCodcopeSupp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodcopeSupp.Properties.MaxLength = 65536
        Me.edCodcopeSupp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodcopeSupp.Size = New System.Drawing.Size(72, 20)
        Me.edCodcopeSupp.TabIndex = 36
        '
        'lbCodcopeSupp
        '
        Me.lbCodcopeSupp.AutoSize = True
        Me.lbCodcopeSupp.BackColor = System.Drawing.Color.Transparent
        Me.lbCodcopeSupp.Location = New System.Drawing.Point(9, 60)
        Me.lbCodcopeSupp.Name = "lbCodcopeSupp"
        Me.lbCodcopeSupp.NTSDbField = ""
        Me.lbCodcopeSupp.Size = New System.Drawing.Size(128, 13)
        Me.lbCodcopeSupp.TabIndex = 37
        Me.lbCodcopeSupp.Text = "Responsabile lavorazione"
        Me.lbCodcopeSupp.Tooltip = ""
        Me.lbCodcopeSupp.UseMnemonic = False
        '
        'edQtaTotale
        '
        Me.edQtaTotale.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQtaTotale.EditValue = "0"
        Me.edQtaTotale.Location = New System.Drawing.Point(750, 179)
        Me.edQtaTotale.Name = "edQtaTotale"
        Me.edQtaTotale.NTSDbField = ""
        Me.edQtaTotale.NTSFormat = "0"
        Me.edQtaTotale.NTSForzaVisZoom = False
        Me.edQtaTotale.NTSOldValue = ""
        Me.edQtaTotale.Properties.Appearance.Options.UseTextOptions = True
        Me.edQtaTotale.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQtaTotale.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQtaTotale.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQtaTotale.Properties.AutoHeight = False
        Me.edQtaTotale.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQtaTotale.Properties.MaxLength = 65536
        Me.edQtaTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQtaTotale.Size = New System.Drawing.Size(37, 20)
        Me.edQtaTotale.TabIndex = 14
        '
        'ckSupporto
        '
        Me.ckSupporto.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckSupporto.Location = New System.Drawing.Point(356, 32)
        Me.ckSupporto.Name = "ckSupporto"
        Me.ckSupporto.NTSCheckValue = "S"
        Me.ckSupporto.NTSUnCheckValue = "N"
        Me.ckSupporto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckSupporto.Properties.Appearance.Options.UseBackColor = True
        Me.ckSupporto.Properties.AutoHeight = False
        Me.ckSupporto.Properties.Caption = "In supporto"
        Me.ckSupporto.Size = New System.Drawing.Size(82, 19)
        Me.ckSupporto.TabIndex = 35
        '
        'lbNote
        '
        Me.lbNote.AutoSize = True
        Me.lbNote.BackColor = System.Drawing.Color.Transparent
        Me.lbNote.Location = New System.Drawing.Point(108, 202)
        Me.lbNote.Name = "lbNote"
        Me.lbNote.NTSDbField = ""
        Me.lbNote.Size = New System.Drawing.Size(30, 13)
        Me.lbNote.TabIndex = 30
        Me.lbNote.Text = "Note"
        Me.lbNote.Tooltip = ""
        Me.lbNote.UseMnemonic = False
        '
        'lbXx_Codcope
        '
        Me.lbXx_Codcope.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_Codcope.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_Codcope.Location = New System.Drawing.Point(222, 6)
        Me.lbXx_Codcope.Name = "lbXx_Codcope"
        Me.lbXx_Codcope.NTSDbField = ""
        Me.lbXx_Codcope.Size = New System.Drawing.Size(284, 20)
        Me.lbXx_Codcope.TabIndex = 28
        Me.lbXx_Codcope.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_Codcope.Tooltip = ""
        Me.lbXx_Codcope.UseMnemonic = False
        '
        'lbDescr
        '
        Me.lbDescr.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbDescr.Location = New System.Drawing.Point(512, 6)
        Me.lbDescr.Name = "lbDescr"
        Me.lbDescr.NTSDbField = ""
        Me.lbDescr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbDescr.Size = New System.Drawing.Size(275, 98)
        Me.lbDescr.TabIndex = 27
        '
        'cmdVersa
        '
        Me.cmdVersa.AllowFocus = False
        Me.cmdVersa.ImagePath = ""
        Me.cmdVersa.ImageText = ""
        Me.cmdVersa.Location = New System.Drawing.Point(589, 163)
        Me.cmdVersa.Name = "cmdVersa"
        Me.cmdVersa.NTSContextMenu = Nothing
        Me.cmdVersa.Size = New System.Drawing.Size(111, 30)
        Me.cmdVersa.TabIndex = 22
        Me.cmdVersa.Text = "Versa (CTRL+F9)"
        '
        'cmdElabora
        '
        Me.cmdElabora.AllowFocus = False
        Me.cmdElabora.ImagePath = ""
        Me.cmdElabora.ImageText = ""
        Me.cmdElabora.Location = New System.Drawing.Point(589, 127)
        Me.cmdElabora.Name = "cmdElabora"
        Me.cmdElabora.NTSContextMenu = Nothing
        Me.cmdElabora.Size = New System.Drawing.Size(111, 30)
        Me.cmdElabora.TabIndex = 21
        Me.cmdElabora.Text = "Aggiorna (F9)"
        '
        'cmdAggiorna
        '
        Me.cmdAggiorna.AllowFocus = False
        Me.cmdAggiorna.ImagePath = ""
        Me.cmdAggiorna.ImageText = ""
        Me.cmdAggiorna.Location = New System.Drawing.Point(12, 202)
        Me.cmdAggiorna.Name = "cmdAggiorna"
        Me.cmdAggiorna.NTSContextMenu = Nothing
        Me.cmdAggiorna.Size = New System.Drawing.Size(89, 20)
        Me.cmdAggiorna.TabIndex = 19
        Me.cmdAggiorna.Text = "Aggiorna griglia"
        '
        'grAvex
        '
        Me.grAvex.Dock = System.Windows.Forms.DockStyle.Fill
        '
        '
        '
        Me.grAvex.EmbeddedNavigator.Name = ""
        Me.grAvex.Location = New System.Drawing.Point(0, 0)
        Me.grAvex.MainView = Me.grvAvex
        Me.grAvex.Name = "grAvex"
        Me.grAvex.Size = New System.Drawing.Size(799, 184)
        Me.grAvex.TabIndex = 6
        Me.grAvex.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvAvex})
        '
        'grvAvex
        '
        Me.grvAvex.ActiveFilterEnabled = False
        Me.grvAvex.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.lce_progr, Me.lce_tipork, Me.lce_anno, Me.lce_serie, Me.lce_numdoc, Me.lce_riga, Me.lce_rigaa, Me.lce_barcode, Me.lce_ortipo, Me.lce_oranno, Me.lce_orserie, Me.lce_ornum, Me.lce_orriga, Me.lce_orfase, Me.lce_codart, Me.lce_desart, Me.lce_codlavo, Me.lce_deslavo, Me.lce_flattrezz, Me.lce_ump, Me.lce_qtaresi, Me.lce_start, Me.lce_stop, Me.lce_tempese, Me.lce_tempesees, Me.lce_qtaesdav, Me.lce_qtascart, Me.lce_flevas, Me.lce_stato, Me.lce_qtavers, Me.lce_tempvers, Me.xx_tempvers, Me.lce_commeca, Me.lce_descomm, Me.lce_subcommeca, Me.lce_dessubc, Me.lce_codcent, Me.lce_descent, Me.lce_codcope, Me.lce_descope, Me.lce_note, Me.lce_flfinale, Me.lce_unlav, Me.lce_qtaes, Me.lce_modmat, Me.lce_causosp, Me.xx_causosp, Me.lce_codcopesup, Me.xx_codcopesup, Me.lce_progrgrup})
        Me.grvAvex.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvAvex.Enabled = True
        Me.grvAvex.GridControl = Me.grAvex
        Me.grvAvex.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvAvex.MinRowHeight = 14
        Me.grvAvex.Name = "grvAvex"
        Me.grvAvex.NTSAllowDelete = True
        Me.grvAvex.NTSAllowInsert = True
        Me.grvAvex.NTSAllowUpdate = True
        Me.grvAvex.NTSMenuContext = Nothing
        Me.grvAvex.OptionsCustomization.AllowRowSizing = True
        Me.grvAvex.OptionsFilter.AllowFilterEditor = False
        Me.grvAvex.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvAvex.OptionsNavigation.UseTabKey = False
        Me.grvAvex.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvAvex.OptionsView.ColumnAutoWidth = False
        Me.grvAvex.OptionsView.EnableAppearanceEvenRow = True
        Me.grvAvex.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvAvex.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvAvex.OptionsView.ShowGroupPanel = False
        Me.grvAvex.RowHeight = 16
        '
        'lce_progr
        '
        Me.lce_progr.AppearanceCell.Options.UseBackColor = True
        Me.lce_progr.AppearanceCell.Options.UseTextOptions = True
        Me.lce_progr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_progr.Caption = "lce_progr"
        Me.lce_progr.Enabled = False
        Me.lce_progr.FieldName = "lce_progr"
        Me.lce_progr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_progr.Name = "lce_progr"
        Me.lce_progr.NTSRepositoryComboBox = Nothing
        Me.lce_progr.NTSRepositoryItemCheck = Nothing
        Me.lce_progr.NTSRepositoryItemMemo = Nothing
        Me.lce_progr.NTSRepositoryItemText = Nothing
        Me.lce_progr.OptionsColumn.AllowEdit = False
        Me.lce_progr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_progr.OptionsColumn.ReadOnly = True
        Me.lce_progr.OptionsFilter.AllowFilter = False
        '
        'lce_tipork
        '
        Me.lce_tipork.AppearanceCell.Options.UseBackColor = True
        Me.lce_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.lce_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_tipork.Caption = "lce_tipork"
        Me.lce_tipork.Enabled = False
        Me.lce_tipork.FieldName = "lce_tipork"
        Me.lce_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_tipork.Name = "lce_tipork"
        Me.lce_tipork.NTSRepositoryComboBox = Nothing
        Me.lce_tipork.NTSRepositoryItemCheck = Nothing
        Me.lce_tipork.NTSRepositoryItemMemo = Nothing
        Me.lce_tipork.NTSRepositoryItemText = Nothing
        Me.lce_tipork.OptionsColumn.AllowEdit = False
        Me.lce_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_tipork.OptionsColumn.ReadOnly = True
        Me.lce_tipork.OptionsFilter.AllowFilter = False
        '
        'lce_anno
        '
        Me.lce_anno.AppearanceCell.Options.UseBackColor = True
        Me.lce_anno.AppearanceCell.Options.UseTextOptions = True
        Me.lce_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_anno.Caption = "lce_anno"
        Me.lce_anno.Enabled = False
        Me.lce_anno.FieldName = "lce_anno"
        Me.lce_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_anno.Name = "lce_anno"
        Me.lce_anno.NTSRepositoryComboBox = Nothing
        Me.lce_anno.NTSRepositoryItemCheck = Nothing
        Me.lce_anno.NTSRepositoryItemMemo = Nothing
        Me.lce_anno.NTSRepositoryItemText = Nothing
        Me.lce_anno.OptionsColumn.AllowEdit = False
        Me.lce_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_anno.OptionsColumn.ReadOnly = True
        Me.lce_anno.OptionsFilter.AllowFilter = False
        '
        'lce_serie
        '
        Me.lce_serie.AppearanceCell.Options.UseBackColor = True
        Me.lce_serie.AppearanceCell.Options.UseTextOptions = True
        Me.lce_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_serie.Caption = "lce_serie"
        Me.lce_serie.Enabled = False
        Me.lce_serie.FieldName = "lce_serie"
        Me.lce_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_serie.Name = "lce_serie"
        Me.lce_serie.NTSRepositoryComboBox = Nothing
        Me.lce_serie.NTSRepositoryItemCheck = Nothing
        Me.lce_serie.NTSRepositoryItemMemo = Nothing
        Me.lce_serie.NTSRepositoryItemText = Nothing
        Me.lce_serie.OptionsColumn.AllowEdit = False
        Me.lce_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_serie.OptionsColumn.ReadOnly = True
        Me.lce_serie.OptionsFilter.AllowFilter = False
        '
        'lce_numdoc
        '
        Me.lce_numdoc.AppearanceCell.Options.UseBackColor = True
        Me.lce_numdoc.AppearanceCell.Options.UseTextOptions = True
        Me.lce_numdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_numdoc.Caption = "lce_numdoc"
        Me.lce_numdoc.Enabled = False
        Me.lce_numdoc.FieldName = "lce_numdoc"
        Me.lce_numdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_numdoc.Name = "lce_numdoc"
        Me.lce_numdoc.NTSRepositoryComboBox = Nothing
        Me.lce_numdoc.NTSRepositoryItemCheck = Nothing
        Me.lce_numdoc.NTSRepositoryItemMemo = Nothing
        Me.lce_numdoc.NTSRepositoryItemText = Nothing
        Me.lce_numdoc.OptionsColumn.AllowEdit = False
        Me.lce_numdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_numdoc.OptionsColumn.ReadOnly = True
        Me.lce_numdoc.OptionsFilter.AllowFilter = False
        '
        'lce_riga
        '
        Me.lce_riga.AppearanceCell.Options.UseBackColor = True
        Me.lce_riga.AppearanceCell.Options.UseTextOptions = True
        Me.lce_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_riga.Caption = "lce_riga"
        Me.lce_riga.Enabled = False
        Me.lce_riga.FieldName = "lce_riga"
        Me.lce_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_riga.Name = "lce_riga"
        Me.lce_riga.NTSRepositoryComboBox = Nothing
        Me.lce_riga.NTSRepositoryItemCheck = Nothing
        Me.lce_riga.NTSRepositoryItemMemo = Nothing
        Me.lce_riga.NTSRepositoryItemText = Nothing
        Me.lce_riga.OptionsColumn.AllowEdit = False
        Me.lce_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_riga.OptionsColumn.ReadOnly = True
        Me.lce_riga.OptionsFilter.AllowFilter = False
        '
        'lce_rigaa
        '
        Me.lce_rigaa.AppearanceCell.Options.UseBackColor = True
        Me.lce_rigaa.AppearanceCell.Options.UseTextOptions = True
        Me.lce_rigaa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_rigaa.Caption = "lce_rigaa"
        Me.lce_rigaa.Enabled = False
        Me.lce_rigaa.FieldName = "lce_rigaa"
        Me.lce_rigaa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_rigaa.Name = "lce_rigaa"
        Me.lce_rigaa.NTSRepositoryComboBox = Nothing
        Me.lce_rigaa.NTSRepositoryItemCheck = Nothing
        Me.lce_rigaa.NTSRepositoryItemMemo = Nothing
        Me.lce_rigaa.NTSRepositoryItemText = Nothing
        Me.lce_rigaa.OptionsColumn.AllowEdit = False
        Me.lce_rigaa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_rigaa.OptionsColumn.ReadOnly = True
        Me.lce_rigaa.OptionsFilter.AllowFilter = False
        '
        'lce_barcode
        '
        Me.lce_barcode.AppearanceCell.Options.UseBackColor = True
        Me.lce_barcode.AppearanceCell.Options.UseTextOptions = True
        Me.lce_barcode.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_barcode.Caption = "Barcode"
        Me.lce_barcode.Enabled = False
        Me.lce_barcode.FieldName = "lce_barcode"
        Me.lce_barcode.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_barcode.Name = "lce_barcode"
        Me.lce_barcode.NTSRepositoryComboBox = Nothing
        Me.lce_barcode.NTSRepositoryItemCheck = Nothing
        Me.lce_barcode.NTSRepositoryItemMemo = Nothing
        Me.lce_barcode.NTSRepositoryItemText = Nothing
        Me.lce_barcode.OptionsColumn.AllowEdit = False
        Me.lce_barcode.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_barcode.OptionsColumn.ReadOnly = True
        Me.lce_barcode.OptionsFilter.AllowFilter = False
        Me.lce_barcode.Visible = True
        Me.lce_barcode.VisibleIndex = 0
        '
        'lce_ortipo
        '
        Me.lce_ortipo.AppearanceCell.Options.UseBackColor = True
        Me.lce_ortipo.AppearanceCell.Options.UseTextOptions = True
        Me.lce_ortipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_ortipo.Caption = "lce_ortipo"
        Me.lce_ortipo.Enabled = False
        Me.lce_ortipo.FieldName = "lce_ortipo"
        Me.lce_ortipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_ortipo.Name = "lce_ortipo"
        Me.lce_ortipo.NTSRepositoryComboBox = Nothing
        Me.lce_ortipo.NTSRepositoryItemCheck = Nothing
        Me.lce_ortipo.NTSRepositoryItemMemo = Nothing
        Me.lce_ortipo.NTSRepositoryItemText = Nothing
        Me.lce_ortipo.OptionsColumn.AllowEdit = False
        Me.lce_ortipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_ortipo.OptionsColumn.ReadOnly = True
        Me.lce_ortipo.OptionsFilter.AllowFilter = False
        '
        'lce_oranno
        '
        Me.lce_oranno.AppearanceCell.Options.UseBackColor = True
        Me.lce_oranno.AppearanceCell.Options.UseTextOptions = True
        Me.lce_oranno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_oranno.Caption = "lce_oranno"
        Me.lce_oranno.Enabled = False
        Me.lce_oranno.FieldName = "lce_oranno"
        Me.lce_oranno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_oranno.Name = "lce_oranno"
        Me.lce_oranno.NTSRepositoryComboBox = Nothing
        Me.lce_oranno.NTSRepositoryItemCheck = Nothing
        Me.lce_oranno.NTSRepositoryItemMemo = Nothing
        Me.lce_oranno.NTSRepositoryItemText = Nothing
        Me.lce_oranno.OptionsColumn.AllowEdit = False
        Me.lce_oranno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_oranno.OptionsColumn.ReadOnly = True
        Me.lce_oranno.OptionsFilter.AllowFilter = False
        '
        'lce_orserie
        '
        Me.lce_orserie.AppearanceCell.Options.UseBackColor = True
        Me.lce_orserie.AppearanceCell.Options.UseTextOptions = True
        Me.lce_orserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_orserie.Caption = "lce_orserie"
        Me.lce_orserie.Enabled = False
        Me.lce_orserie.FieldName = "lce_orserie"
        Me.lce_orserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_orserie.Name = "lce_orserie"
        Me.lce_orserie.NTSRepositoryComboBox = Nothing
        Me.lce_orserie.NTSRepositoryItemCheck = Nothing
        Me.lce_orserie.NTSRepositoryItemMemo = Nothing
        Me.lce_orserie.NTSRepositoryItemText = Nothing
        Me.lce_orserie.OptionsColumn.AllowEdit = False
        Me.lce_orserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_orserie.OptionsColumn.ReadOnly = True
        Me.lce_orserie.OptionsFilter.AllowFilter = False
        '
        'lce_ornum
        '
        Me.lce_ornum.AppearanceCell.Options.UseBackColor = True
        Me.lce_ornum.AppearanceCell.Options.UseTextOptions = True
        Me.lce_ornum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_ornum.Caption = "lce_ornum"
        Me.lce_ornum.Enabled = False
        Me.lce_ornum.FieldName = "lce_ornum"
        Me.lce_ornum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_ornum.Name = "lce_ornum"
        Me.lce_ornum.NTSRepositoryComboBox = Nothing
        Me.lce_ornum.NTSRepositoryItemCheck = Nothing
        Me.lce_ornum.NTSRepositoryItemMemo = Nothing
        Me.lce_ornum.NTSRepositoryItemText = Nothing
        Me.lce_ornum.OptionsColumn.AllowEdit = False
        Me.lce_ornum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_ornum.OptionsColumn.ReadOnly = True
        Me.lce_ornum.OptionsFilter.AllowFilter = False
        '
        'lce_orriga
        '
        Me.lce_orriga.AppearanceCell.Options.UseBackColor = True
        Me.lce_orriga.AppearanceCell.Options.UseTextOptions = True
        Me.lce_orriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_orriga.Caption = "lce_orriga"
        Me.lce_orriga.Enabled = False
        Me.lce_orriga.FieldName = "lce_orriga"
        Me.lce_orriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_orriga.Name = "lce_orriga"
        Me.lce_orriga.NTSRepositoryComboBox = Nothing
        Me.lce_orriga.NTSRepositoryItemCheck = Nothing
        Me.lce_orriga.NTSRepositoryItemMemo = Nothing
        Me.lce_orriga.NTSRepositoryItemText = Nothing
        Me.lce_orriga.OptionsColumn.AllowEdit = False
        Me.lce_orriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_orriga.OptionsColumn.ReadOnly = True
        Me.lce_orriga.OptionsFilter.AllowFilter = False
        '
        'lce_orfase
        '
        Me.lce_orfase.AppearanceCell.Options.UseBackColor = True
        Me.lce_orfase.AppearanceCell.Options.UseTextOptions = True
        Me.lce_orfase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_orfase.Caption = "lce_orfase"
        Me.lce_orfase.Enabled = False
        Me.lce_orfase.FieldName = "lce_orfase"
        Me.lce_orfase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_orfase.Name = "lce_orfase"
        Me.lce_orfase.NTSRepositoryComboBox = Nothing
        Me.lce_orfase.NTSRepositoryItemCheck = Nothing
        Me.lce_orfase.NTSRepositoryItemMemo = Nothing
        Me.lce_orfase.NTSRepositoryItemText = Nothing
        Me.lce_orfase.OptionsColumn.AllowEdit = False
        Me.lce_orfase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_orfase.OptionsColumn.ReadOnly = True
        Me.lce_orfase.OptionsFilter.AllowFilter = False
        '
        'lce_codart
        '
        Me.lce_codart.AppearanceCell.Options.UseBackColor = True
        Me.lce_codart.AppearanceCell.Options.UseTextOptions = True
        Me.lce_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_codart.Caption = "Articolo"
        Me.lce_codart.Enabled = False
        Me.lce_codart.FieldName = "lce_codart"
        Me.lce_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_codart.Name = "lce_codart"
        Me.lce_codart.NTSRepositoryComboBox = Nothing
        Me.lce_codart.NTSRepositoryItemCheck = Nothing
        Me.lce_codart.NTSRepositoryItemMemo = Nothing
        Me.lce_codart.NTSRepositoryItemText = Nothing
        Me.lce_codart.OptionsColumn.AllowEdit = False
        Me.lce_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_codart.OptionsColumn.ReadOnly = True
        Me.lce_codart.OptionsFilter.AllowFilter = False
        Me.lce_codart.Visible = True
        Me.lce_codart.VisibleIndex = 1
        '
        'lce_desart
        '
        Me.lce_desart.AppearanceCell.Options.UseBackColor = True
        Me.lce_desart.AppearanceCell.Options.UseTextOptions = True
        Me.lce_desart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_desart.Caption = "Descr. articolo"
        Me.lce_desart.Enabled = False
        Me.lce_desart.FieldName = "lce_desart"
        Me.lce_desart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_desart.Name = "lce_desart"
        Me.lce_desart.NTSRepositoryComboBox = Nothing
        Me.lce_desart.NTSRepositoryItemCheck = Nothing
        Me.lce_desart.NTSRepositoryItemMemo = Nothing
        Me.lce_desart.NTSRepositoryItemText = Nothing
        Me.lce_desart.OptionsColumn.AllowEdit = False
        Me.lce_desart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_desart.OptionsColumn.ReadOnly = True
        Me.lce_desart.OptionsFilter.AllowFilter = False
        Me.lce_desart.Visible = True
        Me.lce_desart.VisibleIndex = 2
        '
        'lce_codlavo
        '
        Me.lce_codlavo.AppearanceCell.Options.UseBackColor = True
        Me.lce_codlavo.AppearanceCell.Options.UseTextOptions = True
        Me.lce_codlavo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_codlavo.Caption = "Lavorazione"
        Me.lce_codlavo.Enabled = False
        Me.lce_codlavo.FieldName = "lce_codlavo"
        Me.lce_codlavo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_codlavo.Name = "lce_codlavo"
        Me.lce_codlavo.NTSRepositoryComboBox = Nothing
        Me.lce_codlavo.NTSRepositoryItemCheck = Nothing
        Me.lce_codlavo.NTSRepositoryItemMemo = Nothing
        Me.lce_codlavo.NTSRepositoryItemText = Nothing
        Me.lce_codlavo.OptionsColumn.AllowEdit = False
        Me.lce_codlavo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_codlavo.OptionsColumn.ReadOnly = True
        Me.lce_codlavo.OptionsFilter.AllowFilter = False
        Me.lce_codlavo.Visible = True
        Me.lce_codlavo.VisibleIndex = 3
        '
        'lce_deslavo
        '
        Me.lce_deslavo.AppearanceCell.Options.UseBackColor = True
        Me.lce_deslavo.AppearanceCell.Options.UseTextOptions = True
        Me.lce_deslavo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_deslavo.Caption = "Descr. lavorazione"
        Me.lce_deslavo.Enabled = False
        Me.lce_deslavo.FieldName = "lce_deslavo"
        Me.lce_deslavo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_deslavo.Name = "lce_deslavo"
        Me.lce_deslavo.NTSRepositoryComboBox = Nothing
        Me.lce_deslavo.NTSRepositoryItemCheck = Nothing
        Me.lce_deslavo.NTSRepositoryItemMemo = Nothing
        Me.lce_deslavo.NTSRepositoryItemText = Nothing
        Me.lce_deslavo.OptionsColumn.AllowEdit = False
        Me.lce_deslavo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_deslavo.OptionsColumn.ReadOnly = True
        Me.lce_deslavo.OptionsFilter.AllowFilter = False
        Me.lce_deslavo.Visible = True
        Me.lce_deslavo.VisibleIndex = 4
        '
        'lce_flattrezz
        '
        Me.lce_flattrezz.AppearanceCell.Options.UseBackColor = True
        Me.lce_flattrezz.AppearanceCell.Options.UseTextOptions = True
        Me.lce_flattrezz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_flattrezz.Caption = "Attrezzaggio"
        Me.lce_flattrezz.Enabled = True
        Me.lce_flattrezz.FieldName = "lce_flattrezz"
        Me.lce_flattrezz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_flattrezz.Name = "lce_flattrezz"
        Me.lce_flattrezz.NTSRepositoryComboBox = Nothing
        Me.lce_flattrezz.NTSRepositoryItemCheck = Nothing
        Me.lce_flattrezz.NTSRepositoryItemMemo = Nothing
        Me.lce_flattrezz.NTSRepositoryItemText = Nothing
        Me.lce_flattrezz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_flattrezz.OptionsFilter.AllowFilter = False
        Me.lce_flattrezz.Visible = True
        Me.lce_flattrezz.VisibleIndex = 5
        '
        'lce_ump
        '
        Me.lce_ump.AppearanceCell.Options.UseBackColor = True
        Me.lce_ump.AppearanceCell.Options.UseTextOptions = True
        Me.lce_ump.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_ump.Caption = "UMP"
        Me.lce_ump.Enabled = False
        Me.lce_ump.FieldName = "lce_ump"
        Me.lce_ump.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_ump.Name = "lce_ump"
        Me.lce_ump.NTSRepositoryComboBox = Nothing
        Me.lce_ump.NTSRepositoryItemCheck = Nothing
        Me.lce_ump.NTSRepositoryItemMemo = Nothing
        Me.lce_ump.NTSRepositoryItemText = Nothing
        Me.lce_ump.OptionsColumn.AllowEdit = False
        Me.lce_ump.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_ump.OptionsColumn.ReadOnly = True
        Me.lce_ump.OptionsFilter.AllowFilter = False
        Me.lce_ump.Visible = True
        Me.lce_ump.VisibleIndex = 6
        '
        'lce_qtaresi
        '
        Me.lce_qtaresi.AppearanceCell.Options.UseBackColor = True
        Me.lce_qtaresi.AppearanceCell.Options.UseTextOptions = True
        Me.lce_qtaresi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_qtaresi.Caption = "Qtà residua"
        Me.lce_qtaresi.Enabled = False
        Me.lce_qtaresi.FieldName = "lce_qtaresi"
        Me.lce_qtaresi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_qtaresi.Name = "lce_qtaresi"
        Me.lce_qtaresi.NTSRepositoryComboBox = Nothing
        Me.lce_qtaresi.NTSRepositoryItemCheck = Nothing
        Me.lce_qtaresi.NTSRepositoryItemMemo = Nothing
        Me.lce_qtaresi.NTSRepositoryItemText = Nothing
        Me.lce_qtaresi.OptionsColumn.AllowEdit = False
        Me.lce_qtaresi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_qtaresi.OptionsColumn.ReadOnly = True
        Me.lce_qtaresi.OptionsFilter.AllowFilter = False
        Me.lce_qtaresi.Visible = True
        Me.lce_qtaresi.VisibleIndex = 7
        '
        'lce_start
        '
        Me.lce_start.AppearanceCell.Options.UseBackColor = True
        Me.lce_start.AppearanceCell.Options.UseTextOptions = True
        Me.lce_start.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_start.Caption = "Start"
        Me.lce_start.Enabled = False
        Me.lce_start.FieldName = "lce_start"
        Me.lce_start.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_start.Name = "lce_start"
        Me.lce_start.NTSRepositoryComboBox = Nothing
        Me.lce_start.NTSRepositoryItemCheck = Nothing
        Me.lce_start.NTSRepositoryItemMemo = Nothing
        Me.lce_start.NTSRepositoryItemText = Nothing
        Me.lce_start.OptionsColumn.AllowEdit = False
        Me.lce_start.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_start.OptionsColumn.ReadOnly = True
        Me.lce_start.OptionsFilter.AllowFilter = False
        Me.lce_start.Visible = True
        Me.lce_start.VisibleIndex = 8
        '
        'lce_stop
        '
        Me.lce_stop.AppearanceCell.Options.UseBackColor = True
        Me.lce_stop.AppearanceCell.Options.UseTextOptions = True
        Me.lce_stop.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_stop.Caption = "Stop"
        Me.lce_stop.Enabled = False
        Me.lce_stop.FieldName = "lce_stop"
        Me.lce_stop.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_stop.Name = "lce_stop"
        Me.lce_stop.NTSRepositoryComboBox = Nothing
        Me.lce_stop.NTSRepositoryItemCheck = Nothing
        Me.lce_stop.NTSRepositoryItemMemo = Nothing
        Me.lce_stop.NTSRepositoryItemText = Nothing
        Me.lce_stop.OptionsColumn.AllowEdit = False
        Me.lce_stop.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_stop.OptionsColumn.ReadOnly = True
        Me.lce_stop.OptionsFilter.AllowFilter = False
        Me.lce_stop.Visible = True
        Me.lce_stop.VisibleIndex = 9
        '
        'lce_tempese
        '
        Me.lce_tempese.AppearanceCell.Options.UseBackColor = True
        Me.lce_tempese.AppearanceCell.Options.UseTextOptions = True
        Me.lce_tempese.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_tempese.Caption = "Tempo impiegato"
        Me.lce_tempese.Enabled = True
        Me.lce_tempese.FieldName = "lce_tempese"
        Me.lce_tempese.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_tempese.Name = "lce_tempese"
        Me.lce_tempese.NTSRepositoryComboBox = Nothing
        Me.lce_tempese.NTSRepositoryItemCheck = Nothing
        Me.lce_tempese.NTSRepositoryItemMemo = Nothing
        Me.lce_tempese.NTSRepositoryItemText = Nothing
        Me.lce_tempese.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_tempese.OptionsFilter.AllowFilter = False
        Me.lce_tempese.Visible = True
        Me.lce_tempese.VisibleIndex = 10
        '
        'lce_tempesees
        '
        Me.lce_tempesees.AppearanceCell.Options.UseBackColor = True
        Me.lce_tempesees.AppearanceCell.Options.UseTextOptions = True
        Me.lce_tempesees.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_tempesees.Caption = "lce_tempesees"
        Me.lce_tempesees.Enabled = False
        Me.lce_tempesees.FieldName = "lce_tempesees"
        Me.lce_tempesees.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_tempesees.Name = "lce_tempesees"
        Me.lce_tempesees.NTSRepositoryComboBox = Nothing
        Me.lce_tempesees.NTSRepositoryItemCheck = Nothing
        Me.lce_tempesees.NTSRepositoryItemMemo = Nothing
        Me.lce_tempesees.NTSRepositoryItemText = Nothing
        Me.lce_tempesees.OptionsColumn.AllowEdit = False
        Me.lce_tempesees.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_tempesees.OptionsColumn.ReadOnly = True
        Me.lce_tempesees.OptionsFilter.AllowFilter = False
        '
        'lce_qtaesdav
        '
        Me.lce_qtaesdav.AppearanceCell.Options.UseBackColor = True
        Me.lce_qtaesdav.AppearanceCell.Options.UseTextOptions = True
        Me.lce_qtaesdav.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_qtaesdav.Caption = "Qta buona"
        Me.lce_qtaesdav.Enabled = False
        Me.lce_qtaesdav.FieldName = "lce_qtaesdav"
        Me.lce_qtaesdav.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_qtaesdav.Name = "lce_qtaesdav"
        Me.lce_qtaesdav.NTSRepositoryComboBox = Nothing
        Me.lce_qtaesdav.NTSRepositoryItemCheck = Nothing
        Me.lce_qtaesdav.NTSRepositoryItemMemo = Nothing
        Me.lce_qtaesdav.NTSRepositoryItemText = Nothing
        Me.lce_qtaesdav.OptionsColumn.AllowEdit = False
        Me.lce_qtaesdav.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_qtaesdav.OptionsColumn.ReadOnly = True
        Me.lce_qtaesdav.OptionsFilter.AllowFilter = False
        Me.lce_qtaesdav.Visible = True
        Me.lce_qtaesdav.VisibleIndex = 11
        '
        'lce_qtascart
        '
        Me.lce_qtascart.AppearanceCell.Options.UseBackColor = True
        Me.lce_qtascart.AppearanceCell.Options.UseTextOptions = True
        Me.lce_qtascart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_qtascart.Caption = "Qta scartata"
        Me.lce_qtascart.Enabled = False
        Me.lce_qtascart.FieldName = "lce_qtascart"
        Me.lce_qtascart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_qtascart.Name = "lce_qtascart"
        Me.lce_qtascart.NTSRepositoryComboBox = Nothing
        Me.lce_qtascart.NTSRepositoryItemCheck = Nothing
        Me.lce_qtascart.NTSRepositoryItemMemo = Nothing
        Me.lce_qtascart.NTSRepositoryItemText = Nothing
        Me.lce_qtascart.OptionsColumn.AllowEdit = False
        Me.lce_qtascart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_qtascart.OptionsColumn.ReadOnly = True
        Me.lce_qtascart.OptionsFilter.AllowFilter = False
        Me.lce_qtascart.Visible = True
        Me.lce_qtascart.VisibleIndex = 12
        '
        'lce_flevas
        '
        Me.lce_flevas.AppearanceCell.Options.UseBackColor = True
        Me.lce_flevas.AppearanceCell.Options.UseTextOptions = True
        Me.lce_flevas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_flevas.Caption = "A saldo"
        Me.lce_flevas.Enabled = True
        Me.lce_flevas.FieldName = "lce_flevas"
        Me.lce_flevas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_flevas.Name = "lce_flevas"
        Me.lce_flevas.NTSRepositoryComboBox = Nothing
        Me.lce_flevas.NTSRepositoryItemCheck = Nothing
        Me.lce_flevas.NTSRepositoryItemMemo = Nothing
        Me.lce_flevas.NTSRepositoryItemText = Nothing
        Me.lce_flevas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_flevas.OptionsFilter.AllowFilter = False
        Me.lce_flevas.Visible = True
        Me.lce_flevas.VisibleIndex = 13
        '
        'lce_stato
        '
        Me.lce_stato.AppearanceCell.Options.UseBackColor = True
        Me.lce_stato.AppearanceCell.Options.UseTextOptions = True
        Me.lce_stato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_stato.Caption = "Stato"
        Me.lce_stato.Enabled = False
        Me.lce_stato.FieldName = "lce_stato"
        Me.lce_stato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_stato.Name = "lce_stato"
        Me.lce_stato.NTSRepositoryComboBox = Nothing
        Me.lce_stato.NTSRepositoryItemCheck = Nothing
        Me.lce_stato.NTSRepositoryItemMemo = Nothing
        Me.lce_stato.NTSRepositoryItemText = Nothing
        Me.lce_stato.OptionsColumn.AllowEdit = False
        Me.lce_stato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_stato.OptionsColumn.ReadOnly = True
        Me.lce_stato.OptionsFilter.AllowFilter = False
        Me.lce_stato.Visible = True
        Me.lce_stato.VisibleIndex = 14
        '
        'lce_qtavers
        '
        Me.lce_qtavers.AppearanceCell.Options.UseBackColor = True
        Me.lce_qtavers.AppearanceCell.Options.UseTextOptions = True
        Me.lce_qtavers.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_qtavers.Caption = "Qta versata"
        Me.lce_qtavers.Enabled = False
        Me.lce_qtavers.FieldName = "lce_qtavers"
        Me.lce_qtavers.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_qtavers.Name = "lce_qtavers"
        Me.lce_qtavers.NTSRepositoryComboBox = Nothing
        Me.lce_qtavers.NTSRepositoryItemCheck = Nothing
        Me.lce_qtavers.NTSRepositoryItemMemo = Nothing
        Me.lce_qtavers.NTSRepositoryItemText = Nothing
        Me.lce_qtavers.OptionsColumn.AllowEdit = False
        Me.lce_qtavers.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_qtavers.OptionsColumn.ReadOnly = True
        Me.lce_qtavers.OptionsFilter.AllowFilter = False
        Me.lce_qtavers.Visible = True
        Me.lce_qtavers.VisibleIndex = 15
        '
        'lce_tempvers
        '
        Me.lce_tempvers.AppearanceCell.Options.UseBackColor = True
        Me.lce_tempvers.AppearanceCell.Options.UseTextOptions = True
        Me.lce_tempvers.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_tempvers.Caption = "lce_tempvers"
        Me.lce_tempvers.Enabled = False
        Me.lce_tempvers.FieldName = "lce_tempvers"
        Me.lce_tempvers.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_tempvers.Name = "lce_tempvers"
        Me.lce_tempvers.NTSRepositoryComboBox = Nothing
        Me.lce_tempvers.NTSRepositoryItemCheck = Nothing
        Me.lce_tempvers.NTSRepositoryItemMemo = Nothing
        Me.lce_tempvers.NTSRepositoryItemText = Nothing
        Me.lce_tempvers.OptionsColumn.AllowEdit = False
        Me.lce_tempvers.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_tempvers.OptionsColumn.ReadOnly = True
        Me.lce_tempvers.OptionsFilter.AllowFilter = False
        '
        'xx_tempvers
        '
        Me.xx_tempvers.AppearanceCell.Options.UseBackColor = True
        Me.xx_tempvers.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tempvers.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tempvers.Caption = "Tempo versato"
        Me.xx_tempvers.Enabled = False
        Me.xx_tempvers.FieldName = "xx_tempvers"
        Me.xx_tempvers.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tempvers.Name = "xx_tempvers"
        Me.xx_tempvers.NTSRepositoryComboBox = Nothing
        Me.xx_tempvers.NTSRepositoryItemCheck = Nothing
        Me.xx_tempvers.NTSRepositoryItemMemo = Nothing
        Me.xx_tempvers.NTSRepositoryItemText = Nothing
        Me.xx_tempvers.OptionsColumn.AllowEdit = False
        Me.xx_tempvers.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tempvers.OptionsColumn.ReadOnly = True
        Me.xx_tempvers.OptionsFilter.AllowFilter = False
        Me.xx_tempvers.Visible = True
        Me.xx_tempvers.VisibleIndex = 16
        '
        'lce_commeca
        '
        Me.lce_commeca.AppearanceCell.Options.UseBackColor = True
        Me.lce_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.lce_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_commeca.Caption = "Commessa"
        Me.lce_commeca.Enabled = False
        Me.lce_commeca.FieldName = "lce_commeca"
        Me.lce_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_commeca.Name = "lce_commeca"
        Me.lce_commeca.NTSRepositoryComboBox = Nothing
        Me.lce_commeca.NTSRepositoryItemCheck = Nothing
        Me.lce_commeca.NTSRepositoryItemMemo = Nothing
        Me.lce_commeca.NTSRepositoryItemText = Nothing
        Me.lce_commeca.OptionsColumn.AllowEdit = False
        Me.lce_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_commeca.OptionsColumn.ReadOnly = True
        Me.lce_commeca.OptionsFilter.AllowFilter = False
        Me.lce_commeca.Visible = True
        Me.lce_commeca.VisibleIndex = 17
        '
        'lce_descomm
        '
        Me.lce_descomm.AppearanceCell.Options.UseBackColor = True
        Me.lce_descomm.AppearanceCell.Options.UseTextOptions = True
        Me.lce_descomm.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_descomm.Caption = "Descr. commessa"
        Me.lce_descomm.Enabled = False
        Me.lce_descomm.FieldName = "lce_descomm"
        Me.lce_descomm.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_descomm.Name = "lce_descomm"
        Me.lce_descomm.NTSRepositoryComboBox = Nothing
        Me.lce_descomm.NTSRepositoryItemCheck = Nothing
        Me.lce_descomm.NTSRepositoryItemMemo = Nothing
        Me.lce_descomm.NTSRepositoryItemText = Nothing
        Me.lce_descomm.OptionsColumn.AllowEdit = False
        Me.lce_descomm.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_descomm.OptionsColumn.ReadOnly = True
        Me.lce_descomm.OptionsFilter.AllowFilter = False
        Me.lce_descomm.Visible = True
        Me.lce_descomm.VisibleIndex = 18
        '
        'lce_subcommeca
        '
        Me.lce_subcommeca.AppearanceCell.Options.UseBackColor = True
        Me.lce_subcommeca.AppearanceCell.Options.UseTextOptions = True
        Me.lce_subcommeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_subcommeca.Caption = "S.comm."
        Me.lce_subcommeca.Enabled = False
        Me.lce_subcommeca.FieldName = "lce_subcommeca"
        Me.lce_subcommeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_subcommeca.Name = "lce_subcommeca"
        Me.lce_subcommeca.NTSRepositoryComboBox = Nothing
        Me.lce_subcommeca.NTSRepositoryItemCheck = Nothing
        Me.lce_subcommeca.NTSRepositoryItemMemo = Nothing
        Me.lce_subcommeca.NTSRepositoryItemText = Nothing
        Me.lce_subcommeca.OptionsColumn.AllowEdit = False
        Me.lce_subcommeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_subcommeca.OptionsColumn.ReadOnly = True
        Me.lce_subcommeca.OptionsFilter.AllowFilter = False
        Me.lce_subcommeca.Visible = True
        Me.lce_subcommeca.VisibleIndex = 19
        '
        'lce_dessubc
        '
        Me.lce_dessubc.AppearanceCell.Options.UseBackColor = True
        Me.lce_dessubc.AppearanceCell.Options.UseTextOptions = True
        Me.lce_dessubc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_dessubc.Caption = "Des. s. comm."
        Me.lce_dessubc.Enabled = False
        Me.lce_dessubc.FieldName = "lce_dessubc"
        Me.lce_dessubc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_dessubc.Name = "lce_dessubc"
        Me.lce_dessubc.NTSRepositoryComboBox = Nothing
        Me.lce_dessubc.NTSRepositoryItemCheck = Nothing
        Me.lce_dessubc.NTSRepositoryItemMemo = Nothing
        Me.lce_dessubc.NTSRepositoryItemText = Nothing
        Me.lce_dessubc.OptionsColumn.AllowEdit = False
        Me.lce_dessubc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_dessubc.OptionsColumn.ReadOnly = True
        Me.lce_dessubc.OptionsFilter.AllowFilter = False
        Me.lce_dessubc.Visible = True
        Me.lce_dessubc.VisibleIndex = 20
        '
        'lce_codcent
        '
        Me.lce_codcent.AppearanceCell.Options.UseBackColor = True
        Me.lce_codcent.AppearanceCell.Options.UseTextOptions = True
        Me.lce_codcent.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_codcent.Caption = "Centro"
        Me.lce_codcent.Enabled = False
        Me.lce_codcent.FieldName = "lce_codcent"
        Me.lce_codcent.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_codcent.Name = "lce_codcent"
        Me.lce_codcent.NTSRepositoryComboBox = Nothing
        Me.lce_codcent.NTSRepositoryItemCheck = Nothing
        Me.lce_codcent.NTSRepositoryItemMemo = Nothing
        Me.lce_codcent.NTSRepositoryItemText = Nothing
        Me.lce_codcent.OptionsColumn.AllowEdit = False
        Me.lce_codcent.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_codcent.OptionsColumn.ReadOnly = True
        Me.lce_codcent.OptionsFilter.AllowFilter = False
        Me.lce_codcent.Visible = True
        Me.lce_codcent.VisibleIndex = 21
        '
        'lce_descent
        '
        Me.lce_descent.AppearanceCell.Options.UseBackColor = True
        Me.lce_descent.AppearanceCell.Options.UseTextOptions = True
        Me.lce_descent.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_descent.Caption = "Descr. centro"
        Me.lce_descent.Enabled = False
        Me.lce_descent.FieldName = "lce_descent"
        Me.lce_descent.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_descent.Name = "lce_descent"
        Me.lce_descent.NTSRepositoryComboBox = Nothing
        Me.lce_descent.NTSRepositoryItemCheck = Nothing
        Me.lce_descent.NTSRepositoryItemMemo = Nothing
        Me.lce_descent.NTSRepositoryItemText = Nothing
        Me.lce_descent.OptionsColumn.AllowEdit = False
        Me.lce_descent.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_descent.OptionsColumn.ReadOnly = True
        Me.lce_descent.OptionsFilter.AllowFilter = False
        Me.lce_descent.Visible = True
        Me.lce_descent.VisibleIndex = 22
        '
        'lce_codcope
        '
        Me.lce_codcope.AppearanceCell.Options.UseBackColor = True
        Me.lce_codcope.AppearanceCell.Options.UseTextOptions = True
        Me.lce_codcope.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_codcope.Caption = "Codice operaio"
        Me.lce_codcope.Enabled = False
        Me.lce_codcope.FieldName = "lce_codcope"
        Me.lce_codcope.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_codcope.Name = "lce_codcope"
        Me.lce_codcope.NTSRepositoryComboBox = Nothing
        Me.lce_codcope.NTSRepositoryItemCheck = Nothing
        Me.lce_codcope.NTSRepositoryItemMemo = Nothing
        Me.lce_codcope.NTSRepositoryItemText = Nothing
        Me.lce_codcope.OptionsColumn.AllowEdit = False
        Me.lce_codcope.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_codcope.OptionsColumn.ReadOnly = True
        Me.lce_codcope.OptionsFilter.AllowFilter = False
        Me.lce_codcope.Visible = True
        Me.lce_codcope.VisibleIndex = 23
        '
        'lce_descope
        '
        Me.lce_descope.AppearanceCell.Options.UseBackColor = True
        Me.lce_descope.AppearanceCell.Options.UseTextOptions = True
        Me.lce_descope.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_descope.Caption = "Descr. operaio"
        Me.lce_descope.Enabled = False
        Me.lce_descope.FieldName = "lce_descope"
        Me.lce_descope.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_descope.Name = "lce_descope"
        Me.lce_descope.NTSRepositoryComboBox = Nothing
        Me.lce_descope.NTSRepositoryItemCheck = Nothing
        Me.lce_descope.NTSRepositoryItemMemo = Nothing
        Me.lce_descope.NTSRepositoryItemText = Nothing
        Me.lce_descope.OptionsColumn.AllowEdit = False
        Me.lce_descope.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_descope.OptionsColumn.ReadOnly = True
        Me.lce_descope.OptionsFilter.AllowFilter = False
        Me.lce_descope.Visible = True
        Me.lce_descope.VisibleIndex = 24
        '
        'lce_note
        '
        Me.lce_note.AppearanceCell.Options.UseBackColor = True
        Me.lce_note.AppearanceCell.Options.UseTextOptions = True
        Me.lce_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_note.Caption = "Note"
        Me.lce_note.Enabled = True
        Me.lce_note.FieldName = "lce_note"
        Me.lce_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_note.Name = "lce_note"
        Me.lce_note.NTSRepositoryComboBox = Nothing
        Me.lce_note.NTSRepositoryItemCheck = Nothing
        Me.lce_note.NTSRepositoryItemMemo = Nothing
        Me.lce_note.NTSRepositoryItemText = Nothing
        Me.lce_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_note.OptionsFilter.AllowFilter = False
        Me.lce_note.Visible = True
        Me.lce_note.VisibleIndex = 25
        '
        'lce_flfinale
        '
        Me.lce_flfinale.AppearanceCell.Options.UseBackColor = True
        Me.lce_flfinale.AppearanceCell.Options.UseTextOptions = True
        Me.lce_flfinale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_flfinale.Caption = "Fase finale"
        Me.lce_flfinale.Enabled = True
        Me.lce_flfinale.FieldName = "lce_flfinale"
        Me.lce_flfinale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_flfinale.Name = "lce_flfinale"
        Me.lce_flfinale.NTSRepositoryComboBox = Nothing
        Me.lce_flfinale.NTSRepositoryItemCheck = Nothing
        Me.lce_flfinale.NTSRepositoryItemMemo = Nothing
        Me.lce_flfinale.NTSRepositoryItemText = Nothing
        Me.lce_flfinale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_flfinale.OptionsFilter.AllowFilter = False
        Me.lce_flfinale.Visible = True
        Me.lce_flfinale.VisibleIndex = 26
        '
        'lce_unlav
        '
        Me.lce_unlav.AppearanceCell.Options.UseBackColor = True
        Me.lce_unlav.AppearanceCell.Options.UseTextOptions = True
        Me.lce_unlav.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_unlav.Caption = "lce_unlav"
        Me.lce_unlav.Enabled = False
        Me.lce_unlav.FieldName = "lce_unlav"
        Me.lce_unlav.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_unlav.Name = "lce_unlav"
        Me.lce_unlav.NTSRepositoryComboBox = Nothing
        Me.lce_unlav.NTSRepositoryItemCheck = Nothing
        Me.lce_unlav.NTSRepositoryItemMemo = Nothing
        Me.lce_unlav.NTSRepositoryItemText = Nothing
        Me.lce_unlav.OptionsColumn.AllowEdit = False
        Me.lce_unlav.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_unlav.OptionsColumn.ReadOnly = True
        Me.lce_unlav.OptionsFilter.AllowFilter = False
        '
        'lce_qtaes
        '
        Me.lce_qtaes.AppearanceCell.Options.UseBackColor = True
        Me.lce_qtaes.AppearanceCell.Options.UseTextOptions = True
        Me.lce_qtaes.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_qtaes.Caption = "lce_qtaes"
        Me.lce_qtaes.Enabled = False
        Me.lce_qtaes.FieldName = "lce_qtaes"
        Me.lce_qtaes.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_qtaes.Name = "lce_qtaes"
        Me.lce_qtaes.NTSRepositoryComboBox = Nothing
        Me.lce_qtaes.NTSRepositoryItemCheck = Nothing
        Me.lce_qtaes.NTSRepositoryItemMemo = Nothing
        Me.lce_qtaes.NTSRepositoryItemText = Nothing
        Me.lce_qtaes.OptionsColumn.AllowEdit = False
        Me.lce_qtaes.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_qtaes.OptionsColumn.ReadOnly = True
        Me.lce_qtaes.OptionsFilter.AllowFilter = False
        '
        'lce_modmat
        '
        Me.lce_modmat.AppearanceCell.Options.UseBackColor = True
        Me.lce_modmat.AppearanceCell.Options.UseTextOptions = True
        Me.lce_modmat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_modmat.Caption = "Modifica materiali"
        Me.lce_modmat.Enabled = False
        Me.lce_modmat.FieldName = "lce_modmat"
        Me.lce_modmat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_modmat.Name = "lce_modmat"
        Me.lce_modmat.NTSRepositoryComboBox = Nothing
        Me.lce_modmat.NTSRepositoryItemCheck = Nothing
        Me.lce_modmat.NTSRepositoryItemMemo = Nothing
        Me.lce_modmat.NTSRepositoryItemText = Nothing
        Me.lce_modmat.OptionsColumn.AllowEdit = False
        Me.lce_modmat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_modmat.OptionsColumn.ReadOnly = True
        Me.lce_modmat.OptionsFilter.AllowFilter = False
        Me.lce_modmat.Visible = True
        Me.lce_modmat.VisibleIndex = 27
        '
        'lce_causosp
        '
        Me.lce_causosp.AppearanceCell.Options.UseBackColor = True
        Me.lce_causosp.AppearanceCell.Options.UseTextOptions = True
        Me.lce_causosp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_causosp.Caption = "motivo sospensione"
        Me.lce_causosp.Enabled = False
        Me.lce_causosp.FieldName = "lce_causosp"
        Me.lce_causosp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_causosp.Name = "lce_causosp"
        Me.lce_causosp.NTSRepositoryComboBox = Nothing
        Me.lce_causosp.NTSRepositoryItemCheck = Nothing
        Me.lce_causosp.NTSRepositoryItemMemo = Nothing
        Me.lce_causosp.NTSRepositoryItemText = Nothing
        Me.lce_causosp.OptionsColumn.AllowEdit = False
        Me.lce_causosp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_causosp.OptionsColumn.ReadOnly = True
        Me.lce_causosp.OptionsFilter.AllowFilter = False
        Me.lce_causosp.Visible = True
        Me.lce_causosp.VisibleIndex = 28
        '
        'xx_causosp
        '
        Me.xx_causosp.AppearanceCell.Options.UseBackColor = True
        Me.xx_causosp.AppearanceCell.Options.UseTextOptions = True
        Me.xx_causosp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_causosp.Caption = "Tempo previsto"
        Me.xx_causosp.Enabled = False
        Me.xx_causosp.FieldName = "xx_causosp"
        Me.xx_causosp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_causosp.Name = "xx_causosp"
        Me.xx_causosp.NTSRepositoryComboBox = Nothing
        Me.xx_causosp.NTSRepositoryItemCheck = Nothing
        Me.xx_causosp.NTSRepositoryItemMemo = Nothing
        Me.xx_causosp.NTSRepositoryItemText = Nothing
        Me.xx_causosp.OptionsColumn.AllowEdit = False
        Me.xx_causosp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_causosp.OptionsColumn.ReadOnly = True
        Me.xx_causosp.OptionsFilter.AllowFilter = False
        Me.xx_causosp.Visible = True
        Me.xx_causosp.VisibleIndex = 29
        '
        'lce_codcopesup
        '
        Me.lce_codcopesup.AppearanceCell.Options.UseBackColor = True
        Me.lce_codcopesup.AppearanceCell.Options.UseTextOptions = True
        Me.lce_codcopesup.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_codcopesup.Caption = "Cod. Respons. Lavorazione"
        Me.lce_codcopesup.Enabled = False
        Me.lce_codcopesup.FieldName = "lce_codcopesup"
        Me.lce_codcopesup.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_codcopesup.Name = "lce_codcopesup"
        Me.lce_codcopesup.NTSRepositoryComboBox = Nothing
        Me.lce_codcopesup.NTSRepositoryItemCheck = Nothing
        Me.lce_codcopesup.NTSRepositoryItemMemo = Nothing
        Me.lce_codcopesup.NTSRepositoryItemText = Nothing
        Me.lce_codcopesup.OptionsColumn.AllowEdit = False
        Me.lce_codcopesup.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_codcopesup.OptionsColumn.ReadOnly = True
        Me.lce_codcopesup.OptionsFilter.AllowFilter = False
        Me.lce_codcopesup.Visible = True
        Me.lce_codcopesup.VisibleIndex = 30
        '
        'xx_codcopesup
        '
        Me.xx_codcopesup.AppearanceCell.Options.UseBackColor = True
        Me.xx_codcopesup.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codcopesup.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codcopesup.Caption = "Data consegna"
        Me.xx_codcopesup.Enabled = False
        Me.xx_codcopesup.FieldName = "xx_codcopesup"
        Me.xx_codcopesup.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codcopesup.Name = "xx_codcopesup"
        Me.xx_codcopesup.NTSRepositoryComboBox = Nothing
        Me.xx_codcopesup.NTSRepositoryItemCheck = Nothing
        Me.xx_codcopesup.NTSRepositoryItemMemo = Nothing
        Me.xx_codcopesup.NTSRepositoryItemText = Nothing
        Me.xx_codcopesup.OptionsColumn.AllowEdit = False
        Me.xx_codcopesup.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codcopesup.OptionsColumn.ReadOnly = True
        Me.xx_codcopesup.OptionsFilter.AllowFilter = False
        Me.xx_codcopesup.Visible = True
        Me.xx_codcopesup.VisibleIndex = 31
        '
        'lce_progrgrup
        '
        Me.lce_progrgrup.AppearanceCell.Options.UseBackColor = True
        Me.lce_progrgrup.AppearanceCell.Options.UseTextOptions = True
        Me.lce_progrgrup.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_progrgrup.Caption = "Progr. lavoraz. principale"
        Me.lce_progrgrup.Enabled = False
        Me.lce_progrgrup.FieldName = "lce_progrgrup"
        Me.lce_progrgrup.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_progrgrup.Name = "lce_progrgrup"
        Me.lce_progrgrup.NTSRepositoryComboBox = Nothing
        Me.lce_progrgrup.NTSRepositoryItemCheck = Nothing
        Me.lce_progrgrup.NTSRepositoryItemMemo = Nothing
        Me.lce_progrgrup.NTSRepositoryItemText = Nothing
        Me.lce_progrgrup.OptionsColumn.AllowEdit = False
        Me.lce_progrgrup.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_progrgrup.OptionsColumn.ReadOnly = True
        Me.lce_progrgrup.OptionsFilter.AllowFilter = False
        '
        'pnGrid
        '
        Me.pnGrid.AllowDrop = True
        Me.pnGrid.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGrid.Appearance.Options.UseBackColor = True
        Me.pnGrid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGrid.Controls.Add(Me.grAvex)
        Me.pnGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGrid.Location = New System.Drawing.Point(0, 295)
        Me.pnGrid.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnGrid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnGrid.Name = "pnGrid"
        Me.pnGrid.NTSActiveTrasparency = True
        Me.pnGrid.Size = New System.Drawing.Size(799, 184)
        Me.pnGrid.TabIndex = 20
        Me.pnGrid.Text = "NtsPanel1"
        '
        'tmTimer
        '
        Me.tmTimer.Enabled = True
        Me.tmTimer.Interval = 60
        '
        'FRMDBAVEX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(799, 479)
        Me.Controls.Add(Me.pnGrid)
        Me.Controls.Add(Me.pnTop)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMDBAVEX"
        Me.Text = "AVANZAMENTO E VERSAMENTI PRODUZIONE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodcope.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edIdRiga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQtaBuona.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQtaScartata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        CType(Me.edTempoImpiegato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbCausSosp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckModicaMat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckASaldo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmAzione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmAzione.ResumeLayout(False)
        Me.fmAzione.PerformLayout()
        CType(Me.opAzione3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opAzione2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opAzione1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opAzione0.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCentro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodcopeSupp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQtaTotale.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckSupporto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbDescr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grAvex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvAvex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGrid.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
