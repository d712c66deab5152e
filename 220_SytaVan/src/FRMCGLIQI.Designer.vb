Partial Class FRMCGLIQI
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla con l'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCGLIQI))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbStampa = New SytaVan.NTSBarButtonItem
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbCambioDitta = New SytaVan.NTSBarMenuItem
        Me.tlbDatiDitta = New SytaVan.NTSBarMenuItem
        Me.tlbEstromissioni = New SytaVan.NTSBarMenuItem
        Me.tlbLiquidazioni = New SytaVan.NTSBarMenuItem
        Me.tlbVislog = New SytaVan.NTSBarMenuItem
        Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.tlbUltimo = New SytaVan.NTSBarButtonItem
        Me.fmSelditte = New SytaVan.NTSGroupBox
        Me.cmdSelditte = New SytaVan.NTSButton
        Me.opDittesel = New SytaVan.NTSRadioButton
        Me.opDittacorrente = New SytaVan.NTSRadioButton
        Me.ckIvaDiGruppo = New SytaVan.NTSCheckBox
        Me.lbAnno = New SytaVan.NTSLabel
        Me.cbPeriodo = New SytaVan.NTSComboBox
        Me.edAnno = New SytaVan.NTSTextBoxNum
        Me.lbPeriodo = New SytaVan.NTSLabel
        Me.cbTipostampa = New SytaVan.NTSComboBox
        Me.lbTipostampa = New SytaVan.NTSLabel
        Me.fmNumerazioni = New SytaVan.NTSGroupBox
        Me.optIntestazione2 = New SytaVan.NTSRadioButton
        Me.optIntestazione1 = New SytaVan.NTSRadioButton
        Me.optIntestazione0 = New SytaVan.NTSRadioButton
        Me.cbPeriodicita = New SytaVan.NTSComboBox
        Me.lbPeriodicita = New SytaVan.NTSLabel
        Me.pnMain = New SytaVan.NTSPanel
        Me.ckIvaCassaRilevatutto = New SytaVan.NTSCheckBox
        Me.cbPeriodoT = New SytaVan.NTSComboBox
        Me.lbStatus = New SytaVan.NTSLabel
        Me.tlbPersCg = New SytaVan.NTSBarMenuItem
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmSelditte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmSelditte.SuspendLayout()
        CType(Me.opDittesel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opDittacorrente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckIvaDiGruppo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPeriodo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipostampa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmNumerazioni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmNumerazioni.SuspendLayout()
        CType(Me.optIntestazione2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optIntestazione1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optIntestazione0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPeriodicita.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMain.SuspendLayout()
        CType(Me.ckIvaCassaRilevatutto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPeriodoT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.Red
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbStampa, Me.tlbStampaVideo, Me.tlbGuida, Me.tlbEsci, Me.tlbUltimo, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbCambioDitta, Me.tlbDatiDitta, Me.tlbVislog, Me.tlbEstromissioni, Me.tlbLiquidazioni, Me.tlbPersCg})
        Me.NtsBarManager1.MaxItemId = 36
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbStampa.Id = 16
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "Stampa video"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.Id = 17
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 22
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCambioDitta, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDatiDitta), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEstromissioni, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbLiquidazioni), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPersCg), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVislog, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.tlbStrumenti.Visible = True
        '
        'tlbCambioDitta
        '
        Me.tlbCambioDitta.Caption = "Cambia ditta"
        Me.tlbCambioDitta.Id = 28
        Me.tlbCambioDitta.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D)
        Me.tlbCambioDitta.Name = "tlbCambioDitta"
        Me.tlbCambioDitta.NTSIsCheckBox = False
        Me.tlbCambioDitta.Visible = True
        '
        'tlbDatiDitta
        '
        Me.tlbDatiDitta.Caption = "Visualizza dati sintetici ditta"
        Me.tlbDatiDitta.Id = 30
        Me.tlbDatiDitta.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7)
        Me.tlbDatiDitta.Name = "tlbDatiDitta"
        Me.tlbDatiDitta.NTSIsCheckBox = False
        Me.tlbDatiDitta.Visible = True
        '
        'tlbEstromissioni
        '
        Me.tlbEstromissioni.Caption = "Archivio estromissioni"
        Me.tlbEstromissioni.Id = 32
        Me.tlbEstromissioni.Name = "tlbEstromissioni"
        Me.tlbEstromissioni.NTSIsCheckBox = False
        Me.tlbEstromissioni.Visible = True
        '
        'tlbLiquidazioni
        '
        Me.tlbLiquidazioni.Caption = "Archivio liquidazioni IVA"
        Me.tlbLiquidazioni.Id = 33
        Me.tlbLiquidazioni.Name = "tlbLiquidazioni"
        Me.tlbLiquidazioni.NTSIsCheckBox = False
        Me.tlbLiquidazioni.Visible = True
        '
        'tlbVislog
        '
        Me.tlbVislog.Caption = "Visualizza log ultima elab."
        Me.tlbVislog.Id = 31
        Me.tlbVislog.Name = "tlbVislog"
        Me.tlbVislog.NTSIsCheckBox = False
        Me.tlbVislog.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta stampante"
        Me.tlbImpostaStampante.Id = 25
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 18
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 19
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'tlbUltimo
        '
        Me.tlbUltimo.Caption = "Ultimo"
        Me.tlbUltimo.Id = 20
        Me.tlbUltimo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U)
        Me.tlbUltimo.Name = "tlbUltimo"
        Me.tlbUltimo.Visible = True
        '
        'fmSelditte
        '
        Me.fmSelditte.AllowDrop = True
        Me.fmSelditte.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmSelditte.Appearance.Options.UseBackColor = True
        Me.fmSelditte.Controls.Add(Me.cmdSelditte)
        Me.fmSelditte.Controls.Add(Me.opDittesel)
        Me.fmSelditte.Controls.Add(Me.opDittacorrente)
        Me.fmSelditte.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmSelditte.Location = New System.Drawing.Point(390, 36)
        Me.fmSelditte.Name = "fmSelditte"
        Me.fmSelditte.Size = New System.Drawing.Size(251, 93)
        Me.fmSelditte.TabIndex = 6
        Me.fmSelditte.Text = "Selez. ditta"
        '
        'cmdSelditte
        '
        Me.cmdSelditte.Enabled = False
        Me.cmdSelditte.ImageText = ""
        Me.cmdSelditte.Location = New System.Drawing.Point(139, 62)
        Me.cmdSelditte.Name = "cmdSelditte"
        Me.cmdSelditte.NTSContextMenu = Nothing
        Me.cmdSelditte.Size = New System.Drawing.Size(97, 19)
        Me.cmdSelditte.TabIndex = 0
        Me.cmdSelditte.Text = "&Seleziona"
        '
        'opDittesel
        '
        Me.opDittesel.Cursor = System.Windows.Forms.Cursors.Default
        Me.opDittesel.Location = New System.Drawing.Point(9, 62)
        Me.opDittesel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.opDittesel.Name = "opDittesel"
        Me.opDittesel.NTSCheckValue = "S"
        Me.opDittesel.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opDittesel.Properties.Appearance.Options.UseBackColor = True
        Me.opDittesel.Properties.AutoHeight = False
        Me.opDittesel.Properties.Caption = "Selezione multipla"
        Me.opDittesel.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opDittesel.Size = New System.Drawing.Size(114, 19)
        Me.opDittesel.TabIndex = 1
        '
        'opDittacorrente
        '
        Me.opDittacorrente.Cursor = System.Windows.Forms.Cursors.Default
        Me.opDittacorrente.EditValue = True
        Me.opDittacorrente.Location = New System.Drawing.Point(9, 32)
        Me.opDittacorrente.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.opDittacorrente.Name = "opDittacorrente"
        Me.opDittacorrente.NTSCheckValue = "S"
        Me.opDittacorrente.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opDittacorrente.Properties.Appearance.Options.UseBackColor = True
        Me.opDittacorrente.Properties.AutoHeight = False
        Me.opDittacorrente.Properties.Caption = "Corrente"
        Me.opDittacorrente.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opDittacorrente.Size = New System.Drawing.Size(114, 19)
        Me.opDittacorrente.TabIndex = 2
        '
        'ckIvaDiGruppo
        '
        Me.ckIvaDiGruppo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckIvaDiGruppo.Location = New System.Drawing.Point(12, 143)
        Me.ckIvaDiGruppo.Name = "ckIvaDiGruppo"
        Me.ckIvaDiGruppo.NTSCheckValue = "S"
        Me.ckIvaDiGruppo.NTSUnCheckValue = "N"
        Me.ckIvaDiGruppo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckIvaDiGruppo.Properties.Appearance.Options.UseBackColor = True
        Me.ckIvaDiGruppo.Properties.AutoHeight = False
        Me.ckIvaDiGruppo.Properties.Caption = "Liquidazione IVA della Capogruppo"
        Me.ckIvaDiGruppo.Size = New System.Drawing.Size(193, 19)
        Me.ckIvaDiGruppo.TabIndex = 18
        '
        'lbAnno
        '
        Me.lbAnno.AutoSize = True
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(29, 24)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.NTSDbField = ""
        Me.lbAnno.Size = New System.Drawing.Size(32, 13)
        Me.lbAnno.TabIndex = 8
        Me.lbAnno.Text = "Anno"
        Me.lbAnno.Tooltip = ""
        Me.lbAnno.UseMnemonic = False
        '
        'cbPeriodo
        '
        Me.cbPeriodo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPeriodo.DataSource = Nothing
        Me.cbPeriodo.DisplayMember = ""
        Me.cbPeriodo.Location = New System.Drawing.Point(134, 73)
        Me.cbPeriodo.Name = "cbPeriodo"
        Me.cbPeriodo.NTSDbField = ""
        Me.cbPeriodo.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbPeriodo.Properties.Appearance.Options.UseBackColor = True
        Me.cbPeriodo.Properties.AutoHeight = False
        Me.cbPeriodo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPeriodo.Properties.DropDownRows = 30
        Me.cbPeriodo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbPeriodo.SelectedValue = ""
        Me.cbPeriodo.Size = New System.Drawing.Size(140, 20)
        Me.cbPeriodo.TabIndex = 7
        Me.cbPeriodo.ValueMember = ""
        '
        'edAnno
        '
        Me.edAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnno.EditValue = "2007"
        Me.edAnno.Location = New System.Drawing.Point(225, 21)
        Me.edAnno.Name = "edAnno"
        Me.edAnno.NTSDbField = ""
        Me.edAnno.NTSFormat = "0"
        Me.edAnno.NTSForzaVisZoom = False
        Me.edAnno.NTSOldValue = "2007"
        Me.edAnno.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edAnno.Properties.Appearance.Options.UseBackColor = True
        Me.edAnno.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnno.Properties.AutoHeight = False
        Me.edAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnno.Size = New System.Drawing.Size(49, 20)
        Me.edAnno.TabIndex = 9
        '
        'lbPeriodo
        '
        Me.lbPeriodo.AutoSize = True
        Me.lbPeriodo.BackColor = System.Drawing.Color.Transparent
        Me.lbPeriodo.Location = New System.Drawing.Point(29, 76)
        Me.lbPeriodo.Name = "lbPeriodo"
        Me.lbPeriodo.NTSDbField = ""
        Me.lbPeriodo.Size = New System.Drawing.Size(43, 13)
        Me.lbPeriodo.TabIndex = 19
        Me.lbPeriodo.Text = "Periodo"
        Me.lbPeriodo.Tooltip = ""
        Me.lbPeriodo.UseMnemonic = False
        '
        'cbTipostampa
        '
        Me.cbTipostampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipostampa.DataSource = Nothing
        Me.cbTipostampa.DisplayMember = ""
        Me.cbTipostampa.Location = New System.Drawing.Point(134, 99)
        Me.cbTipostampa.Name = "cbTipostampa"
        Me.cbTipostampa.NTSDbField = ""
        Me.cbTipostampa.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTipostampa.Properties.Appearance.Options.UseBackColor = True
        Me.cbTipostampa.Properties.AutoHeight = False
        Me.cbTipostampa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipostampa.Properties.DropDownRows = 30
        Me.cbTipostampa.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbTipostampa.SelectedValue = ""
        Me.cbTipostampa.Size = New System.Drawing.Size(140, 20)
        Me.cbTipostampa.TabIndex = 20
        Me.cbTipostampa.ValueMember = ""
        '
        'lbTipostampa
        '
        Me.lbTipostampa.AutoSize = True
        Me.lbTipostampa.BackColor = System.Drawing.Color.Transparent
        Me.lbTipostampa.Location = New System.Drawing.Point(29, 102)
        Me.lbTipostampa.Name = "lbTipostampa"
        Me.lbTipostampa.NTSDbField = ""
        Me.lbTipostampa.Size = New System.Drawing.Size(65, 13)
        Me.lbTipostampa.TabIndex = 21
        Me.lbTipostampa.Text = "Tipo stampa"
        Me.lbTipostampa.Tooltip = ""
        Me.lbTipostampa.UseMnemonic = False
        '
        'fmNumerazioni
        '
        Me.fmNumerazioni.AllowDrop = True
        Me.fmNumerazioni.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmNumerazioni.Appearance.Options.UseBackColor = True
        Me.fmNumerazioni.Controls.Add(Me.optIntestazione2)
        Me.fmNumerazioni.Controls.Add(Me.optIntestazione1)
        Me.fmNumerazioni.Controls.Add(Me.optIntestazione0)
        Me.fmNumerazioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmNumerazioni.Location = New System.Drawing.Point(390, 134)
        Me.fmNumerazioni.Name = "fmNumerazioni"
        Me.fmNumerazioni.Size = New System.Drawing.Size(251, 93)
        Me.fmNumerazioni.TabIndex = 26
        Me.fmNumerazioni.Text = "Numerazione pagine: "
        '
        'optIntestazione2
        '
        Me.optIntestazione2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIntestazione2.Location = New System.Drawing.Point(5, 65)
        Me.optIntestazione2.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.optIntestazione2.Name = "optIntestazione2"
        Me.optIntestazione2.NTSCheckValue = "S"
        Me.optIntestazione2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.optIntestazione2.Properties.Appearance.Options.UseBackColor = True
        Me.optIntestazione2.Properties.AutoHeight = False
        Me.optIntestazione2.Properties.Caption = "Registro già intestato e prenumerato"
        Me.optIntestazione2.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optIntestazione2.Size = New System.Drawing.Size(217, 19)
        Me.optIntestazione2.TabIndex = 0
        '
        'optIntestazione1
        '
        Me.optIntestazione1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIntestazione1.Location = New System.Drawing.Point(5, 42)
        Me.optIntestazione1.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.optIntestazione1.Name = "optIntestazione1"
        Me.optIntestazione1.NTSCheckValue = "S"
        Me.optIntestazione1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.optIntestazione1.Properties.Appearance.Options.UseBackColor = True
        Me.optIntestazione1.Properties.AutoHeight = False
        Me.optIntestazione1.Properties.Caption = "Intestazione (registro già prenumerato)"
        Me.optIntestazione1.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optIntestazione1.Size = New System.Drawing.Size(217, 19)
        Me.optIntestazione1.TabIndex = 1
        '
        'optIntestazione0
        '
        Me.optIntestazione0.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIntestazione0.EditValue = True
        Me.optIntestazione0.Location = New System.Drawing.Point(5, 19)
        Me.optIntestazione0.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.optIntestazione0.Name = "optIntestazione0"
        Me.optIntestazione0.NTSCheckValue = "S"
        Me.optIntestazione0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.optIntestazione0.Properties.Appearance.Options.UseBackColor = True
        Me.optIntestazione0.Properties.AutoHeight = False
        Me.optIntestazione0.Properties.Caption = "Intestazione e numerazione automatiche"
        Me.optIntestazione0.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optIntestazione0.Size = New System.Drawing.Size(217, 19)
        Me.optIntestazione0.TabIndex = 2
        '
        'cbPeriodicita
        '
        Me.cbPeriodicita.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPeriodicita.DataSource = Nothing
        Me.cbPeriodicita.DisplayMember = ""
        Me.cbPeriodicita.Location = New System.Drawing.Point(134, 47)
        Me.cbPeriodicita.Name = "cbPeriodicita"
        Me.cbPeriodicita.NTSDbField = ""
        Me.cbPeriodicita.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbPeriodicita.Properties.Appearance.Options.UseBackColor = True
        Me.cbPeriodicita.Properties.AutoHeight = False
        Me.cbPeriodicita.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPeriodicita.Properties.DropDownRows = 30
        Me.cbPeriodicita.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbPeriodicita.SelectedValue = ""
        Me.cbPeriodicita.Size = New System.Drawing.Size(140, 20)
        Me.cbPeriodicita.TabIndex = 27
        Me.cbPeriodicita.ValueMember = ""
        '
        'lbPeriodicita
        '
        Me.lbPeriodicita.AutoSize = True
        Me.lbPeriodicita.BackColor = System.Drawing.Color.Transparent
        Me.lbPeriodicita.Location = New System.Drawing.Point(29, 50)
        Me.lbPeriodicita.Name = "lbPeriodicita"
        Me.lbPeriodicita.NTSDbField = ""
        Me.lbPeriodicita.Size = New System.Drawing.Size(56, 13)
        Me.lbPeriodicita.TabIndex = 28
        Me.lbPeriodicita.Text = "Periodicità"
        Me.lbPeriodicita.Tooltip = ""
        Me.lbPeriodicita.UseMnemonic = False
        '
        'pnMain
        '
        Me.pnMain.AllowDrop = True
        Me.pnMain.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnMain.Appearance.Options.UseBackColor = True
        Me.pnMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMain.Controls.Add(Me.ckIvaCassaRilevatutto)
        Me.pnMain.Controls.Add(Me.ckIvaDiGruppo)
        Me.pnMain.Controls.Add(Me.cbPeriodoT)
        Me.pnMain.Controls.Add(Me.lbPeriodicita)
        Me.pnMain.Controls.Add(Me.cbPeriodo)
        Me.pnMain.Controls.Add(Me.cbPeriodicita)
        Me.pnMain.Controls.Add(Me.lbAnno)
        Me.pnMain.Controls.Add(Me.edAnno)
        Me.pnMain.Controls.Add(Me.lbPeriodo)
        Me.pnMain.Controls.Add(Me.cbTipostampa)
        Me.pnMain.Controls.Add(Me.lbTipostampa)
        Me.pnMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnMain.Location = New System.Drawing.Point(0, 32)
        Me.pnMain.Name = "pnMain"
        Me.pnMain.NTSActiveTrasparency = True
        Me.pnMain.Size = New System.Drawing.Size(384, 192)
        Me.pnMain.TabIndex = 29
        Me.pnMain.Text = "NtsPanel1"
        '
        'ckIvaCassaRilevatutto
        '
        Me.ckIvaCassaRilevatutto.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckIvaCassaRilevatutto.Location = New System.Drawing.Point(12, 168)
        Me.ckIvaCassaRilevatutto.Name = "ckIvaCassaRilevatutto"
        Me.ckIvaCassaRilevatutto.NTSCheckValue = "S"
        Me.ckIvaCassaRilevatutto.NTSUnCheckValue = "N"
        Me.ckIvaCassaRilevatutto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckIvaCassaRilevatutto.Properties.Appearance.Options.UseBackColor = True
        Me.ckIvaCassaRilevatutto.Properties.AutoHeight = False
        Me.ckIvaCassaRilevatutto.Properties.Caption = "IVA di cassa: considera tutta l'IVA a credito/debito non ancora rilevata"
        Me.ckIvaCassaRilevatutto.Size = New System.Drawing.Size(368, 19)
        Me.ckIvaCassaRilevatutto.TabIndex = 30
        '
        'cbPeriodoT
        '
        Me.cbPeriodoT.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPeriodoT.DataSource = Nothing
        Me.cbPeriodoT.DisplayMember = ""
        Me.cbPeriodoT.Location = New System.Drawing.Point(134, 73)
        Me.cbPeriodoT.Name = "cbPeriodoT"
        Me.cbPeriodoT.NTSDbField = ""
        Me.cbPeriodoT.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbPeriodoT.Properties.Appearance.Options.UseBackColor = True
        Me.cbPeriodoT.Properties.AutoHeight = False
        Me.cbPeriodoT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPeriodoT.Properties.DropDownRows = 30
        Me.cbPeriodoT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbPeriodoT.SelectedValue = ""
        Me.cbPeriodoT.Size = New System.Drawing.Size(140, 20)
        Me.cbPeriodoT.TabIndex = 29
        Me.cbPeriodoT.ValueMember = ""
        '
        'lbStatus
        '
        Me.lbStatus.AutoSize = True
        Me.lbStatus.BackColor = System.Drawing.Color.Transparent
        Me.lbStatus.Location = New System.Drawing.Point(15, 236)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.NTSDbField = ""
        Me.lbStatus.Size = New System.Drawing.Size(46, 13)
        Me.lbStatus.TabIndex = 30
        Me.lbStatus.Text = "lbStatus"
        Me.lbStatus.Tooltip = ""
        Me.lbStatus.UseMnemonic = False
        '
        'tlbPersCg
        '
        Me.tlbPersCg.Caption = "Personalizzazione Contabilità"
        Me.tlbPersCg.Id = 35
        Me.tlbPersCg.Name = "tlbPersCg"
        Me.tlbPersCg.NTSIsCheckBox = False
        Me.tlbPersCg.Visible = True
        '
        'FRMCGLIQI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(647, 256)
        Me.Controls.Add(Me.lbStatus)
        Me.Controls.Add(Me.pnMain)
        Me.Controls.Add(Me.fmNumerazioni)
        Me.Controls.Add(Me.fmSelditte)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FRMCGLIQI"
        Me.Text = "STAMPA LIQUIDAZIONE IVA"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmSelditte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmSelditte.ResumeLayout(False)
        Me.fmSelditte.PerformLayout()
        CType(Me.opDittesel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opDittacorrente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckIvaDiGruppo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPeriodo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipostampa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmNumerazioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmNumerazioni.ResumeLayout(False)
        Me.fmNumerazioni.PerformLayout()
        CType(Me.optIntestazione2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optIntestazione1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optIntestazione0.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPeriodicita.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMain.ResumeLayout(False)
        Me.pnMain.PerformLayout()
        CType(Me.ckIvaCassaRilevatutto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPeriodoT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
