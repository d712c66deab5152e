Partial Class FRMCSGRA7
#Region "Codice generato da Progettazione Windows Form"
    Inherits FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents grGraa As NTSGrid
    Public WithEvents grvGraa As NTSGridView
    Public WithEvents pnTop As NTSPanel
    Public WithEvents fmLead As NTSGroupBox
    Public WithEvents lbIndir As NTSLabel
    Public WithEvents lbCodlead As NTSLabel
    Public WithEvents edIndir As NTSTextBoxStr
    Public WithEvents edDescr1 As NTSTextBoxStr
    Public WithEvents edCodlead As NTSTextBoxNum
    Public WithEvents lbData As NTSLabel
    Public WithEvents edData As NTSTextBoxData
    Public WithEvents lbTtitolo As NTSLabel
    Public WithEvents edTitolo As NTSTextBoxStr
    Public WithEvents edProv As NTSTextBoxStr
    Public WithEvents edCitta As NTSTextBoxStr
    Public WithEvents lbCap As NTSLabel
    Public WithEvents edCap As NTSTextBoxStr
    Public WithEvents cmdLead As NTSButton
    Public WithEvents cmdVisualizza As NTSButton
    Public WithEvents lbCitta As NTSLabel
    Public WithEvents lbDescr1 As NTSLabel
    Public WithEvents lbProv As NTSLabel
    Public WithEvents rl_codart As NTSGridColumn
    Public WithEvents ar_descr As NTSGridColumn
    Public WithEvents rl_matric As NTSGridColumn
    Public WithEvents rl_conto As NTSGridColumn
    Public WithEvents an_descr1 As NTSGridColumn
    Public WithEvents rl_coddest As NTSGridColumn
    Public WithEvents dd_nomdest As NTSGridColumn
    Public WithEvents rl_dtrilascio As NTSGridColumn
    Public WithEvents rl_datman1 As NTSGridColumn
    Public WithEvents rl_datman2 As NTSGridColumn
    Public WithEvents rl_dtacqf As NTSGridColumn
    Public WithEvents rl_incarass As NTSGridColumn
    Public WithEvents xx_incarass As NTSGridColumn
    Public WithEvents rl_quant As NTSGridColumn
    Public WithEvents op_note As NTSGridColumn
    Public WithEvents tlbStrumenti As NTSBarSubItem

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata nella finestra di progettazione.
    'Non modificarla mediante l'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCSGRA7))
        Me.NtsBarManager1 = New NTSBarManager
        Me.tlbMain = New NTSBar
        Me.tlbZoom = New NTSBarButtonItem
        Me.tlbStrumenti = New NTSBarSubItem
        Me.tlbGuida = New NTSBarButtonItem
        Me.tlbEsci = New NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.pnTop = New NTSPanel
        Me.cmdVisualizza = New NTSButton
        Me.fmLead = New NTSGroupBox
        Me.lbProv = New NTSLabel
        Me.lbCitta = New NTSLabel
        Me.lbDescr1 = New NTSLabel
        Me.cmdLead = New NTSButton
        Me.edProv = New NTSTextBoxStr
        Me.edCitta = New NTSTextBoxStr
        Me.lbCap = New NTSLabel
        Me.edCap = New NTSTextBoxStr
        Me.lbIndir = New NTSLabel
        Me.lbCodlead = New NTSLabel
        Me.edIndir = New NTSTextBoxStr
        Me.edDescr1 = New NTSTextBoxStr
        Me.edCodlead = New NTSTextBoxNum
        Me.lbData = New NTSLabel
        Me.edData = New NTSTextBoxData
        Me.lbTtitolo = New NTSLabel
        Me.edTitolo = New NTSTextBoxStr
        Me.grGraa = New NTSGrid
        Me.grvGraa = New NTSGridView
        Me.rl_codart = New NTSGridColumn
        Me.ar_descr = New NTSGridColumn
        Me.rl_matric = New NTSGridColumn
        Me.rl_conto = New NTSGridColumn
        Me.an_descr1 = New NTSGridColumn
        Me.rl_coddest = New NTSGridColumn
        Me.dd_nomdest = New NTSGridColumn
        Me.rl_dtrilascio = New NTSGridColumn
        Me.rl_datman1 = New NTSGridColumn
        Me.rl_datman2 = New NTSGridColumn
        Me.rl_dtacqf = New NTSGridColumn
        Me.rl_incarass = New NTSGridColumn
        Me.xx_incarass = New NTSGridColumn
        Me.op_note = New NTSGridColumn
        Me.rl_quant = New NTSGridColumn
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
        'FRMPOPU
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.Red
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Image = CType(resources.GetObject("frmPopup.Appearance.Image"), System.Drawing.Image)
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        Me.frmPopup.ClientSize = New System.Drawing.Size(77, 21)
        '
        'FRMAUTO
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
        Me.edProv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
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
        Me.edCitta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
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
        Me.edCap.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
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
        Me.edIndir.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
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
        Me.edDescr1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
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
        Me.edCodlead.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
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
        Me.edData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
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
        Me.edTitolo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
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
        Me.grvGraa.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.rl_codart, Me.ar_descr, Me.rl_matric, Me.rl_conto, Me.an_descr1, Me.rl_coddest, Me.dd_nomdest, Me.rl_dtrilascio, Me.rl_datman1, Me.rl_datman2, Me.rl_dtacqf, Me.rl_incarass, Me.xx_incarass, Me.op_note, Me.rl_quant})
        Me.grvGraa.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvGraa.Enabled = True
        Me.grvGraa.GridControl = Me.grGraa
        Me.grvGraa.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleIfExpanded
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
        'rl_codart
        '
        Me.rl_codart.AppearanceCell.Options.UseBackColor = True
        Me.rl_codart.AppearanceCell.Options.UseTextOptions = True
        Me.rl_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_codart.Caption = "Articolo"
        Me.rl_codart.Enabled = True
        Me.rl_codart.FieldName = "rl_codart"
        Me.rl_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_codart.Name = "rl_codart"
        Me.rl_codart.NTSRepositoryComboBox = Nothing
        Me.rl_codart.NTSRepositoryItemCheck = Nothing
        Me.rl_codart.NTSRepositoryItemMemo = Nothing
        Me.rl_codart.NTSRepositoryItemText = Nothing
        Me.rl_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_codart.OptionsFilter.AllowFilter = False
        Me.rl_codart.Visible = True
        Me.rl_codart.VisibleIndex = 0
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
        'rl_matric
        '
        Me.rl_matric.AppearanceCell.Options.UseBackColor = True
        Me.rl_matric.AppearanceCell.Options.UseTextOptions = True
        Me.rl_matric.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_matric.Caption = "Matricola"
        Me.rl_matric.Enabled = True
        Me.rl_matric.FieldName = "rl_matric"
        Me.rl_matric.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_matric.Name = "rl_matric"
        Me.rl_matric.NTSRepositoryComboBox = Nothing
        Me.rl_matric.NTSRepositoryItemCheck = Nothing
        Me.rl_matric.NTSRepositoryItemMemo = Nothing
        Me.rl_matric.NTSRepositoryItemText = Nothing
        Me.rl_matric.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_matric.OptionsFilter.AllowFilter = False
        Me.rl_matric.Visible = True
        Me.rl_matric.VisibleIndex = 2
        '
        'rl_conto
        '
        Me.rl_conto.AppearanceCell.Options.UseBackColor = True
        Me.rl_conto.AppearanceCell.Options.UseTextOptions = True
        Me.rl_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_conto.Caption = "Cliente"
        Me.rl_conto.Enabled = True
        Me.rl_conto.FieldName = "rl_conto"
        Me.rl_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_conto.Name = "rl_conto"
        Me.rl_conto.NTSRepositoryComboBox = Nothing
        Me.rl_conto.NTSRepositoryItemCheck = Nothing
        Me.rl_conto.NTSRepositoryItemMemo = Nothing
        Me.rl_conto.NTSRepositoryItemText = Nothing
        Me.rl_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_conto.OptionsFilter.AllowFilter = False
        Me.rl_conto.Visible = True
        Me.rl_conto.VisibleIndex = 3
        '
        'an_descr1
        '
        Me.an_descr1.AppearanceCell.Options.UseBackColor = True
        Me.an_descr1.AppearanceCell.Options.UseTextOptions = True
        Me.an_descr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_descr1.Caption = "Descr. cliente"
        Me.an_descr1.Enabled = True
        Me.an_descr1.FieldName = "an_descr1"
        Me.an_descr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_descr1.Name = "an_descr1"
        Me.an_descr1.NTSRepositoryComboBox = Nothing
        Me.an_descr1.NTSRepositoryItemCheck = Nothing
        Me.an_descr1.NTSRepositoryItemMemo = Nothing
        Me.an_descr1.NTSRepositoryItemText = Nothing
        Me.an_descr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_descr1.OptionsFilter.AllowFilter = False
        Me.an_descr1.Visible = True
        Me.an_descr1.VisibleIndex = 4
        '
        'rl_coddest
        '
        Me.rl_coddest.AppearanceCell.Options.UseBackColor = True
        Me.rl_coddest.AppearanceCell.Options.UseTextOptions = True
        Me.rl_coddest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_coddest.Caption = "Destinazione"
        Me.rl_coddest.Enabled = True
        Me.rl_coddest.FieldName = "rl_coddest"
        Me.rl_coddest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_coddest.Name = "rl_coddest"
        Me.rl_coddest.NTSRepositoryComboBox = Nothing
        Me.rl_coddest.NTSRepositoryItemCheck = Nothing
        Me.rl_coddest.NTSRepositoryItemMemo = Nothing
        Me.rl_coddest.NTSRepositoryItemText = Nothing
        Me.rl_coddest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_coddest.OptionsFilter.AllowFilter = False
        Me.rl_coddest.Visible = True
        Me.rl_coddest.VisibleIndex = 5
        '
        'dd_nomdest
        '
        Me.dd_nomdest.AppearanceCell.Options.UseBackColor = True
        Me.dd_nomdest.AppearanceCell.Options.UseTextOptions = True
        Me.dd_nomdest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.dd_nomdest.Caption = "Descr. destinazione"
        Me.dd_nomdest.Enabled = True
        Me.dd_nomdest.FieldName = "dd_nomdest"
        Me.dd_nomdest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_nomdest.Name = "dd_nomdest"
        Me.dd_nomdest.NTSRepositoryComboBox = Nothing
        Me.dd_nomdest.NTSRepositoryItemCheck = Nothing
        Me.dd_nomdest.NTSRepositoryItemMemo = Nothing
        Me.dd_nomdest.NTSRepositoryItemText = Nothing
        Me.dd_nomdest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_nomdest.OptionsFilter.AllowFilter = False
        Me.dd_nomdest.Visible = True
        Me.dd_nomdest.VisibleIndex = 6
        '
        'rl_dtrilascio
        '
        Me.rl_dtrilascio.AppearanceCell.Options.UseBackColor = True
        Me.rl_dtrilascio.AppearanceCell.Options.UseTextOptions = True
        Me.rl_dtrilascio.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_dtrilascio.Caption = "Data rilascio"
        Me.rl_dtrilascio.Enabled = True
        Me.rl_dtrilascio.FieldName = "rl_dtrilascio"
        Me.rl_dtrilascio.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_dtrilascio.Name = "rl_dtrilascio"
        Me.rl_dtrilascio.NTSRepositoryComboBox = Nothing
        Me.rl_dtrilascio.NTSRepositoryItemCheck = Nothing
        Me.rl_dtrilascio.NTSRepositoryItemMemo = Nothing
        Me.rl_dtrilascio.NTSRepositoryItemText = Nothing
        Me.rl_dtrilascio.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_dtrilascio.OptionsFilter.AllowFilter = False
        Me.rl_dtrilascio.Visible = True
        Me.rl_dtrilascio.VisibleIndex = 7
        '
        'rl_datman1
        '
        Me.rl_datman1.AppearanceCell.Options.UseBackColor = True
        Me.rl_datman1.AppearanceCell.Options.UseTextOptions = True
        Me.rl_datman1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_datman1.Caption = "Dt ult. att/man. 1"
        Me.rl_datman1.Enabled = True
        Me.rl_datman1.FieldName = "rl_datman1"
        Me.rl_datman1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_datman1.Name = "rl_datman1"
        Me.rl_datman1.NTSRepositoryComboBox = Nothing
        Me.rl_datman1.NTSRepositoryItemCheck = Nothing
        Me.rl_datman1.NTSRepositoryItemMemo = Nothing
        Me.rl_datman1.NTSRepositoryItemText = Nothing
        Me.rl_datman1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_datman1.OptionsFilter.AllowFilter = False
        Me.rl_datman1.Visible = True
        Me.rl_datman1.VisibleIndex = 8
        '
        'rl_datman2
        '
        Me.rl_datman2.AppearanceCell.Options.UseBackColor = True
        Me.rl_datman2.AppearanceCell.Options.UseTextOptions = True
        Me.rl_datman2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_datman2.Caption = "Dt ult. att/man. 2"
        Me.rl_datman2.Enabled = True
        Me.rl_datman2.FieldName = "rl_datman2"
        Me.rl_datman2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_datman2.Name = "rl_datman2"
        Me.rl_datman2.NTSRepositoryComboBox = Nothing
        Me.rl_datman2.NTSRepositoryItemCheck = Nothing
        Me.rl_datman2.NTSRepositoryItemMemo = Nothing
        Me.rl_datman2.NTSRepositoryItemText = Nothing
        Me.rl_datman2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_datman2.OptionsFilter.AllowFilter = False
        Me.rl_datman2.Visible = True
        Me.rl_datman2.VisibleIndex = 9
        '
        'rl_dtacqf
        '
        Me.rl_dtacqf.AppearanceCell.Options.UseBackColor = True
        Me.rl_dtacqf.AppearanceCell.Options.UseTextOptions = True
        Me.rl_dtacqf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_dtacqf.Caption = "Dt. acq. fornitore"
        Me.rl_dtacqf.Enabled = True
        Me.rl_dtacqf.FieldName = "rl_dtacqf"
        Me.rl_dtacqf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_dtacqf.Name = "rl_dtacqf"
        Me.rl_dtacqf.NTSRepositoryComboBox = Nothing
        Me.rl_dtacqf.NTSRepositoryItemCheck = Nothing
        Me.rl_dtacqf.NTSRepositoryItemMemo = Nothing
        Me.rl_dtacqf.NTSRepositoryItemText = Nothing
        Me.rl_dtacqf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_dtacqf.OptionsFilter.AllowFilter = False
        Me.rl_dtacqf.Visible = True
        Me.rl_dtacqf.VisibleIndex = 10
        '
        'rl_incarass
        '
        Me.rl_incarass.AppearanceCell.Options.UseBackColor = True
        Me.rl_incarass.AppearanceCell.Options.UseTextOptions = True
        Me.rl_incarass.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_incarass.Caption = "Incaricato"
        Me.rl_incarass.Enabled = True
        Me.rl_incarass.FieldName = "rl_incarass"
        Me.rl_incarass.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_incarass.Name = "rl_incarass"
        Me.rl_incarass.NTSRepositoryComboBox = Nothing
        Me.rl_incarass.NTSRepositoryItemCheck = Nothing
        Me.rl_incarass.NTSRepositoryItemMemo = Nothing
        Me.rl_incarass.NTSRepositoryItemText = Nothing
        Me.rl_incarass.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_incarass.OptionsFilter.AllowFilter = False
        Me.rl_incarass.Visible = True
        Me.rl_incarass.VisibleIndex = 11
        '
        'xx_incarass
        '
        Me.xx_incarass.AppearanceCell.Options.UseBackColor = True
        Me.xx_incarass.AppearanceCell.Options.UseTextOptions = True
        Me.xx_incarass.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_incarass.Caption = "Descr. incaricato"
        Me.xx_incarass.Enabled = True
        Me.xx_incarass.FieldName = "xx_incarass"
        Me.xx_incarass.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_incarass.Name = "xx_incarass"
        Me.xx_incarass.NTSRepositoryComboBox = Nothing
        Me.xx_incarass.NTSRepositoryItemCheck = Nothing
        Me.xx_incarass.NTSRepositoryItemMemo = Nothing
        Me.xx_incarass.NTSRepositoryItemText = Nothing
        Me.xx_incarass.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_incarass.OptionsFilter.AllowFilter = False
        Me.xx_incarass.Visible = True
        Me.xx_incarass.VisibleIndex = 12
        '
        'op_note
        '
        Me.op_note.AppearanceCell.Options.UseBackColor = True
        Me.op_note.AppearanceCell.Options.UseTextOptions = True
        Me.op_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.op_note.Caption = "Note chiamata"
        Me.op_note.Enabled = True
        Me.op_note.FieldName = "op_note"
        Me.op_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.op_note.Name = "op_note"
        Me.op_note.NTSRepositoryComboBox = Nothing
        Me.op_note.NTSRepositoryItemCheck = Nothing
        Me.op_note.NTSRepositoryItemMemo = Nothing
        Me.op_note.NTSRepositoryItemText = Nothing
        Me.op_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.op_note.OptionsFilter.AllowFilter = False
        Me.op_note.Visible = True
        Me.op_note.VisibleIndex = 13
        '
        'rl_quant
        '
        Me.rl_quant.AppearanceCell.Options.UseBackColor = True
        Me.rl_quant.AppearanceCell.Options.UseTextOptions = True
        Me.rl_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rl_quant.Caption = "Quantità"
        Me.rl_quant.Enabled = True
        Me.rl_quant.FieldName = "rl_quant"
        Me.rl_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rl_quant.Name = "rl_quant"
        Me.rl_quant.NTSRepositoryComboBox = Nothing
        Me.rl_quant.NTSRepositoryItemCheck = Nothing
        Me.rl_quant.NTSRepositoryItemMemo = Nothing
        Me.rl_quant.NTSRepositoryItemText = Nothing
        Me.rl_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rl_quant.OptionsFilter.AllowFilter = False
        Me.rl_quant.Visible = True
        Me.rl_quant.VisibleIndex = 14
        '
        'FRMCSGRA7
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
        Me.Name = "FRMCSGRA7"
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
#End Region
End Class
