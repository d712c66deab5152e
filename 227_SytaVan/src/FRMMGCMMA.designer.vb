Partial Class FRMMGCMMA
    Inherits SytaVan.FRM__CHIL

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbEsegui As SytaVan.NTSBarButtonItem
    Public WithEvents fmAttenzione As SytaVan.NTSGroupBox
    Public WithEvents lbTesto As SytaVan.NTSLabel
    Public WithEvents edSerie As SytaVan.NTSTextBoxStr
    Public WithEvents lbDanord As SytaVan.NTSLabel
    Public WithEvents lbAnno As SytaVan.NTSLabel
    Public WithEvents edAnumord As SytaVan.NTSTextBoxNum
    Public WithEvents lbAnord As SytaVan.NTSLabel
    Public WithEvents edDanumord As SytaVan.NTSTextBoxNum
    Public WithEvents edAnno As SytaVan.NTSTextBoxNum
    Public WithEvents fmDoccan As SytaVan.NTSGroupBox
    Public WithEvents lbOrdine As SytaVan.NTSLabel
    Public WithEvents ckDdteme As SytaVan.NTSCheckBox
    Public WithEvents ckCoreme As SytaVan.NTSCheckBox
    Public WithEvents ckFatdie As SytaVan.NTSCheckBox
    Public WithEvents ckFatimr As SytaVan.NTSCheckBox
    Public WithEvents ckDdtric As SytaVan.NTSCheckBox
    Public WithEvents ckNotace As SytaVan.NTSCheckBox
    Public WithEvents ckFatime As SytaVan.NTSCheckBox
    Public WithEvents fmFiltri As SytaVan.NTSGroupBox
    Public WithEvents lbSerie As SytaVan.NTSLabel
    Public WithEvents ckFatrfd As SytaVan.NTSCheckBox
    Public WithEvents ckNade As SytaVan.NTSCheckBox
    Public WithEvents ckNadr As SytaVan.NTSCheckBox
    Public WithEvents ckRicfis As SytaVan.NTSCheckBox
    Public WithEvents ckRierif As SytaVan.NTSCheckBox
    Public WithEvents ckFatrif As SytaVan.NTSCheckBox
    Public WithEvents ckNotade As SytaVan.NTSCheckBox
    Public WithEvents ckNotacr As SytaVan.NTSCheckBox
    Public WithEvents ckFatdir As SytaVan.NTSCheckBox
    Public WithEvents ckCarpro As SytaVan.NTSCheckBox
    Public WithEvents ckScapro As SytaVan.NTSCheckBox
    Public WithEvents ckBolmoi As SytaVan.NTSCheckBox
    Public WithEvents fmDate As SytaVan.NTSGroupBox
    Public WithEvents lbUltcanc As SytaVan.NTSLabel
    Public WithEvents lbUltagg As SytaVan.NTSLabel
    Public WithEvents edDatrif As SytaVan.NTSTextBoxData
    Public WithEvents lbDatrif As SytaVan.NTSLabel
    Public WithEvents lbDatcan As SytaVan.NTSLabel
    Public WithEvents lbDatagg As SytaVan.NTSLabel
    Public WithEvents lbTesto2 As SytaVan.NTSLabel
    Public WithEvents cbTipo As SytaVan.NTSComboBox
    Public WithEvents tlbSelAll As SytaVan.NTSBarButtonItem
    Public WithEvents tlbDesAll As SytaVan.NTSBarButtonItem
    Public WithEvents pnCheck3 As SytaVan.NTSPanel
    Public WithEvents pnCheck2 As SytaVan.NTSPanel
    Public WithEvents pnCheck1 As SytaVan.NTSPanel

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMMGCMMA))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbEsegui = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.fmAttenzione = New SytaVan.NTSGroupBox
        Me.cbTipo = New SytaVan.NTSComboBox
        Me.lbTesto = New SytaVan.NTSLabel
        Me.edAnumord = New SytaVan.NTSTextBoxNum
        Me.lbAnord = New SytaVan.NTSLabel
        Me.edDanumord = New SytaVan.NTSTextBoxNum
        Me.edAnno = New SytaVan.NTSTextBoxNum
        Me.lbDanord = New SytaVan.NTSLabel
        Me.lbAnno = New SytaVan.NTSLabel
        Me.edSerie = New SytaVan.NTSTextBoxStr
        Me.fmDoccan = New SytaVan.NTSGroupBox
        Me.ckFatrfd = New SytaVan.NTSCheckBox
        Me.ckNade = New SytaVan.NTSCheckBox
        Me.ckNadr = New SytaVan.NTSCheckBox
        Me.ckRicfis = New SytaVan.NTSCheckBox
        Me.ckRierif = New SytaVan.NTSCheckBox
        Me.ckFatrif = New SytaVan.NTSCheckBox
        Me.ckNotade = New SytaVan.NTSCheckBox
        Me.ckNotacr = New SytaVan.NTSCheckBox
        Me.ckFatdir = New SytaVan.NTSCheckBox
        Me.ckCarpro = New SytaVan.NTSCheckBox
        Me.ckScapro = New SytaVan.NTSCheckBox
        Me.ckBolmoi = New SytaVan.NTSCheckBox
        Me.ckDdteme = New SytaVan.NTSCheckBox
        Me.ckCoreme = New SytaVan.NTSCheckBox
        Me.ckFatdie = New SytaVan.NTSCheckBox
        Me.ckFatimr = New SytaVan.NTSCheckBox
        Me.ckDdtric = New SytaVan.NTSCheckBox
        Me.ckNotace = New SytaVan.NTSCheckBox
        Me.ckFatime = New SytaVan.NTSCheckBox
        Me.lbOrdine = New SytaVan.NTSLabel
        Me.fmFiltri = New SytaVan.NTSGroupBox
        Me.lbTesto2 = New SytaVan.NTSLabel
        Me.lbSerie = New SytaVan.NTSLabel
        Me.fmDate = New SytaVan.NTSGroupBox
        Me.lbDatcan = New SytaVan.NTSLabel
        Me.lbDatagg = New SytaVan.NTSLabel
        Me.lbUltcanc = New SytaVan.NTSLabel
        Me.lbUltagg = New SytaVan.NTSLabel
        Me.edDatrif = New SytaVan.NTSTextBoxData
        Me.lbDatrif = New SytaVan.NTSLabel
        Me.tlbSelAll = New SytaVan.NTSBarButtonItem
        Me.tlbDesAll = New SytaVan.NTSBarButtonItem
        Me.pnCheck1 = New SytaVan.NTSPanel
        Me.pnCheck2 = New SytaVan.NTSPanel
        Me.pnCheck3 = New SytaVan.NTSPanel
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmAttenzione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmAttenzione.SuspendLayout()
        CType(Me.cbTipo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnumord.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDanumord.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDoccan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDoccan.SuspendLayout()
        CType(Me.ckFatrfd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNade.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNadr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRicfis.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRierif.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckFatrif.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNotade.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNotacr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckFatdir.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckCarpro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckScapro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckBolmoi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDdteme.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckCoreme.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckFatdie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckFatimr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDdtric.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNotace.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckFatime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmFiltri.SuspendLayout()
        CType(Me.fmDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDate.SuspendLayout()
        CType(Me.edDatrif.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCheck1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCheck1.SuspendLayout()
        CType(Me.pnCheck2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCheck2.SuspendLayout()
        CType(Me.pnCheck3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCheck3.SuspendLayout()
        Me.SuspendLayout()
        Me.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        Me.frmAuto.Appearance.BackColor = System.Drawing.Color.Black
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbGuida, Me.tlbEsci, Me.tlbEsegui, Me.tlbSelAll, Me.tlbDesAll})
        Me.NtsBarManager1.MaxItemId = 16
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsegui), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelAll, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDesAll), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        Me.tlbEsegui.Caption = "Esegui"
        Me.tlbEsegui.Glyph = CType(resources.GetObject("tlbEsegui.Glyph"), System.Drawing.Image)
        Me.tlbEsegui.GlyphPath = ""
        Me.tlbEsegui.Id = 13
        Me.tlbEsegui.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F7)
        Me.tlbEsegui.Name = "tlbEsegui"
        Me.tlbEsegui.Visible = True
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 11
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        Me.fmAttenzione.AllowDrop = True
        Me.fmAttenzione.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmAttenzione.Appearance.Options.UseBackColor = True
        Me.fmAttenzione.Controls.Add(Me.cbTipo)
        Me.fmAttenzione.Controls.Add(Me.lbTesto)
        Me.fmAttenzione.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmAttenzione.Location = New System.Drawing.Point(13, 37)
        Me.fmAttenzione.Name = "fmAttenzione"
        Me.fmAttenzione.Size = New System.Drawing.Size(589, 71)
        Me.fmAttenzione.TabIndex = 4
        Me.fmAttenzione.Text = "Attenzione!"
        Me.cbTipo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipo.DataSource = Nothing
        Me.cbTipo.DisplayMember = ""
        Me.cbTipo.Location = New System.Drawing.Point(12, 41)
        Me.cbTipo.Name = "cbTipo"
        Me.cbTipo.NTSDbField = ""
        Me.cbTipo.Properties.AutoHeight = False
        Me.cbTipo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipo.Properties.DropDownRows = 30
        Me.cbTipo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipo.SelectedValue = ""
        Me.cbTipo.Size = New System.Drawing.Size(561, 20)
        Me.cbTipo.TabIndex = 1
        Me.cbTipo.ValueMember = ""
        Me.lbTesto.AutoSize = True
        Me.lbTesto.BackColor = System.Drawing.Color.Transparent
        Me.lbTesto.Location = New System.Drawing.Point(5, 25)
        Me.lbTesto.Name = "lbTesto"
        Me.lbTesto.NTSDbField = ""
        Me.lbTesto.Size = New System.Drawing.Size(167, 13)
        Me.lbTesto.TabIndex = 0
        Me.lbTesto.Text = "Si procederà alla cancellazione di:"
        Me.lbTesto.Tooltip = ""
        Me.lbTesto.UseMnemonic = False
        Me.edAnumord.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnumord.EditValue = "999999999"
        Me.edAnumord.Location = New System.Drawing.Point(311, 113)
        Me.edAnumord.Name = "edAnumord"
        Me.edAnumord.NTSDbField = ""
        Me.edAnumord.NTSFormat = "0"
        Me.edAnumord.NTSForzaVisZoom = False
        Me.edAnumord.NTSOldValue = "999999999"
        Me.edAnumord.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnumord.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnumord.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnumord.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnumord.Properties.AutoHeight = False
        Me.edAnumord.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAnumord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnumord.Size = New System.Drawing.Size(100, 20)
        Me.edAnumord.TabIndex = 17
        Me.lbAnord.AutoSize = True
        Me.lbAnord.BackColor = System.Drawing.Color.Transparent
        Me.lbAnord.Location = New System.Drawing.Point(220, 116)
        Me.lbAnord.Name = "lbAnord"
        Me.lbAnord.NTSDbField = ""
        Me.lbAnord.Size = New System.Drawing.Size(85, 13)
        Me.lbAnord.TabIndex = 16
        Me.lbAnord.Text = "a numero ordine"
        Me.lbAnord.Tooltip = ""
        Me.lbAnord.UseMnemonic = False
        Me.edDanumord.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDanumord.EditValue = "0"
        Me.edDanumord.Location = New System.Drawing.Point(114, 113)
        Me.edDanumord.Name = "edDanumord"
        Me.edDanumord.NTSDbField = ""
        Me.edDanumord.NTSFormat = "0"
        Me.edDanumord.NTSForzaVisZoom = False
        Me.edDanumord.NTSOldValue = ""
        Me.edDanumord.Properties.Appearance.Options.UseTextOptions = True
        Me.edDanumord.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDanumord.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDanumord.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDanumord.Properties.AutoHeight = False
        Me.edDanumord.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDanumord.Properties.MaxLength = 65536
        Me.edDanumord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDanumord.Size = New System.Drawing.Size(100, 20)
        Me.edDanumord.TabIndex = 9
        Me.edAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnno.Location = New System.Drawing.Point(114, 87)
        Me.edAnno.Name = "edAnno"
        Me.edAnno.NTSDbField = ""
        Me.edAnno.NTSFormat = "0"
        Me.edAnno.NTSForzaVisZoom = False
        Me.edAnno.NTSOldValue = ""
        Me.edAnno.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnno.Properties.AutoHeight = False
        Me.edAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAnno.Properties.MaxLength = 65536
        Me.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnno.Size = New System.Drawing.Size(51, 20)
        Me.edAnno.TabIndex = 8
        Me.lbDanord.AutoSize = True
        Me.lbDanord.BackColor = System.Drawing.Color.Transparent
        Me.lbDanord.Location = New System.Drawing.Point(5, 116)
        Me.lbDanord.Name = "lbDanord"
        Me.lbDanord.NTSDbField = ""
        Me.lbDanord.Size = New System.Drawing.Size(92, 13)
        Me.lbDanord.TabIndex = 7
        Me.lbDanord.Text = "Da numero ordine"
        Me.lbDanord.Tooltip = ""
        Me.lbDanord.UseMnemonic = False
        Me.lbAnno.AutoSize = True
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(5, 90)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.NTSDbField = ""
        Me.lbAnno.Size = New System.Drawing.Size(103, 13)
        Me.lbAnno.TabIndex = 3
        Me.lbAnno.Text = "Anno (0 = qualsiasi)"
        Me.lbAnno.Tooltip = ""
        Me.lbAnno.UseMnemonic = False
        Me.edSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSerie.Location = New System.Drawing.Point(114, 61)
        Me.edSerie.Name = "edSerie"
        Me.edSerie.NTSDbField = ""
        Me.edSerie.NTSForzaVisZoom = False
        Me.edSerie.NTSOldValue = ""
        Me.edSerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSerie.Properties.AutoHeight = False
        Me.edSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edSerie.Properties.MaxLength = 65536
        Me.edSerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSerie.Size = New System.Drawing.Size(45, 20)
        Me.edSerie.TabIndex = 2
        Me.fmDoccan.AllowDrop = True
        Me.fmDoccan.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDoccan.Appearance.Options.UseBackColor = True
        Me.fmDoccan.Controls.Add(Me.pnCheck3)
        Me.fmDoccan.Controls.Add(Me.pnCheck2)
        Me.fmDoccan.Controls.Add(Me.pnCheck1)
        Me.fmDoccan.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmDoccan.Location = New System.Drawing.Point(13, 114)
        Me.fmDoccan.Name = "fmDoccan"
        Me.fmDoccan.Size = New System.Drawing.Size(589, 177)
        Me.fmDoccan.TabIndex = 5
        Me.fmDoccan.Text = "Documenti da cancellare"
        Me.ckFatrfd.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckFatrfd.EditValue = True
        Me.ckFatrfd.Location = New System.Drawing.Point(3, 65)
        Me.ckFatrfd.Name = "ckFatrfd"
        Me.ckFatrfd.NTSCheckValue = "S"
        Me.ckFatrfd.NTSUnCheckValue = "N"
        Me.ckFatrfd.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckFatrfd.Properties.Appearance.Options.UseBackColor = True
        Me.ckFatrfd.Properties.AutoHeight = False
        Me.ckFatrfd.Properties.Caption = "Fatture/Ricevute Fiscali Differite"
        Me.ckFatrfd.Size = New System.Drawing.Size(184, 19)
        Me.ckFatrfd.TabIndex = 16
        Me.ckNade.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNade.EditValue = True
        Me.ckNade.Location = New System.Drawing.Point(3, 85)
        Me.ckNade.Name = "ckNade"
        Me.ckNade.NTSCheckValue = "S"
        Me.ckNade.NTSUnCheckValue = "N"
        Me.ckNade.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNade.Properties.Appearance.Options.UseBackColor = True
        Me.ckNade.Properties.AutoHeight = False
        Me.ckNade.Properties.Caption = "Note di Accredito Differite Emesse"
        Me.ckNade.Size = New System.Drawing.Size(196, 19)
        Me.ckNade.TabIndex = 16
        Me.ckNadr.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNadr.EditValue = True
        Me.ckNadr.Location = New System.Drawing.Point(3, 105)
        Me.ckNadr.Name = "ckNadr"
        Me.ckNadr.NTSCheckValue = "S"
        Me.ckNadr.NTSUnCheckValue = "N"
        Me.ckNadr.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNadr.Properties.Appearance.Options.UseBackColor = True
        Me.ckNadr.Properties.AutoHeight = False
        Me.ckNadr.Properties.Caption = "Note di Accredito Differite Ricevute"
        Me.ckNadr.Size = New System.Drawing.Size(196, 19)
        Me.ckNadr.TabIndex = 16
        Me.ckRicfis.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRicfis.EditValue = True
        Me.ckRicfis.Location = New System.Drawing.Point(3, 5)
        Me.ckRicfis.Name = "ckRicfis"
        Me.ckRicfis.NTSCheckValue = "S"
        Me.ckRicfis.NTSUnCheckValue = "N"
        Me.ckRicfis.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckRicfis.Properties.Appearance.Options.UseBackColor = True
        Me.ckRicfis.Properties.AutoHeight = False
        Me.ckRicfis.Properties.Caption = "Ricevute Fiscali"
        Me.ckRicfis.Size = New System.Drawing.Size(105, 19)
        Me.ckRicfis.TabIndex = 15
        Me.ckRierif.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRierif.EditValue = True
        Me.ckRierif.Location = New System.Drawing.Point(3, 25)
        Me.ckRierif.Name = "ckRierif"
        Me.ckRierif.NTSCheckValue = "S"
        Me.ckRierif.NTSUnCheckValue = "N"
        Me.ckRierif.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckRierif.Properties.Appearance.Options.UseBackColor = True
        Me.ckRierif.Properties.AutoHeight = False
        Me.ckRierif.Properties.Caption = "Riemissione Ricevute Fiscali"
        Me.ckRierif.Size = New System.Drawing.Size(163, 19)
        Me.ckRierif.TabIndex = 14
        Me.ckFatrif.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckFatrif.EditValue = True
        Me.ckFatrif.Location = New System.Drawing.Point(3, 45)
        Me.ckFatrif.Name = "ckFatrif"
        Me.ckFatrif.NTSCheckValue = "S"
        Me.ckFatrif.NTSUnCheckValue = "N"
        Me.ckFatrif.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckFatrif.Properties.Appearance.Options.UseBackColor = True
        Me.ckFatrif.Properties.AutoHeight = False
        Me.ckFatrif.Properties.Caption = "Fatture/Ricevute Fiscali"
        Me.ckFatrif.Size = New System.Drawing.Size(145, 19)
        Me.ckFatrif.TabIndex = 13
        Me.ckNotade.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNotade.EditValue = True
        Me.ckNotade.Location = New System.Drawing.Point(3, 85)
        Me.ckNotade.Name = "ckNotade"
        Me.ckNotade.NTSCheckValue = "S"
        Me.ckNotade.NTSUnCheckValue = "N"
        Me.ckNotade.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNotade.Properties.Appearance.Options.UseBackColor = True
        Me.ckNotade.Properties.AutoHeight = False
        Me.ckNotade.Properties.Caption = "Note di Addebito Emesse"
        Me.ckNotade.Size = New System.Drawing.Size(151, 19)
        Me.ckNotade.TabIndex = 12
        Me.ckNotacr.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNotacr.EditValue = True
        Me.ckNotacr.Location = New System.Drawing.Point(3, 105)
        Me.ckNotacr.Name = "ckNotacr"
        Me.ckNotacr.NTSCheckValue = "S"
        Me.ckNotacr.NTSUnCheckValue = "N"
        Me.ckNotacr.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNotacr.Properties.Appearance.Options.UseBackColor = True
        Me.ckNotacr.Properties.AutoHeight = False
        Me.ckNotacr.Properties.Caption = "Note di Accredito Ricevute"
        Me.ckNotacr.Size = New System.Drawing.Size(157, 19)
        Me.ckNotacr.TabIndex = 11
        Me.ckFatdir.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckFatdir.EditValue = True
        Me.ckFatdir.Location = New System.Drawing.Point(3, 125)
        Me.ckFatdir.Name = "ckFatdir"
        Me.ckFatdir.NTSCheckValue = "S"
        Me.ckFatdir.NTSUnCheckValue = "N"
        Me.ckFatdir.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckFatdir.Properties.Appearance.Options.UseBackColor = True
        Me.ckFatdir.Properties.AutoHeight = False
        Me.ckFatdir.Properties.Caption = "Fatture Differite Ricevute"
        Me.ckFatdir.Size = New System.Drawing.Size(157, 19)
        Me.ckFatdir.TabIndex = 10
        Me.ckCarpro.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckCarpro.EditValue = True
        Me.ckCarpro.Location = New System.Drawing.Point(3, 65)
        Me.ckCarpro.Name = "ckCarpro"
        Me.ckCarpro.NTSCheckValue = "S"
        Me.ckCarpro.NTSUnCheckValue = "N"
        Me.ckCarpro.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckCarpro.Properties.Appearance.Options.UseBackColor = True
        Me.ckCarpro.Properties.AutoHeight = False
        Me.ckCarpro.Properties.Caption = "Carico da Produzione"
        Me.ckCarpro.Size = New System.Drawing.Size(134, 19)
        Me.ckCarpro.TabIndex = 9
        Me.ckScapro.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckScapro.EditValue = True
        Me.ckScapro.Location = New System.Drawing.Point(3, 85)
        Me.ckScapro.Name = "ckScapro"
        Me.ckScapro.NTSCheckValue = "S"
        Me.ckScapro.NTSUnCheckValue = "N"
        Me.ckScapro.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckScapro.Properties.Appearance.Options.UseBackColor = True
        Me.ckScapro.Properties.AutoHeight = False
        Me.ckScapro.Properties.Caption = "Scarico a Produzione"
        Me.ckScapro.Size = New System.Drawing.Size(134, 19)
        Me.ckScapro.TabIndex = 8
        Me.ckBolmoi.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckBolmoi.EditValue = True
        Me.ckBolmoi.Location = New System.Drawing.Point(3, 105)
        Me.ckBolmoi.Name = "ckBolmoi"
        Me.ckBolmoi.NTSCheckValue = "S"
        Me.ckBolmoi.NTSUnCheckValue = "N"
        Me.ckBolmoi.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckBolmoi.Properties.Appearance.Options.UseBackColor = True
        Me.ckBolmoi.Properties.AutoHeight = False
        Me.ckBolmoi.Properties.Caption = "Bolle di Movimentazione Interna"
        Me.ckBolmoi.Size = New System.Drawing.Size(183, 19)
        Me.ckBolmoi.TabIndex = 7
        Me.ckDdteme.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDdteme.EditValue = True
        Me.ckDdteme.Location = New System.Drawing.Point(3, 25)
        Me.ckDdteme.Name = "ckDdteme"
        Me.ckDdteme.NTSCheckValue = "S"
        Me.ckDdteme.NTSUnCheckValue = "N"
        Me.ckDdteme.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDdteme.Properties.Appearance.Options.UseBackColor = True
        Me.ckDdteme.Properties.AutoHeight = False
        Me.ckDdteme.Properties.Caption = "D.D.T. Emessi"
        Me.ckDdteme.Size = New System.Drawing.Size(99, 19)
        Me.ckDdteme.TabIndex = 6
        Me.ckCoreme.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckCoreme.EditValue = True
        Me.ckCoreme.Location = New System.Drawing.Point(3, 45)
        Me.ckCoreme.Name = "ckCoreme"
        Me.ckCoreme.NTSCheckValue = "S"
        Me.ckCoreme.NTSUnCheckValue = "N"
        Me.ckCoreme.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckCoreme.Properties.Appearance.Options.UseBackColor = True
        Me.ckCoreme.Properties.AutoHeight = False
        Me.ckCoreme.Properties.Caption = "Corrispettivi Emessi"
        Me.ckCoreme.Size = New System.Drawing.Size(132, 19)
        Me.ckCoreme.TabIndex = 5
        Me.ckFatdie.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckFatdie.EditValue = True
        Me.ckFatdie.Location = New System.Drawing.Point(3, 65)
        Me.ckFatdie.Name = "ckFatdie"
        Me.ckFatdie.NTSCheckValue = "S"
        Me.ckFatdie.NTSUnCheckValue = "N"
        Me.ckFatdie.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckFatdie.Properties.Appearance.Options.UseBackColor = True
        Me.ckFatdie.Properties.AutoHeight = False
        Me.ckFatdie.Properties.Caption = "Fatture Differite Emesse"
        Me.ckFatdie.Size = New System.Drawing.Size(151, 19)
        Me.ckFatdie.TabIndex = 4
        Me.ckFatimr.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckFatimr.EditValue = True
        Me.ckFatimr.Location = New System.Drawing.Point(3, 5)
        Me.ckFatimr.Name = "ckFatimr"
        Me.ckFatimr.NTSCheckValue = "S"
        Me.ckFatimr.NTSUnCheckValue = "N"
        Me.ckFatimr.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckFatimr.Properties.Appearance.Options.UseBackColor = True
        Me.ckFatimr.Properties.AutoHeight = False
        Me.ckFatimr.Properties.Caption = "Fatture Immediate Ricevute"
        Me.ckFatimr.Size = New System.Drawing.Size(163, 19)
        Me.ckFatimr.TabIndex = 3
        Me.ckDdtric.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDdtric.EditValue = True
        Me.ckDdtric.Location = New System.Drawing.Point(3, 25)
        Me.ckDdtric.Name = "ckDdtric"
        Me.ckDdtric.NTSCheckValue = "S"
        Me.ckDdtric.NTSUnCheckValue = "N"
        Me.ckDdtric.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDdtric.Properties.Appearance.Options.UseBackColor = True
        Me.ckDdtric.Properties.AutoHeight = False
        Me.ckDdtric.Properties.Caption = "D.D.T. Ricevuti"
        Me.ckDdtric.Size = New System.Drawing.Size(103, 19)
        Me.ckDdtric.TabIndex = 2
        Me.ckNotace.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNotace.EditValue = True
        Me.ckNotace.Location = New System.Drawing.Point(3, 45)
        Me.ckNotace.Name = "ckNotace"
        Me.ckNotace.NTSCheckValue = "S"
        Me.ckNotace.NTSUnCheckValue = "N"
        Me.ckNotace.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNotace.Properties.Appearance.Options.UseBackColor = True
        Me.ckNotace.Properties.AutoHeight = False
        Me.ckNotace.Properties.Caption = "Note di Accredito Emesse"
        Me.ckNotace.Size = New System.Drawing.Size(152, 19)
        Me.ckNotace.TabIndex = 1
        Me.ckFatime.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckFatime.EditValue = True
        Me.ckFatime.Location = New System.Drawing.Point(3, 5)
        Me.ckFatime.Name = "ckFatime"
        Me.ckFatime.NTSCheckValue = "S"
        Me.ckFatime.NTSUnCheckValue = "N"
        Me.ckFatime.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckFatime.Properties.Appearance.Options.UseBackColor = True
        Me.ckFatime.Properties.AutoHeight = False
        Me.ckFatime.Properties.Caption = "Fatture Immediate Emesse"
        Me.ckFatime.Size = New System.Drawing.Size(157, 19)
        Me.ckFatime.TabIndex = 0
        Me.lbOrdine.AutoSize = True
        Me.lbOrdine.BackColor = System.Drawing.Color.Transparent
        Me.lbOrdine.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbOrdine.Location = New System.Drawing.Point(10, 405)
        Me.lbOrdine.Name = "lbOrdine"
        Me.lbOrdine.NTSDbField = ""
        Me.lbOrdine.Size = New System.Drawing.Size(168, 13)
        Me.lbOrdine.TabIndex = 6
        Me.lbOrdine.Text = "Nessuna Operazione in corso"
        Me.lbOrdine.Tooltip = ""
        Me.lbOrdine.UseMnemonic = False
        Me.fmFiltri.AllowDrop = True
        Me.fmFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmFiltri.Appearance.Options.UseBackColor = True
        Me.fmFiltri.Controls.Add(Me.lbTesto2)
        Me.fmFiltri.Controls.Add(Me.lbSerie)
        Me.fmFiltri.Controls.Add(Me.edDanumord)
        Me.fmFiltri.Controls.Add(Me.edAnumord)
        Me.fmFiltri.Controls.Add(Me.edSerie)
        Me.fmFiltri.Controls.Add(Me.lbAnord)
        Me.fmFiltri.Controls.Add(Me.lbAnno)
        Me.fmFiltri.Controls.Add(Me.lbDanord)
        Me.fmFiltri.Controls.Add(Me.edAnno)
        Me.fmFiltri.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmFiltri.Location = New System.Drawing.Point(13, 114)
        Me.fmFiltri.Name = "fmFiltri"
        Me.fmFiltri.Size = New System.Drawing.Size(430, 177)
        Me.fmFiltri.TabIndex = 7
        Me.fmFiltri.Text = "Filtri"
        Me.lbTesto2.AutoSize = True
        Me.lbTesto2.BackColor = System.Drawing.Color.Transparent
        Me.lbTesto2.Location = New System.Drawing.Point(5, 30)
        Me.lbTesto2.Name = "lbTesto2"
        Me.lbTesto2.NTSDbField = ""
        Me.lbTesto2.Size = New System.Drawing.Size(364, 13)
        Me.lbTesto2.TabIndex = 19
        Me.lbTesto2.Text = "Il programma provvederà alla cancellazione di tutte le note di prelievo con:"
        Me.lbTesto2.Tooltip = ""
        Me.lbTesto2.UseMnemonic = False
        Me.lbSerie.AutoSize = True
        Me.lbSerie.BackColor = System.Drawing.Color.Transparent
        Me.lbSerie.Location = New System.Drawing.Point(5, 64)
        Me.lbSerie.Name = "lbSerie"
        Me.lbSerie.NTSDbField = ""
        Me.lbSerie.Size = New System.Drawing.Size(87, 13)
        Me.lbSerie.TabIndex = 18
        Me.lbSerie.Text = "Serie documento"
        Me.lbSerie.Tooltip = ""
        Me.lbSerie.UseMnemonic = False
        Me.fmDate.AllowDrop = True
        Me.fmDate.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDate.Appearance.Options.UseBackColor = True
        Me.fmDate.Controls.Add(Me.lbDatcan)
        Me.fmDate.Controls.Add(Me.lbDatagg)
        Me.fmDate.Controls.Add(Me.lbUltcanc)
        Me.fmDate.Controls.Add(Me.lbUltagg)
        Me.fmDate.Controls.Add(Me.edDatrif)
        Me.fmDate.Controls.Add(Me.lbDatrif)
        Me.fmDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmDate.Location = New System.Drawing.Point(12, 297)
        Me.fmDate.Name = "fmDate"
        Me.fmDate.ShowCaption = False
        Me.fmDate.Size = New System.Drawing.Size(588, 72)
        Me.fmDate.TabIndex = 8
        Me.lbDatcan.BackColor = System.Drawing.Color.Transparent
        Me.lbDatcan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDatcan.Location = New System.Drawing.Point(466, 38)
        Me.lbDatcan.Name = "lbDatcan"
        Me.lbDatcan.NTSDbField = ""
        Me.lbDatcan.Size = New System.Drawing.Size(105, 20)
        Me.lbDatcan.TabIndex = 21
        Me.lbDatcan.Tooltip = ""
        Me.lbDatcan.UseMnemonic = False
        Me.lbDatagg.BackColor = System.Drawing.Color.Transparent
        Me.lbDatagg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDatagg.Location = New System.Drawing.Point(466, 12)
        Me.lbDatagg.Name = "lbDatagg"
        Me.lbDatagg.NTSDbField = ""
        Me.lbDatagg.Size = New System.Drawing.Size(105, 20)
        Me.lbDatagg.TabIndex = 20
        Me.lbDatagg.Tooltip = ""
        Me.lbDatagg.UseMnemonic = False
        Me.lbUltcanc.AutoSize = True
        Me.lbUltcanc.BackColor = System.Drawing.Color.Transparent
        Me.lbUltcanc.Location = New System.Drawing.Point(299, 39)
        Me.lbUltcanc.Name = "lbUltcanc"
        Me.lbUltcanc.NTSDbField = ""
        Me.lbUltcanc.Size = New System.Drawing.Size(127, 13)
        Me.lbUltcanc.TabIndex = 19
        Me.lbUltcanc.Text = "Data ultima cancellazione"
        Me.lbUltcanc.Tooltip = ""
        Me.lbUltcanc.UseMnemonic = False
        Me.lbUltagg.AutoSize = True
        Me.lbUltagg.BackColor = System.Drawing.Color.Transparent
        Me.lbUltagg.Location = New System.Drawing.Point(299, 13)
        Me.lbUltagg.Name = "lbUltagg"
        Me.lbUltagg.NTSDbField = ""
        Me.lbUltagg.Size = New System.Drawing.Size(136, 13)
        Me.lbUltagg.TabIndex = 18
        Me.lbUltagg.Text = "Data ultimo aggiornamento"
        Me.lbUltagg.Tooltip = ""
        Me.lbUltagg.UseMnemonic = False
        Me.edDatrif.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatrif.EditValue = "01/01/1900"
        Me.edDatrif.Location = New System.Drawing.Point(114, 23)
        Me.edDatrif.Name = "edDatrif"
        Me.edDatrif.NTSDbField = ""
        Me.edDatrif.NTSForzaVisZoom = False
        Me.edDatrif.NTSOldValue = ""
        Me.edDatrif.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatrif.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatrif.Properties.AutoHeight = False
        Me.edDatrif.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDatrif.Properties.MaxLength = 65536
        Me.edDatrif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatrif.Size = New System.Drawing.Size(100, 20)
        Me.edDatrif.TabIndex = 10
        Me.lbDatrif.AutoSize = True
        Me.lbDatrif.BackColor = System.Drawing.Color.Transparent
        Me.lbDatrif.Location = New System.Drawing.Point(6, 26)
        Me.lbDatrif.Name = "lbDatrif"
        Me.lbDatrif.NTSDbField = ""
        Me.lbDatrif.Size = New System.Drawing.Size(96, 13)
        Me.lbDatrif.TabIndex = 6
        Me.lbDatrif.Text = "Data di riferimento"
        Me.lbDatrif.Tooltip = ""
        Me.lbDatrif.UseMnemonic = False
        Me.tlbSelAll.Caption = "Seleziona tutto"
        Me.tlbSelAll.Glyph = CType(resources.GetObject("tlbSelAll.Glyph"), System.Drawing.Image)
        Me.tlbSelAll.GlyphPath = ""
        Me.tlbSelAll.Id = 14
        Me.tlbSelAll.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A))
        Me.tlbSelAll.Name = "tlbSelAll"
        Me.tlbSelAll.Visible = True
        Me.tlbDesAll.Caption = "Deseleziona tutto"
        Me.tlbDesAll.Glyph = CType(resources.GetObject("tlbDesAll.Glyph"), System.Drawing.Image)
        Me.tlbDesAll.GlyphPath = ""
        Me.tlbDesAll.Id = 15
        Me.tlbDesAll.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D))
        Me.tlbDesAll.Name = "tlbDesAll"
        Me.tlbDesAll.Visible = True
        Me.pnCheck1.AllowDrop = True
        Me.pnCheck1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCheck1.Appearance.Options.UseBackColor = True
        Me.pnCheck1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCheck1.Controls.Add(Me.ckFatime)
        Me.pnCheck1.Controls.Add(Me.ckFatdie)
        Me.pnCheck1.Controls.Add(Me.ckCoreme)
        Me.pnCheck1.Controls.Add(Me.ckDdteme)
        Me.pnCheck1.Controls.Add(Me.ckFatdir)
        Me.pnCheck1.Controls.Add(Me.ckNotacr)
        Me.pnCheck1.Controls.Add(Me.ckNotade)
        Me.pnCheck1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCheck1.Location = New System.Drawing.Point(5, 26)
        Me.pnCheck1.Name = "pnCheck1"
        Me.pnCheck1.NTSActiveTrasparency = True
        Me.pnCheck1.Size = New System.Drawing.Size(175, 150)
        Me.pnCheck1.TabIndex = 25
        Me.pnCheck1.Text = "NtsPanel1"
        Me.pnCheck2.AllowDrop = True
        Me.pnCheck2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCheck2.Appearance.Options.UseBackColor = True
        Me.pnCheck2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCheck2.Controls.Add(Me.ckFatimr)
        Me.pnCheck2.Controls.Add(Me.ckNotace)
        Me.pnCheck2.Controls.Add(Me.ckDdtric)
        Me.pnCheck2.Controls.Add(Me.ckBolmoi)
        Me.pnCheck2.Controls.Add(Me.ckScapro)
        Me.pnCheck2.Controls.Add(Me.ckCarpro)
        Me.pnCheck2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCheck2.Location = New System.Drawing.Point(182, 26)
        Me.pnCheck2.Name = "pnCheck2"
        Me.pnCheck2.NTSActiveTrasparency = True
        Me.pnCheck2.Size = New System.Drawing.Size(189, 150)
        Me.pnCheck2.TabIndex = 26
        Me.pnCheck2.Text = "NtsPanel1"
        Me.pnCheck3.AllowDrop = True
        Me.pnCheck3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCheck3.Appearance.Options.UseBackColor = True
        Me.pnCheck3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCheck3.Controls.Add(Me.ckRicfis)
        Me.pnCheck3.Controls.Add(Me.ckFatrif)
        Me.pnCheck3.Controls.Add(Me.ckRierif)
        Me.pnCheck3.Controls.Add(Me.ckFatrfd)
        Me.pnCheck3.Controls.Add(Me.ckNadr)
        Me.pnCheck3.Controls.Add(Me.ckNade)
        Me.pnCheck3.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCheck3.Location = New System.Drawing.Point(374, 26)
        Me.pnCheck3.Name = "pnCheck3"
        Me.pnCheck3.NTSActiveTrasparency = True
        Me.pnCheck3.Size = New System.Drawing.Size(210, 150)
        Me.pnCheck3.TabIndex = 26
        Me.pnCheck3.Text = "NtsPanel1"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(619, 427)
        Me.Controls.Add(Me.fmDate)
        Me.Controls.Add(Me.lbOrdine)
        Me.Controls.Add(Me.fmDoccan)
        Me.Controls.Add(Me.fmAttenzione)
        Me.Controls.Add(Me.fmFiltri)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FRMMGCMMA"
        Me.Text = "CANCELLAZIONE MOVIMENTI DI MAGAZZINO"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmAttenzione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmAttenzione.ResumeLayout(False)
        Me.fmAttenzione.PerformLayout()
        CType(Me.cbTipo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnumord.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDanumord.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmDoccan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDoccan.ResumeLayout(False)
        CType(Me.ckFatrfd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckNade.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckNadr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckRicfis.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckRierif.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckFatrif.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckNotade.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckNotacr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckFatdir.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckCarpro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckScapro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckBolmoi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDdteme.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckCoreme.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckFatdie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckFatimr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDdtric.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckNotace.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckFatime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmFiltri.ResumeLayout(False)
        Me.fmFiltri.PerformLayout()
        CType(Me.fmDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDate.ResumeLayout(False)
        Me.fmDate.PerformLayout()
        CType(Me.edDatrif.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCheck1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCheck1.ResumeLayout(False)
        Me.pnCheck1.PerformLayout()
        CType(Me.pnCheck2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCheck2.ResumeLayout(False)
        Me.pnCheck2.PerformLayout()
        CType(Me.pnCheck3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCheck3.ResumeLayout(False)
        Me.pnCheck3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
