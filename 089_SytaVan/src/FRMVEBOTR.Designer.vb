Partial Class FRMVEBOTR
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents pnBotr As SytaVan.NTSPanel
    Public WithEvents edTb_botrita As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_botrita As SytaVan.NTSLabel
    Public WithEvents edTb_botrest As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_botrest As SytaVan.NTSLabel
    Public WithEvents edTb_minimo As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_minimo As SytaVan.NTSLabel
    Public WithEvents edTb_arrot As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_arrot As SytaVan.NTSLabel
    Public WithEvents edTb_impftes As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_impftes As SytaVan.NTSLabel
    Public WithEvents edTb_impboes As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_impboes As SytaVan.NTSLabel
    Public WithEvents lbXx_codesb_1 As SytaVan.NTSLabel
    Public WithEvents edTb_codesb_1 As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_codesb_1 As SytaVan.NTSLabel
    Public WithEvents lbXx_codesb_2 As SytaVan.NTSLabel
    Public WithEvents edTb_codesb_2 As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_codesb_2 As SytaVan.NTSLabel
    Public WithEvents lbXx_codesb_3 As SytaVan.NTSLabel
    Public WithEvents edTb_codesb_3 As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_codesb_3 As SytaVan.NTSLabel
    Public WithEvents lbXx_codesb_4 As SytaVan.NTSLabel
    Public WithEvents edTb_codesb_4 As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_codesb_4 As SytaVan.NTSLabel
    Public WithEvents fmFattureEsenti As SytaVan.NTSGroupBox
    Public WithEvents fmTratte As SytaVan.NTSGroupBox
    Public WithEvents lbXx_codesb_8 As SytaVan.NTSLabel
    Public WithEvents edTb_codesb_8 As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_codesb_8 As SytaVan.NTSLabel
    Public WithEvents lbTb_codesb_5 As SytaVan.NTSLabel
    Public WithEvents lbXx_codesb_7 As SytaVan.NTSLabel
    Public WithEvents edTb_codesb_5 As SytaVan.NTSTextBoxNum
    Public WithEvents edTb_codesb_7 As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_codesb_5 As SytaVan.NTSLabel
    Public WithEvents lbTb_codesb_7 As SytaVan.NTSLabel
    Public WithEvents lbTb_codesb_6 As SytaVan.NTSLabel
    Public WithEvents lbXx_codesb_6 As SytaVan.NTSLabel
    Public WithEvents edTb_codesb_6 As SytaVan.NTSTextBoxNum
    Public WithEvents lbInfo As SytaVan.NTSLabel
    Public WithEvents ckCalcolaBolli As SytaVan.NTSCheckBox
    Public WithEvents lbTipoCalcoloBolli As SytaVan.NTSLabel
    Public WithEvents cbTipoCalcoloBolli As SytaVan.NTSComboBox
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEBOTR))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.pnBotr = New SytaVan.NTSPanel
        Me.fmFattureEsenti = New SytaVan.NTSGroupBox
        Me.lbTipoCalcoloBolli = New SytaVan.NTSLabel
        Me.cbTipoCalcoloBolli = New SytaVan.NTSComboBox
        Me.lbInfo = New SytaVan.NTSLabel
        Me.ckCalcolaBolli = New SytaVan.NTSCheckBox
        Me.lbXx_codesb_8 = New SytaVan.NTSLabel
        Me.edTb_codesb_8 = New SytaVan.NTSTextBoxNum
        Me.lbTb_codesb_8 = New SytaVan.NTSLabel
        Me.lbTb_codesb_5 = New SytaVan.NTSLabel
        Me.lbXx_codesb_7 = New SytaVan.NTSLabel
        Me.edTb_codesb_5 = New SytaVan.NTSTextBoxNum
        Me.edTb_codesb_7 = New SytaVan.NTSTextBoxNum
        Me.lbXx_codesb_5 = New SytaVan.NTSLabel
        Me.lbTb_codesb_7 = New SytaVan.NTSLabel
        Me.lbTb_codesb_6 = New SytaVan.NTSLabel
        Me.lbXx_codesb_6 = New SytaVan.NTSLabel
        Me.edTb_codesb_6 = New SytaVan.NTSTextBoxNum
        Me.lbTb_impftes = New SytaVan.NTSLabel
        Me.edTb_impftes = New SytaVan.NTSTextBoxNum
        Me.lbXx_codesb_4 = New SytaVan.NTSLabel
        Me.lbTb_impboes = New SytaVan.NTSLabel
        Me.edTb_codesb_4 = New SytaVan.NTSTextBoxNum
        Me.edTb_impboes = New SytaVan.NTSTextBoxNum
        Me.lbTb_codesb_4 = New SytaVan.NTSLabel
        Me.lbTb_codesb_1 = New SytaVan.NTSLabel
        Me.lbXx_codesb_3 = New SytaVan.NTSLabel
        Me.edTb_codesb_1 = New SytaVan.NTSTextBoxNum
        Me.edTb_codesb_3 = New SytaVan.NTSTextBoxNum
        Me.lbXx_codesb_1 = New SytaVan.NTSLabel
        Me.lbTb_codesb_3 = New SytaVan.NTSLabel
        Me.lbTb_codesb_2 = New SytaVan.NTSLabel
        Me.lbXx_codesb_2 = New SytaVan.NTSLabel
        Me.edTb_codesb_2 = New SytaVan.NTSTextBoxNum
        Me.fmTratte = New SytaVan.NTSGroupBox
        Me.lbTb_botrita = New SytaVan.NTSLabel
        Me.edTb_botrita = New SytaVan.NTSTextBoxNum
        Me.lbTb_botrest = New SytaVan.NTSLabel
        Me.edTb_botrest = New SytaVan.NTSTextBoxNum
        Me.lbTb_minimo = New SytaVan.NTSLabel
        Me.edTb_minimo = New SytaVan.NTSTextBoxNum
        Me.lbTb_arrot = New SytaVan.NTSLabel
        Me.edTb_arrot = New SytaVan.NTSTextBoxNum
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBotr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBotr.SuspendLayout()
        CType(Me.fmFattureEsenti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmFattureEsenti.SuspendLayout()
        CType(Me.cbTipoCalcoloBolli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckCalcolaBolli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_codesb_8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_codesb_5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_codesb_7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_codesb_6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_impftes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_codesb_4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_impboes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_codesb_1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_codesb_3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_codesb_2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmTratte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTratte.SuspendLayout()
        CType(Me.edTb_botrita.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_botrest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_minimo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_arrot.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbSalva, Me.tlbRipristina, Me.tlbZoom, Me.tlbGuida, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 5
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.GlyphPath = ""
        Me.tlbRipristina.Id = 1
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 2
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 3
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 4
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        '
        'barDockControlRight
        '
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        '
        'pnBotr
        '
        Me.pnBotr.AllowDrop = True
        Me.pnBotr.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBotr.Appearance.Options.UseBackColor = True
        Me.pnBotr.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBotr.Controls.Add(Me.fmFattureEsenti)
        Me.pnBotr.Controls.Add(Me.fmTratte)
        Me.pnBotr.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBotr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnBotr.Location = New System.Drawing.Point(0, 26)
        Me.pnBotr.Name = "pnBotr"
        Me.pnBotr.NTSActiveTrasparency = True
        Me.pnBotr.Size = New System.Drawing.Size(678, 351)
        Me.pnBotr.TabIndex = 0
        Me.pnBotr.Text = "NtsPanel1"
        '
        'fmFattureEsenti
        '
        Me.fmFattureEsenti.AllowDrop = True
        Me.fmFattureEsenti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmFattureEsenti.Appearance.Options.UseBackColor = True
        Me.fmFattureEsenti.Controls.Add(Me.lbTipoCalcoloBolli)
        Me.fmFattureEsenti.Controls.Add(Me.cbTipoCalcoloBolli)
        Me.fmFattureEsenti.Controls.Add(Me.lbInfo)
        Me.fmFattureEsenti.Controls.Add(Me.ckCalcolaBolli)
        Me.fmFattureEsenti.Controls.Add(Me.lbXx_codesb_8)
        Me.fmFattureEsenti.Controls.Add(Me.edTb_codesb_8)
        Me.fmFattureEsenti.Controls.Add(Me.lbTb_codesb_8)
        Me.fmFattureEsenti.Controls.Add(Me.lbTb_codesb_5)
        Me.fmFattureEsenti.Controls.Add(Me.lbXx_codesb_7)
        Me.fmFattureEsenti.Controls.Add(Me.edTb_codesb_5)
        Me.fmFattureEsenti.Controls.Add(Me.edTb_codesb_7)
        Me.fmFattureEsenti.Controls.Add(Me.lbXx_codesb_5)
        Me.fmFattureEsenti.Controls.Add(Me.lbTb_codesb_7)
        Me.fmFattureEsenti.Controls.Add(Me.lbTb_codesb_6)
        Me.fmFattureEsenti.Controls.Add(Me.lbXx_codesb_6)
        Me.fmFattureEsenti.Controls.Add(Me.edTb_codesb_6)
        Me.fmFattureEsenti.Controls.Add(Me.lbTb_impftes)
        Me.fmFattureEsenti.Controls.Add(Me.edTb_impftes)
        Me.fmFattureEsenti.Controls.Add(Me.lbXx_codesb_4)
        Me.fmFattureEsenti.Controls.Add(Me.lbTb_impboes)
        Me.fmFattureEsenti.Controls.Add(Me.edTb_codesb_4)
        Me.fmFattureEsenti.Controls.Add(Me.edTb_impboes)
        Me.fmFattureEsenti.Controls.Add(Me.lbTb_codesb_4)
        Me.fmFattureEsenti.Controls.Add(Me.lbTb_codesb_1)
        Me.fmFattureEsenti.Controls.Add(Me.lbXx_codesb_3)
        Me.fmFattureEsenti.Controls.Add(Me.edTb_codesb_1)
        Me.fmFattureEsenti.Controls.Add(Me.edTb_codesb_3)
        Me.fmFattureEsenti.Controls.Add(Me.lbXx_codesb_1)
        Me.fmFattureEsenti.Controls.Add(Me.lbTb_codesb_3)
        Me.fmFattureEsenti.Controls.Add(Me.lbTb_codesb_2)
        Me.fmFattureEsenti.Controls.Add(Me.lbXx_codesb_2)
        Me.fmFattureEsenti.Controls.Add(Me.edTb_codesb_2)
        Me.fmFattureEsenti.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmFattureEsenti.Location = New System.Drawing.Point(226, 3)
        Me.fmFattureEsenti.Name = "fmFattureEsenti"
        Me.fmFattureEsenti.Size = New System.Drawing.Size(442, 340)
        Me.fmFattureEsenti.TabIndex = 121
        Me.fmFattureEsenti.Text = "Fatture Esenti:"
        '
        'lbTipoCalcoloBolli
        '
        Me.lbTipoCalcoloBolli.AutoSize = True
        Me.lbTipoCalcoloBolli.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoCalcoloBolli.Location = New System.Drawing.Point(5, 264)
        Me.lbTipoCalcoloBolli.Name = "lbTipoCalcoloBolli"
        Me.lbTipoCalcoloBolli.NTSDbField = ""
        Me.lbTipoCalcoloBolli.Size = New System.Drawing.Size(381, 13)
        Me.lbTipoCalcoloBolli.TabIndex = 514
        Me.lbTipoCalcoloBolli.Text = "Come operare il calcolo bolli in Offerte/Ordini/Documenti/Fatturazione Differite"
        Me.lbTipoCalcoloBolli.Tooltip = ""
        Me.lbTipoCalcoloBolli.UseMnemonic = False
        '
        'cbTipoCalcoloBolli
        '
        Me.cbTipoCalcoloBolli.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipoCalcoloBolli.DataSource = Nothing
        Me.cbTipoCalcoloBolli.DisplayMember = ""
        Me.cbTipoCalcoloBolli.Location = New System.Drawing.Point(8, 280)
        Me.cbTipoCalcoloBolli.Name = "cbTipoCalcoloBolli"
        Me.cbTipoCalcoloBolli.NTSDbField = ""
        Me.cbTipoCalcoloBolli.Properties.AutoHeight = False
        Me.cbTipoCalcoloBolli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipoCalcoloBolli.Properties.DropDownRows = 30
        Me.cbTipoCalcoloBolli.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipoCalcoloBolli.SelectedValue = ""
        Me.cbTipoCalcoloBolli.Size = New System.Drawing.Size(416, 20)
        Me.cbTipoCalcoloBolli.TabIndex = 513
        Me.cbTipoCalcoloBolli.ValueMember = ""
        '
        'lbInfo
        '
        Me.lbInfo.AutoSize = True
        Me.lbInfo.BackColor = System.Drawing.Color.Transparent
        Me.lbInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbInfo.Location = New System.Drawing.Point(5, 309)
        Me.lbInfo.Name = "lbInfo"
        Me.lbInfo.NTSDbField = ""
        Me.lbInfo.Size = New System.Drawing.Size(321, 26)
        Me.lbInfo.TabIndex = 511
        Me.lbInfo.Text = "ATTENZIONE!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le due impostazioni suddette, v" & _
            "algono per tutte le ditte"
        Me.lbInfo.Tooltip = ""
        Me.lbInfo.UseMnemonic = False
        '
        'ckCalcolaBolli
        '
        Me.ckCalcolaBolli.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckCalcolaBolli.Location = New System.Drawing.Point(8, 242)
        Me.ckCalcolaBolli.Name = "ckCalcolaBolli"
        Me.ckCalcolaBolli.NTSCheckValue = "S"
        Me.ckCalcolaBolli.NTSUnCheckValue = "N"
        Me.ckCalcolaBolli.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckCalcolaBolli.Properties.Appearance.Options.UseBackColor = True
        Me.ckCalcolaBolli.Properties.AutoHeight = False
        Me.ckCalcolaBolli.Properties.Caption = "Calcola i bolli ignorando il codice esenzione indicato in testata documento"
        Me.ckCalcolaBolli.Size = New System.Drawing.Size(380, 19)
        Me.ckCalcolaBolli.TabIndex = 510
        '
        'lbXx_codesb_8
        '
        Me.lbXx_codesb_8.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codesb_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codesb_8.Location = New System.Drawing.Point(216, 219)
        Me.lbXx_codesb_8.Name = "lbXx_codesb_8"
        Me.lbXx_codesb_8.NTSDbField = ""
        Me.lbXx_codesb_8.Size = New System.Drawing.Size(208, 20)
        Me.lbXx_codesb_8.TabIndex = 132
        Me.lbXx_codesb_8.Tooltip = ""
        Me.lbXx_codesb_8.UseMnemonic = False
        '
        'edTb_codesb_8
        '
        Me.edTb_codesb_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_codesb_8.Location = New System.Drawing.Point(122, 219)
        Me.edTb_codesb_8.Name = "edTb_codesb_8"
        Me.edTb_codesb_8.NTSDbField = ""
        Me.edTb_codesb_8.NTSFormat = "0"
        Me.edTb_codesb_8.NTSForzaVisZoom = False
        Me.edTb_codesb_8.NTSOldValue = ""
        Me.edTb_codesb_8.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_codesb_8.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_codesb_8.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_codesb_8.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_codesb_8.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_codesb_8.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_codesb_8.Properties.AutoHeight = False
        Me.edTb_codesb_8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_codesb_8.Properties.MaxLength = 65536
        Me.edTb_codesb_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_codesb_8.Size = New System.Drawing.Size(88, 20)
        Me.edTb_codesb_8.TabIndex = 124
        '
        'lbTb_codesb_8
        '
        Me.lbTb_codesb_8.AutoSize = True
        Me.lbTb_codesb_8.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_codesb_8.Location = New System.Drawing.Point(5, 222)
        Me.lbTb_codesb_8.Name = "lbTb_codesb_8"
        Me.lbTb_codesb_8.NTSDbField = ""
        Me.lbTb_codesb_8.Size = New System.Drawing.Size(111, 13)
        Me.lbTb_codesb_8.TabIndex = 131
        Me.lbTb_codesb_8.Text = "Codice Iva esente (8)"
        Me.lbTb_codesb_8.Tooltip = ""
        Me.lbTb_codesb_8.UseMnemonic = False
        '
        'lbTb_codesb_5
        '
        Me.lbTb_codesb_5.AutoSize = True
        Me.lbTb_codesb_5.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_codesb_5.Location = New System.Drawing.Point(5, 156)
        Me.lbTb_codesb_5.Name = "lbTb_codesb_5"
        Me.lbTb_codesb_5.NTSDbField = ""
        Me.lbTb_codesb_5.Size = New System.Drawing.Size(111, 13)
        Me.lbTb_codesb_5.TabIndex = 125
        Me.lbTb_codesb_5.Text = "Codice Iva esente (5)"
        Me.lbTb_codesb_5.Tooltip = ""
        Me.lbTb_codesb_5.UseMnemonic = False
        '
        'lbXx_codesb_7
        '
        Me.lbXx_codesb_7.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codesb_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codesb_7.Location = New System.Drawing.Point(216, 197)
        Me.lbXx_codesb_7.Name = "lbXx_codesb_7"
        Me.lbXx_codesb_7.NTSDbField = ""
        Me.lbXx_codesb_7.Size = New System.Drawing.Size(208, 20)
        Me.lbXx_codesb_7.TabIndex = 130
        Me.lbXx_codesb_7.Tooltip = ""
        Me.lbXx_codesb_7.UseMnemonic = False
        '
        'edTb_codesb_5
        '
        Me.edTb_codesb_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_codesb_5.Location = New System.Drawing.Point(122, 153)
        Me.edTb_codesb_5.Name = "edTb_codesb_5"
        Me.edTb_codesb_5.NTSDbField = ""
        Me.edTb_codesb_5.NTSFormat = "0"
        Me.edTb_codesb_5.NTSForzaVisZoom = False
        Me.edTb_codesb_5.NTSOldValue = ""
        Me.edTb_codesb_5.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_codesb_5.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_codesb_5.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_codesb_5.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_codesb_5.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_codesb_5.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_codesb_5.Properties.AutoHeight = False
        Me.edTb_codesb_5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_codesb_5.Properties.MaxLength = 65536
        Me.edTb_codesb_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_codesb_5.Size = New System.Drawing.Size(88, 20)
        Me.edTb_codesb_5.TabIndex = 123
        '
        'edTb_codesb_7
        '
        Me.edTb_codesb_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_codesb_7.Location = New System.Drawing.Point(122, 197)
        Me.edTb_codesb_7.Name = "edTb_codesb_7"
        Me.edTb_codesb_7.NTSDbField = ""
        Me.edTb_codesb_7.NTSFormat = "0"
        Me.edTb_codesb_7.NTSForzaVisZoom = False
        Me.edTb_codesb_7.NTSOldValue = ""
        Me.edTb_codesb_7.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_codesb_7.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_codesb_7.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_codesb_7.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_codesb_7.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_codesb_7.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_codesb_7.Properties.AutoHeight = False
        Me.edTb_codesb_7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_codesb_7.Properties.MaxLength = 65536
        Me.edTb_codesb_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_codesb_7.Size = New System.Drawing.Size(88, 20)
        Me.edTb_codesb_7.TabIndex = 122
        '
        'lbXx_codesb_5
        '
        Me.lbXx_codesb_5.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codesb_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codesb_5.Location = New System.Drawing.Point(216, 153)
        Me.lbXx_codesb_5.Name = "lbXx_codesb_5"
        Me.lbXx_codesb_5.NTSDbField = ""
        Me.lbXx_codesb_5.Size = New System.Drawing.Size(208, 20)
        Me.lbXx_codesb_5.TabIndex = 126
        Me.lbXx_codesb_5.Tooltip = ""
        Me.lbXx_codesb_5.UseMnemonic = False
        '
        'lbTb_codesb_7
        '
        Me.lbTb_codesb_7.AutoSize = True
        Me.lbTb_codesb_7.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_codesb_7.Location = New System.Drawing.Point(5, 200)
        Me.lbTb_codesb_7.Name = "lbTb_codesb_7"
        Me.lbTb_codesb_7.NTSDbField = ""
        Me.lbTb_codesb_7.Size = New System.Drawing.Size(111, 13)
        Me.lbTb_codesb_7.TabIndex = 129
        Me.lbTb_codesb_7.Text = "Codice Iva esente (7)"
        Me.lbTb_codesb_7.Tooltip = ""
        Me.lbTb_codesb_7.UseMnemonic = False
        '
        'lbTb_codesb_6
        '
        Me.lbTb_codesb_6.AutoSize = True
        Me.lbTb_codesb_6.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_codesb_6.Location = New System.Drawing.Point(5, 178)
        Me.lbTb_codesb_6.Name = "lbTb_codesb_6"
        Me.lbTb_codesb_6.NTSDbField = ""
        Me.lbTb_codesb_6.Size = New System.Drawing.Size(111, 13)
        Me.lbTb_codesb_6.TabIndex = 127
        Me.lbTb_codesb_6.Text = "Codice Iva esente (6)"
        Me.lbTb_codesb_6.Tooltip = ""
        Me.lbTb_codesb_6.UseMnemonic = False
        '
        'lbXx_codesb_6
        '
        Me.lbXx_codesb_6.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codesb_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codesb_6.Location = New System.Drawing.Point(216, 175)
        Me.lbXx_codesb_6.Name = "lbXx_codesb_6"
        Me.lbXx_codesb_6.NTSDbField = ""
        Me.lbXx_codesb_6.Size = New System.Drawing.Size(208, 20)
        Me.lbXx_codesb_6.TabIndex = 128
        Me.lbXx_codesb_6.Tooltip = ""
        Me.lbXx_codesb_6.UseMnemonic = False
        '
        'edTb_codesb_6
        '
        Me.edTb_codesb_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_codesb_6.Location = New System.Drawing.Point(122, 175)
        Me.edTb_codesb_6.Name = "edTb_codesb_6"
        Me.edTb_codesb_6.NTSDbField = ""
        Me.edTb_codesb_6.NTSFormat = "0"
        Me.edTb_codesb_6.NTSForzaVisZoom = False
        Me.edTb_codesb_6.NTSOldValue = ""
        Me.edTb_codesb_6.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_codesb_6.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_codesb_6.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_codesb_6.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_codesb_6.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_codesb_6.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_codesb_6.Properties.AutoHeight = False
        Me.edTb_codesb_6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_codesb_6.Properties.MaxLength = 65536
        Me.edTb_codesb_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_codesb_6.Size = New System.Drawing.Size(88, 20)
        Me.edTb_codesb_6.TabIndex = 121
        '
        'lbTb_impftes
        '
        Me.lbTb_impftes.AutoSize = True
        Me.lbTb_impftes.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_impftes.Location = New System.Drawing.Point(5, 24)
        Me.lbTb_impftes.Name = "lbTb_impftes"
        Me.lbTb_impftes.NTSDbField = ""
        Me.lbTb_impftes.Size = New System.Drawing.Size(80, 13)
        Me.lbTb_impftes.TabIndex = 104
        Me.lbTb_impftes.Text = "Importo minimo"
        Me.lbTb_impftes.Tooltip = ""
        Me.lbTb_impftes.UseMnemonic = False
        '
        'edTb_impftes
        '
        Me.edTb_impftes.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_impftes.Location = New System.Drawing.Point(122, 21)
        Me.edTb_impftes.Name = "edTb_impftes"
        Me.edTb_impftes.NTSDbField = ""
        Me.edTb_impftes.NTSFormat = "0"
        Me.edTb_impftes.NTSForzaVisZoom = False
        Me.edTb_impftes.NTSOldValue = ""
        Me.edTb_impftes.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_impftes.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_impftes.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_impftes.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_impftes.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_impftes.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_impftes.Properties.AutoHeight = False
        Me.edTb_impftes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_impftes.Properties.MaxLength = 65536
        Me.edTb_impftes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_impftes.Size = New System.Drawing.Size(88, 20)
        Me.edTb_impftes.TabIndex = 1
        '
        'lbXx_codesb_4
        '
        Me.lbXx_codesb_4.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codesb_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codesb_4.Location = New System.Drawing.Point(216, 131)
        Me.lbXx_codesb_4.Name = "lbXx_codesb_4"
        Me.lbXx_codesb_4.NTSDbField = ""
        Me.lbXx_codesb_4.Size = New System.Drawing.Size(208, 20)
        Me.lbXx_codesb_4.TabIndex = 120
        Me.lbXx_codesb_4.Tooltip = ""
        Me.lbXx_codesb_4.UseMnemonic = False
        '
        'lbTb_impboes
        '
        Me.lbTb_impboes.AutoSize = True
        Me.lbTb_impboes.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_impboes.Location = New System.Drawing.Point(5, 46)
        Me.lbTb_impboes.Name = "lbTb_impboes"
        Me.lbTb_impboes.NTSDbField = ""
        Me.lbTb_impboes.Size = New System.Drawing.Size(63, 13)
        Me.lbTb_impboes.TabIndex = 107
        Me.lbTb_impboes.Text = "Bollo di EUR"
        Me.lbTb_impboes.Tooltip = ""
        Me.lbTb_impboes.UseMnemonic = False
        '
        'edTb_codesb_4
        '
        Me.edTb_codesb_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_codesb_4.Location = New System.Drawing.Point(122, 131)
        Me.edTb_codesb_4.Name = "edTb_codesb_4"
        Me.edTb_codesb_4.NTSDbField = ""
        Me.edTb_codesb_4.NTSFormat = "0"
        Me.edTb_codesb_4.NTSForzaVisZoom = False
        Me.edTb_codesb_4.NTSOldValue = ""
        Me.edTb_codesb_4.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_codesb_4.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_codesb_4.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_codesb_4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_codesb_4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_codesb_4.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_codesb_4.Properties.AutoHeight = False
        Me.edTb_codesb_4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_codesb_4.Properties.MaxLength = 65536
        Me.edTb_codesb_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_codesb_4.Size = New System.Drawing.Size(88, 20)
        Me.edTb_codesb_4.TabIndex = 20
        '
        'edTb_impboes
        '
        Me.edTb_impboes.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_impboes.Location = New System.Drawing.Point(122, 43)
        Me.edTb_impboes.Name = "edTb_impboes"
        Me.edTb_impboes.NTSDbField = ""
        Me.edTb_impboes.NTSFormat = "0"
        Me.edTb_impboes.NTSForzaVisZoom = False
        Me.edTb_impboes.NTSOldValue = ""
        Me.edTb_impboes.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_impboes.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_impboes.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_impboes.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_impboes.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_impboes.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_impboes.Properties.AutoHeight = False
        Me.edTb_impboes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_impboes.Properties.MaxLength = 65536
        Me.edTb_impboes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_impboes.Size = New System.Drawing.Size(88, 20)
        Me.edTb_impboes.TabIndex = 6
        '
        'lbTb_codesb_4
        '
        Me.lbTb_codesb_4.AutoSize = True
        Me.lbTb_codesb_4.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_codesb_4.Location = New System.Drawing.Point(5, 134)
        Me.lbTb_codesb_4.Name = "lbTb_codesb_4"
        Me.lbTb_codesb_4.NTSDbField = ""
        Me.lbTb_codesb_4.Size = New System.Drawing.Size(111, 13)
        Me.lbTb_codesb_4.TabIndex = 119
        Me.lbTb_codesb_4.Text = "Codice Iva esente (4)"
        Me.lbTb_codesb_4.Tooltip = ""
        Me.lbTb_codesb_4.UseMnemonic = False
        '
        'lbTb_codesb_1
        '
        Me.lbTb_codesb_1.AutoSize = True
        Me.lbTb_codesb_1.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_codesb_1.Location = New System.Drawing.Point(5, 68)
        Me.lbTb_codesb_1.Name = "lbTb_codesb_1"
        Me.lbTb_codesb_1.NTSDbField = ""
        Me.lbTb_codesb_1.Size = New System.Drawing.Size(111, 13)
        Me.lbTb_codesb_1.TabIndex = 110
        Me.lbTb_codesb_1.Text = "Codice Iva esente (1)"
        Me.lbTb_codesb_1.Tooltip = ""
        Me.lbTb_codesb_1.UseMnemonic = False
        '
        'lbXx_codesb_3
        '
        Me.lbXx_codesb_3.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codesb_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codesb_3.Location = New System.Drawing.Point(216, 109)
        Me.lbXx_codesb_3.Name = "lbXx_codesb_3"
        Me.lbXx_codesb_3.NTSDbField = ""
        Me.lbXx_codesb_3.Size = New System.Drawing.Size(208, 20)
        Me.lbXx_codesb_3.TabIndex = 117
        Me.lbXx_codesb_3.Tooltip = ""
        Me.lbXx_codesb_3.UseMnemonic = False
        '
        'edTb_codesb_1
        '
        Me.edTb_codesb_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_codesb_1.Location = New System.Drawing.Point(122, 65)
        Me.edTb_codesb_1.Name = "edTb_codesb_1"
        Me.edTb_codesb_1.NTSDbField = ""
        Me.edTb_codesb_1.NTSFormat = "0"
        Me.edTb_codesb_1.NTSForzaVisZoom = False
        Me.edTb_codesb_1.NTSOldValue = ""
        Me.edTb_codesb_1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_codesb_1.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_codesb_1.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_codesb_1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_codesb_1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_codesb_1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_codesb_1.Properties.AutoHeight = False
        Me.edTb_codesb_1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_codesb_1.Properties.MaxLength = 65536
        Me.edTb_codesb_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_codesb_1.Size = New System.Drawing.Size(88, 20)
        Me.edTb_codesb_1.TabIndex = 17
        '
        'edTb_codesb_3
        '
        Me.edTb_codesb_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_codesb_3.Location = New System.Drawing.Point(122, 109)
        Me.edTb_codesb_3.Name = "edTb_codesb_3"
        Me.edTb_codesb_3.NTSDbField = ""
        Me.edTb_codesb_3.NTSFormat = "0"
        Me.edTb_codesb_3.NTSForzaVisZoom = False
        Me.edTb_codesb_3.NTSOldValue = ""
        Me.edTb_codesb_3.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_codesb_3.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_codesb_3.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_codesb_3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_codesb_3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_codesb_3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_codesb_3.Properties.AutoHeight = False
        Me.edTb_codesb_3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_codesb_3.Properties.MaxLength = 65536
        Me.edTb_codesb_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_codesb_3.Size = New System.Drawing.Size(88, 20)
        Me.edTb_codesb_3.TabIndex = 9
        '
        'lbXx_codesb_1
        '
        Me.lbXx_codesb_1.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codesb_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codesb_1.Location = New System.Drawing.Point(216, 65)
        Me.lbXx_codesb_1.Name = "lbXx_codesb_1"
        Me.lbXx_codesb_1.NTSDbField = ""
        Me.lbXx_codesb_1.Size = New System.Drawing.Size(208, 20)
        Me.lbXx_codesb_1.TabIndex = 111
        Me.lbXx_codesb_1.Tooltip = ""
        Me.lbXx_codesb_1.UseMnemonic = False
        '
        'lbTb_codesb_3
        '
        Me.lbTb_codesb_3.AutoSize = True
        Me.lbTb_codesb_3.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_codesb_3.Location = New System.Drawing.Point(5, 112)
        Me.lbTb_codesb_3.Name = "lbTb_codesb_3"
        Me.lbTb_codesb_3.NTSDbField = ""
        Me.lbTb_codesb_3.Size = New System.Drawing.Size(111, 13)
        Me.lbTb_codesb_3.TabIndex = 116
        Me.lbTb_codesb_3.Text = "Codice Iva esente (3)"
        Me.lbTb_codesb_3.Tooltip = ""
        Me.lbTb_codesb_3.UseMnemonic = False
        '
        'lbTb_codesb_2
        '
        Me.lbTb_codesb_2.AutoSize = True
        Me.lbTb_codesb_2.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_codesb_2.Location = New System.Drawing.Point(5, 90)
        Me.lbTb_codesb_2.Name = "lbTb_codesb_2"
        Me.lbTb_codesb_2.NTSDbField = ""
        Me.lbTb_codesb_2.Size = New System.Drawing.Size(111, 13)
        Me.lbTb_codesb_2.TabIndex = 113
        Me.lbTb_codesb_2.Text = "Codice Iva esente (2)"
        Me.lbTb_codesb_2.Tooltip = ""
        Me.lbTb_codesb_2.UseMnemonic = False
        '
        'lbXx_codesb_2
        '
        Me.lbXx_codesb_2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codesb_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codesb_2.Location = New System.Drawing.Point(216, 87)
        Me.lbXx_codesb_2.Name = "lbXx_codesb_2"
        Me.lbXx_codesb_2.NTSDbField = ""
        Me.lbXx_codesb_2.Size = New System.Drawing.Size(208, 20)
        Me.lbXx_codesb_2.TabIndex = 114
        Me.lbXx_codesb_2.Tooltip = ""
        Me.lbXx_codesb_2.UseMnemonic = False
        '
        'edTb_codesb_2
        '
        Me.edTb_codesb_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_codesb_2.Location = New System.Drawing.Point(122, 87)
        Me.edTb_codesb_2.Name = "edTb_codesb_2"
        Me.edTb_codesb_2.NTSDbField = ""
        Me.edTb_codesb_2.NTSFormat = "0"
        Me.edTb_codesb_2.NTSForzaVisZoom = False
        Me.edTb_codesb_2.NTSOldValue = ""
        Me.edTb_codesb_2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_codesb_2.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_codesb_2.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_codesb_2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_codesb_2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_codesb_2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_codesb_2.Properties.AutoHeight = False
        Me.edTb_codesb_2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_codesb_2.Properties.MaxLength = 65536
        Me.edTb_codesb_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_codesb_2.Size = New System.Drawing.Size(88, 20)
        Me.edTb_codesb_2.TabIndex = 1
        '
        'fmTratte
        '
        Me.fmTratte.AllowDrop = True
        Me.fmTratte.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTratte.Appearance.Options.UseBackColor = True
        Me.fmTratte.Controls.Add(Me.lbTb_botrita)
        Me.fmTratte.Controls.Add(Me.edTb_botrita)
        Me.fmTratte.Controls.Add(Me.lbTb_botrest)
        Me.fmTratte.Controls.Add(Me.edTb_botrest)
        Me.fmTratte.Controls.Add(Me.lbTb_minimo)
        Me.fmTratte.Controls.Add(Me.edTb_minimo)
        Me.fmTratte.Controls.Add(Me.lbTb_arrot)
        Me.fmTratte.Controls.Add(Me.edTb_arrot)
        Me.fmTratte.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTratte.Location = New System.Drawing.Point(12, 3)
        Me.fmTratte.Name = "fmTratte"
        Me.fmTratte.Size = New System.Drawing.Size(208, 146)
        Me.fmTratte.TabIndex = 121
        Me.fmTratte.Text = "Tratte:"
        '
        'lbTb_botrita
        '
        Me.lbTb_botrita.AutoSize = True
        Me.lbTb_botrita.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_botrita.Location = New System.Drawing.Point(5, 31)
        Me.lbTb_botrita.Name = "lbTb_botrita"
        Me.lbTb_botrita.NTSDbField = ""
        Me.lbTb_botrita.Size = New System.Drawing.Size(70, 13)
        Me.lbTb_botrita.TabIndex = 92
        Me.lbTb_botrita.Text = "Bollo % Italia"
        Me.lbTb_botrita.Tooltip = ""
        Me.lbTb_botrita.UseMnemonic = False
        '
        'edTb_botrita
        '
        Me.edTb_botrita.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_botrita.Location = New System.Drawing.Point(96, 28)
        Me.edTb_botrita.Name = "edTb_botrita"
        Me.edTb_botrita.NTSDbField = ""
        Me.edTb_botrita.NTSFormat = "0"
        Me.edTb_botrita.NTSForzaVisZoom = False
        Me.edTb_botrita.NTSOldValue = ""
        Me.edTb_botrita.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_botrita.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_botrita.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_botrita.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_botrita.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_botrita.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_botrita.Properties.AutoHeight = False
        Me.edTb_botrita.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_botrita.Properties.MaxLength = 65536
        Me.edTb_botrita.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_botrita.Size = New System.Drawing.Size(88, 20)
        Me.edTb_botrita.TabIndex = 11
        '
        'lbTb_botrest
        '
        Me.lbTb_botrest.AutoSize = True
        Me.lbTb_botrest.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_botrest.Location = New System.Drawing.Point(5, 57)
        Me.lbTb_botrest.Name = "lbTb_botrest"
        Me.lbTb_botrest.NTSDbField = ""
        Me.lbTb_botrest.Size = New System.Drawing.Size(77, 13)
        Me.lbTb_botrest.TabIndex = 95
        Me.lbTb_botrest.Text = "Bollo % Estero"
        Me.lbTb_botrest.Tooltip = ""
        Me.lbTb_botrest.UseMnemonic = False
        '
        'edTb_botrest
        '
        Me.edTb_botrest.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_botrest.Location = New System.Drawing.Point(96, 54)
        Me.edTb_botrest.Name = "edTb_botrest"
        Me.edTb_botrest.NTSDbField = ""
        Me.edTb_botrest.NTSFormat = "0"
        Me.edTb_botrest.NTSForzaVisZoom = False
        Me.edTb_botrest.NTSOldValue = ""
        Me.edTb_botrest.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_botrest.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_botrest.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_botrest.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_botrest.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_botrest.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_botrest.Properties.AutoHeight = False
        Me.edTb_botrest.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_botrest.Properties.MaxLength = 65536
        Me.edTb_botrest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_botrest.Size = New System.Drawing.Size(88, 20)
        Me.edTb_botrest.TabIndex = 12
        '
        'lbTb_minimo
        '
        Me.lbTb_minimo.AutoSize = True
        Me.lbTb_minimo.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_minimo.Location = New System.Drawing.Point(5, 83)
        Me.lbTb_minimo.Name = "lbTb_minimo"
        Me.lbTb_minimo.NTSDbField = ""
        Me.lbTb_minimo.Size = New System.Drawing.Size(64, 13)
        Me.lbTb_minimo.TabIndex = 98
        Me.lbTb_minimo.Text = "Minimo Bollo"
        Me.lbTb_minimo.Tooltip = ""
        Me.lbTb_minimo.UseMnemonic = False
        '
        'edTb_minimo
        '
        Me.edTb_minimo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_minimo.Location = New System.Drawing.Point(96, 80)
        Me.edTb_minimo.Name = "edTb_minimo"
        Me.edTb_minimo.NTSDbField = ""
        Me.edTb_minimo.NTSFormat = "0"
        Me.edTb_minimo.NTSForzaVisZoom = False
        Me.edTb_minimo.NTSOldValue = ""
        Me.edTb_minimo.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_minimo.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_minimo.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_minimo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_minimo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_minimo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_minimo.Properties.AutoHeight = False
        Me.edTb_minimo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_minimo.Properties.MaxLength = 65536
        Me.edTb_minimo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_minimo.Size = New System.Drawing.Size(88, 20)
        Me.edTb_minimo.TabIndex = 13
        '
        'lbTb_arrot
        '
        Me.lbTb_arrot.AutoSize = True
        Me.lbTb_arrot.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_arrot.Location = New System.Drawing.Point(5, 109)
        Me.lbTb_arrot.Name = "lbTb_arrot"
        Me.lbTb_arrot.NTSDbField = ""
        Me.lbTb_arrot.Size = New System.Drawing.Size(86, 13)
        Me.lbTb_arrot.TabIndex = 101
        Me.lbTb_arrot.Text = "Arrotondamento"
        Me.lbTb_arrot.Tooltip = ""
        Me.lbTb_arrot.UseMnemonic = False
        '
        'edTb_arrot
        '
        Me.edTb_arrot.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_arrot.Location = New System.Drawing.Point(96, 106)
        Me.edTb_arrot.Name = "edTb_arrot"
        Me.edTb_arrot.NTSDbField = ""
        Me.edTb_arrot.NTSFormat = "0"
        Me.edTb_arrot.NTSForzaVisZoom = False
        Me.edTb_arrot.NTSOldValue = ""
        Me.edTb_arrot.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_arrot.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_arrot.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_arrot.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_arrot.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_arrot.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_arrot.Properties.AutoHeight = False
        Me.edTb_arrot.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_arrot.Properties.MaxLength = 65536
        Me.edTb_arrot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_arrot.Size = New System.Drawing.Size(88, 20)
        Me.edTb_arrot.TabIndex = 14
        '
        'FRMVEBOTR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(678, 377)
        Me.Controls.Add(Me.pnBotr)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = False
        Me.MaximizeBox = False
        Me.Name = "FRMVEBOTR"
        Me.Text = "TABELLA BOLLI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBotr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBotr.ResumeLayout(False)
        CType(Me.fmFattureEsenti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmFattureEsenti.ResumeLayout(False)
        Me.fmFattureEsenti.PerformLayout()
        CType(Me.cbTipoCalcoloBolli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckCalcolaBolli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_codesb_8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_codesb_5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_codesb_7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_codesb_6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_impftes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_codesb_4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_impboes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_codesb_1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_codesb_3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_codesb_2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmTratte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTratte.ResumeLayout(False)
        Me.fmTratte.PerformLayout()
        CType(Me.edTb_botrita.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_botrest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_minimo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_arrot.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
