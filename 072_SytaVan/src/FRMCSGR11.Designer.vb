Partial Class FRMCSGR11
    Inherits SytaVan.FRM__CHIL

#Region "Component Designer generated code"

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCSGR11))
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
        Me.ri_codart = New SytaVan.NTSGridColumn
        Me.ar_descr = New SytaVan.NTSGridColumn
        Me.ri_quant = New SytaVan.NTSGridColumn
        Me.ri_quantfa = New SytaVan.NTSGridColumn
        Me.op_codchia = New SytaVan.NTSGridColumn
        Me.op_oggetto = New SytaVan.NTSGridColumn
        Me.op_datchia = New SytaVan.NTSGridColumn
        Me.op_codart = New SytaVan.NTSGridColumn
        Me.Desmodello = New SytaVan.NTSGridColumn
        Me.op_matric1 = New SytaVan.NTSGridColumn
        Me.op_codlead = New SytaVan.NTSGridColumn
        Me.le_descr1 = New SytaVan.NTSGridColumn
        Me.ri_mmtipork = New SytaVan.NTSGridColumn
        Me.ri_mmanno = New SytaVan.NTSGridColumn
        Me.ri_mmserie = New SytaVan.NTSGridColumn
        Me.ri_mmnumdoc = New SytaVan.NTSGridColumn
        Me.ri_mmriga = New SytaVan.NTSGridColumn
        Me.tm_datdoc = New SytaVan.NTSGridColumn
        Me.ri_tipoadde = New SytaVan.NTSGridColumn
        Me.ri_note = New SytaVan.NTSGridColumn
        Me.ri_codrica = New SytaVan.NTSGridColumn
        Me.ac_codattc = New SytaVan.NTSGridColumn
        Me.ac_oggetto = New SytaVan.NTSGridColumn
        Me.ac_codtaco = New SytaVan.NTSGridColumn
        Me.xx_codtaco = New SytaVan.NTSGridColumn
        Me.ac_opinc = New SytaVan.NTSGridColumn
        Me.xx_opinc = New SytaVan.NTSGridColumn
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
        Me.grvGraa.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ri_codart, Me.ar_descr, Me.ri_quant, Me.ri_quantfa, Me.op_codchia, Me.op_oggetto, Me.op_datchia, Me.op_codart, Me.Desmodello, Me.op_matric1, Me.op_codlead, Me.le_descr1, Me.ri_mmtipork, Me.ri_mmanno, Me.ri_mmserie, Me.ri_mmnumdoc, Me.ri_mmriga, Me.tm_datdoc, Me.ri_tipoadde, Me.ri_note, Me.ri_codrica, Me.ac_codattc, Me.ac_oggetto, Me.ac_codtaco, Me.xx_codtaco, Me.ac_opinc, Me.xx_opinc})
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
        'ri_codart
        '
        Me.ri_codart.AppearanceCell.Options.UseBackColor = True
        Me.ri_codart.AppearanceCell.Options.UseTextOptions = True
        Me.ri_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_codart.Caption = "Articolo (ricambio)"
        Me.ri_codart.Enabled = True
        Me.ri_codart.FieldName = "ri_codart"
        Me.ri_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_codart.Name = "ri_codart"
        Me.ri_codart.NTSRepositoryComboBox = Nothing
        Me.ri_codart.NTSRepositoryItemCheck = Nothing
        Me.ri_codart.NTSRepositoryItemMemo = Nothing
        Me.ri_codart.NTSRepositoryItemText = Nothing
        Me.ri_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ri_codart.OptionsFilter.AllowFilter = False
        Me.ri_codart.Visible = True
        Me.ri_codart.VisibleIndex = 0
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
        Me.ar_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_descr.OptionsFilter.AllowFilter = False
        Me.ar_descr.Visible = True
        Me.ar_descr.VisibleIndex = 1
        '
        'ri_quant
        '
        Me.ri_quant.AppearanceCell.Options.UseBackColor = True
        Me.ri_quant.AppearanceCell.Options.UseTextOptions = True
        Me.ri_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_quant.Caption = "Quantità"
        Me.ri_quant.Enabled = True
        Me.ri_quant.FieldName = "ri_quant"
        Me.ri_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_quant.Name = "ri_quant"
        Me.ri_quant.NTSRepositoryComboBox = Nothing
        Me.ri_quant.NTSRepositoryItemCheck = Nothing
        Me.ri_quant.NTSRepositoryItemMemo = Nothing
        Me.ri_quant.NTSRepositoryItemText = Nothing
        Me.ri_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ri_quant.OptionsFilter.AllowFilter = False
        Me.ri_quant.Visible = True
        Me.ri_quant.VisibleIndex = 2
        '
        'ri_quantfa
        '
        Me.ri_quantfa.AppearanceCell.Options.UseBackColor = True
        Me.ri_quantfa.AppearanceCell.Options.UseTextOptions = True
        Me.ri_quantfa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_quantfa.Caption = "Quantità fatt."
        Me.ri_quantfa.Enabled = True
        Me.ri_quantfa.FieldName = "ri_quantfa"
        Me.ri_quantfa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_quantfa.Name = "ri_quantfa"
        Me.ri_quantfa.NTSRepositoryComboBox = Nothing
        Me.ri_quantfa.NTSRepositoryItemCheck = Nothing
        Me.ri_quantfa.NTSRepositoryItemMemo = Nothing
        Me.ri_quantfa.NTSRepositoryItemText = Nothing
        Me.ri_quantfa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ri_quantfa.OptionsFilter.AllowFilter = False
        Me.ri_quantfa.Visible = True
        Me.ri_quantfa.VisibleIndex = 3
        '
        'op_codchia
        '
        Me.op_codchia.AppearanceCell.Options.UseBackColor = True
        Me.op_codchia.AppearanceCell.Options.UseTextOptions = True
        Me.op_codchia.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_codchia.Caption = "ID chiamata"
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
        Me.op_oggetto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        'op_datchia
        '
        Me.op_datchia.AppearanceCell.Options.UseBackColor = True
        Me.op_datchia.AppearanceCell.Options.UseTextOptions = True
        Me.op_datchia.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_datchia.Caption = "Data chiamata"
        Me.op_datchia.Enabled = True
        Me.op_datchia.FieldName = "op_datchia"
        Me.op_datchia.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_datchia.Name = "op_datchia"
        Me.op_datchia.NTSRepositoryComboBox = Nothing
        Me.op_datchia.NTSRepositoryItemCheck = Nothing
        Me.op_datchia.NTSRepositoryItemMemo = Nothing
        Me.op_datchia.NTSRepositoryItemText = Nothing
        Me.op_datchia.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.op_datchia.OptionsFilter.AllowFilter = False
        Me.op_datchia.Visible = True
        Me.op_datchia.VisibleIndex = 6
        '
        'op_codart
        '
        Me.op_codart.AppearanceCell.Options.UseBackColor = True
        Me.op_codart.AppearanceCell.Options.UseTextOptions = True
        Me.op_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_codart.Caption = "Modello"
        Me.op_codart.Enabled = True
        Me.op_codart.FieldName = "op_codart"
        Me.op_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_codart.Name = "op_codart"
        Me.op_codart.NTSRepositoryComboBox = Nothing
        Me.op_codart.NTSRepositoryItemCheck = Nothing
        Me.op_codart.NTSRepositoryItemMemo = Nothing
        Me.op_codart.NTSRepositoryItemText = Nothing
        Me.op_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.op_codart.OptionsFilter.AllowFilter = False
        Me.op_codart.Visible = True
        Me.op_codart.VisibleIndex = 7
        '
        'Desmodello
        '
        Me.Desmodello.AppearanceCell.Options.UseBackColor = True
        Me.Desmodello.AppearanceCell.Options.UseTextOptions = True
        Me.Desmodello.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.Desmodello.Caption = "Descr. modello"
        Me.Desmodello.Enabled = True
        Me.Desmodello.FieldName = "Desmodello"
        Me.Desmodello.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.Desmodello.Name = "Desmodello"
        Me.Desmodello.NTSRepositoryComboBox = Nothing
        Me.Desmodello.NTSRepositoryItemCheck = Nothing
        Me.Desmodello.NTSRepositoryItemMemo = Nothing
        Me.Desmodello.NTSRepositoryItemText = Nothing
        Me.Desmodello.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.Desmodello.OptionsFilter.AllowFilter = False
        Me.Desmodello.Visible = True
        Me.Desmodello.VisibleIndex = 8
        '
        'op_matric1
        '
        Me.op_matric1.AppearanceCell.Options.UseBackColor = True
        Me.op_matric1.AppearanceCell.Options.UseTextOptions = True
        Me.op_matric1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_matric1.Caption = "Matricola"
        Me.op_matric1.Enabled = True
        Me.op_matric1.FieldName = "op_matric1"
        Me.op_matric1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_matric1.Name = "op_matric1"
        Me.op_matric1.NTSRepositoryComboBox = Nothing
        Me.op_matric1.NTSRepositoryItemCheck = Nothing
        Me.op_matric1.NTSRepositoryItemMemo = Nothing
        Me.op_matric1.NTSRepositoryItemText = Nothing
        Me.op_matric1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.op_matric1.OptionsFilter.AllowFilter = False
        Me.op_matric1.Visible = True
        Me.op_matric1.VisibleIndex = 9
        '
        'op_codlead
        '
        Me.op_codlead.AppearanceCell.Options.UseBackColor = True
        Me.op_codlead.AppearanceCell.Options.UseTextOptions = True
        Me.op_codlead.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_codlead.Caption = "Lead"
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
        Me.op_codlead.VisibleIndex = 10
        '
        'le_descr1
        '
        Me.le_descr1.AppearanceCell.Options.UseBackColor = True
        Me.le_descr1.AppearanceCell.Options.UseTextOptions = True
        Me.le_descr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.le_descr1.Caption = "Descr. Lead"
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
        Me.le_descr1.VisibleIndex = 11
        '
        'ri_mmtipork
        '
        Me.ri_mmtipork.AppearanceCell.Options.UseBackColor = True
        Me.ri_mmtipork.AppearanceCell.Options.UseTextOptions = True
        Me.ri_mmtipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_mmtipork.Caption = "Tipo documento"
        Me.ri_mmtipork.Enabled = True
        Me.ri_mmtipork.FieldName = "ri_mmtipork"
        Me.ri_mmtipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_mmtipork.Name = "ri_mmtipork"
        Me.ri_mmtipork.NTSRepositoryComboBox = Nothing
        Me.ri_mmtipork.NTSRepositoryItemCheck = Nothing
        Me.ri_mmtipork.NTSRepositoryItemMemo = Nothing
        Me.ri_mmtipork.NTSRepositoryItemText = Nothing
        Me.ri_mmtipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ri_mmtipork.OptionsFilter.AllowFilter = False
        Me.ri_mmtipork.Visible = True
        Me.ri_mmtipork.VisibleIndex = 12
        '
        'ri_mmanno
        '
        Me.ri_mmanno.AppearanceCell.Options.UseBackColor = True
        Me.ri_mmanno.AppearanceCell.Options.UseTextOptions = True
        Me.ri_mmanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_mmanno.Caption = "Anno doc."
        Me.ri_mmanno.Enabled = True
        Me.ri_mmanno.FieldName = "ri_mmanno"
        Me.ri_mmanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_mmanno.Name = "ri_mmanno"
        Me.ri_mmanno.NTSRepositoryComboBox = Nothing
        Me.ri_mmanno.NTSRepositoryItemCheck = Nothing
        Me.ri_mmanno.NTSRepositoryItemMemo = Nothing
        Me.ri_mmanno.NTSRepositoryItemText = Nothing
        Me.ri_mmanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ri_mmanno.OptionsFilter.AllowFilter = False
        Me.ri_mmanno.Visible = True
        Me.ri_mmanno.VisibleIndex = 13
        '
        'ri_mmserie
        '
        Me.ri_mmserie.AppearanceCell.Options.UseBackColor = True
        Me.ri_mmserie.AppearanceCell.Options.UseTextOptions = True
        Me.ri_mmserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_mmserie.Caption = "Serie doc."
        Me.ri_mmserie.Enabled = True
        Me.ri_mmserie.FieldName = "ri_mmserie"
        Me.ri_mmserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_mmserie.Name = "ri_mmserie"
        Me.ri_mmserie.NTSRepositoryComboBox = Nothing
        Me.ri_mmserie.NTSRepositoryItemCheck = Nothing
        Me.ri_mmserie.NTSRepositoryItemMemo = Nothing
        Me.ri_mmserie.NTSRepositoryItemText = Nothing
        Me.ri_mmserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ri_mmserie.OptionsFilter.AllowFilter = False
        Me.ri_mmserie.Visible = True
        Me.ri_mmserie.VisibleIndex = 14
        '
        'ri_mmnumdoc
        '
        Me.ri_mmnumdoc.AppearanceCell.Options.UseBackColor = True
        Me.ri_mmnumdoc.AppearanceCell.Options.UseTextOptions = True
        Me.ri_mmnumdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_mmnumdoc.Caption = "Numero doc."
        Me.ri_mmnumdoc.Enabled = True
        Me.ri_mmnumdoc.FieldName = "ri_mmnumdoc"
        Me.ri_mmnumdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_mmnumdoc.Name = "ri_mmnumdoc"
        Me.ri_mmnumdoc.NTSRepositoryComboBox = Nothing
        Me.ri_mmnumdoc.NTSRepositoryItemCheck = Nothing
        Me.ri_mmnumdoc.NTSRepositoryItemMemo = Nothing
        Me.ri_mmnumdoc.NTSRepositoryItemText = Nothing
        Me.ri_mmnumdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ri_mmnumdoc.OptionsFilter.AllowFilter = False
        Me.ri_mmnumdoc.Visible = True
        Me.ri_mmnumdoc.VisibleIndex = 15
        '
        'ri_mmriga
        '
        Me.ri_mmriga.AppearanceCell.Options.UseBackColor = True
        Me.ri_mmriga.AppearanceCell.Options.UseTextOptions = True
        Me.ri_mmriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_mmriga.Caption = "Riga doc."
        Me.ri_mmriga.Enabled = True
        Me.ri_mmriga.FieldName = "ri_mmriga"
        Me.ri_mmriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_mmriga.Name = "ri_mmriga"
        Me.ri_mmriga.NTSRepositoryComboBox = Nothing
        Me.ri_mmriga.NTSRepositoryItemCheck = Nothing
        Me.ri_mmriga.NTSRepositoryItemMemo = Nothing
        Me.ri_mmriga.NTSRepositoryItemText = Nothing
        Me.ri_mmriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ri_mmriga.OptionsFilter.AllowFilter = False
        Me.ri_mmriga.Visible = True
        Me.ri_mmriga.VisibleIndex = 16
        '
        'tm_datdoc
        '
        Me.tm_datdoc.AppearanceCell.Options.UseBackColor = True
        Me.tm_datdoc.AppearanceCell.Options.UseTextOptions = True
        Me.tm_datdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_datdoc.Caption = "Data doc."
        Me.tm_datdoc.Enabled = True
        Me.tm_datdoc.FieldName = "tm_datdoc"
        Me.tm_datdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_datdoc.Name = "tm_datdoc"
        Me.tm_datdoc.NTSRepositoryComboBox = Nothing
        Me.tm_datdoc.NTSRepositoryItemCheck = Nothing
        Me.tm_datdoc.NTSRepositoryItemMemo = Nothing
        Me.tm_datdoc.NTSRepositoryItemText = Nothing
        Me.tm_datdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_datdoc.OptionsFilter.AllowFilter = False
        Me.tm_datdoc.Visible = True
        Me.tm_datdoc.VisibleIndex = 17
        '
        'ri_tipoadde
        '
        Me.ri_tipoadde.AppearanceCell.Options.UseBackColor = True
        Me.ri_tipoadde.AppearanceCell.Options.UseTextOptions = True
        Me.ri_tipoadde.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_tipoadde.Caption = "Tipo add. riga"
        Me.ri_tipoadde.Enabled = True
        Me.ri_tipoadde.FieldName = "ri_tipoadde"
        Me.ri_tipoadde.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_tipoadde.Name = "ri_tipoadde"
        Me.ri_tipoadde.NTSRepositoryComboBox = Nothing
        Me.ri_tipoadde.NTSRepositoryItemCheck = Nothing
        Me.ri_tipoadde.NTSRepositoryItemMemo = Nothing
        Me.ri_tipoadde.NTSRepositoryItemText = Nothing
        Me.ri_tipoadde.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ri_tipoadde.OptionsFilter.AllowFilter = False
        Me.ri_tipoadde.Visible = True
        Me.ri_tipoadde.VisibleIndex = 18
        '
        'ri_note
        '
        Me.ri_note.AppearanceCell.Options.UseBackColor = True
        Me.ri_note.AppearanceCell.Options.UseTextOptions = True
        Me.ri_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_note.Caption = "Note"
        Me.ri_note.Enabled = True
        Me.ri_note.FieldName = "ri_note"
        Me.ri_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_note.Name = "ri_note"
        Me.ri_note.NTSRepositoryComboBox = Nothing
        Me.ri_note.NTSRepositoryItemCheck = Nothing
        Me.ri_note.NTSRepositoryItemMemo = Nothing
        Me.ri_note.NTSRepositoryItemText = Nothing
        Me.ri_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ri_note.OptionsFilter.AllowFilter = False
        Me.ri_note.Visible = True
        Me.ri_note.VisibleIndex = 19
        '
        'ri_codrica
        '
        Me.ri_codrica.AppearanceCell.Options.UseBackColor = True
        Me.ri_codrica.AppearanceCell.Options.UseTextOptions = True
        Me.ri_codrica.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ri_codrica.Caption = "ri_codrica"
        Me.ri_codrica.Enabled = True
        Me.ri_codrica.FieldName = "ri_codrica"
        Me.ri_codrica.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_codrica.Name = "ri_codrica"
        Me.ri_codrica.NTSRepositoryComboBox = Nothing
        Me.ri_codrica.NTSRepositoryItemCheck = Nothing
        Me.ri_codrica.NTSRepositoryItemMemo = Nothing
        Me.ri_codrica.NTSRepositoryItemText = Nothing
        Me.ri_codrica.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ri_codrica.OptionsFilter.AllowFilter = False
        '
        'ac_codattc
        '
        Me.ac_codattc.AppearanceCell.Options.UseBackColor = True
        Me.ac_codattc.AppearanceCell.Options.UseTextOptions = True
        Me.ac_codattc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ac_codattc.Caption = "ID attività eseguita"
        Me.ac_codattc.Enabled = True
        Me.ac_codattc.FieldName = "ac_codattc"
        Me.ac_codattc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ac_codattc.Name = "ac_codattc"
        Me.ac_codattc.NTSRepositoryComboBox = Nothing
        Me.ac_codattc.NTSRepositoryItemCheck = Nothing
        Me.ac_codattc.NTSRepositoryItemMemo = Nothing
        Me.ac_codattc.NTSRepositoryItemText = Nothing
        Me.ac_codattc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ac_codattc.OptionsFilter.AllowFilter = False
        Me.ac_codattc.Visible = True
        Me.ac_codattc.VisibleIndex = 20
        '
        'ac_oggetto
        '
        Me.ac_oggetto.AppearanceCell.Options.UseBackColor = True
        Me.ac_oggetto.AppearanceCell.Options.UseTextOptions = True
        Me.ac_oggetto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ac_oggetto.Caption = "Oggetto attività"
        Me.ac_oggetto.Enabled = True
        Me.ac_oggetto.FieldName = "ac_oggetto"
        Me.ac_oggetto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ac_oggetto.Name = "ac_oggetto"
        Me.ac_oggetto.NTSRepositoryComboBox = Nothing
        Me.ac_oggetto.NTSRepositoryItemCheck = Nothing
        Me.ac_oggetto.NTSRepositoryItemMemo = Nothing
        Me.ac_oggetto.NTSRepositoryItemText = Nothing
        Me.ac_oggetto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ac_oggetto.OptionsFilter.AllowFilter = False
        Me.ac_oggetto.Visible = True
        Me.ac_oggetto.VisibleIndex = 21
        '
        'ac_codtaco
        '
        Me.ac_codtaco.AppearanceCell.Options.UseBackColor = True
        Me.ac_codtaco.AppearanceCell.Options.UseTextOptions = True
        Me.ac_codtaco.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ac_codtaco.Caption = "Tipo attività"
        Me.ac_codtaco.Enabled = True
        Me.ac_codtaco.FieldName = "ac_codtaco"
        Me.ac_codtaco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ac_codtaco.Name = "ac_codtaco"
        Me.ac_codtaco.NTSRepositoryComboBox = Nothing
        Me.ac_codtaco.NTSRepositoryItemCheck = Nothing
        Me.ac_codtaco.NTSRepositoryItemMemo = Nothing
        Me.ac_codtaco.NTSRepositoryItemText = Nothing
        Me.ac_codtaco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ac_codtaco.OptionsFilter.AllowFilter = False
        Me.ac_codtaco.Visible = True
        Me.ac_codtaco.VisibleIndex = 22
        '
        'xx_codtaco
        '
        Me.xx_codtaco.AppearanceCell.Options.UseBackColor = True
        Me.xx_codtaco.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codtaco.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codtaco.Caption = "Descr. Tipo attività"
        Me.xx_codtaco.Enabled = True
        Me.xx_codtaco.FieldName = "xx_codtaco"
        Me.xx_codtaco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codtaco.Name = "xx_codtaco"
        Me.xx_codtaco.NTSRepositoryComboBox = Nothing
        Me.xx_codtaco.NTSRepositoryItemCheck = Nothing
        Me.xx_codtaco.NTSRepositoryItemMemo = Nothing
        Me.xx_codtaco.NTSRepositoryItemText = Nothing
        Me.xx_codtaco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codtaco.OptionsFilter.AllowFilter = False
        Me.xx_codtaco.Visible = True
        Me.xx_codtaco.VisibleIndex = 23
        '
        'ac_opinc
        '
        Me.ac_opinc.AppearanceCell.Options.UseBackColor = True
        Me.ac_opinc.AppearanceCell.Options.UseTextOptions = True
        Me.ac_opinc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ac_opinc.Caption = "Op. incaricato"
        Me.ac_opinc.Enabled = True
        Me.ac_opinc.FieldName = "ac_opinc"
        Me.ac_opinc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ac_opinc.Name = "ac_opinc"
        Me.ac_opinc.NTSRepositoryComboBox = Nothing
        Me.ac_opinc.NTSRepositoryItemCheck = Nothing
        Me.ac_opinc.NTSRepositoryItemMemo = Nothing
        Me.ac_opinc.NTSRepositoryItemText = Nothing
        Me.ac_opinc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ac_opinc.OptionsFilter.AllowFilter = False
        Me.ac_opinc.Visible = True
        Me.ac_opinc.VisibleIndex = 24
        '
        'xx_opinc
        '
        Me.xx_opinc.AppearanceCell.Options.UseBackColor = True
        Me.xx_opinc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_opinc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_opinc.Caption = "Descr. Op. incaricato"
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
        Me.xx_opinc.VisibleIndex = 25
        '
        'FRMCSGR11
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
        Me.Name = "FRMCSGR11"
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

    Public WithEvents NtsBarManager1 As NTSBarManager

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
    Public WithEvents ac_oggetto As SytaVan.NTSGridColumn
    Public WithEvents ac_codtaco As SytaVan.NTSGridColumn
    Public WithEvents xx_codtaco As SytaVan.NTSGridColumn
    Public WithEvents ac_opinc As SytaVan.NTSGridColumn
    Public WithEvents xx_opinc As SytaVan.NTSGridColumn
    Public WithEvents ri_codart As SytaVan.NTSGridColumn
    Public WithEvents ar_descr As SytaVan.NTSGridColumn
    Public WithEvents ri_quant As SytaVan.NTSGridColumn
    Public WithEvents ri_quantfa As SytaVan.NTSGridColumn
    Public WithEvents op_codchia As SytaVan.NTSGridColumn
    Public WithEvents op_oggetto As SytaVan.NTSGridColumn
    Public WithEvents op_datchia As SytaVan.NTSGridColumn
    Public WithEvents op_codart As SytaVan.NTSGridColumn
    Public WithEvents Desmodello As SytaVan.NTSGridColumn
    Public WithEvents op_matric1 As SytaVan.NTSGridColumn
    Public WithEvents op_codlead As SytaVan.NTSGridColumn
    Public WithEvents le_descr1 As SytaVan.NTSGridColumn
    Public WithEvents ri_mmtipork As SytaVan.NTSGridColumn
    Public WithEvents ri_mmanno As SytaVan.NTSGridColumn
    Public WithEvents ri_mmserie As SytaVan.NTSGridColumn
    Public WithEvents ri_mmnumdoc As SytaVan.NTSGridColumn
    Public WithEvents ri_mmriga As SytaVan.NTSGridColumn
    Public WithEvents tm_datdoc As SytaVan.NTSGridColumn
    Public WithEvents ri_tipoadde As SytaVan.NTSGridColumn
    Public WithEvents ri_note As SytaVan.NTSGridColumn
    Public WithEvents ri_codrica As SytaVan.NTSGridColumn
    Public WithEvents ac_codattc As SytaVan.NTSGridColumn
    Public WithEvents tlbStrumenti As NTSBarSubItem

#End Region

End Class
