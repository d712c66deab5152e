Partial Class FRM__CEDI
    Inherits SytaVan.FRM__CHIL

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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents tlbPrimo As NTSBarButtonItem
    Public WithEvents tlbPrecedente As NTSBarButtonItem
    Public WithEvents tlbSuccessivo As NTSBarButtonItem
    Public WithEvents tlbUltimo As NTSBarButtonItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents pnCedi As NTSPanel
    Public WithEvents cmdElimina As NTSButton
    Public WithEvents cmdImporta As NTSButton
    Public WithEvents lbBar As NTSLabel
    Public WithEvents edTb_azpiva As NTSTextBoxStr
    Public WithEvents edTb_azcodf As NTSTextBoxStr
    Public WithEvents edTb_azprov As NTSTextBoxStr
    Public WithEvents edTb_azcap As NTSTextBoxStr
    Public WithEvents edTb_azcitta As NTSTextBoxStr
    Public WithEvents edTb_azindir As NTSTextBoxStr
    Public WithEvents edTb_azrags2 As NTSTextBoxStr
    Public WithEvents edTb_azrags1 As NTSTextBoxStr
    Public WithEvents edCodditt As NTSTextBoxStr
    Public WithEvents lbTb_azprov As NTSLabel
    Public WithEvents lbTb_azpiva As NTSLabel
    Public WithEvents lbTb_azcodf As NTSLabel
    Public WithEvents lbTb_azcap As NTSLabel
    Public WithEvents lbTb_azcitta As NTSLabel
    Public WithEvents lbTb_azindir As NTSLabel
    Public WithEvents lbTb_azrags2 As NTSLabel
    Public WithEvents lbTb_azrags1 As NTSLabel
    Public WithEvents lbCodditt As NTSLabel

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM__CEDI))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbPrimo = New SytaVan.NTSBarButtonItem
        Me.tlbPrecedente = New SytaVan.NTSBarButtonItem
        Me.tlbSuccessivo = New SytaVan.NTSBarButtonItem
        Me.tlbUltimo = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.pnCedi = New SytaVan.NTSPanel
        Me.lbBar = New SytaVan.NTSLabel
        Me.edTb_azpiva = New SytaVan.NTSTextBoxStr
        Me.edTb_azcodf = New SytaVan.NTSTextBoxStr
        Me.edTb_azprov = New SytaVan.NTSTextBoxStr
        Me.edTb_azcap = New SytaVan.NTSTextBoxStr
        Me.edTb_azcitta = New SytaVan.NTSTextBoxStr
        Me.edTb_azindir = New SytaVan.NTSTextBoxStr
        Me.edTb_azrags2 = New SytaVan.NTSTextBoxStr
        Me.edTb_azrags1 = New SytaVan.NTSTextBoxStr
        Me.edCodditt = New SytaVan.NTSTextBoxStr
        Me.lbTb_azprov = New SytaVan.NTSLabel
        Me.lbTb_azpiva = New SytaVan.NTSLabel
        Me.lbTb_azcodf = New SytaVan.NTSLabel
        Me.lbTb_azcap = New SytaVan.NTSLabel
        Me.lbTb_azcitta = New SytaVan.NTSLabel
        Me.lbTb_azindir = New SytaVan.NTSLabel
        Me.lbTb_azrags2 = New SytaVan.NTSLabel
        Me.lbTb_azrags1 = New SytaVan.NTSLabel
        Me.lbCodditt = New SytaVan.NTSLabel
        Me.cmdElimina = New SytaVan.NTSButton
        Me.cmdImporta = New SytaVan.NTSButton
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCedi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCedi.SuspendLayout()
        CType(Me.edTb_azpiva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_azcodf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_azprov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_azcap.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_azcitta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_azindir.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_azrags2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_azrags1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodditt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbZoom, Me.tlbPrimo, Me.tlbPrecedente, Me.tlbSuccessivo, Me.tlbUltimo, Me.tlbGuida, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 11
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrimo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrecedente), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSuccessivo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbUltimo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbZoom.Id = 0
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbPrimo
        '
        Me.tlbPrimo.Caption = "Primo"
        Me.tlbPrimo.Glyph = CType(resources.GetObject("tlbPrimo.Glyph"), System.Drawing.Image)
        Me.tlbPrimo.Id = 1
        Me.tlbPrimo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys))
        Me.tlbPrimo.Name = "tlbPrimo"
        Me.tlbPrimo.Visible = True
        '
        'tlbPrecedente
        '
        Me.tlbPrecedente.Caption = "Precedente"
        Me.tlbPrecedente.Glyph = CType(resources.GetObject("tlbPrecedente.Glyph"), System.Drawing.Image)
        Me.tlbPrecedente.Id = 2
        Me.tlbPrecedente.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys))
        Me.tlbPrecedente.Name = "tlbPrecedente"
        Me.tlbPrecedente.Visible = True
        '
        'tlbSuccessivo
        '
        Me.tlbSuccessivo.Caption = "Successivo"
        Me.tlbSuccessivo.Glyph = CType(resources.GetObject("tlbSuccessivo.Glyph"), System.Drawing.Image)
        Me.tlbSuccessivo.Id = 3
        Me.tlbSuccessivo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys))
        Me.tlbSuccessivo.Name = "tlbSuccessivo"
        Me.tlbSuccessivo.Visible = True
        '
        'tlbUltimo
        '
        Me.tlbUltimo.Caption = "Ultimo"
        Me.tlbUltimo.Glyph = CType(resources.GetObject("tlbUltimo.Glyph"), System.Drawing.Image)
        Me.tlbUltimo.Id = 4
        Me.tlbUltimo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys))
        Me.tlbUltimo.Name = "tlbUltimo"
        Me.tlbUltimo.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 6
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 7
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'pnCedi
        '
        Me.pnCedi.AllowDrop = True
        Me.pnCedi.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCedi.Appearance.Options.UseBackColor = True
        Me.pnCedi.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCedi.Controls.Add(Me.lbBar)
        Me.pnCedi.Controls.Add(Me.edTb_azpiva)
        Me.pnCedi.Controls.Add(Me.edTb_azcodf)
        Me.pnCedi.Controls.Add(Me.edTb_azprov)
        Me.pnCedi.Controls.Add(Me.edTb_azcap)
        Me.pnCedi.Controls.Add(Me.edTb_azcitta)
        Me.pnCedi.Controls.Add(Me.edTb_azindir)
        Me.pnCedi.Controls.Add(Me.edTb_azrags2)
        Me.pnCedi.Controls.Add(Me.edTb_azrags1)
        Me.pnCedi.Controls.Add(Me.edCodditt)
        Me.pnCedi.Controls.Add(Me.lbTb_azprov)
        Me.pnCedi.Controls.Add(Me.lbTb_azpiva)
        Me.pnCedi.Controls.Add(Me.lbTb_azcodf)
        Me.pnCedi.Controls.Add(Me.lbTb_azcap)
        Me.pnCedi.Controls.Add(Me.lbTb_azcitta)
        Me.pnCedi.Controls.Add(Me.lbTb_azindir)
        Me.pnCedi.Controls.Add(Me.lbTb_azrags2)
        Me.pnCedi.Controls.Add(Me.lbTb_azrags1)
        Me.pnCedi.Controls.Add(Me.lbCodditt)
        Me.pnCedi.Controls.Add(Me.cmdElimina)
        Me.pnCedi.Controls.Add(Me.cmdImporta)
        Me.pnCedi.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCedi.Location = New System.Drawing.Point(0, 30)
        Me.pnCedi.Name = "pnCedi"
        Me.pnCedi.Size = New System.Drawing.Size(629, 250)
        Me.pnCedi.TabIndex = 6
        Me.pnCedi.Text = "NtsPanel1"
        '
        'lbBar
        '
        Me.lbBar.BackColor = System.Drawing.Color.Transparent
        Me.lbBar.Location = New System.Drawing.Point(12, 226)
        Me.lbBar.Name = "lbBar"
        Me.lbBar.NTSDbField = ""
        Me.lbBar.Size = New System.Drawing.Size(437, 13)
        Me.lbBar.TabIndex = 26
        Me.lbBar.UseMnemonic = False
        '
        'edTb_azpiva
        '
        Me.edTb_azpiva.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_azpiva.Location = New System.Drawing.Point(117, 197)
        Me.edTb_azpiva.Name = "edTb_azpiva"
        Me.edTb_azpiva.NTSDbField = ""
        Me.edTb_azpiva.NTSForzaVisZoom = False
        Me.edTb_azpiva.NTSOldValue = ""
        Me.edTb_azpiva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_azpiva.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_azpiva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_azpiva.Properties.MaxLength = 65536
        Me.edTb_azpiva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_azpiva.Size = New System.Drawing.Size(332, 20)
        Me.edTb_azpiva.TabIndex = 25
        '
        'edTb_azcodf
        '
        Me.edTb_azcodf.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_azcodf.Location = New System.Drawing.Point(117, 171)
        Me.edTb_azcodf.Name = "edTb_azcodf"
        Me.edTb_azcodf.NTSDbField = ""
        Me.edTb_azcodf.NTSForzaVisZoom = False
        Me.edTb_azcodf.NTSOldValue = ""
        Me.edTb_azcodf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_azcodf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_azcodf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_azcodf.Properties.MaxLength = 65536
        Me.edTb_azcodf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_azcodf.Size = New System.Drawing.Size(332, 20)
        Me.edTb_azcodf.TabIndex = 24
        '
        'edTb_azprov
        '
        Me.edTb_azprov.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_azprov.Location = New System.Drawing.Point(371, 145)
        Me.edTb_azprov.Name = "edTb_azprov"
        Me.edTb_azprov.NTSDbField = ""
        Me.edTb_azprov.NTSForzaVisZoom = False
        Me.edTb_azprov.NTSOldValue = ""
        Me.edTb_azprov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_azprov.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_azprov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_azprov.Properties.MaxLength = 65536
        Me.edTb_azprov.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_azprov.Size = New System.Drawing.Size(78, 20)
        Me.edTb_azprov.TabIndex = 23
        '
        'edTb_azcap
        '
        Me.edTb_azcap.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_azcap.Location = New System.Drawing.Point(117, 145)
        Me.edTb_azcap.Name = "edTb_azcap"
        Me.edTb_azcap.NTSDbField = ""
        Me.edTb_azcap.NTSForzaVisZoom = False
        Me.edTb_azcap.NTSOldValue = ""
        Me.edTb_azcap.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_azcap.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_azcap.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_azcap.Properties.MaxLength = 65536
        Me.edTb_azcap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_azcap.Size = New System.Drawing.Size(121, 20)
        Me.edTb_azcap.TabIndex = 22
        '
        'edTb_azcitta
        '
        Me.edTb_azcitta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_azcitta.Location = New System.Drawing.Point(117, 118)
        Me.edTb_azcitta.Name = "edTb_azcitta"
        Me.edTb_azcitta.NTSDbField = ""
        Me.edTb_azcitta.NTSForzaVisZoom = False
        Me.edTb_azcitta.NTSOldValue = ""
        Me.edTb_azcitta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_azcitta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_azcitta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_azcitta.Properties.MaxLength = 65536
        Me.edTb_azcitta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_azcitta.Size = New System.Drawing.Size(332, 20)
        Me.edTb_azcitta.TabIndex = 21
        '
        'edTb_azindir
        '
        Me.edTb_azindir.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_azindir.Location = New System.Drawing.Point(117, 92)
        Me.edTb_azindir.Name = "edTb_azindir"
        Me.edTb_azindir.NTSDbField = ""
        Me.edTb_azindir.NTSForzaVisZoom = False
        Me.edTb_azindir.NTSOldValue = ""
        Me.edTb_azindir.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_azindir.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_azindir.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_azindir.Properties.MaxLength = 65536
        Me.edTb_azindir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_azindir.Size = New System.Drawing.Size(332, 20)
        Me.edTb_azindir.TabIndex = 20
        '
        'edTb_azrags2
        '
        Me.edTb_azrags2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_azrags2.Location = New System.Drawing.Point(117, 66)
        Me.edTb_azrags2.Name = "edTb_azrags2"
        Me.edTb_azrags2.NTSDbField = ""
        Me.edTb_azrags2.NTSForzaVisZoom = False
        Me.edTb_azrags2.NTSOldValue = ""
        Me.edTb_azrags2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_azrags2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_azrags2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_azrags2.Properties.MaxLength = 65536
        Me.edTb_azrags2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_azrags2.Size = New System.Drawing.Size(332, 20)
        Me.edTb_azrags2.TabIndex = 19
        '
        'edTb_azrags1
        '
        Me.edTb_azrags1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_azrags1.Location = New System.Drawing.Point(117, 40)
        Me.edTb_azrags1.Name = "edTb_azrags1"
        Me.edTb_azrags1.NTSDbField = ""
        Me.edTb_azrags1.NTSForzaVisZoom = False
        Me.edTb_azrags1.NTSOldValue = ""
        Me.edTb_azrags1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_azrags1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_azrags1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_azrags1.Properties.MaxLength = 65536
        Me.edTb_azrags1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_azrags1.Size = New System.Drawing.Size(332, 20)
        Me.edTb_azrags1.TabIndex = 18
        '
        'edCodditt
        '
        Me.edCodditt.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodditt.Location = New System.Drawing.Point(117, 10)
        Me.edCodditt.Name = "edCodditt"
        Me.edCodditt.NTSDbField = ""
        Me.edCodditt.NTSForzaVisZoom = False
        Me.edCodditt.NTSOldValue = ""
        Me.edCodditt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodditt.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodditt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodditt.Properties.MaxLength = 65536
        Me.edCodditt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodditt.Size = New System.Drawing.Size(121, 20)
        Me.edCodditt.TabIndex = 17
        '
        'lbTb_azprov
        '
        Me.lbTb_azprov.AutoSize = True
        Me.lbTb_azprov.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_azprov.Location = New System.Drawing.Point(315, 148)
        Me.lbTb_azprov.Name = "lbTb_azprov"
        Me.lbTb_azprov.NTSDbField = ""
        Me.lbTb_azprov.Size = New System.Drawing.Size(50, 13)
        Me.lbTb_azprov.TabIndex = 16
        Me.lbTb_azprov.Text = "Provincia"
        Me.lbTb_azprov.UseMnemonic = False
        '
        'lbTb_azpiva
        '
        Me.lbTb_azpiva.AutoSize = True
        Me.lbTb_azpiva.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_azpiva.Location = New System.Drawing.Point(12, 200)
        Me.lbTb_azpiva.Name = "lbTb_azpiva"
        Me.lbTb_azpiva.NTSDbField = ""
        Me.lbTb_azpiva.Size = New System.Drawing.Size(58, 13)
        Me.lbTb_azpiva.TabIndex = 15
        Me.lbTb_azpiva.Text = "Partita Iva"
        Me.lbTb_azpiva.UseMnemonic = False
        '
        'lbTb_azcodf
        '
        Me.lbTb_azcodf.AutoSize = True
        Me.lbTb_azcodf.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_azcodf.Location = New System.Drawing.Point(12, 174)
        Me.lbTb_azcodf.Name = "lbTb_azcodf"
        Me.lbTb_azcodf.NTSDbField = ""
        Me.lbTb_azcodf.Size = New System.Drawing.Size(74, 13)
        Me.lbTb_azcodf.TabIndex = 14
        Me.lbTb_azcodf.Text = "Codice Fiscale"
        Me.lbTb_azcodf.UseMnemonic = False
        '
        'lbTb_azcap
        '
        Me.lbTb_azcap.AutoSize = True
        Me.lbTb_azcap.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_azcap.Location = New System.Drawing.Point(12, 148)
        Me.lbTb_azcap.Name = "lbTb_azcap"
        Me.lbTb_azcap.NTSDbField = ""
        Me.lbTb_azcap.Size = New System.Drawing.Size(39, 13)
        Me.lbTb_azcap.TabIndex = 13
        Me.lbTb_azcap.Text = "C.A.P."
        Me.lbTb_azcap.UseMnemonic = False
        '
        'lbTb_azcitta
        '
        Me.lbTb_azcitta.AutoSize = True
        Me.lbTb_azcitta.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_azcitta.Location = New System.Drawing.Point(12, 121)
        Me.lbTb_azcitta.Name = "lbTb_azcitta"
        Me.lbTb_azcitta.NTSDbField = ""
        Me.lbTb_azcitta.Size = New System.Drawing.Size(67, 13)
        Me.lbTb_azcitta.TabIndex = 12
        Me.lbTb_azcitta.Text = "Città/località"
        Me.lbTb_azcitta.UseMnemonic = False
        '
        'lbTb_azindir
        '
        Me.lbTb_azindir.AutoSize = True
        Me.lbTb_azindir.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_azindir.Location = New System.Drawing.Point(12, 95)
        Me.lbTb_azindir.Name = "lbTb_azindir"
        Me.lbTb_azindir.NTSDbField = ""
        Me.lbTb_azindir.Size = New System.Drawing.Size(47, 13)
        Me.lbTb_azindir.TabIndex = 11
        Me.lbTb_azindir.Text = "Indirizzo"
        Me.lbTb_azindir.UseMnemonic = False
        '
        'lbTb_azrags2
        '
        Me.lbTb_azrags2.AutoSize = True
        Me.lbTb_azrags2.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_azrags2.Location = New System.Drawing.Point(12, 69)
        Me.lbTb_azrags2.Name = "lbTb_azrags2"
        Me.lbTb_azrags2.NTSDbField = ""
        Me.lbTb_azrags2.Size = New System.Drawing.Size(90, 13)
        Me.lbTb_azrags2.TabIndex = 10
        Me.lbTb_azrags2.Text = "Ragione sociale 2"
        Me.lbTb_azrags2.UseMnemonic = False
        '
        'lbTb_azrags1
        '
        Me.lbTb_azrags1.AutoSize = True
        Me.lbTb_azrags1.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_azrags1.Location = New System.Drawing.Point(12, 43)
        Me.lbTb_azrags1.Name = "lbTb_azrags1"
        Me.lbTb_azrags1.NTSDbField = ""
        Me.lbTb_azrags1.Size = New System.Drawing.Size(90, 13)
        Me.lbTb_azrags1.TabIndex = 9
        Me.lbTb_azrags1.Text = "Ragione sociale 1"
        Me.lbTb_azrags1.UseMnemonic = False
        '
        'lbCodditt
        '
        Me.lbCodditt.AutoSize = True
        Me.lbCodditt.BackColor = System.Drawing.Color.Transparent
        Me.lbCodditt.Location = New System.Drawing.Point(12, 13)
        Me.lbCodditt.Name = "lbCodditt"
        Me.lbCodditt.NTSDbField = ""
        Me.lbCodditt.Size = New System.Drawing.Size(64, 13)
        Me.lbCodditt.TabIndex = 8
        Me.lbCodditt.Text = "Codice ditta"
        Me.lbCodditt.UseMnemonic = False
        '
        'cmdElimina
        '
        Me.cmdElimina.Location = New System.Drawing.Point(469, 36)
        Me.cmdElimina.Name = "cmdElimina"
        Me.cmdElimina.Size = New System.Drawing.Size(149, 24)
        Me.cmdElimina.TabIndex = 7
        Me.cmdElimina.Text = "&Elimina dati"
        '
        'cmdImporta
        '
        Me.cmdImporta.Location = New System.Drawing.Point(469, 6)
        Me.cmdImporta.Name = "cmdImporta"
        Me.cmdImporta.Size = New System.Drawing.Size(149, 24)
        Me.cmdImporta.TabIndex = 6
        Me.cmdImporta.Text = "&Importa dati da altra ditta"
        '
        'FRM__CEDI
        '
        Me.ClientSize = New System.Drawing.Size(628, 278)
        Me.Controls.Add(Me.pnCedi)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FRM__CEDI"
        Me.Text = "COPIA/ELIMINAZIONE DATI DITTA"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCedi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCedi.ResumeLayout(False)
        Me.pnCedi.PerformLayout()
        CType(Me.edTb_azpiva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_azcodf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_azprov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_azcap.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_azcitta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_azindir.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_azrags2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_azrags1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodditt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
