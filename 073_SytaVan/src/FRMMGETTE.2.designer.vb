Partial Public Class FRMMGETTE
    Inherits FRM__CHIL

    Public Overridable Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMMGETTE))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbStampa = New SytaVan.NTSBarButtonItem
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.fmOrigine = New SytaVan.NTSGroupBox
        Me.pnArtico = New SytaVan.NTSPanel
        Me.edArtico = New SytaVan.NTSTextBoxStr
        Me.lbArtico = New SytaVan.NTSLabel
        Me.cmdArtico = New SytaVan.NTSButton
        Me.pnLista = New SytaVan.NTSPanel
        Me.ckNumeti = New SytaVan.NTSCheckBox
        Me.lbDesclista = New SytaVan.NTSLabel
        Me.lbLista = New SytaVan.NTSLabel
        Me.edLista = New SytaVan.NTSTextBoxNum
        Me.pnFiltri = New SytaVan.NTSPanel
        Me.edTaglia = New SytaVan.NTSTextBoxStr
        Me.lbTaglia = New SytaVan.NTSLabel
        Me.lbBarcode = New SytaVan.NTSLabel
        Me.lbEtiche = New SytaVan.NTSLabel
        Me.cbBarcode = New SytaVan.NTSComboBox
        Me.edEtiche = New SytaVan.NTSTextBoxNum
        Me.pnDoc = New SytaVan.NTSPanel
        Me.fmStampe = New SytaVan.NTSGroupBox
        Me.ckMisura = New SytaVan.NTSCheckBox
        Me.edNumMolt = New SytaVan.NTSTextBoxNum
        Me.lbPer = New SytaVan.NTSLabel
        Me.cbOperazione = New SytaVan.NTSComboBox
        Me.ckStampe = New SytaVan.NTSCheckBox
        Me.opQta = New SytaVan.NTSRadioButton
        Me.opColli = New SytaVan.NTSRadioButton
        Me.lbNumeti = New SytaVan.NTSLabel
        Me.lbA = New SytaVan.NTSLabel
        Me.lbDa = New SytaVan.NTSLabel
        Me.lbAriga = New SytaVan.NTSLabel
        Me.lbDariga = New SytaVan.NTSLabel
        Me.lbAnumero = New SytaVan.NTSLabel
        Me.lbAserie = New SytaVan.NTSLabel
        Me.lbDanumero = New SytaVan.NTSLabel
        Me.lbDaserie = New SytaVan.NTSLabel
        Me.lbAdata = New SytaVan.NTSLabel
        Me.lbAclie = New SytaVan.NTSLabel
        Me.lbAanno = New SytaVan.NTSLabel
        Me.lbDaanno = New SytaVan.NTSLabel
        Me.lbDadata = New SytaVan.NTSLabel
        Me.lbDaclie = New SytaVan.NTSLabel
        Me.lbTipodoc = New SytaVan.NTSLabel
        Me.edAriga = New SytaVan.NTSTextBoxNum
        Me.edDariga = New SytaVan.NTSTextBoxNum
        Me.edAnumero = New SytaVan.NTSTextBoxNum
        Me.edDanumero = New SytaVan.NTSTextBoxNum
        Me.edAserie = New SytaVan.NTSTextBoxStr
        Me.edDaserie = New SytaVan.NTSTextBoxStr
        Me.edAanno = New SytaVan.NTSTextBoxNum
        Me.edDaanno = New SytaVan.NTSTextBoxNum
        Me.edAdata = New SytaVan.NTSTextBoxData
        Me.edDadata = New SytaVan.NTSTextBoxData
        Me.edAclie = New SytaVan.NTSTextBoxNum
        Me.edDaclie = New SytaVan.NTSTextBoxNum
        Me.cbTipodoc = New SytaVan.NTSComboBox
        Me.cbOrigine = New SytaVan.NTSComboBox
        Me.fmPrezzi = New SytaVan.NTSGroupBox
        Me.lbDescvalu = New SytaVan.NTSLabel
        Me.ckPrzNetClasseSconto = New SytaVan.NTSCheckBox
        Me.ckDatamod = New SytaVan.NTSCheckBox
        Me.ckValuta = New SytaVan.NTSCheckBox
        Me.edDatamod = New SytaVan.NTSTextBoxData
        Me.edValida = New SytaVan.NTSTextBoxData
        Me.edValuta = New SytaVan.NTSTextBoxNum
        Me.edListino = New SytaVan.NTSTextBoxNum
        Me.lbValida = New SytaVan.NTSLabel
        Me.lbListino = New SytaVan.NTSLabel
        Me.ckPrezzi = New SytaVan.NTSCheckBox
        Me.ckArtbar = New SytaVan.NTSCheckBox
        Me.ckTermica = New SytaVan.NTSCheckBox
        Me.ckBarcode = New SytaVan.NTSCheckBox
        Me.cbSolobar = New SytaVan.NTSComboBox
        Me.lbTipostp = New SytaVan.NTSLabel
        Me.cbTipostp = New SytaVan.NTSComboBox
        Me.NtsLabel2 = New SytaVan.NTSLabel
        Me.lbAvviso = New SytaVan.NTSLabel
        Me.edNEtichettePerTC = New SytaVan.NTSTextBoxNum
        Me.lbNEtichettePerTC = New SytaVan.NTSLabel
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmOrigine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmOrigine.SuspendLayout()
        CType(Me.pnArtico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnArtico.SuspendLayout()
        CType(Me.edArtico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLista.SuspendLayout()
        CType(Me.ckNumeti.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLista.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFiltri.SuspendLayout()
        CType(Me.edTaglia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbBarcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEtiche.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDoc.SuspendLayout()
        CType(Me.fmStampe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmStampe.SuspendLayout()
        CType(Me.ckMisura.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNumMolt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbOperazione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckStampe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opQta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opColli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAriga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDariga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDanumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAserie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaserie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAanno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaanno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAdata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDadata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAclie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaclie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipodoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbOrigine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmPrezzi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmPrezzi.SuspendLayout()
        CType(Me.ckPrzNetClasseSconto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDatamod.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckValuta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatamod.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edValida.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edValuta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edListino.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckPrezzi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckArtbar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckTermica.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckBarcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbSolobar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipostp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNEtichettePerTC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbStampa, Me.tlbStampaVideo, Me.tlbGuida, Me.tlbEsci, Me.tlbZoom, Me.tlbStrumenti, Me.tlbImpostaStampante})
        Me.NtsBarManager1.MaxItemId = 7
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbStampa.GlyphPath = ""
        Me.tlbStampa.Id = 0
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "StampaVideo"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.GlyphPath = ""
        Me.tlbStampaVideo.Id = 1
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 4
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 5
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta Stampante"
        Me.tlbImpostaStampante.GlyphPath = ""
        Me.tlbImpostaStampante.Id = 6
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 2
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 3
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'fmOrigine
        '
        Me.fmOrigine.AllowDrop = True
        Me.fmOrigine.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmOrigine.Appearance.Options.UseBackColor = True
        Me.fmOrigine.Controls.Add(Me.pnArtico)
        Me.fmOrigine.Controls.Add(Me.pnLista)
        Me.fmOrigine.Controls.Add(Me.pnFiltri)
        Me.fmOrigine.Controls.Add(Me.pnDoc)
        Me.fmOrigine.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmOrigine.Location = New System.Drawing.Point(12, 62)
        Me.fmOrigine.Name = "fmOrigine"
        Me.fmOrigine.Size = New System.Drawing.Size(477, 235)
        Me.fmOrigine.TabIndex = 4
        Me.fmOrigine.Text = "Filtri"
        '
        'pnArtico
        '
        Me.pnArtico.AllowDrop = True
        Me.pnArtico.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnArtico.Appearance.Options.UseBackColor = True
        Me.pnArtico.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnArtico.Controls.Add(Me.edArtico)
        Me.pnArtico.Controls.Add(Me.lbArtico)
        Me.pnArtico.Controls.Add(Me.cmdArtico)
        Me.pnArtico.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnArtico.Location = New System.Drawing.Point(6, 23)
        Me.pnArtico.Name = "pnArtico"
        Me.pnArtico.NTSActiveTrasparency = True
        Me.pnArtico.Size = New System.Drawing.Size(466, 54)
        Me.pnArtico.TabIndex = 1
        Me.pnArtico.Text = "NtsPanel1"
        '
        'edArtico
        '
        Me.edArtico.Cursor = System.Windows.Forms.Cursors.Default
        Me.edArtico.EditValue = ""
        Me.edArtico.Location = New System.Drawing.Point(229, 7)
        Me.edArtico.Name = "edArtico"
        Me.edArtico.NTSDbField = ""
        Me.edArtico.NTSForzaVisZoom = False
        Me.edArtico.NTSOldValue = ""
        Me.edArtico.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edArtico.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edArtico.Properties.AutoHeight = False
        Me.edArtico.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edArtico.Properties.MaxLength = 65536
        Me.edArtico.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edArtico.Size = New System.Drawing.Size(87, 20)
        Me.edArtico.TabIndex = 2
        Me.edArtico.TextStr = ""
        '
        'lbArtico
        '
        Me.lbArtico.AutoSize = True
        Me.lbArtico.BackColor = System.Drawing.Color.Transparent
        Me.lbArtico.Location = New System.Drawing.Point(133, 10)
        Me.lbArtico.Name = "lbArtico"
        Me.lbArtico.NTSDbField = ""
        Me.lbArtico.Size = New System.Drawing.Size(47, 13)
        Me.lbArtico.TabIndex = 1
        Me.lbArtico.Text = "Articolo:"
        Me.lbArtico.Tooltip = ""
        Me.lbArtico.UseMnemonic = False
        '
        'cmdArtico
        '
        Me.cmdArtico.ImagePath = ""
        Me.cmdArtico.ImageText = ""
        Me.cmdArtico.Location = New System.Drawing.Point(136, 7)
        Me.cmdArtico.Name = "cmdArtico"
        Me.cmdArtico.NTSContextMenu = Nothing
        Me.cmdArtico.Size = New System.Drawing.Size(180, 35)
        Me.cmdArtico.TabIndex = 0
        Me.cmdArtico.Text = "Seleziona articoli..."
        '
        'pnLista
        '
        Me.pnLista.AllowDrop = True
        Me.pnLista.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnLista.Appearance.Options.UseBackColor = True
        Me.pnLista.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnLista.Controls.Add(Me.ckNumeti)
        Me.pnLista.Controls.Add(Me.lbDesclista)
        Me.pnLista.Controls.Add(Me.lbLista)
        Me.pnLista.Controls.Add(Me.edLista)
        Me.pnLista.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnLista.Location = New System.Drawing.Point(6, 23)
        Me.pnLista.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnLista.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnLista.Name = "pnLista"
        Me.pnLista.NTSActiveTrasparency = True
        Me.pnLista.Size = New System.Drawing.Size(466, 54)
        Me.pnLista.TabIndex = 3
        '
        'ckNumeti
        '
        Me.ckNumeti.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNumeti.Location = New System.Drawing.Point(51, 29)
        Me.ckNumeti.Name = "ckNumeti"
        Me.ckNumeti.NTSCheckValue = "S"
        Me.ckNumeti.NTSUnCheckValue = "N"
        Me.ckNumeti.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNumeti.Properties.Appearance.Options.UseBackColor = True
        Me.ckNumeti.Properties.AutoHeight = False
        Me.ckNumeti.Properties.Caption = "Utilizza numero di etichette della lista selezionata articoli (se presente)"
        Me.ckNumeti.Size = New System.Drawing.Size(359, 19)
        Me.ckNumeti.TabIndex = 3
        '
        'lbDesclista
        '
        Me.lbDesclista.BackColor = System.Drawing.Color.Transparent
        Me.lbDesclista.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesclista.Location = New System.Drawing.Point(205, 3)
        Me.lbDesclista.Name = "lbDesclista"
        Me.lbDesclista.NTSDbField = ""
        Me.lbDesclista.Size = New System.Drawing.Size(205, 20)
        Me.lbDesclista.TabIndex = 2
        Me.lbDesclista.Tooltip = ""
        Me.lbDesclista.UseMnemonic = False
        '
        'lbLista
        '
        Me.lbLista.AutoSize = True
        Me.lbLista.BackColor = System.Drawing.Color.Transparent
        Me.lbLista.Location = New System.Drawing.Point(48, 6)
        Me.lbLista.Name = "lbLista"
        Me.lbLista.NTSDbField = ""
        Me.lbLista.Size = New System.Drawing.Size(86, 13)
        Me.lbLista.TabIndex = 1
        Me.lbLista.Text = "Lista selezionata"
        Me.lbLista.Tooltip = ""
        Me.lbLista.UseMnemonic = False
        '
        'edLista
        '
        Me.edLista.Cursor = System.Windows.Forms.Cursors.Default
        Me.edLista.EditValue = "0"
        Me.edLista.Location = New System.Drawing.Point(146, 3)
        Me.edLista.Name = "edLista"
        Me.edLista.NTSDbField = ""
        Me.edLista.NTSFormat = "0"
        Me.edLista.NTSForzaVisZoom = False
        Me.edLista.NTSOldValue = ""
        Me.edLista.Properties.Appearance.Options.UseTextOptions = True
        Me.edLista.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edLista.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLista.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLista.Properties.AutoHeight = False
        Me.edLista.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLista.Properties.MaxLength = 65536
        Me.edLista.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLista.Size = New System.Drawing.Size(53, 20)
        Me.edLista.TabIndex = 0
        Me.edLista.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edLista.TextInt = 0
        '
        'pnFiltri
        '
        Me.pnFiltri.AllowDrop = True
        Me.pnFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFiltri.Appearance.Options.UseBackColor = True
        Me.pnFiltri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFiltri.Controls.Add(Me.edTaglia)
        Me.pnFiltri.Controls.Add(Me.lbTaglia)
        Me.pnFiltri.Controls.Add(Me.lbBarcode)
        Me.pnFiltri.Controls.Add(Me.lbEtiche)
        Me.pnFiltri.Controls.Add(Me.cbBarcode)
        Me.pnFiltri.Controls.Add(Me.edEtiche)
        Me.pnFiltri.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFiltri.Location = New System.Drawing.Point(6, 84)
        Me.pnFiltri.Name = "pnFiltri"
        Me.pnFiltri.NTSActiveTrasparency = True
        Me.pnFiltri.Size = New System.Drawing.Size(466, 89)
        Me.pnFiltri.TabIndex = 2
        Me.pnFiltri.Text = "NtsPanel1"
        '
        'edTaglia
        '
        Me.edTaglia.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTaglia.EditValue = ""
        Me.edTaglia.Location = New System.Drawing.Point(229, 56)
        Me.edTaglia.Name = "edTaglia"
        Me.edTaglia.NTSDbField = ""
        Me.edTaglia.NTSForzaVisZoom = False
        Me.edTaglia.NTSOldValue = ""
        Me.edTaglia.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTaglia.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTaglia.Properties.AutoHeight = False
        Me.edTaglia.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTaglia.Properties.MaxLength = 65536
        Me.edTaglia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTaglia.Size = New System.Drawing.Size(87, 20)
        Me.edTaglia.TabIndex = 5
        Me.edTaglia.TextStr = ""
        '
        'lbTaglia
        '
        Me.lbTaglia.AutoSize = True
        Me.lbTaglia.BackColor = System.Drawing.Color.Transparent
        Me.lbTaglia.Location = New System.Drawing.Point(133, 59)
        Me.lbTaglia.Name = "lbTaglia"
        Me.lbTaglia.NTSDbField = ""
        Me.lbTaglia.Size = New System.Drawing.Size(35, 13)
        Me.lbTaglia.TabIndex = 4
        Me.lbTaglia.Text = "Taglia"
        Me.lbTaglia.Tooltip = ""
        Me.lbTaglia.UseMnemonic = False
        '
        'lbBarcode
        '
        Me.lbBarcode.AutoSize = True
        Me.lbBarcode.BackColor = System.Drawing.Color.Transparent
        Me.lbBarcode.Location = New System.Drawing.Point(133, 33)
        Me.lbBarcode.Name = "lbBarcode"
        Me.lbBarcode.NTSDbField = ""
        Me.lbBarcode.Size = New System.Drawing.Size(72, 13)
        Me.lbBarcode.TabIndex = 3
        Me.lbBarcode.Text = "U.M barcode:"
        Me.lbBarcode.Tooltip = ""
        Me.lbBarcode.UseMnemonic = False
        '
        'lbEtiche
        '
        Me.lbEtiche.AutoSize = True
        Me.lbEtiche.BackColor = System.Drawing.Color.Transparent
        Me.lbEtiche.Location = New System.Drawing.Point(133, 6)
        Me.lbEtiche.Name = "lbEtiche"
        Me.lbEtiche.NTSDbField = ""
        Me.lbEtiche.Size = New System.Drawing.Size(90, 13)
        Me.lbEtiche.TabIndex = 2
        Me.lbEtiche.Text = "Numero Etichette"
        Me.lbEtiche.Tooltip = ""
        Me.lbEtiche.UseMnemonic = False
        '
        'cbBarcode
        '
        Me.cbBarcode.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbBarcode.DataSource = Nothing
        Me.cbBarcode.DisplayMember = ""
        Me.cbBarcode.Location = New System.Drawing.Point(229, 30)
        Me.cbBarcode.Name = "cbBarcode"
        Me.cbBarcode.NTSDbField = ""
        Me.cbBarcode.Properties.AutoHeight = False
        Me.cbBarcode.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbBarcode.Properties.DropDownRows = 30
        Me.cbBarcode.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbBarcode.SelectedValue = ""
        Me.cbBarcode.Size = New System.Drawing.Size(87, 20)
        Me.cbBarcode.TabIndex = 1
        Me.cbBarcode.ValueMember = ""
        '
        'edEtiche
        '
        Me.edEtiche.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEtiche.EditValue = "1"
        Me.edEtiche.Location = New System.Drawing.Point(229, 3)
        Me.edEtiche.Name = "edEtiche"
        Me.edEtiche.NTSDbField = ""
        Me.edEtiche.NTSFormat = "0"
        Me.edEtiche.NTSForzaVisZoom = False
        Me.edEtiche.NTSOldValue = "1"
        Me.edEtiche.Properties.Appearance.Options.UseTextOptions = True
        Me.edEtiche.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEtiche.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEtiche.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEtiche.Properties.AutoHeight = False
        Me.edEtiche.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEtiche.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEtiche.Size = New System.Drawing.Size(87, 20)
        Me.edEtiche.TabIndex = 0
        Me.edEtiche.Tag = ""
        Me.edEtiche.TextDec = New Decimal(New Integer() {1, 0, 0, 0})
        Me.edEtiche.TextInt = 1
        '
        'pnDoc
        '
        Me.pnDoc.AllowDrop = True
        Me.pnDoc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDoc.Appearance.Options.UseBackColor = True
        Me.pnDoc.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDoc.Controls.Add(Me.fmStampe)
        Me.pnDoc.Controls.Add(Me.opQta)
        Me.pnDoc.Controls.Add(Me.opColli)
        Me.pnDoc.Controls.Add(Me.lbNumeti)
        Me.pnDoc.Controls.Add(Me.lbA)
        Me.pnDoc.Controls.Add(Me.lbDa)
        Me.pnDoc.Controls.Add(Me.lbAriga)
        Me.pnDoc.Controls.Add(Me.lbDariga)
        Me.pnDoc.Controls.Add(Me.lbAnumero)
        Me.pnDoc.Controls.Add(Me.lbAserie)
        Me.pnDoc.Controls.Add(Me.lbDanumero)
        Me.pnDoc.Controls.Add(Me.lbDaserie)
        Me.pnDoc.Controls.Add(Me.lbAdata)
        Me.pnDoc.Controls.Add(Me.lbAclie)
        Me.pnDoc.Controls.Add(Me.lbAanno)
        Me.pnDoc.Controls.Add(Me.lbDaanno)
        Me.pnDoc.Controls.Add(Me.lbDadata)
        Me.pnDoc.Controls.Add(Me.lbDaclie)
        Me.pnDoc.Controls.Add(Me.lbTipodoc)
        Me.pnDoc.Controls.Add(Me.edAriga)
        Me.pnDoc.Controls.Add(Me.edDariga)
        Me.pnDoc.Controls.Add(Me.edAnumero)
        Me.pnDoc.Controls.Add(Me.edDanumero)
        Me.pnDoc.Controls.Add(Me.edAserie)
        Me.pnDoc.Controls.Add(Me.edDaserie)
        Me.pnDoc.Controls.Add(Me.edAanno)
        Me.pnDoc.Controls.Add(Me.edDaanno)
        Me.pnDoc.Controls.Add(Me.edAdata)
        Me.pnDoc.Controls.Add(Me.edDadata)
        Me.pnDoc.Controls.Add(Me.edAclie)
        Me.pnDoc.Controls.Add(Me.edDaclie)
        Me.pnDoc.Controls.Add(Me.cbTipodoc)
        Me.pnDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDoc.Location = New System.Drawing.Point(6, 23)
        Me.pnDoc.Name = "pnDoc"
        Me.pnDoc.NTSActiveTrasparency = True
        Me.pnDoc.Size = New System.Drawing.Size(466, 207)
        Me.pnDoc.TabIndex = 3
        Me.pnDoc.Visible = False
        '
        'fmStampe
        '
        Me.fmStampe.AllowDrop = True
        Me.fmStampe.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmStampe.Appearance.Options.UseBackColor = True
        Me.fmStampe.Controls.Add(Me.ckMisura)
        Me.fmStampe.Controls.Add(Me.edNumMolt)
        Me.fmStampe.Controls.Add(Me.lbPer)
        Me.fmStampe.Controls.Add(Me.cbOperazione)
        Me.fmStampe.Controls.Add(Me.ckStampe)
        Me.fmStampe.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmStampe.Location = New System.Drawing.Point(6, 156)
        Me.fmStampe.Name = "fmStampe"
        Me.fmStampe.Size = New System.Drawing.Size(452, 48)
        Me.fmStampe.TabIndex = 31
        '
        'ckMisura
        '
        Me.ckMisura.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckMisura.Enabled = False
        Me.ckMisura.Location = New System.Drawing.Point(199, 24)
        Me.ckMisura.Name = "ckMisura"
        Me.ckMisura.NTSCheckValue = "S"
        Me.ckMisura.NTSUnCheckValue = "N"
        Me.ckMisura.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckMisura.Properties.Appearance.Options.UseBackColor = True
        Me.ckMisura.Properties.AutoHeight = False
        Me.ckMisura.Properties.Caption = "Rileva moltip./divisore da Misura 1 dell'articolo"
        Me.ckMisura.Size = New System.Drawing.Size(243, 19)
        Me.ckMisura.TabIndex = 4
        '
        'edNumMolt
        '
        Me.edNumMolt.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumMolt.EditValue = "1"
        Me.edNumMolt.Enabled = False
        Me.edNumMolt.Location = New System.Drawing.Point(140, 23)
        Me.edNumMolt.Name = "edNumMolt"
        Me.edNumMolt.NTSDbField = ""
        Me.edNumMolt.NTSFormat = "0"
        Me.edNumMolt.NTSForzaVisZoom = False
        Me.edNumMolt.NTSOldValue = "1"
        Me.edNumMolt.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumMolt.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumMolt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumMolt.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumMolt.Properties.AutoHeight = False
        Me.edNumMolt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNumMolt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumMolt.Size = New System.Drawing.Size(52, 20)
        Me.edNumMolt.TabIndex = 3
        Me.edNumMolt.TextDec = New Decimal(New Integer() {1, 0, 0, 0})
        Me.edNumMolt.TextInt = 1
        '
        'lbPer
        '
        Me.lbPer.AutoSize = True
        Me.lbPer.BackColor = System.Drawing.Color.Transparent
        Me.lbPer.Location = New System.Drawing.Point(111, 26)
        Me.lbPer.Name = "lbPer"
        Me.lbPer.NTSDbField = ""
        Me.lbPer.Size = New System.Drawing.Size(23, 13)
        Me.lbPer.TabIndex = 2
        Me.lbPer.Text = "per"
        Me.lbPer.Tooltip = ""
        Me.lbPer.UseMnemonic = False
        '
        'cbOperazione
        '
        Me.cbOperazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbOperazione.DataSource = Nothing
        Me.cbOperazione.DisplayMember = ""
        Me.cbOperazione.Enabled = False
        Me.cbOperazione.Location = New System.Drawing.Point(5, 23)
        Me.cbOperazione.Name = "cbOperazione"
        Me.cbOperazione.NTSDbField = ""
        Me.cbOperazione.Properties.AutoHeight = False
        Me.cbOperazione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbOperazione.Properties.DropDownRows = 30
        Me.cbOperazione.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbOperazione.SelectedValue = ""
        Me.cbOperazione.Size = New System.Drawing.Size(100, 20)
        Me.cbOperazione.TabIndex = 1
        Me.cbOperazione.ValueMember = ""
        '
        'ckStampe
        '
        Me.ckStampe.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckStampe.Location = New System.Drawing.Point(6, 0)
        Me.ckStampe.Name = "ckStampe"
        Me.ckStampe.NTSCheckValue = "S"
        Me.ckStampe.NTSUnCheckValue = "N"
        Me.ckStampe.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckStampe.Properties.Appearance.Options.UseBackColor = True
        Me.ckStampe.Properties.AutoHeight = False
        Me.ckStampe.Properties.Caption = "Modifica numero etichette da stampare"
        Me.ckStampe.Size = New System.Drawing.Size(210, 19)
        Me.ckStampe.TabIndex = 0
        '
        'opQta
        '
        Me.opQta.Cursor = System.Windows.Forms.Cursors.Default
        Me.opQta.EditValue = True
        Me.opQta.Location = New System.Drawing.Point(257, 136)
        Me.opQta.Name = "opQta"
        Me.opQta.NTSCheckValue = "S"
        Me.opQta.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opQta.Properties.Appearance.Options.UseBackColor = True
        Me.opQta.Properties.AutoHeight = False
        Me.opQta.Properties.Caption = "Colonna Quantità"
        Me.opQta.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opQta.Size = New System.Drawing.Size(113, 19)
        Me.opQta.TabIndex = 30
        '
        'opColli
        '
        Me.opColli.Cursor = System.Windows.Forms.Cursors.Default
        Me.opColli.Location = New System.Drawing.Point(147, 136)
        Me.opColli.Name = "opColli"
        Me.opColli.NTSCheckValue = "S"
        Me.opColli.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opColli.Properties.Appearance.Options.UseBackColor = True
        Me.opColli.Properties.AutoHeight = False
        Me.opColli.Properties.Caption = "Colonna Colli"
        Me.opColli.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opColli.Size = New System.Drawing.Size(94, 19)
        Me.opColli.TabIndex = 29
        '
        'lbNumeti
        '
        Me.lbNumeti.AutoSize = True
        Me.lbNumeti.BackColor = System.Drawing.Color.Transparent
        Me.lbNumeti.Location = New System.Drawing.Point(5, 139)
        Me.lbNumeti.Name = "lbNumeti"
        Me.lbNumeti.NTSDbField = ""
        Me.lbNumeti.Size = New System.Drawing.Size(134, 13)
        Me.lbNumeti.TabIndex = 28
        Me.lbNumeti.Text = "Numero etichette uguale a"
        Me.lbNumeti.Tooltip = ""
        Me.lbNumeti.UseMnemonic = False
        '
        'lbA
        '
        Me.lbA.AutoSize = True
        Me.lbA.BackColor = System.Drawing.Color.Transparent
        Me.lbA.Location = New System.Drawing.Point(3, 113)
        Me.lbA.Name = "lbA"
        Me.lbA.NTSDbField = ""
        Me.lbA.Size = New System.Drawing.Size(47, 13)
        Me.lbA.TabIndex = 27
        Me.lbA.Text = "A:   --->"
        Me.lbA.Tooltip = ""
        Me.lbA.UseMnemonic = False
        '
        'lbDa
        '
        Me.lbDa.AutoSize = True
        Me.lbDa.BackColor = System.Drawing.Color.Transparent
        Me.lbDa.Location = New System.Drawing.Point(3, 87)
        Me.lbDa.Name = "lbDa"
        Me.lbDa.NTSDbField = ""
        Me.lbDa.Size = New System.Drawing.Size(47, 13)
        Me.lbDa.TabIndex = 26
        Me.lbDa.Text = "Da: --->"
        Me.lbDa.Tooltip = ""
        Me.lbDa.UseMnemonic = False
        '
        'lbAriga
        '
        Me.lbAriga.AutoSize = True
        Me.lbAriga.BackColor = System.Drawing.Color.Transparent
        Me.lbAriga.Location = New System.Drawing.Point(349, 113)
        Me.lbAriga.Name = "lbAriga"
        Me.lbAriga.NTSDbField = ""
        Me.lbAriga.Size = New System.Drawing.Size(25, 13)
        Me.lbAriga.TabIndex = 25
        Me.lbAriga.Text = "riga"
        Me.lbAriga.Tooltip = ""
        Me.lbAriga.UseMnemonic = False
        '
        'lbDariga
        '
        Me.lbDariga.AutoSize = True
        Me.lbDariga.BackColor = System.Drawing.Color.Transparent
        Me.lbDariga.Location = New System.Drawing.Point(349, 87)
        Me.lbDariga.Name = "lbDariga"
        Me.lbDariga.NTSDbField = ""
        Me.lbDariga.Size = New System.Drawing.Size(25, 13)
        Me.lbDariga.TabIndex = 24
        Me.lbDariga.Text = "riga"
        Me.lbDariga.Tooltip = ""
        Me.lbDariga.UseMnemonic = False
        '
        'lbAnumero
        '
        Me.lbAnumero.AutoSize = True
        Me.lbAnumero.BackColor = System.Drawing.Color.Transparent
        Me.lbAnumero.Location = New System.Drawing.Point(219, 113)
        Me.lbAnumero.Name = "lbAnumero"
        Me.lbAnumero.NTSDbField = ""
        Me.lbAnumero.Size = New System.Drawing.Size(43, 13)
        Me.lbAnumero.TabIndex = 23
        Me.lbAnumero.Text = "numero"
        Me.lbAnumero.Tooltip = ""
        Me.lbAnumero.UseMnemonic = False
        '
        'lbAserie
        '
        Me.lbAserie.AutoSize = True
        Me.lbAserie.BackColor = System.Drawing.Color.Transparent
        Me.lbAserie.Location = New System.Drawing.Point(136, 113)
        Me.lbAserie.Name = "lbAserie"
        Me.lbAserie.NTSDbField = ""
        Me.lbAserie.Size = New System.Drawing.Size(30, 13)
        Me.lbAserie.TabIndex = 22
        Me.lbAserie.Text = "serie"
        Me.lbAserie.Tooltip = ""
        Me.lbAserie.UseMnemonic = False
        '
        'lbDanumero
        '
        Me.lbDanumero.AutoSize = True
        Me.lbDanumero.BackColor = System.Drawing.Color.Transparent
        Me.lbDanumero.Location = New System.Drawing.Point(219, 87)
        Me.lbDanumero.Name = "lbDanumero"
        Me.lbDanumero.NTSDbField = ""
        Me.lbDanumero.Size = New System.Drawing.Size(43, 13)
        Me.lbDanumero.TabIndex = 21
        Me.lbDanumero.Text = "numero"
        Me.lbDanumero.Tooltip = ""
        Me.lbDanumero.UseMnemonic = False
        '
        'lbDaserie
        '
        Me.lbDaserie.AutoSize = True
        Me.lbDaserie.BackColor = System.Drawing.Color.Transparent
        Me.lbDaserie.Location = New System.Drawing.Point(136, 87)
        Me.lbDaserie.Name = "lbDaserie"
        Me.lbDaserie.NTSDbField = ""
        Me.lbDaserie.Size = New System.Drawing.Size(30, 13)
        Me.lbDaserie.TabIndex = 20
        Me.lbDaserie.Text = "serie"
        Me.lbDaserie.Tooltip = ""
        Me.lbDaserie.UseMnemonic = False
        '
        'lbAdata
        '
        Me.lbAdata.AutoSize = True
        Me.lbAdata.BackColor = System.Drawing.Color.Transparent
        Me.lbAdata.Location = New System.Drawing.Point(202, 60)
        Me.lbAdata.Name = "lbAdata"
        Me.lbAdata.NTSDbField = ""
        Me.lbAdata.Size = New System.Drawing.Size(48, 13)
        Me.lbAdata.TabIndex = 19
        Me.lbAdata.Text = "alla data"
        Me.lbAdata.Tooltip = ""
        Me.lbAdata.UseMnemonic = False
        '
        'lbAclie
        '
        Me.lbAclie.AutoSize = True
        Me.lbAclie.BackColor = System.Drawing.Color.Transparent
        Me.lbAclie.Location = New System.Drawing.Point(202, 33)
        Me.lbAclie.Name = "lbAclie"
        Me.lbAclie.NTSDbField = ""
        Me.lbAclie.Size = New System.Drawing.Size(49, 13)
        Me.lbAclie.TabIndex = 18
        Me.lbAclie.Text = "al cliente"
        Me.lbAclie.Tooltip = ""
        Me.lbAclie.UseMnemonic = False
        '
        'lbAanno
        '
        Me.lbAanno.AutoSize = True
        Me.lbAanno.BackColor = System.Drawing.Color.Transparent
        Me.lbAanno.Location = New System.Drawing.Point(55, 113)
        Me.lbAanno.Name = "lbAanno"
        Me.lbAanno.NTSDbField = ""
        Me.lbAanno.Size = New System.Drawing.Size(31, 13)
        Me.lbAanno.TabIndex = 17
        Me.lbAanno.Text = "anno"
        Me.lbAanno.Tooltip = ""
        Me.lbAanno.UseMnemonic = False
        '
        'lbDaanno
        '
        Me.lbDaanno.AutoSize = True
        Me.lbDaanno.BackColor = System.Drawing.Color.Transparent
        Me.lbDaanno.Location = New System.Drawing.Point(55, 87)
        Me.lbDaanno.Name = "lbDaanno"
        Me.lbDaanno.NTSDbField = ""
        Me.lbDaanno.Size = New System.Drawing.Size(31, 13)
        Me.lbDaanno.TabIndex = 16
        Me.lbDaanno.Text = "anno"
        Me.lbDaanno.Tooltip = ""
        Me.lbDaanno.UseMnemonic = False
        '
        'lbDadata
        '
        Me.lbDadata.AutoSize = True
        Me.lbDadata.BackColor = System.Drawing.Color.Transparent
        Me.lbDadata.Location = New System.Drawing.Point(3, 60)
        Me.lbDadata.Name = "lbDadata"
        Me.lbDadata.NTSDbField = ""
        Me.lbDadata.Size = New System.Drawing.Size(55, 13)
        Me.lbDadata.TabIndex = 15
        Me.lbDadata.Text = "Dalla data"
        Me.lbDadata.Tooltip = ""
        Me.lbDadata.UseMnemonic = False
        '
        'lbDaclie
        '
        Me.lbDaclie.AutoSize = True
        Me.lbDaclie.BackColor = System.Drawing.Color.Transparent
        Me.lbDaclie.Location = New System.Drawing.Point(3, 33)
        Me.lbDaclie.Name = "lbDaclie"
        Me.lbDaclie.NTSDbField = ""
        Me.lbDaclie.Size = New System.Drawing.Size(56, 13)
        Me.lbDaclie.TabIndex = 14
        Me.lbDaclie.Text = "Dal cliente"
        Me.lbDaclie.Tooltip = ""
        Me.lbDaclie.UseMnemonic = False
        '
        'lbTipodoc
        '
        Me.lbTipodoc.AutoSize = True
        Me.lbTipodoc.BackColor = System.Drawing.Color.Transparent
        Me.lbTipodoc.Location = New System.Drawing.Point(3, 6)
        Me.lbTipodoc.Name = "lbTipodoc"
        Me.lbTipodoc.NTSDbField = ""
        Me.lbTipodoc.Size = New System.Drawing.Size(83, 13)
        Me.lbTipodoc.TabIndex = 13
        Me.lbTipodoc.Text = "Tipo documento"
        Me.lbTipodoc.Tooltip = ""
        Me.lbTipodoc.UseMnemonic = False
        '
        'edAriga
        '
        Me.edAriga.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAriga.EditValue = "999999999"
        Me.edAriga.Location = New System.Drawing.Point(376, 110)
        Me.edAriga.Name = "edAriga"
        Me.edAriga.NTSDbField = ""
        Me.edAriga.NTSFormat = "0"
        Me.edAriga.NTSForzaVisZoom = False
        Me.edAriga.NTSOldValue = "999999999"
        Me.edAriga.Properties.Appearance.Options.UseTextOptions = True
        Me.edAriga.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAriga.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAriga.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAriga.Properties.AutoHeight = False
        Me.edAriga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAriga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAriga.Size = New System.Drawing.Size(82, 20)
        Me.edAriga.TabIndex = 12
        Me.edAriga.TextDec = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.edAriga.TextInt = 999999999
        '
        'edDariga
        '
        Me.edDariga.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDariga.EditValue = "0"
        Me.edDariga.Location = New System.Drawing.Point(376, 84)
        Me.edDariga.Name = "edDariga"
        Me.edDariga.NTSDbField = ""
        Me.edDariga.NTSFormat = "0"
        Me.edDariga.NTSForzaVisZoom = False
        Me.edDariga.NTSOldValue = ""
        Me.edDariga.Properties.Appearance.Options.UseTextOptions = True
        Me.edDariga.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDariga.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDariga.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDariga.Properties.AutoHeight = False
        Me.edDariga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDariga.Properties.MaxLength = 65536
        Me.edDariga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDariga.Size = New System.Drawing.Size(82, 20)
        Me.edDariga.TabIndex = 11
        Me.edDariga.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edDariga.TextInt = 0
        '
        'edAnumero
        '
        Me.edAnumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnumero.EditValue = "999999999"
        Me.edAnumero.Location = New System.Drawing.Point(263, 110)
        Me.edAnumero.Name = "edAnumero"
        Me.edAnumero.NTSDbField = ""
        Me.edAnumero.NTSFormat = "0"
        Me.edAnumero.NTSForzaVisZoom = False
        Me.edAnumero.NTSOldValue = "999999999"
        Me.edAnumero.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnumero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnumero.Properties.AutoHeight = False
        Me.edAnumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnumero.Size = New System.Drawing.Size(82, 20)
        Me.edAnumero.TabIndex = 10
        Me.edAnumero.TextDec = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.edAnumero.TextInt = 999999999
        '
        'edDanumero
        '
        Me.edDanumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDanumero.EditValue = "0"
        Me.edDanumero.Location = New System.Drawing.Point(263, 84)
        Me.edDanumero.Name = "edDanumero"
        Me.edDanumero.NTSDbField = ""
        Me.edDanumero.NTSFormat = "0"
        Me.edDanumero.NTSForzaVisZoom = False
        Me.edDanumero.NTSOldValue = ""
        Me.edDanumero.Properties.Appearance.Options.UseTextOptions = True
        Me.edDanumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDanumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDanumero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDanumero.Properties.AutoHeight = False
        Me.edDanumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDanumero.Properties.MaxLength = 65536
        Me.edDanumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDanumero.Size = New System.Drawing.Size(82, 20)
        Me.edDanumero.TabIndex = 9
        Me.edDanumero.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edDanumero.TextInt = 0
        '
        'edAserie
        '
        Me.edAserie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAserie.EditValue = "z"
        Me.edAserie.Location = New System.Drawing.Point(170, 110)
        Me.edAserie.Name = "edAserie"
        Me.edAserie.NTSDbField = ""
        Me.edAserie.NTSForzaVisZoom = False
        Me.edAserie.NTSOldValue = "z"
        Me.edAserie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAserie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAserie.Properties.AutoHeight = False
        Me.edAserie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAserie.Properties.MaxLength = 65536
        Me.edAserie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAserie.Size = New System.Drawing.Size(45, 20)
        Me.edAserie.TabIndex = 8
        Me.edAserie.Tag = ""
        Me.edAserie.TextStr = "z"
        '
        'edDaserie
        '
        Me.edDaserie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaserie.EditValue = ""
        Me.edDaserie.Location = New System.Drawing.Point(170, 84)
        Me.edDaserie.Name = "edDaserie"
        Me.edDaserie.NTSDbField = ""
        Me.edDaserie.NTSForzaVisZoom = False
        Me.edDaserie.NTSOldValue = ""
        Me.edDaserie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaserie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaserie.Properties.AutoHeight = False
        Me.edDaserie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaserie.Properties.MaxLength = 65536
        Me.edDaserie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaserie.Size = New System.Drawing.Size(45, 20)
        Me.edDaserie.TabIndex = 7
        Me.edDaserie.Tag = ""
        Me.edDaserie.TextStr = ""
        '
        'edAanno
        '
        Me.edAanno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAanno.EditValue = "1900"
        Me.edAanno.Location = New System.Drawing.Point(89, 110)
        Me.edAanno.Name = "edAanno"
        Me.edAanno.NTSDbField = ""
        Me.edAanno.NTSFormat = "0"
        Me.edAanno.NTSForzaVisZoom = False
        Me.edAanno.NTSOldValue = "1900"
        Me.edAanno.Properties.Appearance.Options.UseTextOptions = True
        Me.edAanno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAanno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAanno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAanno.Properties.AutoHeight = False
        Me.edAanno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAanno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAanno.Size = New System.Drawing.Size(43, 20)
        Me.edAanno.TabIndex = 6
        Me.edAanno.TextDec = New Decimal(New Integer() {1900, 0, 0, 0})
        Me.edAanno.TextInt = 1900
        '
        'edDaanno
        '
        Me.edDaanno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaanno.EditValue = "1900"
        Me.edDaanno.Location = New System.Drawing.Point(89, 84)
        Me.edDaanno.Name = "edDaanno"
        Me.edDaanno.NTSDbField = ""
        Me.edDaanno.NTSFormat = "0"
        Me.edDaanno.NTSForzaVisZoom = False
        Me.edDaanno.NTSOldValue = "1900"
        Me.edDaanno.Properties.Appearance.Options.UseTextOptions = True
        Me.edDaanno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDaanno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaanno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaanno.Properties.AutoHeight = False
        Me.edDaanno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaanno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaanno.Size = New System.Drawing.Size(43, 20)
        Me.edDaanno.TabIndex = 5
        Me.edDaanno.TextDec = New Decimal(New Integer() {1900, 0, 0, 0})
        Me.edDaanno.TextInt = 1900
        '
        'edAdata
        '
        Me.edAdata.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAdata.EditValue = "01/01/1900"
        Me.edAdata.Location = New System.Drawing.Point(257, 57)
        Me.edAdata.Name = "edAdata"
        Me.edAdata.NTSDbField = ""
        Me.edAdata.NTSForzaVisZoom = False
        Me.edAdata.NTSOldValue = ""
        Me.edAdata.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAdata.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAdata.Properties.AutoHeight = False
        Me.edAdata.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAdata.Properties.MaxLength = 65536
        Me.edAdata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAdata.Size = New System.Drawing.Size(82, 20)
        Me.edAdata.TabIndex = 4
        Me.edAdata.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'edDadata
        '
        Me.edDadata.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDadata.EditValue = "01/01/1900"
        Me.edDadata.Location = New System.Drawing.Point(92, 57)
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
        Me.edDadata.Size = New System.Drawing.Size(82, 20)
        Me.edDadata.TabIndex = 3
        Me.edDadata.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'edAclie
        '
        Me.edAclie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAclie.EditValue = "999999999"
        Me.edAclie.Location = New System.Drawing.Point(257, 30)
        Me.edAclie.Name = "edAclie"
        Me.edAclie.NTSDbField = ""
        Me.edAclie.NTSFormat = "0"
        Me.edAclie.NTSForzaVisZoom = False
        Me.edAclie.NTSOldValue = "999999999"
        Me.edAclie.Properties.Appearance.Options.UseTextOptions = True
        Me.edAclie.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAclie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAclie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAclie.Properties.AutoHeight = False
        Me.edAclie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAclie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAclie.Size = New System.Drawing.Size(82, 20)
        Me.edAclie.TabIndex = 2
        Me.edAclie.TextDec = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.edAclie.TextInt = 999999999
        '
        'edDaclie
        '
        Me.edDaclie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaclie.EditValue = "0"
        Me.edDaclie.Location = New System.Drawing.Point(92, 30)
        Me.edDaclie.Name = "edDaclie"
        Me.edDaclie.NTSDbField = ""
        Me.edDaclie.NTSFormat = "0"
        Me.edDaclie.NTSForzaVisZoom = False
        Me.edDaclie.NTSOldValue = ""
        Me.edDaclie.Properties.Appearance.Options.UseTextOptions = True
        Me.edDaclie.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDaclie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaclie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaclie.Properties.AutoHeight = False
        Me.edDaclie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaclie.Properties.MaxLength = 65536
        Me.edDaclie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaclie.Size = New System.Drawing.Size(82, 20)
        Me.edDaclie.TabIndex = 1
        Me.edDaclie.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edDaclie.TextInt = 0
        '
        'cbTipodoc
        '
        Me.cbTipodoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipodoc.DataSource = Nothing
        Me.cbTipodoc.DisplayMember = ""
        Me.cbTipodoc.Location = New System.Drawing.Point(92, 3)
        Me.cbTipodoc.Name = "cbTipodoc"
        Me.cbTipodoc.NTSDbField = ""
        Me.cbTipodoc.Properties.AutoHeight = False
        Me.cbTipodoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipodoc.Properties.DropDownRows = 30
        Me.cbTipodoc.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbTipodoc.SelectedValue = ""
        Me.cbTipodoc.Size = New System.Drawing.Size(247, 20)
        Me.cbTipodoc.TabIndex = 0
        Me.cbTipodoc.ValueMember = ""
        '
        'cbOrigine
        '
        Me.cbOrigine.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbOrigine.DataSource = Nothing
        Me.cbOrigine.DisplayMember = ""
        Me.cbOrigine.Location = New System.Drawing.Point(87, 36)
        Me.cbOrigine.Name = "cbOrigine"
        Me.cbOrigine.NTSDbField = ""
        Me.cbOrigine.Properties.AutoHeight = False
        Me.cbOrigine.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbOrigine.Properties.DropDownRows = 30
        Me.cbOrigine.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbOrigine.SelectedValue = ""
        Me.cbOrigine.Size = New System.Drawing.Size(172, 20)
        Me.cbOrigine.TabIndex = 0
        Me.cbOrigine.ValueMember = ""
        '
        'fmPrezzi
        '
        Me.fmPrezzi.AllowDrop = True
        Me.fmPrezzi.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmPrezzi.Appearance.Options.UseBackColor = True
        Me.fmPrezzi.Controls.Add(Me.lbDescvalu)
        Me.fmPrezzi.Controls.Add(Me.ckPrzNetClasseSconto)
        Me.fmPrezzi.Controls.Add(Me.ckDatamod)
        Me.fmPrezzi.Controls.Add(Me.ckValuta)
        Me.fmPrezzi.Controls.Add(Me.edDatamod)
        Me.fmPrezzi.Controls.Add(Me.edValida)
        Me.fmPrezzi.Controls.Add(Me.edValuta)
        Me.fmPrezzi.Controls.Add(Me.edListino)
        Me.fmPrezzi.Controls.Add(Me.lbValida)
        Me.fmPrezzi.Controls.Add(Me.lbListino)
        Me.fmPrezzi.Controls.Add(Me.ckPrezzi)
        Me.fmPrezzi.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmPrezzi.Location = New System.Drawing.Point(12, 303)
        Me.fmPrezzi.Name = "fmPrezzi"
        Me.fmPrezzi.Size = New System.Drawing.Size(477, 104)
        Me.fmPrezzi.TabIndex = 5
        '
        'lbDescvalu
        '
        Me.lbDescvalu.BackColor = System.Drawing.Color.Transparent
        Me.lbDescvalu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDescvalu.Location = New System.Drawing.Point(160, 51)
        Me.lbDescvalu.Name = "lbDescvalu"
        Me.lbDescvalu.NTSDbField = ""
        Me.lbDescvalu.Size = New System.Drawing.Size(294, 20)
        Me.lbDescvalu.TabIndex = 9
        Me.lbDescvalu.Tooltip = ""
        Me.lbDescvalu.UseMnemonic = False
        '
        'ckPrzNetClasseSconto
        '
        Me.ckPrzNetClasseSconto.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckPrzNetClasseSconto.Enabled = False
        Me.ckPrzNetClasseSconto.Location = New System.Drawing.Point(252, 26)
        Me.ckPrzNetClasseSconto.Name = "ckPrzNetClasseSconto"
        Me.ckPrzNetClasseSconto.NTSCheckValue = "S"
        Me.ckPrzNetClasseSconto.NTSUnCheckValue = "N"
        Me.ckPrzNetClasseSconto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckPrzNetClasseSconto.Properties.Appearance.Options.UseBackColor = True
        Me.ckPrzNetClasseSconto.Properties.AutoHeight = False
        Me.ckPrzNetClasseSconto.Properties.Caption = "Prezzo al netto degli sconti per classe"
        Me.ckPrzNetClasseSconto.Size = New System.Drawing.Size(212, 19)
        Me.ckPrzNetClasseSconto.TabIndex = 8
        '
        'ckDatamod
        '
        Me.ckDatamod.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDatamod.Enabled = False
        Me.ckDatamod.Location = New System.Drawing.Point(5, 76)
        Me.ckDatamod.Name = "ckDatamod"
        Me.ckDatamod.NTSCheckValue = "S"
        Me.ckDatamod.NTSUnCheckValue = "N"
        Me.ckDatamod.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDatamod.Properties.Appearance.Options.UseBackColor = True
        Me.ckDatamod.Properties.AutoHeight = False
        Me.ckDatamod.Properties.Caption = "Stampa solo articoli dove il prezzo di listino è stato modifcato dal"
        Me.ckDatamod.Size = New System.Drawing.Size(335, 19)
        Me.ckDatamod.TabIndex = 8
        '
        'ckValuta
        '
        Me.ckValuta.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckValuta.Enabled = False
        Me.ckValuta.Location = New System.Drawing.Point(5, 52)
        Me.ckValuta.Name = "ckValuta"
        Me.ckValuta.NTSCheckValue = "S"
        Me.ckValuta.NTSUnCheckValue = "N"
        Me.ckValuta.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckValuta.Properties.Appearance.Options.UseBackColor = True
        Me.ckValuta.Properties.AutoHeight = False
        Me.ckValuta.Properties.Caption = "Anche in valuta"
        Me.ckValuta.Size = New System.Drawing.Size(96, 19)
        Me.ckValuta.TabIndex = 7
        '
        'edDatamod
        '
        Me.edDatamod.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatamod.EditValue = "01/01/1900"
        Me.edDatamod.Enabled = False
        Me.edDatamod.Location = New System.Drawing.Point(354, 75)
        Me.edDatamod.Name = "edDatamod"
        Me.edDatamod.NTSDbField = ""
        Me.edDatamod.NTSForzaVisZoom = False
        Me.edDatamod.NTSOldValue = ""
        Me.edDatamod.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatamod.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatamod.Properties.AutoHeight = False
        Me.edDatamod.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDatamod.Properties.MaxLength = 65536
        Me.edDatamod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatamod.Size = New System.Drawing.Size(100, 20)
        Me.edDatamod.TabIndex = 6
        Me.edDatamod.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'edValida
        '
        Me.edValida.Cursor = System.Windows.Forms.Cursors.Default
        Me.edValida.EditValue = "01/01/1900"
        Me.edValida.Enabled = False
        Me.edValida.Location = New System.Drawing.Point(160, 25)
        Me.edValida.Name = "edValida"
        Me.edValida.NTSDbField = ""
        Me.edValida.NTSForzaVisZoom = False
        Me.edValida.NTSOldValue = ""
        Me.edValida.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edValida.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edValida.Properties.AutoHeight = False
        Me.edValida.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edValida.Properties.MaxLength = 65536
        Me.edValida.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edValida.Size = New System.Drawing.Size(86, 20)
        Me.edValida.TabIndex = 5
        Me.edValida.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'edValuta
        '
        Me.edValuta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edValuta.EditValue = "0"
        Me.edValuta.Enabled = False
        Me.edValuta.Location = New System.Drawing.Point(107, 51)
        Me.edValuta.Name = "edValuta"
        Me.edValuta.NTSDbField = ""
        Me.edValuta.NTSFormat = "0"
        Me.edValuta.NTSForzaVisZoom = False
        Me.edValuta.NTSOldValue = ""
        Me.edValuta.Properties.Appearance.Options.UseTextOptions = True
        Me.edValuta.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edValuta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edValuta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edValuta.Properties.AutoHeight = False
        Me.edValuta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edValuta.Properties.MaxLength = 65536
        Me.edValuta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edValuta.Size = New System.Drawing.Size(53, 20)
        Me.edValuta.TabIndex = 4
        Me.edValuta.Tag = ""
        Me.edValuta.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edValuta.TextInt = 0
        '
        'edListino
        '
        Me.edListino.Cursor = System.Windows.Forms.Cursors.Default
        Me.edListino.EditValue = "1"
        Me.edListino.Enabled = False
        Me.edListino.Location = New System.Drawing.Point(47, 25)
        Me.edListino.Name = "edListino"
        Me.edListino.NTSDbField = ""
        Me.edListino.NTSFormat = "0"
        Me.edListino.NTSForzaVisZoom = False
        Me.edListino.NTSOldValue = "1"
        Me.edListino.Properties.Appearance.Options.UseTextOptions = True
        Me.edListino.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edListino.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edListino.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edListino.Properties.AutoHeight = False
        Me.edListino.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edListino.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edListino.Size = New System.Drawing.Size(54, 20)
        Me.edListino.TabIndex = 3
        Me.edListino.Tag = ""
        Me.edListino.TextDec = New Decimal(New Integer() {1, 0, 0, 0})
        Me.edListino.TextInt = 1
        '
        'lbValida
        '
        Me.lbValida.AutoSize = True
        Me.lbValida.BackColor = System.Drawing.Color.Transparent
        Me.lbValida.Location = New System.Drawing.Point(117, 28)
        Me.lbValida.Name = "lbValida"
        Me.lbValida.NTSDbField = ""
        Me.lbValida.Size = New System.Drawing.Size(41, 13)
        Me.lbValida.TabIndex = 2
        Me.lbValida.Text = "Validità"
        Me.lbValida.Tooltip = ""
        Me.lbValida.UseMnemonic = False
        '
        'lbListino
        '
        Me.lbListino.AutoSize = True
        Me.lbListino.BackColor = System.Drawing.Color.Transparent
        Me.lbListino.Location = New System.Drawing.Point(5, 28)
        Me.lbListino.Name = "lbListino"
        Me.lbListino.NTSDbField = ""
        Me.lbListino.Size = New System.Drawing.Size(37, 13)
        Me.lbListino.TabIndex = 1
        Me.lbListino.Text = "Listino"
        Me.lbListino.Tooltip = ""
        Me.lbListino.UseMnemonic = False
        '
        'ckPrezzi
        '
        Me.ckPrezzi.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckPrezzi.Location = New System.Drawing.Point(6, 0)
        Me.ckPrezzi.Name = "ckPrezzi"
        Me.ckPrezzi.NTSCheckValue = "S"
        Me.ckPrezzi.NTSUnCheckValue = "N"
        Me.ckPrezzi.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckPrezzi.Properties.Appearance.Options.UseBackColor = True
        Me.ckPrezzi.Properties.AutoHeight = False
        Me.ckPrezzi.Properties.Caption = "Stampa prezzi:"
        Me.ckPrezzi.Size = New System.Drawing.Size(118, 19)
        Me.ckPrezzi.TabIndex = 0
        '
        'ckArtbar
        '
        Me.ckArtbar.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckArtbar.Location = New System.Drawing.Point(17, 411)
        Me.ckArtbar.Name = "ckArtbar"
        Me.ckArtbar.NTSCheckValue = "S"
        Me.ckArtbar.NTSUnCheckValue = "N"
        Me.ckArtbar.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckArtbar.Properties.Appearance.Options.UseBackColor = True
        Me.ckArtbar.Properties.AutoHeight = False
        Me.ckArtbar.Properties.Caption = "Considera solo articoli che possiedono barcode"
        Me.ckArtbar.Size = New System.Drawing.Size(252, 19)
        Me.ckArtbar.TabIndex = 6
        '
        'ckTermica
        '
        Me.ckTermica.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckTermica.Location = New System.Drawing.Point(17, 436)
        Me.ckTermica.Name = "ckTermica"
        Me.ckTermica.NTSCheckValue = "S"
        Me.ckTermica.NTSUnCheckValue = "N"
        Me.ckTermica.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckTermica.Properties.Appearance.Options.UseBackColor = True
        Me.ckTermica.Properties.AutoHeight = False
        Me.ckTermica.Properties.Caption = "Usa caratteristiche specifiche della stampante termica (solo in stampa su carta)"
        Me.ckTermica.Size = New System.Drawing.Size(411, 19)
        Me.ckTermica.TabIndex = 7
        '
        'ckBarcode
        '
        Me.ckBarcode.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckBarcode.Enabled = False
        Me.ckBarcode.Location = New System.Drawing.Point(276, 411)
        Me.ckBarcode.Name = "ckBarcode"
        Me.ckBarcode.NTSCheckValue = "S"
        Me.ckBarcode.NTSUnCheckValue = "N"
        Me.ckBarcode.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckBarcode.Properties.Appearance.Options.UseBackColor = True
        Me.ckBarcode.Properties.AutoHeight = False
        Me.ckBarcode.Properties.Caption = "Solo barcode:"
        Me.ckBarcode.Size = New System.Drawing.Size(93, 19)
        Me.ckBarcode.TabIndex = 8
        '
        'cbSolobar
        '
        Me.cbSolobar.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbSolobar.DataSource = Nothing
        Me.cbSolobar.DisplayMember = ""
        Me.cbSolobar.Enabled = False
        Me.cbSolobar.Location = New System.Drawing.Point(366, 410)
        Me.cbSolobar.Name = "cbSolobar"
        Me.cbSolobar.NTSDbField = ""
        Me.cbSolobar.Properties.AutoHeight = False
        Me.cbSolobar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbSolobar.Properties.DropDownRows = 30
        Me.cbSolobar.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbSolobar.SelectedValue = ""
        Me.cbSolobar.Size = New System.Drawing.Size(100, 20)
        Me.cbSolobar.TabIndex = 9
        Me.cbSolobar.ValueMember = ""
        '
        'lbTipostp
        '
        Me.lbTipostp.AutoSize = True
        Me.lbTipostp.BackColor = System.Drawing.Color.Transparent
        Me.lbTipostp.Location = New System.Drawing.Point(314, 39)
        Me.lbTipostp.Name = "lbTipostp"
        Me.lbTipostp.NTSDbField = ""
        Me.lbTipostp.Size = New System.Drawing.Size(69, 13)
        Me.lbTipostp.TabIndex = 10
        Me.lbTipostp.Text = "Tipo stampa:"
        Me.lbTipostp.Tooltip = ""
        Me.lbTipostp.UseMnemonic = False
        '
        'cbTipostp
        '
        Me.cbTipostp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipostp.DataSource = Nothing
        Me.cbTipostp.DisplayMember = ""
        Me.cbTipostp.Location = New System.Drawing.Point(397, 36)
        Me.cbTipostp.Name = "cbTipostp"
        Me.cbTipostp.NTSDbField = ""
        Me.cbTipostp.Properties.AutoHeight = False
        Me.cbTipostp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipostp.Properties.DropDownRows = 30
        Me.cbTipostp.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbTipostp.SelectedValue = ""
        Me.cbTipostp.Size = New System.Drawing.Size(87, 20)
        Me.cbTipostp.TabIndex = 11
        Me.cbTipostp.ValueMember = ""
        '
        'NtsLabel2
        '
        Me.NtsLabel2.AutoSize = True
        Me.NtsLabel2.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel2.Location = New System.Drawing.Point(15, 39)
        Me.NtsLabel2.Name = "NtsLabel2"
        Me.NtsLabel2.NTSDbField = ""
        Me.NtsLabel2.Size = New System.Drawing.Size(66, 13)
        Me.NtsLabel2.TabIndex = 12
        Me.NtsLabel2.Text = "Origine dati:"
        Me.NtsLabel2.Tooltip = ""
        Me.NtsLabel2.UseMnemonic = False
        '
        'lbAvviso
        '
        Me.lbAvviso.BackColor = System.Drawing.Color.Transparent
        Me.lbAvviso.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbAvviso.Location = New System.Drawing.Point(12, 485)
        Me.lbAvviso.Name = "lbAvviso"
        Me.lbAvviso.NTSDbField = ""
        Me.lbAvviso.Size = New System.Drawing.Size(477, 17)
        Me.lbAvviso.TabIndex = 13
        Me.lbAvviso.Text = "Nessuna operazione in corso."
        Me.lbAvviso.Tooltip = ""
        Me.lbAvviso.UseMnemonic = False
        '
        'edNEtichettePerTC
        '
        Me.edNEtichettePerTC.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNEtichettePerTC.EditValue = "0"
        Me.edNEtichettePerTC.Location = New System.Drawing.Point(366, 461)
        Me.edNEtichettePerTC.Name = "edNEtichettePerTC"
        Me.edNEtichettePerTC.NTSDbField = ""
        Me.edNEtichettePerTC.NTSFormat = "0"
        Me.edNEtichettePerTC.NTSForzaVisZoom = False
        Me.edNEtichettePerTC.NTSOldValue = "0"
        Me.edNEtichettePerTC.Properties.Appearance.Options.UseTextOptions = True
        Me.edNEtichettePerTC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNEtichettePerTC.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNEtichettePerTC.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNEtichettePerTC.Properties.AutoHeight = False
        Me.edNEtichettePerTC.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNEtichettePerTC.Properties.MaxLength = 65536
        Me.edNEtichettePerTC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNEtichettePerTC.Size = New System.Drawing.Size(54, 20)
        Me.edNEtichettePerTC.TabIndex = 15
        Me.edNEtichettePerTC.Tag = ""
        Me.edNEtichettePerTC.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edNEtichettePerTC.TextInt = 0
        '
        'lbNEtichettePerTC
        '
        Me.lbNEtichettePerTC.AutoSize = True
        Me.lbNEtichettePerTC.BackColor = System.Drawing.Color.Transparent
        Me.lbNEtichettePerTC.Location = New System.Drawing.Point(17, 464)
        Me.lbNEtichettePerTC.Name = "lbNEtichettePerTC"
        Me.lbNEtichettePerTC.NTSDbField = ""
        Me.lbNEtichettePerTC.Size = New System.Drawing.Size(312, 13)
        Me.lbNEtichettePerTC.TabIndex = 14
        Me.lbNEtichettePerTC.Text = "Numero etichette aggiuntive per articoli gestiti a 'Taglie & Colori'"
        Me.lbNEtichettePerTC.Tooltip = ""
        Me.lbNEtichettePerTC.UseMnemonic = False
        '
        'FRMMGETTE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(506, 515)
        Me.Controls.Add(Me.edNEtichettePerTC)
        Me.Controls.Add(Me.lbNEtichettePerTC)
        Me.Controls.Add(Me.lbAvviso)
        Me.Controls.Add(Me.NtsLabel2)
        Me.Controls.Add(Me.cbOrigine)
        Me.Controls.Add(Me.cbTipostp)
        Me.Controls.Add(Me.lbTipostp)
        Me.Controls.Add(Me.cbSolobar)
        Me.Controls.Add(Me.ckBarcode)
        Me.Controls.Add(Me.ckTermica)
        Me.Controls.Add(Me.ckArtbar)
        Me.Controls.Add(Me.fmPrezzi)
        Me.Controls.Add(Me.fmOrigine)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMMGETTE"
        Me.Text = "STAMPA ETICHETTE ARTICOLI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmOrigine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmOrigine.ResumeLayout(False)
        CType(Me.pnArtico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnArtico.ResumeLayout(False)
        Me.pnArtico.PerformLayout()
        CType(Me.edArtico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLista.ResumeLayout(False)
        Me.pnLista.PerformLayout()
        CType(Me.ckNumeti.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLista.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFiltri.ResumeLayout(False)
        Me.pnFiltri.PerformLayout()
        CType(Me.edTaglia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbBarcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEtiche.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDoc.ResumeLayout(False)
        Me.pnDoc.PerformLayout()
        CType(Me.fmStampe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmStampe.ResumeLayout(False)
        Me.fmStampe.PerformLayout()
        CType(Me.ckMisura.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumMolt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbOperazione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckStampe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opQta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opColli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAriga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDariga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDanumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAserie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaserie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAanno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaanno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAdata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDadata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAclie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaclie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipodoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbOrigine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmPrezzi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmPrezzi.ResumeLayout(False)
        Me.fmPrezzi.PerformLayout()
        CType(Me.ckPrzNetClasseSconto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDatamod.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckValuta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatamod.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edValida.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edValuta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edListino.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckPrezzi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckArtbar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckTermica.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckBarcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbSolobar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipostp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNEtichettePerTC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
