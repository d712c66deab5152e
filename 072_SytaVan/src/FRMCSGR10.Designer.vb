Partial Class FRMCSGR10
    Inherits FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCSGR10))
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
        Me.nnr_codart = New SytaVan.NTSGridColumn
        Me.ar_descr = New SytaVan.NTSGridColumn
        Me.nnr_matric = New SytaVan.NTSGridColumn
        Me.nnc_numcontr = New SytaVan.NTSGridColumn
        Me.nnc_datascan = New SytaVan.NTSGridColumn
        Me.nnc_conto = New SytaVan.NTSGridColumn
        Me.an_descr1 = New SytaVan.NTSGridColumn
        Me.nnc_status = New SytaVan.NTSGridColumn
        Me.nnr_datadec = New SytaVan.NTSGridColumn
        Me.nnr_datascad = New SytaVan.NTSGridColumn
        Me.xx_canoneint = New SytaVan.NTSGridColumn
        Me.xx_canoneper = New SytaVan.NTSGridColumn
        Me.nnr_percorr = New SytaVan.NTSGridColumn
        Me.nnr_annocorr = New SytaVan.NTSGridColumn
        Me.nnc_note = New SytaVan.NTSGridColumn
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
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(CType(0, DevExpress.XtraBars.BarLinkUserDefines), False, Me.tlbZoom, False), New DevExpress.XtraBars.LinkPersistInfo(CType(0, DevExpress.XtraBars.BarLinkUserDefines), False, Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.lbCodlead.Location = New System.Drawing.Point(5, 26)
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
        Me.grvGraa.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.nnr_codart, Me.ar_descr, Me.nnr_matric, Me.nnc_numcontr, Me.nnc_datascan, Me.nnc_conto, Me.an_descr1, Me.nnc_status, Me.nnr_datadec, Me.nnr_datascad, Me.xx_canoneint, Me.xx_canoneper, Me.nnr_percorr, Me.nnr_annocorr, Me.nnc_note})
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
        'nnr_codart
        '
        Me.nnr_codart.AppearanceCell.Options.UseBackColor = True
        Me.nnr_codart.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_codart.Caption = "Articolo"
        Me.nnr_codart.Enabled = True
        Me.nnr_codart.FieldName = "nnr_codart"
        Me.nnr_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_codart.Name = "nnr_codart"
        Me.nnr_codart.NTSRepositoryComboBox = Nothing
        Me.nnr_codart.NTSRepositoryItemCheck = Nothing
        Me.nnr_codart.NTSRepositoryItemMemo = Nothing
        Me.nnr_codart.NTSRepositoryItemText = Nothing
        Me.nnr_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.nnr_codart.OptionsFilter.AllowFilter = False
        Me.nnr_codart.Visible = True
        Me.nnr_codart.VisibleIndex = 0
        '
        'ar_descr
        '
        Me.ar_descr.AppearanceCell.Options.UseBackColor = True
        Me.ar_descr.AppearanceCell.Options.UseTextOptions = True
        Me.ar_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ar_descr.Caption = "Descr. articolo"
        Me.ar_descr.Enabled = True
        Me.ar_descr.FieldName = "ar_descr"
        Me.ar_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_descr.Name = "ar_descr"
        Me.ar_descr.NTSRepositoryComboBox = Nothing
        Me.ar_descr.NTSRepositoryItemCheck = Nothing
        Me.ar_descr.NTSRepositoryItemMemo = Nothing
        Me.ar_descr.NTSRepositoryItemText = Nothing
        Me.ar_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ar_descr.OptionsFilter.AllowFilter = False
        Me.ar_descr.Visible = True
        Me.ar_descr.VisibleIndex = 1
        '
        'nnr_matric
        '
        Me.nnr_matric.AppearanceCell.Options.UseBackColor = True
        Me.nnr_matric.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_matric.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_matric.Caption = "Matricola"
        Me.nnr_matric.Enabled = True
        Me.nnr_matric.FieldName = "nnr_matric"
        Me.nnr_matric.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_matric.Name = "nnr_matric"
        Me.nnr_matric.NTSRepositoryComboBox = Nothing
        Me.nnr_matric.NTSRepositoryItemCheck = Nothing
        Me.nnr_matric.NTSRepositoryItemMemo = Nothing
        Me.nnr_matric.NTSRepositoryItemText = Nothing
        Me.nnr_matric.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.nnr_matric.OptionsFilter.AllowFilter = False
        Me.nnr_matric.Visible = True
        Me.nnr_matric.VisibleIndex = 2
        '
        'nnc_numcontr
        '
        Me.nnc_numcontr.AppearanceCell.Options.UseBackColor = True
        Me.nnc_numcontr.AppearanceCell.Options.UseTextOptions = True
        Me.nnc_numcontr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnc_numcontr.Caption = "ID contratto"
        Me.nnc_numcontr.Enabled = True
        Me.nnc_numcontr.FieldName = "nnc_numcontr"
        Me.nnc_numcontr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnc_numcontr.Name = "nnc_numcontr"
        Me.nnc_numcontr.NTSRepositoryComboBox = Nothing
        Me.nnc_numcontr.NTSRepositoryItemCheck = Nothing
        Me.nnc_numcontr.NTSRepositoryItemMemo = Nothing
        Me.nnc_numcontr.NTSRepositoryItemText = Nothing
        Me.nnc_numcontr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.nnc_numcontr.OptionsFilter.AllowFilter = False
        Me.nnc_numcontr.Visible = True
        Me.nnc_numcontr.VisibleIndex = 3
        '
        'nnc_datascan
        '
        Me.nnc_datascan.AppearanceCell.Options.UseBackColor = True
        Me.nnc_datascan.AppearanceCell.Options.UseTextOptions = True
        Me.nnc_datascan.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnc_datascan.Caption = "Data scad contr."
        Me.nnc_datascan.Enabled = True
        Me.nnc_datascan.FieldName = "nnc_datascan"
        Me.nnc_datascan.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnc_datascan.Name = "nnc_datascan"
        Me.nnc_datascan.NTSRepositoryComboBox = Nothing
        Me.nnc_datascan.NTSRepositoryItemCheck = Nothing
        Me.nnc_datascan.NTSRepositoryItemMemo = Nothing
        Me.nnc_datascan.NTSRepositoryItemText = Nothing
        Me.nnc_datascan.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.nnc_datascan.OptionsFilter.AllowFilter = False
        Me.nnc_datascan.Visible = True
        Me.nnc_datascan.VisibleIndex = 4
        '
        'nnc_conto
        '
        Me.nnc_conto.AppearanceCell.Options.UseBackColor = True
        Me.nnc_conto.AppearanceCell.Options.UseTextOptions = True
        Me.nnc_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnc_conto.Caption = "Conto"
        Me.nnc_conto.Enabled = True
        Me.nnc_conto.FieldName = "nnc_conto"
        Me.nnc_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnc_conto.Name = "nnc_conto"
        Me.nnc_conto.NTSRepositoryComboBox = Nothing
        Me.nnc_conto.NTSRepositoryItemCheck = Nothing
        Me.nnc_conto.NTSRepositoryItemMemo = Nothing
        Me.nnc_conto.NTSRepositoryItemText = Nothing
        Me.nnc_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.nnc_conto.OptionsFilter.AllowFilter = False
        Me.nnc_conto.Visible = True
        Me.nnc_conto.VisibleIndex = 5
        '
        'an_descr1
        '
        Me.an_descr1.AppearanceCell.Options.UseBackColor = True
        Me.an_descr1.AppearanceCell.Options.UseTextOptions = True
        Me.an_descr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_descr1.Caption = "Descr. conto"
        Me.an_descr1.Enabled = True
        Me.an_descr1.FieldName = "an_descr1"
        Me.an_descr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_descr1.Name = "an_descr1"
        Me.an_descr1.NTSRepositoryComboBox = Nothing
        Me.an_descr1.NTSRepositoryItemCheck = Nothing
        Me.an_descr1.NTSRepositoryItemMemo = Nothing
        Me.an_descr1.NTSRepositoryItemText = Nothing
        Me.an_descr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.an_descr1.OptionsFilter.AllowFilter = False
        Me.an_descr1.Visible = True
        Me.an_descr1.VisibleIndex = 6
        '
        'nnc_status
        '
        Me.nnc_status.AppearanceCell.Options.UseBackColor = True
        Me.nnc_status.AppearanceCell.Options.UseTextOptions = True
        Me.nnc_status.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnc_status.Caption = "Status"
        Me.nnc_status.Enabled = True
        Me.nnc_status.FieldName = "nnc_status"
        Me.nnc_status.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnc_status.Name = "nnc_status"
        Me.nnc_status.NTSRepositoryComboBox = Nothing
        Me.nnc_status.NTSRepositoryItemCheck = Nothing
        Me.nnc_status.NTSRepositoryItemMemo = Nothing
        Me.nnc_status.NTSRepositoryItemText = Nothing
        Me.nnc_status.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.nnc_status.OptionsFilter.AllowFilter = False
        Me.nnc_status.Visible = True
        Me.nnc_status.VisibleIndex = 7
        '
        'nnr_datadec
        '
        Me.nnr_datadec.AppearanceCell.Options.UseBackColor = True
        Me.nnr_datadec.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_datadec.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_datadec.Caption = "Data decorr."
        Me.nnr_datadec.Enabled = True
        Me.nnr_datadec.FieldName = "nnr_datadec"
        Me.nnr_datadec.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_datadec.Name = "nnr_datadec"
        Me.nnr_datadec.NTSRepositoryComboBox = Nothing
        Me.nnr_datadec.NTSRepositoryItemCheck = Nothing
        Me.nnr_datadec.NTSRepositoryItemMemo = Nothing
        Me.nnr_datadec.NTSRepositoryItemText = Nothing
        Me.nnr_datadec.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.nnr_datadec.OptionsFilter.AllowFilter = False
        Me.nnr_datadec.Visible = True
        Me.nnr_datadec.VisibleIndex = 8
        '
        'nnr_datascad
        '
        Me.nnr_datascad.AppearanceCell.Options.UseBackColor = True
        Me.nnr_datascad.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_datascad.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_datascad.Caption = "Data scad."
        Me.nnr_datascad.Enabled = True
        Me.nnr_datascad.FieldName = "nnr_datascad"
        Me.nnr_datascad.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_datascad.Name = "nnr_datascad"
        Me.nnr_datascad.NTSRepositoryComboBox = Nothing
        Me.nnr_datascad.NTSRepositoryItemCheck = Nothing
        Me.nnr_datascad.NTSRepositoryItemMemo = Nothing
        Me.nnr_datascad.NTSRepositoryItemText = Nothing
        Me.nnr_datascad.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.nnr_datascad.OptionsFilter.AllowFilter = False
        Me.nnr_datascad.Visible = True
        Me.nnr_datascad.VisibleIndex = 9
        '
        'xx_canoneint
        '
        Me.xx_canoneint.AppearanceCell.Options.UseBackColor = True
        Me.xx_canoneint.AppearanceCell.Options.UseTextOptions = True
        Me.xx_canoneint.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_canoneint.Caption = "Canone int. per."
        Me.xx_canoneint.Enabled = True
        Me.xx_canoneint.FieldName = "xx_canoneint"
        Me.xx_canoneint.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_canoneint.Name = "xx_canoneint"
        Me.xx_canoneint.NTSRepositoryComboBox = Nothing
        Me.xx_canoneint.NTSRepositoryItemCheck = Nothing
        Me.xx_canoneint.NTSRepositoryItemMemo = Nothing
        Me.xx_canoneint.NTSRepositoryItemText = Nothing
        Me.xx_canoneint.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_canoneint.OptionsFilter.AllowFilter = False
        Me.xx_canoneint.Visible = True
        Me.xx_canoneint.VisibleIndex = 10
        '
        'xx_canoneper
        '
        Me.xx_canoneper.AppearanceCell.Options.UseBackColor = True
        Me.xx_canoneper.AppearanceCell.Options.UseTextOptions = True
        Me.xx_canoneper.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_canoneper.Caption = "Canone per. cor."
        Me.xx_canoneper.Enabled = True
        Me.xx_canoneper.FieldName = "xx_canoneper"
        Me.xx_canoneper.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_canoneper.Name = "xx_canoneper"
        Me.xx_canoneper.NTSRepositoryComboBox = Nothing
        Me.xx_canoneper.NTSRepositoryItemCheck = Nothing
        Me.xx_canoneper.NTSRepositoryItemMemo = Nothing
        Me.xx_canoneper.NTSRepositoryItemText = Nothing
        Me.xx_canoneper.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_canoneper.OptionsFilter.AllowFilter = False
        Me.xx_canoneper.Visible = True
        Me.xx_canoneper.VisibleIndex = 11
        '
        'nnr_percorr
        '
        Me.nnr_percorr.AppearanceCell.Options.UseBackColor = True
        Me.nnr_percorr.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_percorr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_percorr.Caption = "Periodo"
        Me.nnr_percorr.Enabled = True
        Me.nnr_percorr.FieldName = "nnr_percorr"
        Me.nnr_percorr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_percorr.Name = "nnr_percorr"
        Me.nnr_percorr.NTSRepositoryComboBox = Nothing
        Me.nnr_percorr.NTSRepositoryItemCheck = Nothing
        Me.nnr_percorr.NTSRepositoryItemMemo = Nothing
        Me.nnr_percorr.NTSRepositoryItemText = Nothing
        Me.nnr_percorr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.nnr_percorr.OptionsFilter.AllowFilter = False
        Me.nnr_percorr.Visible = True
        Me.nnr_percorr.VisibleIndex = 12
        '
        'nnr_annocorr
        '
        Me.nnr_annocorr.AppearanceCell.Options.UseBackColor = True
        Me.nnr_annocorr.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_annocorr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_annocorr.Caption = "Anno"
        Me.nnr_annocorr.Enabled = True
        Me.nnr_annocorr.FieldName = "nnr_annocorr"
        Me.nnr_annocorr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_annocorr.Name = "nnr_annocorr"
        Me.nnr_annocorr.NTSRepositoryComboBox = Nothing
        Me.nnr_annocorr.NTSRepositoryItemCheck = Nothing
        Me.nnr_annocorr.NTSRepositoryItemMemo = Nothing
        Me.nnr_annocorr.NTSRepositoryItemText = Nothing
        Me.nnr_annocorr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.nnr_annocorr.OptionsFilter.AllowFilter = False
        Me.nnr_annocorr.Visible = True
        Me.nnr_annocorr.VisibleIndex = 13
        '
        'nnc_note
        '
        Me.nnc_note.AppearanceCell.Options.UseBackColor = True
        Me.nnc_note.AppearanceCell.Options.UseTextOptions = True
        Me.nnc_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnc_note.Caption = "Note contratto"
        Me.nnc_note.Enabled = True
        Me.nnc_note.FieldName = "nnc_note"
        Me.nnc_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnc_note.Name = "nnc_note"
        Me.nnc_note.NTSRepositoryComboBox = Nothing
        Me.nnc_note.NTSRepositoryItemCheck = Nothing
        Me.nnc_note.NTSRepositoryItemMemo = Nothing
        Me.nnc_note.NTSRepositoryItemText = Nothing
        Me.nnc_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.nnc_note.OptionsFilter.AllowFilter = False
        Me.nnc_note.Visible = True
        Me.nnc_note.VisibleIndex = 14
        '
        'FRMCSGR10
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
        Me.Name = "FRMCSGR10"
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
    Public WithEvents nnr_codart As SytaVan.NTSGridColumn
    Public WithEvents ar_descr As SytaVan.NTSGridColumn
    Public WithEvents nnr_matric As SytaVan.NTSGridColumn
    Public WithEvents nnc_numcontr As SytaVan.NTSGridColumn
    Public WithEvents nnc_datascan As SytaVan.NTSGridColumn
    Public WithEvents nnc_conto As SytaVan.NTSGridColumn
    Public WithEvents an_descr1 As SytaVan.NTSGridColumn
    Public WithEvents nnc_status As SytaVan.NTSGridColumn
    Public WithEvents nnr_datadec As SytaVan.NTSGridColumn
    Public WithEvents nnr_datascad As SytaVan.NTSGridColumn
    Public WithEvents xx_canoneint As SytaVan.NTSGridColumn
    Public WithEvents xx_canoneper As SytaVan.NTSGridColumn
    Public WithEvents nnr_percorr As SytaVan.NTSGridColumn
    Public WithEvents nnr_annocorr As SytaVan.NTSGridColumn
    Public WithEvents nnc_note As SytaVan.NTSGridColumn
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem

End Class
