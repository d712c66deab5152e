Partial Class FRMMGVQTA
#Region "Campi del Form"
    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents tlbMain As NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbElabora As NTSBarButtonItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents fmVqta As NTSGroupBox
    Public WithEvents opAr_perqta As NTSRadioButton
    Public WithEvents lbAr_perqta As NTSLabel
    Public WithEvents edAr_perqta As NTSTextBoxNum
    Public WithEvents opAr_gescomm As NTSRadioButton
    Public WithEvents cbAr_gescommIni As NTSComboBox
    Public WithEvents cbAr_gescommFin As NTSComboBox
    Public WithEvents lbAr_gescommFin As NTSLabel
    Public WithEvents lbAr_gescommIni As NTSLabel
    Public WithEvents opAr_geslotti As NTSRadioButton
    Public WithEvents cbAr_geslottiFin As NTSComboBox
    Public WithEvents lbAr_geslottiFin As NTSLabel
    Public WithEvents lbAr_geslottiIni As NTSLabel
    Public WithEvents cbAr_geslottiIni As NTSComboBox
    Public WithEvents cbAr_gestmatrFin As NTSComboBox
    Public WithEvents lbAr_gestmatrFin As NTSLabel
    Public WithEvents lbAr_gestmatrIni As NTSLabel
    Public WithEvents cbAr_gestmatrIni As NTSComboBox
    Public WithEvents opAr_gestmatr As NTSRadioButton
    Public WithEvents cbAr_gesubicFin As NTSComboBox
    Public WithEvents lbAr_gesubicFin As NTSLabel
    Public WithEvents lbAr_gesubicIni As NTSLabel
    Public WithEvents cbAr_gesubicIni As NTSComboBox
    Public WithEvents opAr_gesubic As NTSRadioButton
    Public WithEvents cmdSeleziona As NTSButton
    Public WithEvents lbDescr As NTSLabel
#End Region

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMMGVQTA))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbElabora = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.fmVqta = New SytaVan.NTSGroupBox()
        Me.cbAr_gesubicFin = New SytaVan.NTSComboBox()
        Me.lbAr_gesubicFin = New SytaVan.NTSLabel()
        Me.lbAr_gesubicIni = New SytaVan.NTSLabel()
        Me.cbAr_gesubicIni = New SytaVan.NTSComboBox()
        Me.opAr_gesubic = New SytaVan.NTSRadioButton()
        Me.cbAr_gestmatrFin = New SytaVan.NTSComboBox()
        Me.lbAr_gestmatrFin = New SytaVan.NTSLabel()
        Me.lbAr_gestmatrIni = New SytaVan.NTSLabel()
        Me.cbAr_gestmatrIni = New SytaVan.NTSComboBox()
        Me.opAr_gestmatr = New SytaVan.NTSRadioButton()
        Me.cbAr_geslottiFin = New SytaVan.NTSComboBox()
        Me.lbAr_geslottiFin = New SytaVan.NTSLabel()
        Me.lbAr_geslottiIni = New SytaVan.NTSLabel()
        Me.cbAr_geslottiIni = New SytaVan.NTSComboBox()
        Me.opAr_geslotti = New SytaVan.NTSRadioButton()
        Me.cbAr_gescommFin = New SytaVan.NTSComboBox()
        Me.lbAr_gescommFin = New SytaVan.NTSLabel()
        Me.lbAr_gescommIni = New SytaVan.NTSLabel()
        Me.cbAr_gescommIni = New SytaVan.NTSComboBox()
        Me.opAr_gescomm = New SytaVan.NTSRadioButton()
        Me.edAr_perqta = New SytaVan.NTSTextBoxNum()
        Me.lbAr_perqta = New SytaVan.NTSLabel()
        Me.opAr_perqta = New SytaVan.NTSRadioButton()
        Me.cmdSeleziona = New SytaVan.NTSButton()
        Me.lbDescr = New SytaVan.NTSLabel()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmVqta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmVqta.SuspendLayout()
        CType(Me.cbAr_gesubicFin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbAr_gesubicIni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opAr_gesubic.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbAr_gestmatrFin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbAr_gestmatrIni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opAr_gestmatr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbAr_geslottiFin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbAr_geslottiIni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opAr_geslotti.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbAr_gescommFin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbAr_gescommIni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opAr_gescomm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAr_perqta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opAr_perqta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbElabora, Me.tlbGuida, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 4
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbElabora), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbElabora
        '
        Me.tlbElabora.Caption = "Elabora"
        Me.tlbElabora.Glyph = CType(resources.GetObject("tlbElabora.Glyph"), System.Drawing.Image)
        Me.tlbElabora.Id = 0
        Me.tlbElabora.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F7)
        Me.tlbElabora.Name = "tlbElabora"
        Me.tlbElabora.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 1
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
        'fmVqta
        '
        Me.fmVqta.AllowDrop = True
        Me.fmVqta.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmVqta.Appearance.Options.UseBackColor = True
        Me.fmVqta.Controls.Add(Me.cbAr_gesubicFin)
        Me.fmVqta.Controls.Add(Me.lbAr_gesubicFin)
        Me.fmVqta.Controls.Add(Me.lbAr_gesubicIni)
        Me.fmVqta.Controls.Add(Me.cbAr_gesubicIni)
        Me.fmVqta.Controls.Add(Me.opAr_gesubic)
        Me.fmVqta.Controls.Add(Me.cbAr_gestmatrFin)
        Me.fmVqta.Controls.Add(Me.lbAr_gestmatrFin)
        Me.fmVqta.Controls.Add(Me.lbAr_gestmatrIni)
        Me.fmVqta.Controls.Add(Me.cbAr_gestmatrIni)
        Me.fmVqta.Controls.Add(Me.opAr_gestmatr)
        Me.fmVqta.Controls.Add(Me.cbAr_geslottiFin)
        Me.fmVqta.Controls.Add(Me.lbAr_geslottiFin)
        Me.fmVqta.Controls.Add(Me.lbAr_geslottiIni)
        Me.fmVqta.Controls.Add(Me.cbAr_geslottiIni)
        Me.fmVqta.Controls.Add(Me.opAr_geslotti)
        Me.fmVqta.Controls.Add(Me.cbAr_gescommFin)
        Me.fmVqta.Controls.Add(Me.lbAr_gescommFin)
        Me.fmVqta.Controls.Add(Me.lbAr_gescommIni)
        Me.fmVqta.Controls.Add(Me.cbAr_gescommIni)
        Me.fmVqta.Controls.Add(Me.opAr_gescomm)
        Me.fmVqta.Controls.Add(Me.edAr_perqta)
        Me.fmVqta.Controls.Add(Me.lbAr_perqta)
        Me.fmVqta.Controls.Add(Me.opAr_perqta)
        Me.fmVqta.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmVqta.Location = New System.Drawing.Point(12, 85)
        Me.fmVqta.Name = "fmVqta"
        Me.fmVqta.Size = New System.Drawing.Size(699, 170)
        Me.fmVqta.TabIndex = 4
        Me.fmVqta.Text = "Campi da modificare:"
        '
        'cbAr_gesubicFin
        '
        Me.cbAr_gesubicFin.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbAr_gesubicFin.DataSource = Nothing
        Me.cbAr_gesubicFin.DisplayMember = ""
        Me.cbAr_gesubicFin.Enabled = False
        Me.cbAr_gesubicFin.Location = New System.Drawing.Point(509, 136)
        Me.cbAr_gesubicFin.Name = "cbAr_gesubicFin"
        Me.cbAr_gesubicFin.NTSDbField = ""
        Me.cbAr_gesubicFin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbAr_gesubicFin.Properties.DropDownRows = 30
        Me.cbAr_gesubicFin.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbAr_gesubicFin.SelectedValue = ""
        Me.cbAr_gesubicFin.Size = New System.Drawing.Size(100, 20)
        Me.cbAr_gesubicFin.TabIndex = 124
        Me.cbAr_gesubicFin.ValueMember = ""
        '
        'lbAr_gesubicFin
        '
        Me.lbAr_gesubicFin.AutoSize = True
        Me.lbAr_gesubicFin.BackColor = System.Drawing.Color.Transparent
        Me.lbAr_gesubicFin.Enabled = False
        Me.lbAr_gesubicFin.Location = New System.Drawing.Point(490, 139)
        Me.lbAr_gesubicFin.Name = "lbAr_gesubicFin"
        Me.lbAr_gesubicFin.NTSDbField = ""
        Me.lbAr_gesubicFin.Size = New System.Drawing.Size(13, 13)
        Me.lbAr_gesubicFin.TabIndex = 123
        Me.lbAr_gesubicFin.Text = "a"
        Me.lbAr_gesubicFin.UseMnemonic = False
        '
        'lbAr_gesubicIni
        '
        Me.lbAr_gesubicIni.AutoSize = True
        Me.lbAr_gesubicIni.BackColor = System.Drawing.Color.Transparent
        Me.lbAr_gesubicIni.Enabled = False
        Me.lbAr_gesubicIni.Location = New System.Drawing.Point(204, 139)
        Me.lbAr_gesubicIni.Name = "lbAr_gesubicIni"
        Me.lbAr_gesubicIni.NTSDbField = ""
        Me.lbAr_gesubicIni.Size = New System.Drawing.Size(20, 13)
        Me.lbAr_gesubicIni.TabIndex = 122
        Me.lbAr_gesubicIni.Text = "Da"
        Me.lbAr_gesubicIni.UseMnemonic = False
        '
        'cbAr_gesubicIni
        '
        Me.cbAr_gesubicIni.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbAr_gesubicIni.DataSource = Nothing
        Me.cbAr_gesubicIni.DisplayMember = ""
        Me.cbAr_gesubicIni.Enabled = False
        Me.cbAr_gesubicIni.Location = New System.Drawing.Point(283, 136)
        Me.cbAr_gesubicIni.Name = "cbAr_gesubicIni"
        Me.cbAr_gesubicIni.NTSDbField = ""
        Me.cbAr_gesubicIni.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbAr_gesubicIni.Properties.DropDownRows = 30
        Me.cbAr_gesubicIni.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbAr_gesubicIni.SelectedValue = ""
        Me.cbAr_gesubicIni.Size = New System.Drawing.Size(100, 20)
        Me.cbAr_gesubicIni.TabIndex = 121
        Me.cbAr_gesubicIni.ValueMember = ""
        '
        'opAr_gesubic
        '
        Me.opAr_gesubic.Cursor = System.Windows.Forms.Cursors.Default
        Me.opAr_gesubic.Location = New System.Drawing.Point(14, 137)
        Me.opAr_gesubic.Name = "opAr_gesubic"
        Me.opAr_gesubic.NTSCheckValue = "S"
        Me.opAr_gesubic.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opAr_gesubic.Properties.Appearance.Options.UseBackColor = True
        Me.opAr_gesubic.Properties.Caption = "Gestione Ubicazione"
        Me.opAr_gesubic.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opAr_gesubic.Size = New System.Drawing.Size(124, 19)
        Me.opAr_gesubic.TabIndex = 120
        '
        'cbAr_gestmatrFin
        '
        Me.cbAr_gestmatrFin.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbAr_gestmatrFin.DataSource = Nothing
        Me.cbAr_gestmatrFin.DisplayMember = ""
        Me.cbAr_gestmatrFin.Enabled = False
        Me.cbAr_gestmatrFin.Location = New System.Drawing.Point(509, 110)
        Me.cbAr_gestmatrFin.Name = "cbAr_gestmatrFin"
        Me.cbAr_gestmatrFin.NTSDbField = ""
        Me.cbAr_gestmatrFin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbAr_gestmatrFin.Properties.DropDownRows = 30
        Me.cbAr_gestmatrFin.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbAr_gestmatrFin.SelectedValue = ""
        Me.cbAr_gestmatrFin.Size = New System.Drawing.Size(100, 20)
        Me.cbAr_gestmatrFin.TabIndex = 119
        Me.cbAr_gestmatrFin.ValueMember = ""
        '
        'lbAr_gestmatrFin
        '
        Me.lbAr_gestmatrFin.AutoSize = True
        Me.lbAr_gestmatrFin.BackColor = System.Drawing.Color.Transparent
        Me.lbAr_gestmatrFin.Enabled = False
        Me.lbAr_gestmatrFin.Location = New System.Drawing.Point(490, 113)
        Me.lbAr_gestmatrFin.Name = "lbAr_gestmatrFin"
        Me.lbAr_gestmatrFin.NTSDbField = ""
        Me.lbAr_gestmatrFin.Size = New System.Drawing.Size(13, 13)
        Me.lbAr_gestmatrFin.TabIndex = 118
        Me.lbAr_gestmatrFin.Text = "a"
        Me.lbAr_gestmatrFin.UseMnemonic = False
        '
        'lbAr_gestmatrIni
        '
        Me.lbAr_gestmatrIni.AutoSize = True
        Me.lbAr_gestmatrIni.BackColor = System.Drawing.Color.Transparent
        Me.lbAr_gestmatrIni.Enabled = False
        Me.lbAr_gestmatrIni.Location = New System.Drawing.Point(204, 113)
        Me.lbAr_gestmatrIni.Name = "lbAr_gestmatrIni"
        Me.lbAr_gestmatrIni.NTSDbField = ""
        Me.lbAr_gestmatrIni.Size = New System.Drawing.Size(20, 13)
        Me.lbAr_gestmatrIni.TabIndex = 117
        Me.lbAr_gestmatrIni.Text = "Da"
        Me.lbAr_gestmatrIni.UseMnemonic = False
        '
        'cbAr_gestmatrIni
        '
        Me.cbAr_gestmatrIni.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbAr_gestmatrIni.DataSource = Nothing
        Me.cbAr_gestmatrIni.DisplayMember = ""
        Me.cbAr_gestmatrIni.Enabled = False
        Me.cbAr_gestmatrIni.Location = New System.Drawing.Point(283, 110)
        Me.cbAr_gestmatrIni.Name = "cbAr_gestmatrIni"
        Me.cbAr_gestmatrIni.NTSDbField = ""
        Me.cbAr_gestmatrIni.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbAr_gestmatrIni.Properties.DropDownRows = 30
        Me.cbAr_gestmatrIni.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbAr_gestmatrIni.SelectedValue = ""
        Me.cbAr_gestmatrIni.Size = New System.Drawing.Size(100, 20)
        Me.cbAr_gestmatrIni.TabIndex = 116
        Me.cbAr_gestmatrIni.ValueMember = ""
        '
        'opAr_gestmatr
        '
        Me.opAr_gestmatr.Cursor = System.Windows.Forms.Cursors.Default
        Me.opAr_gestmatr.Location = New System.Drawing.Point(14, 111)
        Me.opAr_gestmatr.Name = "opAr_gestmatr"
        Me.opAr_gestmatr.NTSCheckValue = "S"
        Me.opAr_gestmatr.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opAr_gestmatr.Properties.Appearance.Options.UseBackColor = True
        Me.opAr_gestmatr.Properties.Caption = "Gestione Matricole"
        Me.opAr_gestmatr.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opAr_gestmatr.Size = New System.Drawing.Size(111, 19)
        Me.opAr_gestmatr.TabIndex = 115
        '
        'cbAr_geslottiFin
        '
        Me.cbAr_geslottiFin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbAr_geslottiFin.DataSource = Nothing
        Me.cbAr_geslottiFin.DisplayMember = ""
        Me.cbAr_geslottiFin.Enabled = False
        Me.cbAr_geslottiFin.Location = New System.Drawing.Point(509, 84)
        Me.cbAr_geslottiFin.Name = "cbAr_geslottiFin"
        Me.cbAr_geslottiFin.NTSDbField = ""
        Me.cbAr_geslottiFin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbAr_geslottiFin.Properties.DropDownRows = 30
        Me.cbAr_geslottiFin.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbAr_geslottiFin.SelectedValue = ""
        Me.cbAr_geslottiFin.Size = New System.Drawing.Size(100, 20)
        Me.cbAr_geslottiFin.TabIndex = 114
        Me.cbAr_geslottiFin.ValueMember = ""
        '
        'lbAr_geslottiFin
        '
        Me.lbAr_geslottiFin.AutoSize = True
        Me.lbAr_geslottiFin.BackColor = System.Drawing.Color.Transparent
        Me.lbAr_geslottiFin.Enabled = False
        Me.lbAr_geslottiFin.Location = New System.Drawing.Point(490, 87)
        Me.lbAr_geslottiFin.Name = "lbAr_geslottiFin"
        Me.lbAr_geslottiFin.NTSDbField = ""
        Me.lbAr_geslottiFin.Size = New System.Drawing.Size(13, 13)
        Me.lbAr_geslottiFin.TabIndex = 113
        Me.lbAr_geslottiFin.Text = "a"
        Me.lbAr_geslottiFin.UseMnemonic = False
        '
        'lbAr_geslottiIni
        '
        Me.lbAr_geslottiIni.AutoSize = True
        Me.lbAr_geslottiIni.BackColor = System.Drawing.Color.Transparent
        Me.lbAr_geslottiIni.Enabled = False
        Me.lbAr_geslottiIni.Location = New System.Drawing.Point(204, 87)
        Me.lbAr_geslottiIni.Name = "lbAr_geslottiIni"
        Me.lbAr_geslottiIni.NTSDbField = ""
        Me.lbAr_geslottiIni.Size = New System.Drawing.Size(20, 13)
        Me.lbAr_geslottiIni.TabIndex = 112
        Me.lbAr_geslottiIni.Text = "Da"
        Me.lbAr_geslottiIni.UseMnemonic = False
        '
        'cbAr_geslottiIni
        '
        Me.cbAr_geslottiIni.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbAr_geslottiIni.DataSource = Nothing
        Me.cbAr_geslottiIni.DisplayMember = ""
        Me.cbAr_geslottiIni.Enabled = False
        Me.cbAr_geslottiIni.Location = New System.Drawing.Point(283, 84)
        Me.cbAr_geslottiIni.Name = "cbAr_geslottiIni"
        Me.cbAr_geslottiIni.NTSDbField = ""
        Me.cbAr_geslottiIni.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbAr_geslottiIni.Properties.DropDownRows = 30
        Me.cbAr_geslottiIni.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbAr_geslottiIni.SelectedValue = ""
        Me.cbAr_geslottiIni.Size = New System.Drawing.Size(100, 20)
        Me.cbAr_geslottiIni.TabIndex = 111
        Me.cbAr_geslottiIni.ValueMember = ""
        '
        'opAr_geslotti
        '
        Me.opAr_geslotti.Cursor = System.Windows.Forms.Cursors.Default
        Me.opAr_geslotti.Location = New System.Drawing.Point(14, 85)
        Me.opAr_geslotti.Name = "opAr_geslotti"
        Me.opAr_geslotti.NTSCheckValue = "S"
        Me.opAr_geslotti.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opAr_geslotti.Properties.Appearance.Options.UseBackColor = True
        Me.opAr_geslotti.Properties.Caption = "Gestione Lotti"
        Me.opAr_geslotti.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opAr_geslotti.Size = New System.Drawing.Size(92, 19)
        Me.opAr_geslotti.TabIndex = 110
        '
        'cbAr_gescommFin
        '
        Me.cbAr_gescommFin.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbAr_gescommFin.DataSource = Nothing
        Me.cbAr_gescommFin.DisplayMember = ""
        Me.cbAr_gescommFin.Enabled = False
        Me.cbAr_gescommFin.Location = New System.Drawing.Point(509, 59)
        Me.cbAr_gescommFin.Name = "cbAr_gescommFin"
        Me.cbAr_gescommFin.NTSDbField = ""
        Me.cbAr_gescommFin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbAr_gescommFin.Properties.DropDownRows = 30
        Me.cbAr_gescommFin.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbAr_gescommFin.SelectedValue = ""
        Me.cbAr_gescommFin.Size = New System.Drawing.Size(176, 20)
        Me.cbAr_gescommFin.TabIndex = 109
        Me.cbAr_gescommFin.ValueMember = ""
        '
        'lbAr_gescommFin
        '
        Me.lbAr_gescommFin.AutoSize = True
        Me.lbAr_gescommFin.BackColor = System.Drawing.Color.Transparent
        Me.lbAr_gescommFin.Enabled = False
        Me.lbAr_gescommFin.Location = New System.Drawing.Point(490, 62)
        Me.lbAr_gescommFin.Name = "lbAr_gescommFin"
        Me.lbAr_gescommFin.NTSDbField = ""
        Me.lbAr_gescommFin.Size = New System.Drawing.Size(13, 13)
        Me.lbAr_gescommFin.TabIndex = 108
        Me.lbAr_gescommFin.Text = "a"
        Me.lbAr_gescommFin.UseMnemonic = False
        '
        'lbAr_gescommIni
        '
        Me.lbAr_gescommIni.AutoSize = True
        Me.lbAr_gescommIni.BackColor = System.Drawing.Color.Transparent
        Me.lbAr_gescommIni.Enabled = False
        Me.lbAr_gescommIni.Location = New System.Drawing.Point(204, 62)
        Me.lbAr_gescommIni.Name = "lbAr_gescommIni"
        Me.lbAr_gescommIni.NTSDbField = ""
        Me.lbAr_gescommIni.Size = New System.Drawing.Size(20, 13)
        Me.lbAr_gescommIni.TabIndex = 107
        Me.lbAr_gescommIni.Text = "Da"
        Me.lbAr_gescommIni.UseMnemonic = False
        '
        'cbAr_gescommIni
        '
        Me.cbAr_gescommIni.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbAr_gescommIni.DataSource = Nothing
        Me.cbAr_gescommIni.DisplayMember = ""
        Me.cbAr_gescommIni.Enabled = False
        Me.cbAr_gescommIni.Location = New System.Drawing.Point(283, 59)
        Me.cbAr_gescommIni.Name = "cbAr_gescommIni"
        Me.cbAr_gescommIni.NTSDbField = ""
        Me.cbAr_gescommIni.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbAr_gescommIni.Properties.DropDownRows = 30
        Me.cbAr_gescommIni.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbAr_gescommIni.SelectedValue = ""
        Me.cbAr_gescommIni.Size = New System.Drawing.Size(176, 20)
        Me.cbAr_gescommIni.TabIndex = 106
        Me.cbAr_gescommIni.ValueMember = ""
        '
        'opAr_gescomm
        '
        Me.opAr_gescomm.Cursor = System.Windows.Forms.Cursors.Default
        Me.opAr_gescomm.Location = New System.Drawing.Point(14, 60)
        Me.opAr_gescomm.Name = "opAr_gescomm"
        Me.opAr_gescomm.NTSCheckValue = "S"
        Me.opAr_gescomm.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opAr_gescomm.Properties.Appearance.Options.UseBackColor = True
        Me.opAr_gescomm.Properties.Caption = "Gestione per Commessa"
        Me.opAr_gescomm.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opAr_gescomm.Size = New System.Drawing.Size(145, 19)
        Me.opAr_gescomm.TabIndex = 3
        '
        'edAr_perqta
        '
        Me.edAr_perqta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAr_perqta.Location = New System.Drawing.Point(283, 34)
        Me.edAr_perqta.Name = "edAr_perqta"
        Me.edAr_perqta.NTSDbField = ""
        Me.edAr_perqta.NTSFormat = "0"
        Me.edAr_perqta.NTSForzaVisZoom = False
        Me.edAr_perqta.NTSOldValue = ""
        Me.edAr_perqta.Properties.Appearance.Options.UseTextOptions = True
        Me.edAr_perqta.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAr_perqta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAr_perqta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAr_perqta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAr_perqta.Properties.MaxLength = 65536
        Me.edAr_perqta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAr_perqta.Size = New System.Drawing.Size(100, 20)
        Me.edAr_perqta.TabIndex = 2
        '
        'lbAr_perqta
        '
        Me.lbAr_perqta.AutoSize = True
        Me.lbAr_perqta.BackColor = System.Drawing.Color.Transparent
        Me.lbAr_perqta.Location = New System.Drawing.Point(204, 37)
        Me.lbAr_perqta.Name = "lbAr_perqta"
        Me.lbAr_perqta.NTSDbField = ""
        Me.lbAr_perqta.Size = New System.Drawing.Size(71, 13)
        Me.lbAr_perqta.TabIndex = 1
        Me.lbAr_perqta.Text = "Nuovo valore"
        Me.lbAr_perqta.UseMnemonic = False
        '
        'opAr_perqta
        '
        Me.opAr_perqta.Cursor = System.Windows.Forms.Cursors.Default
        Me.opAr_perqta.EditValue = True
        Me.opAr_perqta.Location = New System.Drawing.Point(14, 35)
        Me.opAr_perqta.Name = "opAr_perqta"
        Me.opAr_perqta.NTSCheckValue = "S"
        Me.opAr_perqta.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opAr_perqta.Properties.Appearance.Options.UseBackColor = True
        Me.opAr_perqta.Properties.Caption = "Moltiplicatore Quantità/Prezzo"
        Me.opAr_perqta.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opAr_perqta.Size = New System.Drawing.Size(171, 19)
        Me.opAr_perqta.TabIndex = 0
        '
        'cmdSeleziona
        '
        Me.cmdSeleziona.Location = New System.Drawing.Point(12, 45)
        Me.cmdSeleziona.Name = "cmdSeleziona"
        Me.cmdSeleziona.Size = New System.Drawing.Size(150, 24)
        Me.cmdSeleziona.TabIndex = 113
        Me.cmdSeleziona.Text = "Seleziona Articoli"
        '
        'lbDescr
        '
        Me.lbDescr.BackColor = System.Drawing.Color.Transparent
        Me.lbDescr.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbDescr.Location = New System.Drawing.Point(23, 269)
        Me.lbDescr.Name = "lbDescr"
        Me.lbDescr.NTSDbField = ""
        Me.lbDescr.Size = New System.Drawing.Size(688, 22)
        Me.lbDescr.TabIndex = 114
        Me.lbDescr.Text = "Nessuna elaborazione in corso"
        Me.lbDescr.UseMnemonic = False
        '
        'FRMMGVQTA
        '
        Me.ClientSize = New System.Drawing.Size(723, 300)
        Me.Controls.Add(Me.lbDescr)
        Me.Controls.Add(Me.cmdSeleziona)
        Me.Controls.Add(Me.fmVqta)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FRMMGVQTA"
        Me.Text = "VARIAZIONE CAMPI PARTICOLARI ARTICOLI"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmVqta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmVqta.ResumeLayout(False)
        Me.fmVqta.PerformLayout()
        CType(Me.cbAr_gesubicFin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbAr_gesubicIni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opAr_gesubic.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbAr_gestmatrFin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbAr_gestmatrIni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opAr_gestmatr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbAr_geslottiFin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbAr_geslottiIni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opAr_geslotti.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbAr_gescommFin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbAr_gescommIni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opAr_gescomm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAr_perqta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opAr_perqta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
