Partial Class FRMMGSCHC
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMMGSCHC))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbStampa = New SytaVan.NTSBarButtonItem()
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem()
        Me.tlbStampaGriglia = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbNoModal = New SytaVan.NTSBarMenuItem()
        Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tsSchc = New SytaVan.NTSTabControl()
        Me.tsSchc1 = New SytaVan.NTSTabPage()
        Me.pnPrincipale = New SytaVan.NTSPanel()
        Me.ckSerie = New SytaVan.NTSCheckBox()
        Me.lbDadata = New SytaVan.NTSLabel()
        Me.lbDesclifor = New SytaVan.NTSLabel()
        Me.lbDaconto = New SytaVan.NTSLabel()
        Me.lbDesagente2 = New SytaVan.NTSLabel()
        Me.lbCausa = New SytaVan.NTSLabel()
        Me.lbDesagente = New SytaVan.NTSLabel()
        Me.lbAgente = New SytaVan.NTSLabel()
        Me.lbDescausa = New SytaVan.NTSLabel()
        Me.lbAlcomme = New SytaVan.NTSLabel()
        Me.fmClifor = New SytaVan.NTSGroupBox()
        Me.opFornitori = New SytaVan.NTSRadioButton()
        Me.opClienti = New SytaVan.NTSRadioButton()
        Me.lbAgente2 = New SytaVan.NTSLabel()
        Me.NtsButton1 = New SytaVan.NTSButton()
        Me.lbAldata = New SytaVan.NTSLabel()
        Me.cbTipodoc = New SytaVan.NTSComboBox()
        Me.lbClifor = New SytaVan.NTSLabel()
        Me.ckTipodoc = New SytaVan.NTSCheckBox()
        Me.edSerie = New SytaVan.NTSTextBoxStr()
        Me.lbDamaga = New SytaVan.NTSLabel()
        Me.edClifor = New SytaVan.NTSTextBoxNum()
        Me.lbDacomme = New SytaVan.NTSLabel()
        Me.edAgente2 = New SytaVan.NTSTextBoxNum()
        Me.lbAlconto = New SytaVan.NTSLabel()
        Me.edAgente = New SytaVan.NTSTextBoxNum()
        Me.lbAlmaga = New SytaVan.NTSLabel()
        Me.edCausa = New SytaVan.NTSTextBoxNum()
        Me.edAldata = New SytaVan.NTSTextBoxData()
        Me.edDacomme = New SytaVan.NTSTextBoxNum()
        Me.edDadata = New SytaVan.NTSTextBoxData()
        Me.edAlcomme = New SytaVan.NTSTextBoxNum()
        Me.edDamaga = New SytaVan.NTSTextBoxNum()
        Me.edAlconto = New SytaVan.NTSTextBoxNum()
        Me.edAlmaga = New SytaVan.NTSTextBoxNum()
        Me.edDaconto = New SytaVan.NTSTextBoxNum()
        Me.tsSchc2 = New SytaVan.NTSTabPage()
        Me.pnTestata = New SytaVan.NTSPanel()
        Me.cmdTestLock = New SytaVan.NTSButton()
        Me.grTestata = New SytaVan.NTSGrid()
        Me.grvTestata = New SytaVan.NTSGridView()
        Me.xx_nome = New SytaVan.NTSGridColumn()
        Me.xx_valoreda = New SytaVan.NTSGridColumn()
        Me.xx_valorea = New SytaVan.NTSGridColumn()
        Me.tsSchc3 = New SytaVan.NTSTabPage()
        Me.pnCorpo = New SytaVan.NTSPanel()
        Me.cmdCorpoLock = New SytaVan.NTSButton()
        Me.grCorpo = New SytaVan.NTSGrid()
        Me.grvCorpo = New SytaVan.NTSGridView()
        Me.xx_corponome = New SytaVan.NTSGridColumn()
        Me.xx_corpovalda = New SytaVan.NTSGridColumn()
        Me.xx_corpovala = New SytaVan.NTSGridColumn()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsSchc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsSchc.SuspendLayout()
        Me.tsSchc1.SuspendLayout()
        CType(Me.pnPrincipale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPrincipale.SuspendLayout()
        CType(Me.ckSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmClifor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmClifor.SuspendLayout()
        CType(Me.opFornitori.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opClienti.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipodoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckTipodoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edClifor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAgente2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAgente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCausa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAldata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDacomme.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDadata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAlcomme.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDamaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAlconto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAlmaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaconto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsSchc2.SuspendLayout()
        CType(Me.pnTestata, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTestata.SuspendLayout()
        CType(Me.grTestata, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvTestata, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsSchc3.SuspendLayout()
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCorpo.SuspendLayout()
        CType(Me.grCorpo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvCorpo, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbStampa, Me.tlbStampaVideo, Me.tlbGuida, Me.tlbEsci, Me.tlbZoom, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbStampaGriglia, Me.tlbNoModal})
        Me.NtsBarManager1.MaxItemId = 9
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaGriglia), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.Id = 0
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "StampaVideo"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.Id = 1
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
        '
        'tlbStampaGriglia
        '
        Me.tlbStampaGriglia.Caption = "Stampa su griglia"
        Me.tlbStampaGriglia.Glyph = CType(resources.GetObject("tlbStampaGriglia.Glyph"), System.Drawing.Image)
        Me.tlbStampaGriglia.Id = 7
        Me.tlbStampaGriglia.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F11)
        Me.tlbStampaGriglia.Name = "tlbStampaGriglia"
        Me.tlbStampaGriglia.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 4
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 5
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNoModal), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante, True)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbNoModal
        '
        Me.tlbNoModal.Caption = "Apri griglia in modalità NON modale"
        Me.tlbNoModal.Id = 8
        Me.tlbNoModal.Name = "tlbNoModal"
        Me.tlbNoModal.NTSIsCheckBox = True
        Me.tlbNoModal.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta Stampante"
        Me.tlbImpostaStampante.Id = 6
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 2
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 3
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'tsSchc
        '
        Me.tsSchc.Location = New System.Drawing.Point(9, 36)
        Me.tsSchc.Name = "tsSchc"
        Me.tsSchc.SelectedTabPage = Me.tsSchc1
        Me.tsSchc.Size = New System.Drawing.Size(454, 275)
        Me.tsSchc.TabIndex = 4
        Me.tsSchc.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tsSchc1, Me.tsSchc2, Me.tsSchc3})
        '
        'tsSchc1
        '
        Me.tsSchc1.AllowDrop = True
        Me.tsSchc1.Controls.Add(Me.pnPrincipale)
        Me.tsSchc1.Enable = True
        Me.tsSchc1.Name = "tsSchc1"
        Me.tsSchc1.Size = New System.Drawing.Size(445, 245)
        Me.tsSchc1.Text = "1 - Principale"
        '
        'pnPrincipale
        '
        Me.pnPrincipale.AllowDrop = True
        Me.pnPrincipale.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPrincipale.Appearance.Options.UseBackColor = True
        Me.pnPrincipale.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPrincipale.Controls.Add(Me.ckSerie)
        Me.pnPrincipale.Controls.Add(Me.lbDadata)
        Me.pnPrincipale.Controls.Add(Me.lbDesclifor)
        Me.pnPrincipale.Controls.Add(Me.lbDaconto)
        Me.pnPrincipale.Controls.Add(Me.lbDesagente2)
        Me.pnPrincipale.Controls.Add(Me.lbCausa)
        Me.pnPrincipale.Controls.Add(Me.lbDesagente)
        Me.pnPrincipale.Controls.Add(Me.lbAgente)
        Me.pnPrincipale.Controls.Add(Me.lbDescausa)
        Me.pnPrincipale.Controls.Add(Me.lbAlcomme)
        Me.pnPrincipale.Controls.Add(Me.fmClifor)
        Me.pnPrincipale.Controls.Add(Me.lbAgente2)
        Me.pnPrincipale.Controls.Add(Me.NtsButton1)
        Me.pnPrincipale.Controls.Add(Me.lbAldata)
        Me.pnPrincipale.Controls.Add(Me.cbTipodoc)
        Me.pnPrincipale.Controls.Add(Me.lbClifor)
        Me.pnPrincipale.Controls.Add(Me.ckTipodoc)
        Me.pnPrincipale.Controls.Add(Me.edSerie)
        Me.pnPrincipale.Controls.Add(Me.lbDamaga)
        Me.pnPrincipale.Controls.Add(Me.edClifor)
        Me.pnPrincipale.Controls.Add(Me.lbDacomme)
        Me.pnPrincipale.Controls.Add(Me.edAgente2)
        Me.pnPrincipale.Controls.Add(Me.lbAlconto)
        Me.pnPrincipale.Controls.Add(Me.edAgente)
        Me.pnPrincipale.Controls.Add(Me.lbAlmaga)
        Me.pnPrincipale.Controls.Add(Me.edCausa)
        Me.pnPrincipale.Controls.Add(Me.edAldata)
        Me.pnPrincipale.Controls.Add(Me.edDacomme)
        Me.pnPrincipale.Controls.Add(Me.edDadata)
        Me.pnPrincipale.Controls.Add(Me.edAlcomme)
        Me.pnPrincipale.Controls.Add(Me.edDamaga)
        Me.pnPrincipale.Controls.Add(Me.edAlconto)
        Me.pnPrincipale.Controls.Add(Me.edAlmaga)
        Me.pnPrincipale.Controls.Add(Me.edDaconto)
        Me.pnPrincipale.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPrincipale.Location = New System.Drawing.Point(3, 0)
        Me.pnPrincipale.Name = "pnPrincipale"
        Me.pnPrincipale.NTSActiveTrasparency = True
        Me.pnPrincipale.Size = New System.Drawing.Size(440, 249)
        Me.pnPrincipale.TabIndex = 34
        Me.pnPrincipale.Text = "NtsPanel1"
        '
        'ckSerie
        '
        Me.ckSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckSerie.Location = New System.Drawing.Point(251, 89)
        Me.ckSerie.Name = "ckSerie"
        Me.ckSerie.NTSCheckValue = "S"
        Me.ckSerie.NTSUnCheckValue = "N"
        Me.ckSerie.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckSerie.Properties.Appearance.Options.UseBackColor = True
        Me.ckSerie.Properties.AutoHeight = False
        Me.ckSerie.Properties.Caption = "Serie"
        Me.ckSerie.Size = New System.Drawing.Size(45, 19)
        Me.ckSerie.TabIndex = 42
        '
        'lbDadata
        '
        Me.lbDadata.AutoSize = True
        Me.lbDadata.BackColor = System.Drawing.Color.Transparent
        Me.lbDadata.Location = New System.Drawing.Point(3, 13)
        Me.lbDadata.Name = "lbDadata"
        Me.lbDadata.NTSDbField = ""
        Me.lbDadata.Size = New System.Drawing.Size(55, 13)
        Me.lbDadata.TabIndex = 0
        Me.lbDadata.Text = "Dalla data"
        Me.lbDadata.Tooltip = ""
        Me.lbDadata.UseMnemonic = False
        '
        'lbDesclifor
        '
        Me.lbDesclifor.BackColor = System.Drawing.Color.Transparent
        Me.lbDesclifor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesclifor.Location = New System.Drawing.Point(171, 218)
        Me.lbDesclifor.Name = "lbDesclifor"
        Me.lbDesclifor.NTSDbField = ""
        Me.lbDesclifor.Size = New System.Drawing.Size(152, 20)
        Me.lbDesclifor.TabIndex = 33
        Me.lbDesclifor.Tooltip = ""
        Me.lbDesclifor.UseMnemonic = False
        '
        'lbDaconto
        '
        Me.lbDaconto.AutoSize = True
        Me.lbDaconto.BackColor = System.Drawing.Color.Transparent
        Me.lbDaconto.Location = New System.Drawing.Point(3, 65)
        Me.lbDaconto.Name = "lbDaconto"
        Me.lbDaconto.NTSDbField = ""
        Me.lbDaconto.Size = New System.Drawing.Size(52, 13)
        Me.lbDaconto.TabIndex = 1
        Me.lbDaconto.Text = "Dal conto"
        Me.lbDaconto.Tooltip = ""
        Me.lbDaconto.UseMnemonic = False
        '
        'lbDesagente2
        '
        Me.lbDesagente2.BackColor = System.Drawing.Color.Transparent
        Me.lbDesagente2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesagente2.Location = New System.Drawing.Point(171, 192)
        Me.lbDesagente2.Name = "lbDesagente2"
        Me.lbDesagente2.NTSDbField = ""
        Me.lbDesagente2.Size = New System.Drawing.Size(152, 20)
        Me.lbDesagente2.TabIndex = 32
        Me.lbDesagente2.Tooltip = ""
        Me.lbDesagente2.UseMnemonic = False
        '
        'lbCausa
        '
        Me.lbCausa.AutoSize = True
        Me.lbCausa.BackColor = System.Drawing.Color.Transparent
        Me.lbCausa.Location = New System.Drawing.Point(3, 143)
        Me.lbCausa.Name = "lbCausa"
        Me.lbCausa.NTSDbField = ""
        Me.lbCausa.Size = New System.Drawing.Size(45, 13)
        Me.lbCausa.TabIndex = 2
        Me.lbCausa.Text = "Causale"
        Me.lbCausa.Tooltip = ""
        Me.lbCausa.UseMnemonic = False
        '
        'lbDesagente
        '
        Me.lbDesagente.BackColor = System.Drawing.Color.Transparent
        Me.lbDesagente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesagente.Location = New System.Drawing.Point(171, 166)
        Me.lbDesagente.Name = "lbDesagente"
        Me.lbDesagente.NTSDbField = ""
        Me.lbDesagente.Size = New System.Drawing.Size(152, 20)
        Me.lbDesagente.TabIndex = 31
        Me.lbDesagente.Tooltip = ""
        Me.lbDesagente.UseMnemonic = False
        '
        'lbAgente
        '
        Me.lbAgente.AutoSize = True
        Me.lbAgente.BackColor = System.Drawing.Color.Transparent
        Me.lbAgente.Location = New System.Drawing.Point(3, 169)
        Me.lbAgente.Name = "lbAgente"
        Me.lbAgente.NTSDbField = ""
        Me.lbAgente.Size = New System.Drawing.Size(76, 13)
        Me.lbAgente.TabIndex = 3
        Me.lbAgente.Text = "Codice agente"
        Me.lbAgente.Tooltip = ""
        Me.lbAgente.UseMnemonic = False
        '
        'lbDescausa
        '
        Me.lbDescausa.BackColor = System.Drawing.Color.Transparent
        Me.lbDescausa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDescausa.Location = New System.Drawing.Point(171, 140)
        Me.lbDescausa.Name = "lbDescausa"
        Me.lbDescausa.NTSDbField = ""
        Me.lbDescausa.Size = New System.Drawing.Size(152, 20)
        Me.lbDescausa.TabIndex = 30
        Me.lbDescausa.Tooltip = ""
        Me.lbDescausa.UseMnemonic = False
        '
        'lbAlcomme
        '
        Me.lbAlcomme.AutoSize = True
        Me.lbAlcomme.BackColor = System.Drawing.Color.Transparent
        Me.lbAlcomme.Location = New System.Drawing.Point(248, 117)
        Me.lbAlcomme.Name = "lbAlcomme"
        Me.lbAlcomme.NTSDbField = ""
        Me.lbAlcomme.Size = New System.Drawing.Size(75, 13)
        Me.lbAlcomme.TabIndex = 4
        Me.lbAlcomme.Text = "alla commessa"
        Me.lbAlcomme.Tooltip = ""
        Me.lbAlcomme.UseMnemonic = False
        '
        'fmClifor
        '
        Me.fmClifor.AllowDrop = True
        Me.fmClifor.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmClifor.Appearance.Options.UseBackColor = True
        Me.fmClifor.Controls.Add(Me.opFornitori)
        Me.fmClifor.Controls.Add(Me.opClienti)
        Me.fmClifor.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmClifor.Location = New System.Drawing.Point(329, 166)
        Me.fmClifor.Name = "fmClifor"
        Me.fmClifor.Size = New System.Drawing.Size(100, 72)
        Me.fmClifor.TabIndex = 29
        '
        'opFornitori
        '
        Me.opFornitori.Cursor = System.Windows.Forms.Cursors.Default
        Me.opFornitori.Location = New System.Drawing.Point(5, 48)
        Me.opFornitori.Name = "opFornitori"
        Me.opFornitori.NTSCheckValue = "S"
        Me.opFornitori.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opFornitori.Properties.Appearance.Options.UseBackColor = True
        Me.opFornitori.Properties.AutoHeight = False
        Me.opFornitori.Properties.Caption = "Fornitori"
        Me.opFornitori.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opFornitori.Size = New System.Drawing.Size(77, 19)
        Me.opFornitori.TabIndex = 1
        '
        'opClienti
        '
        Me.opClienti.Cursor = System.Windows.Forms.Cursors.Default
        Me.opClienti.EditValue = True
        Me.opClienti.Location = New System.Drawing.Point(5, 23)
        Me.opClienti.Name = "opClienti"
        Me.opClienti.NTSCheckValue = "S"
        Me.opClienti.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opClienti.Properties.Appearance.Options.UseBackColor = True
        Me.opClienti.Properties.AutoHeight = False
        Me.opClienti.Properties.Caption = "Clienti"
        Me.opClienti.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opClienti.Size = New System.Drawing.Size(77, 19)
        Me.opClienti.TabIndex = 0
        '
        'lbAgente2
        '
        Me.lbAgente2.AutoSize = True
        Me.lbAgente2.BackColor = System.Drawing.Color.Transparent
        Me.lbAgente2.Location = New System.Drawing.Point(3, 195)
        Me.lbAgente2.Name = "lbAgente2"
        Me.lbAgente2.NTSDbField = ""
        Me.lbAgente2.Size = New System.Drawing.Size(85, 13)
        Me.lbAgente2.TabIndex = 5
        Me.lbAgente2.Text = "Codice agente 2"
        Me.lbAgente2.Tooltip = ""
        Me.lbAgente2.UseMnemonic = False
        '
        'NtsButton1
        '
        Me.NtsButton1.ImageText = ""
        Me.NtsButton1.Location = New System.Drawing.Point(329, 140)
        Me.NtsButton1.Name = "NtsButton1"
        Me.NtsButton1.NTSContextMenu = Nothing
        Me.NtsButton1.Size = New System.Drawing.Size(100, 23)
        Me.NtsButton1.TabIndex = 28
        Me.NtsButton1.Text = "Seleziona articoli"
        '
        'lbAldata
        '
        Me.lbAldata.AutoSize = True
        Me.lbAldata.BackColor = System.Drawing.Color.Transparent
        Me.lbAldata.Location = New System.Drawing.Point(248, 13)
        Me.lbAldata.Name = "lbAldata"
        Me.lbAldata.NTSDbField = ""
        Me.lbAldata.Size = New System.Drawing.Size(48, 13)
        Me.lbAldata.TabIndex = 6
        Me.lbAldata.Text = "alla data"
        Me.lbAldata.Tooltip = ""
        Me.lbAldata.UseMnemonic = False
        '
        'cbTipodoc
        '
        Me.cbTipodoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipodoc.DataSource = Nothing
        Me.cbTipodoc.DisplayMember = ""
        Me.cbTipodoc.Enabled = False
        Me.cbTipodoc.Location = New System.Drawing.Point(111, 88)
        Me.cbTipodoc.Name = "cbTipodoc"
        Me.cbTipodoc.NTSDbField = ""
        Me.cbTipodoc.Properties.AutoHeight = False
        Me.cbTipodoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipodoc.Properties.DropDownRows = 30
        Me.cbTipodoc.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipodoc.SelectedValue = ""
        Me.cbTipodoc.Size = New System.Drawing.Size(131, 20)
        Me.cbTipodoc.TabIndex = 27
        Me.cbTipodoc.ValueMember = ""
        '
        'lbClifor
        '
        Me.lbClifor.AutoSize = True
        Me.lbClifor.BackColor = System.Drawing.Color.Transparent
        Me.lbClifor.Location = New System.Drawing.Point(3, 221)
        Me.lbClifor.Name = "lbClifor"
        Me.lbClifor.NTSDbField = ""
        Me.lbClifor.Size = New System.Drawing.Size(88, 13)
        Me.lbClifor.TabIndex = 7
        Me.lbClifor.Text = "Categoria Cli/For"
        Me.lbClifor.Tooltip = ""
        Me.lbClifor.UseMnemonic = False
        '
        'ckTipodoc
        '
        Me.ckTipodoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckTipodoc.Location = New System.Drawing.Point(6, 89)
        Me.ckTipodoc.Name = "ckTipodoc"
        Me.ckTipodoc.NTSCheckValue = "S"
        Me.ckTipodoc.NTSUnCheckValue = "N"
        Me.ckTipodoc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckTipodoc.Properties.Appearance.Options.UseBackColor = True
        Me.ckTipodoc.Properties.AutoHeight = False
        Me.ckTipodoc.Properties.Caption = "Tipo documento"
        Me.ckTipodoc.Size = New System.Drawing.Size(107, 19)
        Me.ckTipodoc.TabIndex = 26
        '
        'edSerie
        '
        Me.edSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSerie.Location = New System.Drawing.Point(329, 88)
        Me.edSerie.Name = "edSerie"
        Me.edSerie.NTSDbField = ""
        Me.edSerie.NTSForzaVisZoom = False
        Me.edSerie.NTSOldValue = ""
        Me.edSerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSerie.Properties.AutoHeight = False
        Me.edSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edSerie.Properties.MaxLength = 65536
        Me.edSerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSerie.Size = New System.Drawing.Size(45, 20)
        Me.edSerie.TabIndex = 25
        '
        'lbDamaga
        '
        Me.lbDamaga.AutoSize = True
        Me.lbDamaga.BackColor = System.Drawing.Color.Transparent
        Me.lbDamaga.Location = New System.Drawing.Point(3, 39)
        Me.lbDamaga.Name = "lbDamaga"
        Me.lbDamaga.NTSDbField = ""
        Me.lbDamaga.Size = New System.Drawing.Size(75, 13)
        Me.lbDamaga.TabIndex = 9
        Me.lbDamaga.Text = "Dal magazzino"
        Me.lbDamaga.Tooltip = ""
        Me.lbDamaga.UseMnemonic = False
        '
        'edClifor
        '
        Me.edClifor.Cursor = System.Windows.Forms.Cursors.Default
        Me.edClifor.EditValue = "0"
        Me.edClifor.Location = New System.Drawing.Point(111, 218)
        Me.edClifor.Name = "edClifor"
        Me.edClifor.NTSDbField = ""
        Me.edClifor.NTSFormat = "0"
        Me.edClifor.NTSForzaVisZoom = False
        Me.edClifor.NTSOldValue = ""
        Me.edClifor.Properties.Appearance.Options.UseTextOptions = True
        Me.edClifor.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edClifor.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edClifor.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edClifor.Properties.AutoHeight = False
        Me.edClifor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edClifor.Properties.MaxLength = 65536
        Me.edClifor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edClifor.Size = New System.Drawing.Size(54, 20)
        Me.edClifor.TabIndex = 24
        '
        'lbDacomme
        '
        Me.lbDacomme.AutoSize = True
        Me.lbDacomme.BackColor = System.Drawing.Color.Transparent
        Me.lbDacomme.Location = New System.Drawing.Point(3, 117)
        Me.lbDacomme.Name = "lbDacomme"
        Me.lbDacomme.NTSDbField = ""
        Me.lbDacomme.Size = New System.Drawing.Size(82, 13)
        Me.lbDacomme.TabIndex = 10
        Me.lbDacomme.Text = "Dalla commessa"
        Me.lbDacomme.Tooltip = ""
        Me.lbDacomme.UseMnemonic = False
        '
        'edAgente2
        '
        Me.edAgente2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAgente2.EditValue = "0"
        Me.edAgente2.Location = New System.Drawing.Point(111, 192)
        Me.edAgente2.Name = "edAgente2"
        Me.edAgente2.NTSDbField = ""
        Me.edAgente2.NTSFormat = "0"
        Me.edAgente2.NTSForzaVisZoom = False
        Me.edAgente2.NTSOldValue = ""
        Me.edAgente2.Properties.Appearance.Options.UseTextOptions = True
        Me.edAgente2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAgente2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAgente2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAgente2.Properties.AutoHeight = False
        Me.edAgente2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAgente2.Properties.MaxLength = 65536
        Me.edAgente2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAgente2.Size = New System.Drawing.Size(54, 20)
        Me.edAgente2.TabIndex = 23
        '
        'lbAlconto
        '
        Me.lbAlconto.AutoSize = True
        Me.lbAlconto.BackColor = System.Drawing.Color.Transparent
        Me.lbAlconto.Location = New System.Drawing.Point(248, 65)
        Me.lbAlconto.Name = "lbAlconto"
        Me.lbAlconto.NTSDbField = ""
        Me.lbAlconto.Size = New System.Drawing.Size(45, 13)
        Me.lbAlconto.TabIndex = 11
        Me.lbAlconto.Text = "al conto"
        Me.lbAlconto.Tooltip = ""
        Me.lbAlconto.UseMnemonic = False
        '
        'edAgente
        '
        Me.edAgente.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAgente.EditValue = "0"
        Me.edAgente.Location = New System.Drawing.Point(111, 166)
        Me.edAgente.Name = "edAgente"
        Me.edAgente.NTSDbField = ""
        Me.edAgente.NTSFormat = "0"
        Me.edAgente.NTSForzaVisZoom = False
        Me.edAgente.NTSOldValue = ""
        Me.edAgente.Properties.Appearance.Options.UseTextOptions = True
        Me.edAgente.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAgente.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAgente.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAgente.Properties.AutoHeight = False
        Me.edAgente.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAgente.Properties.MaxLength = 65536
        Me.edAgente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAgente.Size = New System.Drawing.Size(54, 20)
        Me.edAgente.TabIndex = 22
        '
        'lbAlmaga
        '
        Me.lbAlmaga.AutoSize = True
        Me.lbAlmaga.BackColor = System.Drawing.Color.Transparent
        Me.lbAlmaga.Location = New System.Drawing.Point(248, 39)
        Me.lbAlmaga.Name = "lbAlmaga"
        Me.lbAlmaga.NTSDbField = ""
        Me.lbAlmaga.Size = New System.Drawing.Size(68, 13)
        Me.lbAlmaga.TabIndex = 12
        Me.lbAlmaga.Text = "al magazzino"
        Me.lbAlmaga.Tooltip = ""
        Me.lbAlmaga.UseMnemonic = False
        '
        'edCausa
        '
        Me.edCausa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCausa.EditValue = "0"
        Me.edCausa.Location = New System.Drawing.Point(111, 140)
        Me.edCausa.Name = "edCausa"
        Me.edCausa.NTSDbField = ""
        Me.edCausa.NTSFormat = "0"
        Me.edCausa.NTSForzaVisZoom = False
        Me.edCausa.NTSOldValue = ""
        Me.edCausa.Properties.Appearance.Options.UseTextOptions = True
        Me.edCausa.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCausa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCausa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCausa.Properties.AutoHeight = False
        Me.edCausa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCausa.Properties.MaxLength = 65536
        Me.edCausa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCausa.Size = New System.Drawing.Size(54, 20)
        Me.edCausa.TabIndex = 21
        '
        'edAldata
        '
        Me.edAldata.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAldata.Location = New System.Drawing.Point(329, 10)
        Me.edAldata.Name = "edAldata"
        Me.edAldata.NTSDbField = ""
        Me.edAldata.NTSForzaVisZoom = False
        Me.edAldata.NTSOldValue = ""
        Me.edAldata.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAldata.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAldata.Properties.AutoHeight = False
        Me.edAldata.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAldata.Properties.MaxLength = 65536
        Me.edAldata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAldata.Size = New System.Drawing.Size(100, 20)
        Me.edAldata.TabIndex = 13
        '
        'edDacomme
        '
        Me.edDacomme.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDacomme.EditValue = "0"
        Me.edDacomme.Location = New System.Drawing.Point(111, 114)
        Me.edDacomme.Name = "edDacomme"
        Me.edDacomme.NTSDbField = ""
        Me.edDacomme.NTSFormat = "0"
        Me.edDacomme.NTSForzaVisZoom = False
        Me.edDacomme.NTSOldValue = ""
        Me.edDacomme.Properties.Appearance.Options.UseTextOptions = True
        Me.edDacomme.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDacomme.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDacomme.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDacomme.Properties.AutoHeight = False
        Me.edDacomme.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDacomme.Properties.MaxLength = 65536
        Me.edDacomme.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDacomme.Size = New System.Drawing.Size(100, 20)
        Me.edDacomme.TabIndex = 20
        '
        'edDadata
        '
        Me.edDadata.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDadata.Location = New System.Drawing.Point(111, 10)
        Me.edDadata.Name = "edDadata"
        Me.edDadata.NTSDbField = ""
        Me.edDadata.NTSForzaVisZoom = False
        Me.edDadata.NTSOldValue = ""
        Me.edDadata.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDadata.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDadata.Properties.AutoHeight = False
        Me.edDadata.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDadata.Properties.MaxLength = 65536
        Me.edDadata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDadata.Size = New System.Drawing.Size(100, 20)
        Me.edDadata.TabIndex = 14
        '
        'edAlcomme
        '
        Me.edAlcomme.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAlcomme.EditValue = "999999999"
        Me.edAlcomme.Location = New System.Drawing.Point(329, 114)
        Me.edAlcomme.Name = "edAlcomme"
        Me.edAlcomme.NTSDbField = ""
        Me.edAlcomme.NTSFormat = "0"
        Me.edAlcomme.NTSForzaVisZoom = False
        Me.edAlcomme.NTSOldValue = "999999999"
        Me.edAlcomme.Properties.Appearance.Options.UseTextOptions = True
        Me.edAlcomme.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAlcomme.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAlcomme.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAlcomme.Properties.AutoHeight = False
        Me.edAlcomme.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAlcomme.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAlcomme.Size = New System.Drawing.Size(100, 20)
        Me.edAlcomme.TabIndex = 19
        '
        'edDamaga
        '
        Me.edDamaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDamaga.EditValue = "0"
        Me.edDamaga.Location = New System.Drawing.Point(111, 36)
        Me.edDamaga.Name = "edDamaga"
        Me.edDamaga.NTSDbField = ""
        Me.edDamaga.NTSFormat = "0"
        Me.edDamaga.NTSForzaVisZoom = False
        Me.edDamaga.NTSOldValue = ""
        Me.edDamaga.Properties.Appearance.Options.UseTextOptions = True
        Me.edDamaga.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDamaga.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDamaga.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDamaga.Properties.AutoHeight = False
        Me.edDamaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDamaga.Properties.MaxLength = 65536
        Me.edDamaga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDamaga.Size = New System.Drawing.Size(54, 20)
        Me.edDamaga.TabIndex = 15
        '
        'edAlconto
        '
        Me.edAlconto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAlconto.EditValue = "999999999"
        Me.edAlconto.Location = New System.Drawing.Point(329, 62)
        Me.edAlconto.Name = "edAlconto"
        Me.edAlconto.NTSDbField = ""
        Me.edAlconto.NTSFormat = "0"
        Me.edAlconto.NTSForzaVisZoom = False
        Me.edAlconto.NTSOldValue = "999999999"
        Me.edAlconto.Properties.Appearance.Options.UseTextOptions = True
        Me.edAlconto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAlconto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAlconto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAlconto.Properties.AutoHeight = False
        Me.edAlconto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAlconto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAlconto.Size = New System.Drawing.Size(100, 20)
        Me.edAlconto.TabIndex = 18
        '
        'edAlmaga
        '
        Me.edAlmaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAlmaga.EditValue = "9999"
        Me.edAlmaga.Location = New System.Drawing.Point(329, 36)
        Me.edAlmaga.Name = "edAlmaga"
        Me.edAlmaga.NTSDbField = ""
        Me.edAlmaga.NTSFormat = "0"
        Me.edAlmaga.NTSForzaVisZoom = False
        Me.edAlmaga.NTSOldValue = "9999"
        Me.edAlmaga.Properties.Appearance.Options.UseTextOptions = True
        Me.edAlmaga.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAlmaga.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAlmaga.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAlmaga.Properties.AutoHeight = False
        Me.edAlmaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAlmaga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAlmaga.Size = New System.Drawing.Size(54, 20)
        Me.edAlmaga.TabIndex = 16
        '
        'edDaconto
        '
        Me.edDaconto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaconto.EditValue = "0"
        Me.edDaconto.Location = New System.Drawing.Point(111, 62)
        Me.edDaconto.Name = "edDaconto"
        Me.edDaconto.NTSDbField = ""
        Me.edDaconto.NTSFormat = "0"
        Me.edDaconto.NTSForzaVisZoom = False
        Me.edDaconto.NTSOldValue = ""
        Me.edDaconto.Properties.Appearance.Options.UseTextOptions = True
        Me.edDaconto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDaconto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaconto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaconto.Properties.AutoHeight = False
        Me.edDaconto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaconto.Properties.MaxLength = 65536
        Me.edDaconto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaconto.Size = New System.Drawing.Size(100, 20)
        Me.edDaconto.TabIndex = 17
        '
        'tsSchc2
        '
        Me.tsSchc2.AllowDrop = True
        Me.tsSchc2.Controls.Add(Me.pnTestata)
        Me.tsSchc2.Enable = True
        Me.tsSchc2.Name = "tsSchc2"
        Me.tsSchc2.Size = New System.Drawing.Size(445, 245)
        Me.tsSchc2.Text = "2 - Altri filtri testata"
        '
        'pnTestata
        '
        Me.pnTestata.AllowDrop = True
        Me.pnTestata.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTestata.Appearance.Options.UseBackColor = True
        Me.pnTestata.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTestata.Controls.Add(Me.cmdTestLock)
        Me.pnTestata.Controls.Add(Me.grTestata)
        Me.pnTestata.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTestata.Location = New System.Drawing.Point(3, 3)
        Me.pnTestata.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTestata.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTestata.Name = "pnTestata"
        Me.pnTestata.NTSActiveTrasparency = True
        Me.pnTestata.Size = New System.Drawing.Size(442, 248)
        Me.pnTestata.TabIndex = 0
        Me.pnTestata.Text = "NtsPanel2"
        '
        'cmdTestLock
        '
        Me.cmdTestLock.ImageText = ""
        Me.cmdTestLock.Location = New System.Drawing.Point(331, 218)
        Me.cmdTestLock.Name = "cmdTestLock"
        Me.cmdTestLock.NTSContextMenu = Nothing
        Me.cmdTestLock.Size = New System.Drawing.Size(108, 23)
        Me.cmdTestLock.TabIndex = 7
        Me.cmdTestLock.Text = "Blocca/sblocca filtri"
        '
        'grTestata
        '
        Me.grTestata.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'grTestata.EmbeddedNavigator
        '
        Me.grTestata.EmbeddedNavigator.Name = ""
        Me.grTestata.Location = New System.Drawing.Point(0, 0)
        Me.grTestata.MainView = Me.grvTestata
        Me.grTestata.Name = "grTestata"
        Me.grTestata.Size = New System.Drawing.Size(439, 212)
        Me.grTestata.TabIndex = 6
        Me.grTestata.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvTestata})
        '
        'grvTestata
        '
        Me.grvTestata.ActiveFilterEnabled = False
        Me.grvTestata.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_nome, Me.xx_valoreda, Me.xx_valorea})
        Me.grvTestata.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvTestata.Enabled = True
        Me.grvTestata.GridControl = Me.grTestata
        Me.grvTestata.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvTestata.GroupPanelText = "Per raggruppare: Tasto DX sulla colonna -> Group by this column *** Per totali pa" & _
            "rziali/generali: sul piede di gruppo della colonna tasto DX -> SUM "
        Me.grvTestata.MinRowHeight = 14
        Me.grvTestata.Name = "grvTestata"
        Me.grvTestata.NTSAllowDelete = False
        Me.grvTestata.NTSAllowInsert = False
        Me.grvTestata.NTSAllowUpdate = True
        Me.grvTestata.NTSMenuContext = Nothing
        Me.grvTestata.OptionsCustomization.AllowRowSizing = True
        Me.grvTestata.OptionsFilter.AllowFilterEditor = False
        Me.grvTestata.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvTestata.OptionsNavigation.UseTabKey = False
        Me.grvTestata.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvTestata.OptionsView.ColumnAutoWidth = False
        Me.grvTestata.OptionsView.EnableAppearanceEvenRow = True
        Me.grvTestata.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvTestata.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvTestata.OptionsView.ShowGroupPanel = False
        Me.grvTestata.RowHeight = 16
        '
        'xx_nome
        '
        Me.xx_nome.AppearanceCell.Options.UseBackColor = True
        Me.xx_nome.AppearanceCell.Options.UseTextOptions = True
        Me.xx_nome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_nome.Caption = "Filtro"
        Me.xx_nome.Enabled = False
        Me.xx_nome.FieldName = "xx_nome"
        Me.xx_nome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_nome.Name = "xx_nome"
        Me.xx_nome.NTSRepositoryComboBox = Nothing
        Me.xx_nome.NTSRepositoryItemCheck = Nothing
        Me.xx_nome.NTSRepositoryItemMemo = Nothing
        Me.xx_nome.NTSRepositoryItemText = Nothing
        Me.xx_nome.OptionsColumn.AllowEdit = False
        Me.xx_nome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_nome.OptionsColumn.ReadOnly = True
        Me.xx_nome.Visible = True
        Me.xx_nome.VisibleIndex = 0
        Me.xx_nome.Width = 120
        '
        'xx_valoreda
        '
        Me.xx_valoreda.AppearanceCell.Options.UseBackColor = True
        Me.xx_valoreda.AppearanceCell.Options.UseTextOptions = True
        Me.xx_valoreda.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_valoreda.Caption = "Valore DA"
        Me.xx_valoreda.Enabled = True
        Me.xx_valoreda.FieldName = "xx_valoreda"
        Me.xx_valoreda.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_valoreda.Name = "xx_valoreda"
        Me.xx_valoreda.NTSRepositoryComboBox = Nothing
        Me.xx_valoreda.NTSRepositoryItemCheck = Nothing
        Me.xx_valoreda.NTSRepositoryItemMemo = Nothing
        Me.xx_valoreda.NTSRepositoryItemText = Nothing
        Me.xx_valoreda.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_valoreda.Visible = True
        Me.xx_valoreda.VisibleIndex = 1
        Me.xx_valoreda.Width = 166
        '
        'xx_valorea
        '
        Me.xx_valorea.AppearanceCell.Options.UseBackColor = True
        Me.xx_valorea.AppearanceCell.Options.UseTextOptions = True
        Me.xx_valorea.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_valorea.Caption = "Valore A"
        Me.xx_valorea.Enabled = True
        Me.xx_valorea.FieldName = "xx_valorea"
        Me.xx_valorea.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_valorea.Name = "xx_valorea"
        Me.xx_valorea.NTSRepositoryComboBox = Nothing
        Me.xx_valorea.NTSRepositoryItemCheck = Nothing
        Me.xx_valorea.NTSRepositoryItemMemo = Nothing
        Me.xx_valorea.NTSRepositoryItemText = Nothing
        Me.xx_valorea.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_valorea.Visible = True
        Me.xx_valorea.VisibleIndex = 2
        Me.xx_valorea.Width = 300
        '
        'tsSchc3
        '
        Me.tsSchc3.AllowDrop = True
        Me.tsSchc3.Controls.Add(Me.pnCorpo)
        Me.tsSchc3.Enable = True
        Me.tsSchc3.Name = "tsSchc3"
        Me.tsSchc3.Size = New System.Drawing.Size(445, 245)
        Me.tsSchc3.Text = "3 - Altri filtri corpo"
        '
        'pnCorpo
        '
        Me.pnCorpo.AllowDrop = True
        Me.pnCorpo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCorpo.Appearance.Options.UseBackColor = True
        Me.pnCorpo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCorpo.Controls.Add(Me.cmdCorpoLock)
        Me.pnCorpo.Controls.Add(Me.grCorpo)
        Me.pnCorpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCorpo.Location = New System.Drawing.Point(0, 3)
        Me.pnCorpo.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnCorpo.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnCorpo.Name = "pnCorpo"
        Me.pnCorpo.NTSActiveTrasparency = True
        Me.pnCorpo.Size = New System.Drawing.Size(445, 248)
        Me.pnCorpo.TabIndex = 0
        Me.pnCorpo.Text = "NtsPanel1"
        '
        'cmdCorpoLock
        '
        Me.cmdCorpoLock.ImageText = ""
        Me.cmdCorpoLock.Location = New System.Drawing.Point(334, 218)
        Me.cmdCorpoLock.Name = "cmdCorpoLock"
        Me.cmdCorpoLock.NTSContextMenu = Nothing
        Me.cmdCorpoLock.Size = New System.Drawing.Size(108, 23)
        Me.cmdCorpoLock.TabIndex = 8
        Me.cmdCorpoLock.Text = "Blocca/sblocca filtri"
        '
        'grCorpo
        '
        Me.grCorpo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'grCorpo.EmbeddedNavigator
        '
        Me.grCorpo.EmbeddedNavigator.Name = ""
        Me.grCorpo.Location = New System.Drawing.Point(3, 0)
        Me.grCorpo.MainView = Me.grvCorpo
        Me.grCorpo.Name = "grCorpo"
        Me.grCorpo.Size = New System.Drawing.Size(439, 212)
        Me.grCorpo.TabIndex = 6
        Me.grCorpo.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvCorpo})
        '
        'grvCorpo
        '
        Me.grvCorpo.ActiveFilterEnabled = False
        Me.grvCorpo.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_corponome, Me.xx_corpovalda, Me.xx_corpovala})
        Me.grvCorpo.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvCorpo.Enabled = True
        Me.grvCorpo.GridControl = Me.grCorpo
        Me.grvCorpo.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvCorpo.GroupPanelText = "Per raggruppare: Tasto DX sulla colonna -> Group by this column *** Per totali pa" & _
            "rziali/generali: sul piede di gruppo della colonna tasto DX -> SUM "
        Me.grvCorpo.MinRowHeight = 14
        Me.grvCorpo.Name = "grvCorpo"
        Me.grvCorpo.NTSAllowDelete = False
        Me.grvCorpo.NTSAllowInsert = False
        Me.grvCorpo.NTSAllowUpdate = True
        Me.grvCorpo.NTSMenuContext = Nothing
        Me.grvCorpo.OptionsCustomization.AllowRowSizing = True
        Me.grvCorpo.OptionsFilter.AllowFilterEditor = False
        Me.grvCorpo.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvCorpo.OptionsNavigation.UseTabKey = False
        Me.grvCorpo.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvCorpo.OptionsView.ColumnAutoWidth = False
        Me.grvCorpo.OptionsView.EnableAppearanceEvenRow = True
        Me.grvCorpo.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvCorpo.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvCorpo.OptionsView.ShowGroupPanel = False
        Me.grvCorpo.RowHeight = 16
        '
        'xx_corponome
        '
        Me.xx_corponome.AppearanceCell.Options.UseBackColor = True
        Me.xx_corponome.AppearanceCell.Options.UseTextOptions = True
        Me.xx_corponome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_corponome.Caption = "Filtro"
        Me.xx_corponome.Enabled = False
        Me.xx_corponome.FieldName = "xx_corponome"
        Me.xx_corponome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_corponome.Name = "xx_corponome"
        Me.xx_corponome.NTSRepositoryComboBox = Nothing
        Me.xx_corponome.NTSRepositoryItemCheck = Nothing
        Me.xx_corponome.NTSRepositoryItemMemo = Nothing
        Me.xx_corponome.NTSRepositoryItemText = Nothing
        Me.xx_corponome.OptionsColumn.AllowEdit = False
        Me.xx_corponome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_corponome.OptionsColumn.ReadOnly = True
        Me.xx_corponome.Visible = True
        Me.xx_corponome.VisibleIndex = 0
        Me.xx_corponome.Width = 120
        '
        'xx_corpovalda
        '
        Me.xx_corpovalda.AppearanceCell.Options.UseBackColor = True
        Me.xx_corpovalda.AppearanceCell.Options.UseTextOptions = True
        Me.xx_corpovalda.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_corpovalda.Caption = "Valore DA"
        Me.xx_corpovalda.Enabled = True
        Me.xx_corpovalda.FieldName = "xx_corpovalda"
        Me.xx_corpovalda.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_corpovalda.Name = "xx_corpovalda"
        Me.xx_corpovalda.NTSRepositoryComboBox = Nothing
        Me.xx_corpovalda.NTSRepositoryItemCheck = Nothing
        Me.xx_corpovalda.NTSRepositoryItemMemo = Nothing
        Me.xx_corpovalda.NTSRepositoryItemText = Nothing
        Me.xx_corpovalda.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_corpovalda.Visible = True
        Me.xx_corpovalda.VisibleIndex = 1
        Me.xx_corpovalda.Width = 166
        '
        'xx_corpovala
        '
        Me.xx_corpovala.AppearanceCell.Options.UseBackColor = True
        Me.xx_corpovala.AppearanceCell.Options.UseTextOptions = True
        Me.xx_corpovala.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_corpovala.Caption = "Valore A"
        Me.xx_corpovala.Enabled = True
        Me.xx_corpovala.FieldName = "xx_corpovala"
        Me.xx_corpovala.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_corpovala.Name = "xx_corpovala"
        Me.xx_corpovala.NTSRepositoryComboBox = Nothing
        Me.xx_corpovala.NTSRepositoryItemCheck = Nothing
        Me.xx_corpovala.NTSRepositoryItemMemo = Nothing
        Me.xx_corpovala.NTSRepositoryItemText = Nothing
        Me.xx_corpovala.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_corpovala.Visible = True
        Me.xx_corpovala.VisibleIndex = 2
        Me.xx_corpovala.Width = 300
        '
        'FRMMGSCHC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(466, 316)
        Me.Controls.Add(Me.tsSchc)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FRMMGSCHC"
        Me.Text = "STAMPA/VISUALIZZAZIONE SCHEDE CLIENTI/FORNITORI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsSchc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsSchc.ResumeLayout(False)
        Me.tsSchc1.ResumeLayout(False)
        CType(Me.pnPrincipale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPrincipale.ResumeLayout(False)
        Me.pnPrincipale.PerformLayout()
        CType(Me.ckSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmClifor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmClifor.ResumeLayout(False)
        Me.fmClifor.PerformLayout()
        CType(Me.opFornitori.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opClienti.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipodoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckTipodoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edClifor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAgente2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAgente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCausa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAldata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDacomme.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDadata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAlcomme.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDamaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAlconto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAlmaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaconto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsSchc2.ResumeLayout(False)
        CType(Me.pnTestata, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTestata.ResumeLayout(False)
        CType(Me.grTestata, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvTestata, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsSchc3.ResumeLayout(False)
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCorpo.ResumeLayout(False)
        CType(Me.grCorpo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvCorpo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
