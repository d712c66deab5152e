Partial Class FRMCSGRA2
    Inherits SytaVan.FRM__CHIL

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCSGRA2))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.pnTop = New SytaVan.NTSPanel
        Me.cmdVisualizza = New SytaVan.NTSButton
        Me.fmLead = New SytaVan.NTSGroupBox
        Me.lbProv = New SytaVan.NTSLabel
        Me.lbCitta = New SytaVan.NTSLabel
        Me.lbDescr1 = New SytaVan.NTSLabel
        Me.cmdLead = New SytaVan.NTSButton
        Me.edProv = New SytaVan.NTSTextBoxStr
        Me.edCitta = New SytaVan.NTSTextBoxStr
        Me.lbCap = New SytaVan.NTSLabel
        Me.edCap = New SytaVan.NTSTextBoxStr
        Me.lbIndir = New SytaVan.NTSLabel
        Me.lbCodlead = New SytaVan.NTSLabel
        Me.edIndir = New SytaVan.NTSTextBoxStr
        Me.edDescr1 = New SytaVan.NTSTextBoxStr
        Me.edCodlead = New SytaVan.NTSTextBoxNum
        Me.lbData = New SytaVan.NTSLabel
        Me.edData = New SytaVan.NTSTextBoxData
        Me.lbTtitolo = New SytaVan.NTSLabel
        Me.edTitolo = New SytaVan.NTSTextBoxStr
        Me.grGraa = New SytaVan.NTSGrid
        Me.grvGraa = New SytaVan.NTSGridView
        Me.ap_opinc = New SytaVan.NTSGridColumn
        Me.xx_opinc = New SytaVan.NTSGridColumn
        Me.op_codlead = New SytaVan.NTSGridColumn
        Me.le_descr1 = New SytaVan.NTSGridColumn
        Me.op_codchia = New SytaVan.NTSGridColumn
        Me.op_oggetto = New SytaVan.NTSGridColumn
        Me.ap_dataprev = New SytaVan.NTSGridColumn
        Me.xx_ora = New SytaVan.NTSGridColumn
        Me.ap_oraprev = New SytaVan.NTSGridColumn
        Me.ap_oggetto = New SytaVan.NTSGridColumn
        Me.ap_codtaco = New SytaVan.NTSGridColumn
        Me.tb_destaco = New SytaVan.NTSGridColumn
        Me.op_commeca = New SytaVan.NTSGridColumn
        Me.co_descr1 = New SytaVan.NTSGridColumn
        Me.ap_luogo = New SytaVan.NTSGridColumn
        Me.ap_persona = New SytaVan.NTSGridColumn
        Me.op_codcena = New SytaVan.NTSGridColumn
        Me.tb_descena = New SytaVan.NTSGridColumn
        Me.ap_note = New SytaVan.NTSGridColumn
        Me.ap_flevas = New SytaVan.NTSGridColumn
        Me.ap_seqgiro = New SytaVan.NTSGridColumn
        Me.ap_conferm = New SytaVan.NTSGridColumn
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.fmLead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmLead.SuspendLayout()
        CType(Me.edProv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCitta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCap.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edIndir.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDescr1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodlead.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTitolo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grGraa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvGraa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.Red
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Image = CType(resources.GetObject("frmPopup.Appearance.Image"), System.Drawing.Image)
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        Me.frmPopup.ClientSize = New System.Drawing.Size(77, 21)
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbZoom, Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti})
        Me.NtsBarManager1.MaxItemId = 16
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbZoom, False), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 4
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = False
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 14
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = False
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 9
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 10
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.cmdVisualizza)
        Me.pnTop.Controls.Add(Me.fmLead)
        Me.pnTop.Controls.Add(Me.lbData)
        Me.pnTop.Controls.Add(Me.edData)
        Me.pnTop.Controls.Add(Me.lbTtitolo)
        Me.pnTop.Controls.Add(Me.edTitolo)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 30)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.NTSActiveTrasparency = True
        Me.pnTop.Size = New System.Drawing.Size(800, 163)
        Me.pnTop.TabIndex = 4
        Me.pnTop.Text = "NtsPanel1"
        '
        'cmdVisualizza
        '
        Me.cmdVisualizza.ImagePath = ""
        Me.cmdVisualizza.ImageText = ""
        Me.cmdVisualizza.Location = New System.Drawing.Point(604, 30)
        Me.cmdVisualizza.Name = "cmdVisualizza"
        Me.cmdVisualizza.NTSContextMenu = Nothing
        Me.cmdVisualizza.Size = New System.Drawing.Size(184, 23)
        Me.cmdVisualizza.TabIndex = 11
        Me.cmdVisualizza.Text = "&Visualizza dettaglio..."
        '
        'fmLead
        '
        Me.fmLead.AllowDrop = True
        Me.fmLead.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmLead.Appearance.Options.UseBackColor = True
        Me.fmLead.Controls.Add(Me.lbProv)
        Me.fmLead.Controls.Add(Me.lbCitta)
        Me.fmLead.Controls.Add(Me.lbDescr1)
        Me.fmLead.Controls.Add(Me.cmdLead)
        Me.fmLead.Controls.Add(Me.edProv)
        Me.fmLead.Controls.Add(Me.edCitta)
        Me.fmLead.Controls.Add(Me.lbCap)
        Me.fmLead.Controls.Add(Me.edCap)
        Me.fmLead.Controls.Add(Me.lbIndir)
        Me.fmLead.Controls.Add(Me.lbCodlead)
        Me.fmLead.Controls.Add(Me.edIndir)
        Me.fmLead.Controls.Add(Me.edDescr1)
        Me.fmLead.Controls.Add(Me.edCodlead)
        Me.fmLead.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmLead.Location = New System.Drawing.Point(12, 56)
        Me.fmLead.Name = "fmLead"
        Me.fmLead.Size = New System.Drawing.Size(776, 100)
        Me.fmLead.TabIndex = 4
        Me.fmLead.Text = " Dati Lead (riga corrente):"
        '
        'lbProv
        '
        Me.lbProv.AutoSize = True
        Me.lbProv.BackColor = System.Drawing.Color.Transparent
        Me.lbProv.Location = New System.Drawing.Point(572, 74)
        Me.lbProv.Name = "lbProv"
        Me.lbProv.NTSDbField = ""
        Me.lbProv.Size = New System.Drawing.Size(14, 13)
        Me.lbProv.TabIndex = 13
        Me.lbProv.Text = "/ "
        Me.lbProv.Tooltip = ""
        Me.lbProv.UseMnemonic = False
        '
        'lbCitta
        '
        Me.lbCitta.AutoSize = True
        Me.lbCitta.BackColor = System.Drawing.Color.Transparent
        Me.lbCitta.Location = New System.Drawing.Point(238, 74)
        Me.lbCitta.Name = "lbCitta"
        Me.lbCitta.NTSDbField = ""
        Me.lbCitta.Size = New System.Drawing.Size(14, 13)
        Me.lbCitta.TabIndex = 12
        Me.lbCitta.Text = "/ "
        Me.lbCitta.Tooltip = ""
        Me.lbCitta.UseMnemonic = False
        '
        'lbDescr1
        '
        Me.lbDescr1.AutoSize = True
        Me.lbDescr1.BackColor = System.Drawing.Color.Transparent
        Me.lbDescr1.Location = New System.Drawing.Point(238, 26)
        Me.lbDescr1.Name = "lbDescr1"
        Me.lbDescr1.NTSDbField = ""
        Me.lbDescr1.Size = New System.Drawing.Size(14, 13)
        Me.lbDescr1.TabIndex = 11
        Me.lbDescr1.Text = "/ "
        Me.lbDescr1.Tooltip = ""
        Me.lbDescr1.UseMnemonic = False
        '
        'cmdLead
        '
        Me.cmdLead.ImagePath = ""
        Me.cmdLead.ImageText = ""
        Me.cmdLead.Location = New System.Drawing.Point(673, 68)
        Me.cmdLead.Name = "cmdLead"
        Me.cmdLead.NTSContextMenu = Nothing
        Me.cmdLead.Size = New System.Drawing.Size(98, 23)
        Me.cmdLead.TabIndex = 10
        Me.cmdLead.Text = "Dati &Lead..."
        '
        'edProv
        '
        Me.edProv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edProv.Location = New System.Drawing.Point(592, 71)
        Me.edProv.Name = "edProv"
        Me.edProv.NTSDbField = ""
        Me.edProv.NTSForzaVisZoom = False
        Me.edProv.NTSOldValue = ""
        Me.edProv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edProv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edProv.Properties.AutoHeight = False
        Me.edProv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edProv.Properties.MaxLength = 65536
        Me.edProv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edProv.Size = New System.Drawing.Size(75, 20)
        Me.edProv.TabIndex = 9
        '
        'edCitta
        '
        Me.edCitta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCitta.Location = New System.Drawing.Point(267, 71)
        Me.edCitta.Name = "edCitta"
        Me.edCitta.NTSDbField = ""
        Me.edCitta.NTSForzaVisZoom = False
        Me.edCitta.NTSOldValue = ""
        Me.edCitta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCitta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCitta.Properties.AutoHeight = False
        Me.edCitta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCitta.Properties.MaxLength = 65536
        Me.edCitta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCitta.Size = New System.Drawing.Size(288, 20)
        Me.edCitta.TabIndex = 8
        '
        'lbCap
        '
        Me.lbCap.AutoSize = True
        Me.lbCap.BackColor = System.Drawing.Color.Transparent
        Me.lbCap.Location = New System.Drawing.Point(5, 74)
        Me.lbCap.Name = "lbCap"
        Me.lbCap.NTSDbField = ""
        Me.lbCap.Size = New System.Drawing.Size(96, 13)
        Me.lbCap.TabIndex = 7
        Me.lbCap.Text = "CAP / Città / Prov."
        Me.lbCap.Tooltip = ""
        Me.lbCap.UseMnemonic = False
        '
        'edCap
        '
        Me.edCap.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCap.Location = New System.Drawing.Point(127, 71)
        Me.edCap.Name = "edCap"
        Me.edCap.NTSDbField = ""
        Me.edCap.NTSForzaVisZoom = False
        Me.edCap.NTSOldValue = ""
        Me.edCap.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCap.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCap.Properties.AutoHeight = False
        Me.edCap.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCap.Properties.MaxLength = 65536
        Me.edCap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCap.Size = New System.Drawing.Size(100, 20)
        Me.edCap.TabIndex = 6
        '
        'lbIndir
        '
        Me.lbIndir.AutoSize = True
        Me.lbIndir.BackColor = System.Drawing.Color.Transparent
        Me.lbIndir.Location = New System.Drawing.Point(5, 50)
        Me.lbIndir.Name = "lbIndir"
        Me.lbIndir.NTSDbField = ""
        Me.lbIndir.Size = New System.Drawing.Size(47, 13)
        Me.lbIndir.TabIndex = 5
        Me.lbIndir.Text = "Indirizzo"
        Me.lbIndir.Tooltip = ""
        Me.lbIndir.UseMnemonic = False
        '
        'lbCodlead
        '
        Me.lbCodlead.AutoSize = True
        Me.lbCodlead.BackColor = System.Drawing.Color.Transparent
        Me.lbCodlead.Location = New System.Drawing.Point(5, 30)
        Me.lbCodlead.Name = "lbCodlead"
        Me.lbCodlead.NTSDbField = ""
        Me.lbCodlead.Size = New System.Drawing.Size(102, 13)
        Me.lbCodlead.TabIndex = 4
        Me.lbCodlead.Text = "ID / Ragione sociale"
        Me.lbCodlead.Tooltip = ""
        Me.lbCodlead.UseMnemonic = False
        '
        'edIndir
        '
        Me.edIndir.Cursor = System.Windows.Forms.Cursors.Default
        Me.edIndir.Location = New System.Drawing.Point(127, 47)
        Me.edIndir.Name = "edIndir"
        Me.edIndir.NTSDbField = ""
        Me.edIndir.NTSForzaVisZoom = False
        Me.edIndir.NTSOldValue = ""
        Me.edIndir.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edIndir.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edIndir.Properties.AutoHeight = False
        Me.edIndir.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edIndir.Properties.MaxLength = 65536
        Me.edIndir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edIndir.Size = New System.Drawing.Size(644, 20)
        Me.edIndir.TabIndex = 2
        '
        'edDescr1
        '
        Me.edDescr1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDescr1.Location = New System.Drawing.Point(267, 23)
        Me.edDescr1.Name = "edDescr1"
        Me.edDescr1.NTSDbField = ""
        Me.edDescr1.NTSForzaVisZoom = False
        Me.edDescr1.NTSOldValue = ""
        Me.edDescr1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDescr1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDescr1.Properties.AutoHeight = False
        Me.edDescr1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDescr1.Properties.MaxLength = 65536
        Me.edDescr1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDescr1.Size = New System.Drawing.Size(504, 20)
        Me.edDescr1.TabIndex = 1
        '
        'edCodlead
        '
        Me.edCodlead.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodlead.Location = New System.Drawing.Point(127, 23)
        Me.edCodlead.Name = "edCodlead"
        Me.edCodlead.NTSDbField = ""
        Me.edCodlead.NTSFormat = "0"
        Me.edCodlead.NTSForzaVisZoom = False
        Me.edCodlead.NTSOldValue = ""
        Me.edCodlead.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodlead.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodlead.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodlead.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodlead.Properties.AutoHeight = False
        Me.edCodlead.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCodlead.Properties.MaxLength = 65536
        Me.edCodlead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodlead.Size = New System.Drawing.Size(100, 20)
        Me.edCodlead.TabIndex = 0
        '
        'lbData
        '
        Me.lbData.AutoSize = True
        Me.lbData.BackColor = System.Drawing.Color.Transparent
        Me.lbData.Location = New System.Drawing.Point(12, 33)
        Me.lbData.Name = "lbData"
        Me.lbData.NTSDbField = ""
        Me.lbData.Size = New System.Drawing.Size(79, 13)
        Me.lbData.TabIndex = 3
        Me.lbData.Text = "Data di stampa"
        Me.lbData.Tooltip = ""
        Me.lbData.UseMnemonic = False
        '
        'edData
        '
        Me.edData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edData.Location = New System.Drawing.Point(97, 30)
        Me.edData.Name = "edData"
        Me.edData.NTSDbField = ""
        Me.edData.NTSForzaVisZoom = False
        Me.edData.NTSOldValue = ""
        Me.edData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edData.Properties.AutoHeight = False
        Me.edData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edData.Properties.MaxLength = 65536
        Me.edData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edData.Size = New System.Drawing.Size(100, 20)
        Me.edData.TabIndex = 2
        '
        'lbTtitolo
        '
        Me.lbTtitolo.AutoSize = True
        Me.lbTtitolo.BackColor = System.Drawing.Color.Transparent
        Me.lbTtitolo.Location = New System.Drawing.Point(12, 9)
        Me.lbTtitolo.Name = "lbTtitolo"
        Me.lbTtitolo.NTSDbField = ""
        Me.lbTtitolo.Size = New System.Drawing.Size(71, 13)
        Me.lbTtitolo.TabIndex = 1
        Me.lbTtitolo.Text = "Titolo stampa"
        Me.lbTtitolo.Tooltip = ""
        Me.lbTtitolo.UseMnemonic = False
        '
        'edTitolo
        '
        Me.edTitolo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTitolo.Location = New System.Drawing.Point(97, 6)
        Me.edTitolo.Name = "edTitolo"
        Me.edTitolo.NTSDbField = ""
        Me.edTitolo.NTSForzaVisZoom = False
        Me.edTitolo.NTSOldValue = ""
        Me.edTitolo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTitolo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTitolo.Properties.AutoHeight = False
        Me.edTitolo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTitolo.Properties.MaxLength = 65536
        Me.edTitolo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTitolo.Size = New System.Drawing.Size(691, 20)
        Me.edTitolo.TabIndex = 0
        '
        'grGraa
        '
        Me.grGraa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grGraa.EmbeddedNavigator.Name = ""
        Me.grGraa.Location = New System.Drawing.Point(0, 193)
        Me.grGraa.MainView = Me.grvGraa
        Me.grGraa.Name = "grGraa"
        Me.grGraa.Size = New System.Drawing.Size(800, 379)
        Me.grGraa.TabIndex = 5
        Me.grGraa.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvGraa})
        '
        'grvGraa
        '
        Me.grvGraa.ActiveFilterEnabled = False
        Me.grvGraa.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ap_opinc, Me.xx_opinc, Me.op_codlead, Me.le_descr1, Me.op_codchia, Me.op_oggetto, Me.ap_dataprev, Me.xx_ora, Me.ap_oraprev, Me.ap_oggetto, Me.ap_codtaco, Me.tb_destaco, Me.op_commeca, Me.co_descr1, Me.ap_luogo, Me.ap_persona, Me.op_codcena, Me.tb_descena, Me.ap_note, Me.ap_flevas, Me.ap_seqgiro, Me.ap_conferm})
        Me.grvGraa.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvGraa.Enabled = True
        Me.grvGraa.GridControl = Me.grGraa
        Me.grvGraa.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvGraa.MinRowHeight = 14
        Me.grvGraa.Name = "grvGraa"
        Me.grvGraa.NTSAllowDelete = True
        Me.grvGraa.NTSAllowInsert = True
        Me.grvGraa.NTSAllowUpdate = True
        Me.grvGraa.NTSMenuContext = Nothing
        Me.grvGraa.OptionsCustomization.AllowRowSizing = True
        Me.grvGraa.OptionsFilter.AllowFilterEditor = False
        Me.grvGraa.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvGraa.OptionsNavigation.UseTabKey = False
        Me.grvGraa.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvGraa.OptionsView.ColumnAutoWidth = False
        Me.grvGraa.OptionsView.EnableAppearanceEvenRow = True
        Me.grvGraa.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvGraa.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvGraa.OptionsView.ShowGroupPanel = False
        Me.grvGraa.RowHeight = 16
        '
        'ap_opinc
        '
        Me.ap_opinc.AppearanceCell.Options.UseBackColor = True
        Me.ap_opinc.AppearanceCell.Options.UseTextOptions = True
        Me.ap_opinc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ap_opinc.Caption = "Op. incaricato"
        Me.ap_opinc.Enabled = True
        Me.ap_opinc.FieldName = "ap_opinc"
        Me.ap_opinc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ap_opinc.Name = "ap_opinc"
        Me.ap_opinc.NTSRepositoryComboBox = Nothing
        Me.ap_opinc.NTSRepositoryItemCheck = Nothing
        Me.ap_opinc.NTSRepositoryItemMemo = Nothing
        Me.ap_opinc.NTSRepositoryItemText = Nothing
        Me.ap_opinc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ap_opinc.OptionsFilter.AllowFilter = False
        Me.ap_opinc.Visible = True
        Me.ap_opinc.VisibleIndex = 0
        '
        'xx_opinc
        '
        Me.xx_opinc.AppearanceCell.Options.UseBackColor = True
        Me.xx_opinc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_opinc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_opinc.Caption = "Descr.op. incaricato"
        Me.xx_opinc.Enabled = True
        Me.xx_opinc.FieldName = "xx_opinc"
        Me.xx_opinc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_opinc.Name = "xx_opinc"
        Me.xx_opinc.NTSRepositoryComboBox = Nothing
        Me.xx_opinc.NTSRepositoryItemCheck = Nothing
        Me.xx_opinc.NTSRepositoryItemMemo = Nothing
        Me.xx_opinc.NTSRepositoryItemText = Nothing
        Me.xx_opinc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_opinc.OptionsFilter.AllowFilter = False
        Me.xx_opinc.Visible = True
        Me.xx_opinc.VisibleIndex = 1
        '
        'op_codlead
        '
        Me.op_codlead.AppearanceCell.Options.UseBackColor = True
        Me.op_codlead.AppearanceCell.Options.UseTextOptions = True
        Me.op_codlead.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.op_codlead.Caption = "op_codlead"
        Me.op_codlead.Enabled = True
        Me.op_codlead.FieldName = "op_codlead"
        Me.op_codlead.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_codlead.Name = "op_codlead"
        Me.op_codlead.NTSRepositoryComboBox = Nothing
        Me.op_codlead.NTSRepositoryItemCheck = Nothing
        Me.op_codlead.NTSRepositoryItemMemo = Nothing
        Me.op_codlead.NTSRepositoryItemText = Nothing
        Me.op_codlead.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.op_codlead.OptionsFilter.AllowFilter = False
        Me.op_codlead.Visible = True
        Me.op_codlead.VisibleIndex = 2
        '
        'le_descr1
        '
        Me.le_descr1.AppearanceCell.Options.UseBackColor = True
        Me.le_descr1.AppearanceCell.Options.UseTextOptions = True
        Me.le_descr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.le_descr1.Caption = "Lead"
        Me.le_descr1.Enabled = True
        Me.le_descr1.FieldName = "le_descr1"
        Me.le_descr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.le_descr1.Name = "le_descr1"
        Me.le_descr1.NTSRepositoryComboBox = Nothing
        Me.le_descr1.NTSRepositoryItemCheck = Nothing
        Me.le_descr1.NTSRepositoryItemMemo = Nothing
        Me.le_descr1.NTSRepositoryItemText = Nothing
        Me.le_descr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.le_descr1.OptionsFilter.AllowFilter = False
        Me.le_descr1.Visible = True
        Me.le_descr1.VisibleIndex = 3
        '
        'op_codchia
        '
        Me.op_codchia.AppearanceCell.Options.UseBackColor = True
        Me.op_codchia.AppearanceCell.Options.UseTextOptions = True
        Me.op_codchia.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.op_codchia.Caption = "ID Chiamata"
        Me.op_codchia.Enabled = True
        Me.op_codchia.FieldName = "op_codchia"
        Me.op_codchia.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_codchia.Name = "op_codchia"
        Me.op_codchia.NTSRepositoryComboBox = Nothing
        Me.op_codchia.NTSRepositoryItemCheck = Nothing
        Me.op_codchia.NTSRepositoryItemMemo = Nothing
        Me.op_codchia.NTSRepositoryItemText = Nothing
        Me.op_codchia.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.op_codchia.OptionsFilter.AllowFilter = False
        Me.op_codchia.Visible = True
        Me.op_codchia.VisibleIndex = 4
        '
        'op_oggetto
        '
        Me.op_oggetto.AppearanceCell.Options.UseBackColor = True
        Me.op_oggetto.AppearanceCell.Options.UseTextOptions = True
        Me.op_oggetto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.op_oggetto.Caption = "Oggetto chiamata"
        Me.op_oggetto.Enabled = True
        Me.op_oggetto.FieldName = "op_oggetto"
        Me.op_oggetto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_oggetto.Name = "op_oggetto"
        Me.op_oggetto.NTSRepositoryComboBox = Nothing
        Me.op_oggetto.NTSRepositoryItemCheck = Nothing
        Me.op_oggetto.NTSRepositoryItemMemo = Nothing
        Me.op_oggetto.NTSRepositoryItemText = Nothing
        Me.op_oggetto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.op_oggetto.OptionsFilter.AllowFilter = False
        Me.op_oggetto.Visible = True
        Me.op_oggetto.VisibleIndex = 5
        '
        'ap_dataprev
        '
        Me.ap_dataprev.AppearanceCell.Options.UseBackColor = True
        Me.ap_dataprev.AppearanceCell.Options.UseTextOptions = True
        Me.ap_dataprev.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ap_dataprev.Caption = "Dt. prevista attività"
        Me.ap_dataprev.Enabled = True
        Me.ap_dataprev.FieldName = "ap_dataprev"
        Me.ap_dataprev.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ap_dataprev.Name = "ap_dataprev"
        Me.ap_dataprev.NTSRepositoryComboBox = Nothing
        Me.ap_dataprev.NTSRepositoryItemCheck = Nothing
        Me.ap_dataprev.NTSRepositoryItemMemo = Nothing
        Me.ap_dataprev.NTSRepositoryItemText = Nothing
        Me.ap_dataprev.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ap_dataprev.OptionsFilter.AllowFilter = False
        Me.ap_dataprev.Visible = True
        Me.ap_dataprev.VisibleIndex = 6
        '
        'xx_ora
        '
        Me.xx_ora.AppearanceCell.Options.UseBackColor = True
        Me.xx_ora.AppearanceCell.Options.UseTextOptions = True
        Me.xx_ora.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_ora.Caption = "Ora prevista attività"
        Me.xx_ora.Enabled = True
        Me.xx_ora.FieldName = "xx_ora"
        Me.xx_ora.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_ora.Name = "xx_ora"
        Me.xx_ora.NTSRepositoryComboBox = Nothing
        Me.xx_ora.NTSRepositoryItemCheck = Nothing
        Me.xx_ora.NTSRepositoryItemMemo = Nothing
        Me.xx_ora.NTSRepositoryItemText = Nothing
        Me.xx_ora.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_ora.OptionsFilter.AllowFilter = False
        Me.xx_ora.Visible = True
        Me.xx_ora.VisibleIndex = 7
        '
        'ap_oraprev
        '
        Me.ap_oraprev.AppearanceCell.Options.UseBackColor = True
        Me.ap_oraprev.AppearanceCell.Options.UseTextOptions = True
        Me.ap_oraprev.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ap_oraprev.Caption = "ap_oraprev"
        Me.ap_oraprev.Enabled = True
        Me.ap_oraprev.FieldName = "ap_oraprev"
        Me.ap_oraprev.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ap_oraprev.Name = "ap_oraprev"
        Me.ap_oraprev.NTSRepositoryComboBox = Nothing
        Me.ap_oraprev.NTSRepositoryItemCheck = Nothing
        Me.ap_oraprev.NTSRepositoryItemMemo = Nothing
        Me.ap_oraprev.NTSRepositoryItemText = Nothing
        Me.ap_oraprev.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ap_oraprev.OptionsFilter.AllowFilter = False
        Me.ap_oraprev.Visible = True
        Me.ap_oraprev.VisibleIndex = 8
        '
        'ap_oggetto
        '
        Me.ap_oggetto.AppearanceCell.Options.UseBackColor = True
        Me.ap_oggetto.AppearanceCell.Options.UseTextOptions = True
        Me.ap_oggetto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ap_oggetto.Caption = "Oggetto attività"
        Me.ap_oggetto.Enabled = True
        Me.ap_oggetto.FieldName = "ap_oggetto"
        Me.ap_oggetto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ap_oggetto.Name = "ap_oggetto"
        Me.ap_oggetto.NTSRepositoryComboBox = Nothing
        Me.ap_oggetto.NTSRepositoryItemCheck = Nothing
        Me.ap_oggetto.NTSRepositoryItemMemo = Nothing
        Me.ap_oggetto.NTSRepositoryItemText = Nothing
        Me.ap_oggetto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ap_oggetto.OptionsFilter.AllowFilter = False
        Me.ap_oggetto.Visible = True
        Me.ap_oggetto.VisibleIndex = 9
        '
        'ap_codtaco
        '
        Me.ap_codtaco.AppearanceCell.Options.UseBackColor = True
        Me.ap_codtaco.AppearanceCell.Options.UseTextOptions = True
        Me.ap_codtaco.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ap_codtaco.Caption = "Tipo attività"
        Me.ap_codtaco.Enabled = True
        Me.ap_codtaco.FieldName = "ap_codtaco"
        Me.ap_codtaco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ap_codtaco.Name = "ap_codtaco"
        Me.ap_codtaco.NTSRepositoryComboBox = Nothing
        Me.ap_codtaco.NTSRepositoryItemCheck = Nothing
        Me.ap_codtaco.NTSRepositoryItemMemo = Nothing
        Me.ap_codtaco.NTSRepositoryItemText = Nothing
        Me.ap_codtaco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ap_codtaco.OptionsFilter.AllowFilter = False
        Me.ap_codtaco.Visible = True
        Me.ap_codtaco.VisibleIndex = 10
        '
        'tb_destaco
        '
        Me.tb_destaco.AppearanceCell.Options.UseBackColor = True
        Me.tb_destaco.AppearanceCell.Options.UseTextOptions = True
        Me.tb_destaco.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_destaco.Caption = "Descrizione attività"
        Me.tb_destaco.Enabled = True
        Me.tb_destaco.FieldName = "tb_destaco"
        Me.tb_destaco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_destaco.Name = "tb_destaco"
        Me.tb_destaco.NTSRepositoryComboBox = Nothing
        Me.tb_destaco.NTSRepositoryItemCheck = Nothing
        Me.tb_destaco.NTSRepositoryItemMemo = Nothing
        Me.tb_destaco.NTSRepositoryItemText = Nothing
        Me.tb_destaco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_destaco.OptionsFilter.AllowFilter = False
        Me.tb_destaco.Visible = True
        Me.tb_destaco.VisibleIndex = 11
        '
        'op_commeca
        '
        Me.op_commeca.AppearanceCell.Options.UseBackColor = True
        Me.op_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.op_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.op_commeca.Caption = "Commessa"
        Me.op_commeca.Enabled = True
        Me.op_commeca.FieldName = "op_commeca"
        Me.op_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_commeca.Name = "op_commeca"
        Me.op_commeca.NTSRepositoryComboBox = Nothing
        Me.op_commeca.NTSRepositoryItemCheck = Nothing
        Me.op_commeca.NTSRepositoryItemMemo = Nothing
        Me.op_commeca.NTSRepositoryItemText = Nothing
        Me.op_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.op_commeca.OptionsFilter.AllowFilter = False
        Me.op_commeca.Visible = True
        Me.op_commeca.VisibleIndex = 12
        '
        'co_descr1
        '
        Me.co_descr1.AppearanceCell.Options.UseBackColor = True
        Me.co_descr1.AppearanceCell.Options.UseTextOptions = True
        Me.co_descr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.co_descr1.Caption = "Descr. commessa"
        Me.co_descr1.Enabled = True
        Me.co_descr1.FieldName = "co_descr1"
        Me.co_descr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.co_descr1.Name = "co_descr1"
        Me.co_descr1.NTSRepositoryComboBox = Nothing
        Me.co_descr1.NTSRepositoryItemCheck = Nothing
        Me.co_descr1.NTSRepositoryItemMemo = Nothing
        Me.co_descr1.NTSRepositoryItemText = Nothing
        Me.co_descr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.co_descr1.OptionsFilter.AllowFilter = False
        Me.co_descr1.Visible = True
        Me.co_descr1.VisibleIndex = 13
        '
        'ap_luogo
        '
        Me.ap_luogo.AppearanceCell.Options.UseBackColor = True
        Me.ap_luogo.AppearanceCell.Options.UseTextOptions = True
        Me.ap_luogo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ap_luogo.Caption = "Luogo attività"
        Me.ap_luogo.Enabled = True
        Me.ap_luogo.FieldName = "ap_luogo"
        Me.ap_luogo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ap_luogo.Name = "ap_luogo"
        Me.ap_luogo.NTSRepositoryComboBox = Nothing
        Me.ap_luogo.NTSRepositoryItemCheck = Nothing
        Me.ap_luogo.NTSRepositoryItemMemo = Nothing
        Me.ap_luogo.NTSRepositoryItemText = Nothing
        Me.ap_luogo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ap_luogo.OptionsFilter.AllowFilter = False
        Me.ap_luogo.Visible = True
        Me.ap_luogo.VisibleIndex = 14
        '
        'ap_persona
        '
        Me.ap_persona.AppearanceCell.Options.UseBackColor = True
        Me.ap_persona.AppearanceCell.Options.UseTextOptions = True
        Me.ap_persona.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ap_persona.Caption = "Persona del Lead"
        Me.ap_persona.Enabled = True
        Me.ap_persona.FieldName = "ap_persona"
        Me.ap_persona.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ap_persona.Name = "ap_persona"
        Me.ap_persona.NTSRepositoryComboBox = Nothing
        Me.ap_persona.NTSRepositoryItemCheck = Nothing
        Me.ap_persona.NTSRepositoryItemMemo = Nothing
        Me.ap_persona.NTSRepositoryItemText = Nothing
        Me.ap_persona.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ap_persona.OptionsFilter.AllowFilter = False
        Me.ap_persona.Visible = True
        Me.ap_persona.VisibleIndex = 15
        '
        'op_codcena
        '
        Me.op_codcena.AppearanceCell.Options.UseBackColor = True
        Me.op_codcena.AppearanceCell.Options.UseTextOptions = True
        Me.op_codcena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.op_codcena.Caption = "Centro CA"
        Me.op_codcena.Enabled = True
        Me.op_codcena.FieldName = "op_codcena"
        Me.op_codcena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_codcena.Name = "op_codcena"
        Me.op_codcena.NTSRepositoryComboBox = Nothing
        Me.op_codcena.NTSRepositoryItemCheck = Nothing
        Me.op_codcena.NTSRepositoryItemMemo = Nothing
        Me.op_codcena.NTSRepositoryItemText = Nothing
        Me.op_codcena.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.op_codcena.OptionsFilter.AllowFilter = False
        Me.op_codcena.Visible = True
        Me.op_codcena.VisibleIndex = 16
        '
        'tb_descena
        '
        Me.tb_descena.AppearanceCell.Options.UseBackColor = True
        Me.tb_descena.AppearanceCell.Options.UseTextOptions = True
        Me.tb_descena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_descena.Caption = "Descr. centro CA"
        Me.tb_descena.Enabled = True
        Me.tb_descena.FieldName = "tb_descena"
        Me.tb_descena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_descena.Name = "tb_descena"
        Me.tb_descena.NTSRepositoryComboBox = Nothing
        Me.tb_descena.NTSRepositoryItemCheck = Nothing
        Me.tb_descena.NTSRepositoryItemMemo = Nothing
        Me.tb_descena.NTSRepositoryItemText = Nothing
        Me.tb_descena.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_descena.OptionsFilter.AllowFilter = False
        Me.tb_descena.Visible = True
        Me.tb_descena.VisibleIndex = 17
        '
        'ap_note
        '
        Me.ap_note.AppearanceCell.Options.UseBackColor = True
        Me.ap_note.AppearanceCell.Options.UseTextOptions = True
        Me.ap_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ap_note.Caption = "Note"
        Me.ap_note.Enabled = True
        Me.ap_note.FieldName = "ap_note"
        Me.ap_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ap_note.Name = "ap_note"
        Me.ap_note.NTSRepositoryComboBox = Nothing
        Me.ap_note.NTSRepositoryItemCheck = Nothing
        Me.ap_note.NTSRepositoryItemMemo = Nothing
        Me.ap_note.NTSRepositoryItemText = Nothing
        Me.ap_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ap_note.OptionsFilter.AllowFilter = False
        Me.ap_note.Visible = True
        Me.ap_note.VisibleIndex = 18
        '
        'ap_flevas
        '
        Me.ap_flevas.AppearanceCell.Options.UseBackColor = True
        Me.ap_flevas.AppearanceCell.Options.UseTextOptions = True
        Me.ap_flevas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ap_flevas.Caption = "Evaso"
        Me.ap_flevas.Enabled = True
        Me.ap_flevas.FieldName = "ap_flevas"
        Me.ap_flevas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ap_flevas.Name = "ap_flevas"
        Me.ap_flevas.NTSRepositoryComboBox = Nothing
        Me.ap_flevas.NTSRepositoryItemCheck = Nothing
        Me.ap_flevas.NTSRepositoryItemMemo = Nothing
        Me.ap_flevas.NTSRepositoryItemText = Nothing
        Me.ap_flevas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ap_flevas.OptionsFilter.AllowFilter = False
        Me.ap_flevas.Visible = True
        Me.ap_flevas.VisibleIndex = 19
        '
        'ap_seqgiro
        '
        Me.ap_seqgiro.AppearanceCell.Options.UseBackColor = True
        Me.ap_seqgiro.AppearanceCell.Options.UseTextOptions = True
        Me.ap_seqgiro.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ap_seqgiro.Caption = "N° seq. giro"
        Me.ap_seqgiro.Enabled = True
        Me.ap_seqgiro.FieldName = "ap_seqgiro"
        Me.ap_seqgiro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ap_seqgiro.Name = "ap_seqgiro"
        Me.ap_seqgiro.NTSRepositoryComboBox = Nothing
        Me.ap_seqgiro.NTSRepositoryItemCheck = Nothing
        Me.ap_seqgiro.NTSRepositoryItemMemo = Nothing
        Me.ap_seqgiro.NTSRepositoryItemText = Nothing
        Me.ap_seqgiro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ap_seqgiro.OptionsFilter.AllowFilter = False
        Me.ap_seqgiro.Visible = True
        Me.ap_seqgiro.VisibleIndex = 20
        '
        'ap_conferm
        '
        Me.ap_conferm.AppearanceCell.Options.UseBackColor = True
        Me.ap_conferm.AppearanceCell.Options.UseTextOptions = True
        Me.ap_conferm.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ap_conferm.Caption = "Off. conf."
        Me.ap_conferm.Enabled = True
        Me.ap_conferm.FieldName = "ap_conferm"
        Me.ap_conferm.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ap_conferm.Name = "ap_conferm"
        Me.ap_conferm.NTSRepositoryComboBox = Nothing
        Me.ap_conferm.NTSRepositoryItemCheck = Nothing
        Me.ap_conferm.NTSRepositoryItemMemo = Nothing
        Me.ap_conferm.NTSRepositoryItemText = Nothing
        Me.ap_conferm.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ap_conferm.OptionsFilter.AllowFilter = False
        Me.ap_conferm.Visible = True
        Me.ap_conferm.VisibleIndex = 21
        '
        'FRMCSGRA2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 572)
        Me.Controls.Add(Me.grGraa)
        Me.Controls.Add(Me.pnTop)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMCSGRA2"
        Me.Text = "STAMPA CHIAMATE/RICAMBI/ATTIVITÀ DA SVOLGERE/ATTIVITÀ ESEGUITE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        CType(Me.fmLead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmLead.ResumeLayout(False)
        Me.fmLead.PerformLayout()
        CType(Me.edProv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCitta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCap.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edIndir.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDescr1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodlead.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTitolo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grGraa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvGraa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents grGraa As SytaVan.NTSGrid
    Public WithEvents grvGraa As SytaVan.NTSGridView
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents fmLead As SytaVan.NTSGroupBox
    Public WithEvents lbIndir As SytaVan.NTSLabel
    Public WithEvents lbCodlead As SytaVan.NTSLabel
    Public WithEvents edIndir As SytaVan.NTSTextBoxStr
    Public WithEvents edDescr1 As SytaVan.NTSTextBoxStr
    Public WithEvents edCodlead As SytaVan.NTSTextBoxNum
    Public WithEvents lbData As SytaVan.NTSLabel
    Public WithEvents edData As SytaVan.NTSTextBoxData
    Public WithEvents lbTtitolo As SytaVan.NTSLabel
    Public WithEvents edTitolo As SytaVan.NTSTextBoxStr
    Public WithEvents edProv As SytaVan.NTSTextBoxStr
    Public WithEvents edCitta As SytaVan.NTSTextBoxStr
    Public WithEvents lbCap As SytaVan.NTSLabel
    Public WithEvents edCap As SytaVan.NTSTextBoxStr
    Public WithEvents cmdLead As SytaVan.NTSButton
    Public WithEvents cmdVisualizza As SytaVan.NTSButton
    Public WithEvents lbCitta As SytaVan.NTSLabel
    Public WithEvents lbDescr1 As SytaVan.NTSLabel
    Public WithEvents lbProv As SytaVan.NTSLabel
    Public WithEvents GridColumn10 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn11 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn12 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn13 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn14 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn15 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn16 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn17 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn18 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn19 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn110 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn111 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn112 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn113 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn114 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn115 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn116 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn117 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn118 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn119 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn120 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn121 As SytaVan.NTSGridColumn
    Public WithEvents ap_opinc As SytaVan.NTSGridColumn
    Public WithEvents xx_opinc As SytaVan.NTSGridColumn
    Public WithEvents op_codlead As SytaVan.NTSGridColumn
    Public WithEvents le_descr1 As SytaVan.NTSGridColumn
    Public WithEvents op_codchia As SytaVan.NTSGridColumn
    Public WithEvents op_oggetto As SytaVan.NTSGridColumn
    Public WithEvents ap_dataprev As SytaVan.NTSGridColumn
    Public WithEvents xx_ora As SytaVan.NTSGridColumn
    Public WithEvents ap_oraprev As SytaVan.NTSGridColumn
    Public WithEvents ap_oggetto As SytaVan.NTSGridColumn
    Public WithEvents ap_codtaco As SytaVan.NTSGridColumn
    Public WithEvents tb_destaco As SytaVan.NTSGridColumn
    Public WithEvents op_commeca As SytaVan.NTSGridColumn
    Public WithEvents co_descr1 As SytaVan.NTSGridColumn
    Public WithEvents ap_luogo As SytaVan.NTSGridColumn
    Public WithEvents ap_persona As SytaVan.NTSGridColumn
    Public WithEvents op_codcena As SytaVan.NTSGridColumn
    Public WithEvents tb_descena As SytaVan.NTSGridColumn
    Public WithEvents ap_note As SytaVan.NTSGridColumn
    Public WithEvents ap_flevas As SytaVan.NTSGridColumn
    Public WithEvents ap_seqgiro As SytaVan.NTSGridColumn
    Public WithEvents ap_conferm As SytaVan.NTSGridColumn
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
End Class
