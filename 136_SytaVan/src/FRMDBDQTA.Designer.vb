Partial Class FRMDBDQTA
    Inherits SytaVan.FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents lbDest10 As SytaVan.NTSLabel
    Public WithEvents lbDest09 As SytaVan.NTSLabel
    Public WithEvents lbDest08 As SytaVan.NTSLabel
    Public WithEvents edQuant10 As SytaVan.NTSTextBoxNum
    Public WithEvents lbDest07 As SytaVan.NTSLabel
    Public WithEvents edQuant09 As SytaVan.NTSTextBoxNum
    Public WithEvents lbDest06 As SytaVan.NTSLabel
    Public WithEvents edQuant08 As SytaVan.NTSTextBoxNum
    Public WithEvents lbDest05 As SytaVan.NTSLabel
    Public WithEvents edQuant07 As SytaVan.NTSTextBoxNum
    Public WithEvents lbDest04 As SytaVan.NTSLabel
    Public WithEvents edQuant06 As SytaVan.NTSTextBoxNum
    Public WithEvents lbDest03 As SytaVan.NTSLabel
    Public WithEvents edQuant05 As SytaVan.NTSTextBoxNum
    Public WithEvents lbDest02 As SytaVan.NTSLabel
    Public WithEvents edQuant04 As SytaVan.NTSTextBoxNum
    Public WithEvents lbDest01 As SytaVan.NTSLabel
    Public WithEvents edQuant03 As SytaVan.NTSTextBoxNum
    Public WithEvents lbQuantita As SytaVan.NTSLabel
    Public WithEvents edQuant02 As SytaVan.NTSTextBoxNum
    Public WithEvents lbTaglia As SytaVan.NTSLabel
    Public WithEvents edQuant01 As SytaVan.NTSTextBoxNum
    Public WithEvents lbDest12 As SytaVan.NTSLabel
    Public WithEvents lbDest11 As SytaVan.NTSLabel
    Public WithEvents edQuant12 As SytaVan.NTSTextBoxNum
    Public WithEvents edQuant11 As SytaVan.NTSTextBoxNum
    Public WithEvents lbDest24 As SytaVan.NTSLabel
    Public WithEvents lbDest23 As SytaVan.NTSLabel
    Public WithEvents lbDest22 As SytaVan.NTSLabel
    Public WithEvents lbDest21 As SytaVan.NTSLabel
    Public WithEvents lbDest20 As SytaVan.NTSLabel
    Public WithEvents edQuant24 As SytaVan.NTSTextBoxNum
    Public WithEvents edQuant23 As SytaVan.NTSTextBoxNum
    Public WithEvents edQuant22 As SytaVan.NTSTextBoxNum
    Public WithEvents lbDest19 As SytaVan.NTSLabel
    Public WithEvents edQuant21 As SytaVan.NTSTextBoxNum
    Public WithEvents lbDest18 As SytaVan.NTSLabel
    Public WithEvents edQuant20 As SytaVan.NTSTextBoxNum
    Public WithEvents lbDest17 As SytaVan.NTSLabel
    Public WithEvents edQuant19 As SytaVan.NTSTextBoxNum
    Public WithEvents lbDest16 As SytaVan.NTSLabel
    Public WithEvents edQuant18 As SytaVan.NTSTextBoxNum
    Public WithEvents lbDest15 As SytaVan.NTSLabel
    Public WithEvents edQuant17 As SytaVan.NTSTextBoxNum
    Public WithEvents lbDest14 As SytaVan.NTSLabel
    Public WithEvents lbDescr1 As SytaVan.NTSLabel
    Public WithEvents edQuant16 As SytaVan.NTSTextBoxNum
    Public WithEvents lbDest13 As SytaVan.NTSLabel
    Public WithEvents lbDescr As SytaVan.NTSLabel
    Public WithEvents edQuant15 As SytaVan.NTSTextBoxNum
    Public WithEvents edQuant14 As SytaVan.NTSTextBoxNum
    Public WithEvents edQuant13 As SytaVan.NTSTextBoxNum

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents pnDqta As SytaVan.NTSPanel
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbMain As SytaVan.NTSBar
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata nella finestra di progettazione.  
    'Non modificarla nella finestra dell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMDBDQTA))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.pnDqta = New SytaVan.NTSPanel()
        Me.lbDest24 = New SytaVan.NTSLabel()
        Me.lbDest12 = New SytaVan.NTSLabel()
        Me.lbDest23 = New SytaVan.NTSLabel()
        Me.lbDest11 = New SytaVan.NTSLabel()
        Me.lbDest22 = New SytaVan.NTSLabel()
        Me.lbDest10 = New SytaVan.NTSLabel()
        Me.lbDest21 = New SytaVan.NTSLabel()
        Me.lbDest09 = New SytaVan.NTSLabel()
        Me.lbDest20 = New SytaVan.NTSLabel()
        Me.lbDest08 = New SytaVan.NTSLabel()
        Me.edQuant24 = New SytaVan.NTSTextBoxNum()
        Me.edQuant12 = New SytaVan.NTSTextBoxNum()
        Me.edQuant23 = New SytaVan.NTSTextBoxNum()
        Me.edQuant11 = New SytaVan.NTSTextBoxNum()
        Me.edQuant22 = New SytaVan.NTSTextBoxNum()
        Me.edQuant10 = New SytaVan.NTSTextBoxNum()
        Me.lbDest19 = New SytaVan.NTSLabel()
        Me.lbDest07 = New SytaVan.NTSLabel()
        Me.edQuant21 = New SytaVan.NTSTextBoxNum()
        Me.edQuant09 = New SytaVan.NTSTextBoxNum()
        Me.lbDest18 = New SytaVan.NTSLabel()
        Me.lbDest06 = New SytaVan.NTSLabel()
        Me.edQuant20 = New SytaVan.NTSTextBoxNum()
        Me.edQuant08 = New SytaVan.NTSTextBoxNum()
        Me.lbDest17 = New SytaVan.NTSLabel()
        Me.lbDest05 = New SytaVan.NTSLabel()
        Me.edQuant19 = New SytaVan.NTSTextBoxNum()
        Me.edQuant07 = New SytaVan.NTSTextBoxNum()
        Me.lbDest16 = New SytaVan.NTSLabel()
        Me.lbDest04 = New SytaVan.NTSLabel()
        Me.edQuant18 = New SytaVan.NTSTextBoxNum()
        Me.edQuant06 = New SytaVan.NTSTextBoxNum()
        Me.lbDest15 = New SytaVan.NTSLabel()
        Me.lbDest03 = New SytaVan.NTSLabel()
        Me.edQuant17 = New SytaVan.NTSTextBoxNum()
        Me.edQuant05 = New SytaVan.NTSTextBoxNum()
        Me.lbDest14 = New SytaVan.NTSLabel()
        Me.lbDescr1 = New SytaVan.NTSLabel()
        Me.lbDest02 = New SytaVan.NTSLabel()
        Me.edQuant16 = New SytaVan.NTSTextBoxNum()
        Me.edQuant04 = New SytaVan.NTSTextBoxNum()
        Me.lbDest13 = New SytaVan.NTSLabel()
        Me.lbDescr = New SytaVan.NTSLabel()
        Me.edQuant15 = New SytaVan.NTSTextBoxNum()
        Me.lbDest01 = New SytaVan.NTSLabel()
        Me.edQuant03 = New SytaVan.NTSTextBoxNum()
        Me.edQuant14 = New SytaVan.NTSTextBoxNum()
        Me.lbQuantita = New SytaVan.NTSLabel()
        Me.edQuant02 = New SytaVan.NTSTextBoxNum()
        Me.edQuant13 = New SytaVan.NTSTextBoxNum()
        Me.lbTaglia = New SytaVan.NTSLabel()
        Me.edQuant01 = New SytaVan.NTSTextBoxNum()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDqta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDqta.SuspendLayout()
        CType(Me.edQuant24.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant12.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant23.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant11.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant22.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant21.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant09.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant20.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant08.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant19.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant07.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant18.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant06.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant17.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant05.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant16.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant04.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant15.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant03.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant14.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant02.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant13.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant01.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbGuida, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 11
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 8
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 9
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'pnDqta
        '
        Me.pnDqta.AllowDrop = True
        Me.pnDqta.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDqta.Appearance.Options.UseBackColor = True
        Me.pnDqta.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDqta.Controls.Add(Me.lbDest24)
        Me.pnDqta.Controls.Add(Me.lbDest12)
        Me.pnDqta.Controls.Add(Me.lbDest23)
        Me.pnDqta.Controls.Add(Me.lbDest11)
        Me.pnDqta.Controls.Add(Me.lbDest22)
        Me.pnDqta.Controls.Add(Me.lbDest10)
        Me.pnDqta.Controls.Add(Me.lbDest21)
        Me.pnDqta.Controls.Add(Me.lbDest09)
        Me.pnDqta.Controls.Add(Me.lbDest20)
        Me.pnDqta.Controls.Add(Me.lbDest08)
        Me.pnDqta.Controls.Add(Me.edQuant24)
        Me.pnDqta.Controls.Add(Me.edQuant12)
        Me.pnDqta.Controls.Add(Me.edQuant23)
        Me.pnDqta.Controls.Add(Me.edQuant11)
        Me.pnDqta.Controls.Add(Me.edQuant22)
        Me.pnDqta.Controls.Add(Me.edQuant10)
        Me.pnDqta.Controls.Add(Me.lbDest19)
        Me.pnDqta.Controls.Add(Me.lbDest07)
        Me.pnDqta.Controls.Add(Me.edQuant21)
        Me.pnDqta.Controls.Add(Me.edQuant09)
        Me.pnDqta.Controls.Add(Me.lbDest18)
        Me.pnDqta.Controls.Add(Me.lbDest06)
        Me.pnDqta.Controls.Add(Me.edQuant20)
        Me.pnDqta.Controls.Add(Me.edQuant08)
        Me.pnDqta.Controls.Add(Me.lbDest17)
        Me.pnDqta.Controls.Add(Me.lbDest05)
        Me.pnDqta.Controls.Add(Me.edQuant19)
        Me.pnDqta.Controls.Add(Me.edQuant07)
        Me.pnDqta.Controls.Add(Me.lbDest16)
        Me.pnDqta.Controls.Add(Me.lbDest04)
        Me.pnDqta.Controls.Add(Me.edQuant18)
        Me.pnDqta.Controls.Add(Me.edQuant06)
        Me.pnDqta.Controls.Add(Me.lbDest15)
        Me.pnDqta.Controls.Add(Me.lbDest03)
        Me.pnDqta.Controls.Add(Me.edQuant17)
        Me.pnDqta.Controls.Add(Me.edQuant05)
        Me.pnDqta.Controls.Add(Me.lbDest14)
        Me.pnDqta.Controls.Add(Me.lbDescr1)
        Me.pnDqta.Controls.Add(Me.lbDest02)
        Me.pnDqta.Controls.Add(Me.edQuant16)
        Me.pnDqta.Controls.Add(Me.edQuant04)
        Me.pnDqta.Controls.Add(Me.lbDest13)
        Me.pnDqta.Controls.Add(Me.lbDescr)
        Me.pnDqta.Controls.Add(Me.edQuant15)
        Me.pnDqta.Controls.Add(Me.lbDest01)
        Me.pnDqta.Controls.Add(Me.edQuant03)
        Me.pnDqta.Controls.Add(Me.edQuant14)
        Me.pnDqta.Controls.Add(Me.lbQuantita)
        Me.pnDqta.Controls.Add(Me.edQuant02)
        Me.pnDqta.Controls.Add(Me.edQuant13)
        Me.pnDqta.Controls.Add(Me.lbTaglia)
        Me.pnDqta.Controls.Add(Me.edQuant01)
        Me.pnDqta.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDqta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnDqta.Location = New System.Drawing.Point(0, 26)
        Me.pnDqta.Name = "pnDqta"
        Me.pnDqta.Size = New System.Drawing.Size(683, 161)
        Me.pnDqta.TabIndex = 14
        Me.pnDqta.Text = "NtsPanel1"
        '
        'lbDest24
        '
        Me.lbDest24.BackColor = System.Drawing.Color.Transparent
        Me.lbDest24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest24.Location = New System.Drawing.Point(619, 105)
        Me.lbDest24.Name = "lbDest24"
        Me.lbDest24.NTSDbField = ""
        Me.lbDest24.Size = New System.Drawing.Size(50, 20)
        Me.lbDest24.TabIndex = 12
        Me.lbDest24.UseMnemonic = False
        '
        'lbDest12
        '
        Me.lbDest12.BackColor = System.Drawing.Color.Transparent
        Me.lbDest12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest12.Location = New System.Drawing.Point(619, 59)
        Me.lbDest12.Name = "lbDest12"
        Me.lbDest12.NTSDbField = ""
        Me.lbDest12.Size = New System.Drawing.Size(50, 20)
        Me.lbDest12.TabIndex = 12
        Me.lbDest12.UseMnemonic = False
        '
        'lbDest23
        '
        Me.lbDest23.BackColor = System.Drawing.Color.Transparent
        Me.lbDest23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest23.Location = New System.Drawing.Point(569, 105)
        Me.lbDest23.Name = "lbDest23"
        Me.lbDest23.NTSDbField = ""
        Me.lbDest23.Size = New System.Drawing.Size(50, 20)
        Me.lbDest23.TabIndex = 12
        Me.lbDest23.UseMnemonic = False
        '
        'lbDest11
        '
        Me.lbDest11.BackColor = System.Drawing.Color.Transparent
        Me.lbDest11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest11.Location = New System.Drawing.Point(569, 59)
        Me.lbDest11.Name = "lbDest11"
        Me.lbDest11.NTSDbField = ""
        Me.lbDest11.Size = New System.Drawing.Size(50, 20)
        Me.lbDest11.TabIndex = 12
        Me.lbDest11.UseMnemonic = False
        '
        'lbDest22
        '
        Me.lbDest22.BackColor = System.Drawing.Color.Transparent
        Me.lbDest22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest22.Location = New System.Drawing.Point(519, 105)
        Me.lbDest22.Name = "lbDest22"
        Me.lbDest22.NTSDbField = ""
        Me.lbDest22.Size = New System.Drawing.Size(50, 20)
        Me.lbDest22.TabIndex = 12
        Me.lbDest22.UseMnemonic = False
        '
        'lbDest10
        '
        Me.lbDest10.BackColor = System.Drawing.Color.Transparent
        Me.lbDest10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest10.Location = New System.Drawing.Point(519, 59)
        Me.lbDest10.Name = "lbDest10"
        Me.lbDest10.NTSDbField = ""
        Me.lbDest10.Size = New System.Drawing.Size(50, 20)
        Me.lbDest10.TabIndex = 12
        Me.lbDest10.UseMnemonic = False
        '
        'lbDest21
        '
        Me.lbDest21.BackColor = System.Drawing.Color.Transparent
        Me.lbDest21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest21.Location = New System.Drawing.Point(469, 105)
        Me.lbDest21.Name = "lbDest21"
        Me.lbDest21.NTSDbField = ""
        Me.lbDest21.Size = New System.Drawing.Size(50, 20)
        Me.lbDest21.TabIndex = 12
        Me.lbDest21.UseMnemonic = False
        '
        'lbDest09
        '
        Me.lbDest09.BackColor = System.Drawing.Color.Transparent
        Me.lbDest09.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest09.Location = New System.Drawing.Point(469, 59)
        Me.lbDest09.Name = "lbDest09"
        Me.lbDest09.NTSDbField = ""
        Me.lbDest09.Size = New System.Drawing.Size(50, 20)
        Me.lbDest09.TabIndex = 12
        Me.lbDest09.UseMnemonic = False
        '
        'lbDest20
        '
        Me.lbDest20.BackColor = System.Drawing.Color.Transparent
        Me.lbDest20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest20.Location = New System.Drawing.Point(419, 105)
        Me.lbDest20.Name = "lbDest20"
        Me.lbDest20.NTSDbField = ""
        Me.lbDest20.Size = New System.Drawing.Size(50, 20)
        Me.lbDest20.TabIndex = 12
        Me.lbDest20.UseMnemonic = False
        '
        'lbDest08
        '
        Me.lbDest08.BackColor = System.Drawing.Color.Transparent
        Me.lbDest08.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest08.Location = New System.Drawing.Point(419, 59)
        Me.lbDest08.Name = "lbDest08"
        Me.lbDest08.NTSDbField = ""
        Me.lbDest08.Size = New System.Drawing.Size(50, 20)
        Me.lbDest08.TabIndex = 12
        Me.lbDest08.UseMnemonic = False
        '
        'edQuant24
        '
        Me.edQuant24.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant24.EditValue = "0"
        Me.edQuant24.Location = New System.Drawing.Point(619, 128)
        Me.edQuant24.Name = "edQuant24"
        Me.edQuant24.NTSDbField = ""
        Me.edQuant24.NTSFormat = "0"
        Me.edQuant24.NTSForzaVisZoom = False
        Me.edQuant24.NTSOldValue = ""
        Me.edQuant24.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant24.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant24.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant24.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant24.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant24.Properties.MaxLength = 65536
        Me.edQuant24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant24.Size = New System.Drawing.Size(50, 20)
        Me.edQuant24.TabIndex = 11
        '
        'edQuant12
        '
        Me.edQuant12.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant12.EditValue = "0"
        Me.edQuant12.Location = New System.Drawing.Point(619, 82)
        Me.edQuant12.Name = "edQuant12"
        Me.edQuant12.NTSDbField = ""
        Me.edQuant12.NTSFormat = "0"
        Me.edQuant12.NTSForzaVisZoom = False
        Me.edQuant12.NTSOldValue = ""
        Me.edQuant12.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant12.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant12.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant12.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant12.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant12.Properties.MaxLength = 65536
        Me.edQuant12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant12.Size = New System.Drawing.Size(50, 20)
        Me.edQuant12.TabIndex = 11
        '
        'edQuant23
        '
        Me.edQuant23.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant23.EditValue = "0"
        Me.edQuant23.Location = New System.Drawing.Point(569, 128)
        Me.edQuant23.Name = "edQuant23"
        Me.edQuant23.NTSDbField = ""
        Me.edQuant23.NTSFormat = "0"
        Me.edQuant23.NTSForzaVisZoom = False
        Me.edQuant23.NTSOldValue = ""
        Me.edQuant23.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant23.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant23.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant23.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant23.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant23.Properties.MaxLength = 65536
        Me.edQuant23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant23.Size = New System.Drawing.Size(50, 20)
        Me.edQuant23.TabIndex = 11
        '
        'edQuant11
        '
        Me.edQuant11.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant11.EditValue = "0"
        Me.edQuant11.Location = New System.Drawing.Point(569, 82)
        Me.edQuant11.Name = "edQuant11"
        Me.edQuant11.NTSDbField = ""
        Me.edQuant11.NTSFormat = "0"
        Me.edQuant11.NTSForzaVisZoom = False
        Me.edQuant11.NTSOldValue = ""
        Me.edQuant11.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant11.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant11.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant11.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant11.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant11.Properties.MaxLength = 65536
        Me.edQuant11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant11.Size = New System.Drawing.Size(50, 20)
        Me.edQuant11.TabIndex = 11
        '
        'edQuant22
        '
        Me.edQuant22.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant22.EditValue = "0"
        Me.edQuant22.Location = New System.Drawing.Point(519, 128)
        Me.edQuant22.Name = "edQuant22"
        Me.edQuant22.NTSDbField = ""
        Me.edQuant22.NTSFormat = "0"
        Me.edQuant22.NTSForzaVisZoom = False
        Me.edQuant22.NTSOldValue = ""
        Me.edQuant22.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant22.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant22.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant22.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant22.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant22.Properties.MaxLength = 65536
        Me.edQuant22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant22.Size = New System.Drawing.Size(50, 20)
        Me.edQuant22.TabIndex = 11
        '
        'edQuant10
        '
        Me.edQuant10.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant10.EditValue = "0"
        Me.edQuant10.Location = New System.Drawing.Point(519, 82)
        Me.edQuant10.Name = "edQuant10"
        Me.edQuant10.NTSDbField = ""
        Me.edQuant10.NTSFormat = "0"
        Me.edQuant10.NTSForzaVisZoom = False
        Me.edQuant10.NTSOldValue = ""
        Me.edQuant10.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant10.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant10.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant10.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant10.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant10.Properties.MaxLength = 65536
        Me.edQuant10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant10.Size = New System.Drawing.Size(50, 20)
        Me.edQuant10.TabIndex = 11
        '
        'lbDest19
        '
        Me.lbDest19.BackColor = System.Drawing.Color.Transparent
        Me.lbDest19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest19.Location = New System.Drawing.Point(369, 105)
        Me.lbDest19.Name = "lbDest19"
        Me.lbDest19.NTSDbField = ""
        Me.lbDest19.Size = New System.Drawing.Size(50, 20)
        Me.lbDest19.TabIndex = 12
        Me.lbDest19.UseMnemonic = False
        '
        'lbDest07
        '
        Me.lbDest07.BackColor = System.Drawing.Color.Transparent
        Me.lbDest07.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest07.Location = New System.Drawing.Point(369, 59)
        Me.lbDest07.Name = "lbDest07"
        Me.lbDest07.NTSDbField = ""
        Me.lbDest07.Size = New System.Drawing.Size(50, 20)
        Me.lbDest07.TabIndex = 12
        Me.lbDest07.UseMnemonic = False
        '
        'edQuant21
        '
        Me.edQuant21.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant21.EditValue = "0"
        Me.edQuant21.Location = New System.Drawing.Point(469, 128)
        Me.edQuant21.Name = "edQuant21"
        Me.edQuant21.NTSDbField = ""
        Me.edQuant21.NTSFormat = "0"
        Me.edQuant21.NTSForzaVisZoom = False
        Me.edQuant21.NTSOldValue = ""
        Me.edQuant21.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant21.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant21.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant21.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant21.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant21.Properties.MaxLength = 65536
        Me.edQuant21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant21.Size = New System.Drawing.Size(50, 20)
        Me.edQuant21.TabIndex = 11
        '
        'edQuant09
        '
        Me.edQuant09.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant09.EditValue = "0"
        Me.edQuant09.Location = New System.Drawing.Point(469, 82)
        Me.edQuant09.Name = "edQuant09"
        Me.edQuant09.NTSDbField = ""
        Me.edQuant09.NTSFormat = "0"
        Me.edQuant09.NTSForzaVisZoom = False
        Me.edQuant09.NTSOldValue = ""
        Me.edQuant09.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant09.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant09.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant09.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant09.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant09.Properties.MaxLength = 65536
        Me.edQuant09.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant09.Size = New System.Drawing.Size(50, 20)
        Me.edQuant09.TabIndex = 11
        '
        'lbDest18
        '
        Me.lbDest18.BackColor = System.Drawing.Color.Transparent
        Me.lbDest18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest18.Location = New System.Drawing.Point(319, 105)
        Me.lbDest18.Name = "lbDest18"
        Me.lbDest18.NTSDbField = ""
        Me.lbDest18.Size = New System.Drawing.Size(50, 20)
        Me.lbDest18.TabIndex = 12
        Me.lbDest18.UseMnemonic = False
        '
        'lbDest06
        '
        Me.lbDest06.BackColor = System.Drawing.Color.Transparent
        Me.lbDest06.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest06.Location = New System.Drawing.Point(319, 59)
        Me.lbDest06.Name = "lbDest06"
        Me.lbDest06.NTSDbField = ""
        Me.lbDest06.Size = New System.Drawing.Size(50, 20)
        Me.lbDest06.TabIndex = 12
        Me.lbDest06.UseMnemonic = False
        '
        'edQuant20
        '
        Me.edQuant20.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant20.EditValue = "0"
        Me.edQuant20.Location = New System.Drawing.Point(419, 128)
        Me.edQuant20.Name = "edQuant20"
        Me.edQuant20.NTSDbField = ""
        Me.edQuant20.NTSFormat = "0"
        Me.edQuant20.NTSForzaVisZoom = False
        Me.edQuant20.NTSOldValue = ""
        Me.edQuant20.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant20.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant20.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant20.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant20.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant20.Properties.MaxLength = 65536
        Me.edQuant20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant20.Size = New System.Drawing.Size(50, 20)
        Me.edQuant20.TabIndex = 11
        '
        'edQuant08
        '
        Me.edQuant08.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant08.EditValue = "0"
        Me.edQuant08.Location = New System.Drawing.Point(419, 82)
        Me.edQuant08.Name = "edQuant08"
        Me.edQuant08.NTSDbField = ""
        Me.edQuant08.NTSFormat = "0"
        Me.edQuant08.NTSForzaVisZoom = False
        Me.edQuant08.NTSOldValue = ""
        Me.edQuant08.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant08.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant08.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant08.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant08.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant08.Properties.MaxLength = 65536
        Me.edQuant08.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant08.Size = New System.Drawing.Size(50, 20)
        Me.edQuant08.TabIndex = 11
        '
        'lbDest17
        '
        Me.lbDest17.BackColor = System.Drawing.Color.Transparent
        Me.lbDest17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest17.Location = New System.Drawing.Point(269, 105)
        Me.lbDest17.Name = "lbDest17"
        Me.lbDest17.NTSDbField = ""
        Me.lbDest17.Size = New System.Drawing.Size(50, 20)
        Me.lbDest17.TabIndex = 12
        Me.lbDest17.UseMnemonic = False
        '
        'lbDest05
        '
        Me.lbDest05.BackColor = System.Drawing.Color.Transparent
        Me.lbDest05.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest05.Location = New System.Drawing.Point(269, 59)
        Me.lbDest05.Name = "lbDest05"
        Me.lbDest05.NTSDbField = ""
        Me.lbDest05.Size = New System.Drawing.Size(50, 20)
        Me.lbDest05.TabIndex = 12
        Me.lbDest05.UseMnemonic = False
        '
        'edQuant19
        '
        Me.edQuant19.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant19.EditValue = "0"
        Me.edQuant19.Location = New System.Drawing.Point(369, 128)
        Me.edQuant19.Name = "edQuant19"
        Me.edQuant19.NTSDbField = ""
        Me.edQuant19.NTSFormat = "0"
        Me.edQuant19.NTSForzaVisZoom = False
        Me.edQuant19.NTSOldValue = ""
        Me.edQuant19.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant19.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant19.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant19.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant19.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant19.Properties.MaxLength = 65536
        Me.edQuant19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant19.Size = New System.Drawing.Size(50, 20)
        Me.edQuant19.TabIndex = 11
        '
        'edQuant07
        '
        Me.edQuant07.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant07.EditValue = "0"
        Me.edQuant07.Location = New System.Drawing.Point(369, 82)
        Me.edQuant07.Name = "edQuant07"
        Me.edQuant07.NTSDbField = ""
        Me.edQuant07.NTSFormat = "0"
        Me.edQuant07.NTSForzaVisZoom = False
        Me.edQuant07.NTSOldValue = ""
        Me.edQuant07.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant07.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant07.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant07.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant07.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant07.Properties.MaxLength = 65536
        Me.edQuant07.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant07.Size = New System.Drawing.Size(50, 20)
        Me.edQuant07.TabIndex = 11
        '
        'lbDest16
        '
        Me.lbDest16.BackColor = System.Drawing.Color.Transparent
        Me.lbDest16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest16.Location = New System.Drawing.Point(219, 105)
        Me.lbDest16.Name = "lbDest16"
        Me.lbDest16.NTSDbField = ""
        Me.lbDest16.Size = New System.Drawing.Size(50, 20)
        Me.lbDest16.TabIndex = 12
        Me.lbDest16.UseMnemonic = False
        '
        'lbDest04
        '
        Me.lbDest04.BackColor = System.Drawing.Color.Transparent
        Me.lbDest04.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest04.Location = New System.Drawing.Point(219, 59)
        Me.lbDest04.Name = "lbDest04"
        Me.lbDest04.NTSDbField = ""
        Me.lbDest04.Size = New System.Drawing.Size(50, 20)
        Me.lbDest04.TabIndex = 12
        Me.lbDest04.UseMnemonic = False
        '
        'edQuant18
        '
        Me.edQuant18.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant18.EditValue = "0"
        Me.edQuant18.Location = New System.Drawing.Point(319, 128)
        Me.edQuant18.Name = "edQuant18"
        Me.edQuant18.NTSDbField = ""
        Me.edQuant18.NTSFormat = "0"
        Me.edQuant18.NTSForzaVisZoom = False
        Me.edQuant18.NTSOldValue = ""
        Me.edQuant18.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant18.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant18.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant18.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant18.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant18.Properties.MaxLength = 65536
        Me.edQuant18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant18.Size = New System.Drawing.Size(50, 20)
        Me.edQuant18.TabIndex = 11
        '
        'edQuant06
        '
        Me.edQuant06.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant06.EditValue = "0"
        Me.edQuant06.Location = New System.Drawing.Point(319, 82)
        Me.edQuant06.Name = "edQuant06"
        Me.edQuant06.NTSDbField = ""
        Me.edQuant06.NTSFormat = "0"
        Me.edQuant06.NTSForzaVisZoom = False
        Me.edQuant06.NTSOldValue = ""
        Me.edQuant06.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant06.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant06.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant06.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant06.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant06.Properties.MaxLength = 65536
        Me.edQuant06.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant06.Size = New System.Drawing.Size(50, 20)
        Me.edQuant06.TabIndex = 11
        '
        'lbDest15
        '
        Me.lbDest15.BackColor = System.Drawing.Color.Transparent
        Me.lbDest15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest15.Location = New System.Drawing.Point(169, 105)
        Me.lbDest15.Name = "lbDest15"
        Me.lbDest15.NTSDbField = ""
        Me.lbDest15.Size = New System.Drawing.Size(50, 20)
        Me.lbDest15.TabIndex = 12
        Me.lbDest15.UseMnemonic = False
        '
        'lbDest03
        '
        Me.lbDest03.BackColor = System.Drawing.Color.Transparent
        Me.lbDest03.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest03.Location = New System.Drawing.Point(169, 59)
        Me.lbDest03.Name = "lbDest03"
        Me.lbDest03.NTSDbField = ""
        Me.lbDest03.Size = New System.Drawing.Size(50, 20)
        Me.lbDest03.TabIndex = 12
        Me.lbDest03.UseMnemonic = False
        '
        'edQuant17
        '
        Me.edQuant17.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant17.EditValue = "0"
        Me.edQuant17.Location = New System.Drawing.Point(269, 128)
        Me.edQuant17.Name = "edQuant17"
        Me.edQuant17.NTSDbField = ""
        Me.edQuant17.NTSFormat = "0"
        Me.edQuant17.NTSForzaVisZoom = False
        Me.edQuant17.NTSOldValue = ""
        Me.edQuant17.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant17.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant17.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant17.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant17.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant17.Properties.MaxLength = 65536
        Me.edQuant17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant17.Size = New System.Drawing.Size(50, 20)
        Me.edQuant17.TabIndex = 11
        '
        'edQuant05
        '
        Me.edQuant05.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant05.EditValue = "0"
        Me.edQuant05.Location = New System.Drawing.Point(269, 82)
        Me.edQuant05.Name = "edQuant05"
        Me.edQuant05.NTSDbField = ""
        Me.edQuant05.NTSFormat = "0"
        Me.edQuant05.NTSForzaVisZoom = False
        Me.edQuant05.NTSOldValue = ""
        Me.edQuant05.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant05.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant05.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant05.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant05.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant05.Properties.MaxLength = 65536
        Me.edQuant05.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant05.Size = New System.Drawing.Size(50, 20)
        Me.edQuant05.TabIndex = 11
        '
        'lbDest14
        '
        Me.lbDest14.BackColor = System.Drawing.Color.Transparent
        Me.lbDest14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest14.Location = New System.Drawing.Point(119, 105)
        Me.lbDest14.Name = "lbDest14"
        Me.lbDest14.NTSDbField = ""
        Me.lbDest14.Size = New System.Drawing.Size(50, 20)
        Me.lbDest14.TabIndex = 12
        Me.lbDest14.UseMnemonic = False
        '
        'lbDescr1
        '
        Me.lbDescr1.BackColor = System.Drawing.Color.Transparent
        Me.lbDescr1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDescr1.Location = New System.Drawing.Point(369, 13)
        Me.lbDescr1.Name = "lbDescr1"
        Me.lbDescr1.NTSDbField = ""
        Me.lbDescr1.Size = New System.Drawing.Size(300, 20)
        Me.lbDescr1.TabIndex = 12
        Me.lbDescr1.UseMnemonic = False
        '
        'lbDest02
        '
        Me.lbDest02.BackColor = System.Drawing.Color.Transparent
        Me.lbDest02.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest02.Location = New System.Drawing.Point(119, 59)
        Me.lbDest02.Name = "lbDest02"
        Me.lbDest02.NTSDbField = ""
        Me.lbDest02.Size = New System.Drawing.Size(50, 20)
        Me.lbDest02.TabIndex = 12
        Me.lbDest02.UseMnemonic = False
        '
        'edQuant16
        '
        Me.edQuant16.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant16.EditValue = "0"
        Me.edQuant16.Location = New System.Drawing.Point(219, 128)
        Me.edQuant16.Name = "edQuant16"
        Me.edQuant16.NTSDbField = ""
        Me.edQuant16.NTSFormat = "0"
        Me.edQuant16.NTSForzaVisZoom = False
        Me.edQuant16.NTSOldValue = ""
        Me.edQuant16.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant16.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant16.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant16.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant16.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant16.Properties.MaxLength = 65536
        Me.edQuant16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant16.Size = New System.Drawing.Size(50, 20)
        Me.edQuant16.TabIndex = 11
        '
        'edQuant04
        '
        Me.edQuant04.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant04.EditValue = "0"
        Me.edQuant04.Location = New System.Drawing.Point(219, 82)
        Me.edQuant04.Name = "edQuant04"
        Me.edQuant04.NTSDbField = ""
        Me.edQuant04.NTSFormat = "0"
        Me.edQuant04.NTSForzaVisZoom = False
        Me.edQuant04.NTSOldValue = ""
        Me.edQuant04.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant04.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant04.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant04.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant04.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant04.Properties.MaxLength = 65536
        Me.edQuant04.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant04.Size = New System.Drawing.Size(50, 20)
        Me.edQuant04.TabIndex = 11
        '
        'lbDest13
        '
        Me.lbDest13.BackColor = System.Drawing.Color.Transparent
        Me.lbDest13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest13.Location = New System.Drawing.Point(69, 105)
        Me.lbDest13.Name = "lbDest13"
        Me.lbDest13.NTSDbField = ""
        Me.lbDest13.Size = New System.Drawing.Size(50, 20)
        Me.lbDest13.TabIndex = 12
        Me.lbDest13.UseMnemonic = False
        '
        'lbDescr
        '
        Me.lbDescr.BackColor = System.Drawing.Color.Transparent
        Me.lbDescr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDescr.Location = New System.Drawing.Point(69, 13)
        Me.lbDescr.Name = "lbDescr"
        Me.lbDescr.NTSDbField = ""
        Me.lbDescr.Size = New System.Drawing.Size(300, 20)
        Me.lbDescr.TabIndex = 12
        Me.lbDescr.UseMnemonic = False
        '
        'edQuant15
        '
        Me.edQuant15.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant15.EditValue = "0"
        Me.edQuant15.Location = New System.Drawing.Point(169, 128)
        Me.edQuant15.Name = "edQuant15"
        Me.edQuant15.NTSDbField = ""
        Me.edQuant15.NTSFormat = "0"
        Me.edQuant15.NTSForzaVisZoom = False
        Me.edQuant15.NTSOldValue = ""
        Me.edQuant15.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant15.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant15.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant15.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant15.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant15.Properties.MaxLength = 65536
        Me.edQuant15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant15.Size = New System.Drawing.Size(50, 20)
        Me.edQuant15.TabIndex = 11
        '
        'lbDest01
        '
        Me.lbDest01.BackColor = System.Drawing.Color.Transparent
        Me.lbDest01.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDest01.Location = New System.Drawing.Point(69, 59)
        Me.lbDest01.Name = "lbDest01"
        Me.lbDest01.NTSDbField = ""
        Me.lbDest01.Size = New System.Drawing.Size(50, 20)
        Me.lbDest01.TabIndex = 12
        Me.lbDest01.UseMnemonic = False
        '
        'edQuant03
        '
        Me.edQuant03.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant03.EditValue = "0"
        Me.edQuant03.Location = New System.Drawing.Point(169, 82)
        Me.edQuant03.Name = "edQuant03"
        Me.edQuant03.NTSDbField = ""
        Me.edQuant03.NTSFormat = "0"
        Me.edQuant03.NTSForzaVisZoom = False
        Me.edQuant03.NTSOldValue = ""
        Me.edQuant03.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant03.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant03.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant03.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant03.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant03.Properties.MaxLength = 65536
        Me.edQuant03.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant03.Size = New System.Drawing.Size(50, 20)
        Me.edQuant03.TabIndex = 11
        '
        'edQuant14
        '
        Me.edQuant14.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant14.EditValue = "0"
        Me.edQuant14.Location = New System.Drawing.Point(119, 128)
        Me.edQuant14.Name = "edQuant14"
        Me.edQuant14.NTSDbField = ""
        Me.edQuant14.NTSFormat = "0"
        Me.edQuant14.NTSForzaVisZoom = False
        Me.edQuant14.NTSOldValue = ""
        Me.edQuant14.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant14.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant14.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant14.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant14.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant14.Properties.MaxLength = 65536
        Me.edQuant14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant14.Size = New System.Drawing.Size(50, 20)
        Me.edQuant14.TabIndex = 11
        '
        'lbQuantita
        '
        Me.lbQuantita.AutoSize = True
        Me.lbQuantita.BackColor = System.Drawing.Color.Transparent
        Me.lbQuantita.Location = New System.Drawing.Point(14, 85)
        Me.lbQuantita.Name = "lbQuantita"
        Me.lbQuantita.NTSDbField = ""
        Me.lbQuantita.Size = New System.Drawing.Size(49, 13)
        Me.lbQuantita.TabIndex = 13
        Me.lbQuantita.Text = "Quantità"
        Me.lbQuantita.UseMnemonic = False
        '
        'edQuant02
        '
        Me.edQuant02.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant02.EditValue = "0"
        Me.edQuant02.Location = New System.Drawing.Point(119, 82)
        Me.edQuant02.Name = "edQuant02"
        Me.edQuant02.NTSDbField = ""
        Me.edQuant02.NTSFormat = "0"
        Me.edQuant02.NTSForzaVisZoom = False
        Me.edQuant02.NTSOldValue = ""
        Me.edQuant02.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant02.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant02.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant02.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant02.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant02.Properties.MaxLength = 65536
        Me.edQuant02.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant02.Size = New System.Drawing.Size(50, 20)
        Me.edQuant02.TabIndex = 11
        Me.edQuant02.Tag = ""
        '
        'edQuant13
        '
        Me.edQuant13.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant13.EditValue = "0"
        Me.edQuant13.Location = New System.Drawing.Point(69, 128)
        Me.edQuant13.Name = "edQuant13"
        Me.edQuant13.NTSDbField = ""
        Me.edQuant13.NTSFormat = "0"
        Me.edQuant13.NTSForzaVisZoom = False
        Me.edQuant13.NTSOldValue = ""
        Me.edQuant13.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant13.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant13.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant13.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant13.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant13.Properties.MaxLength = 65536
        Me.edQuant13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant13.Size = New System.Drawing.Size(50, 20)
        Me.edQuant13.TabIndex = 11
        '
        'lbTaglia
        '
        Me.lbTaglia.AutoSize = True
        Me.lbTaglia.BackColor = System.Drawing.Color.Transparent
        Me.lbTaglia.Location = New System.Drawing.Point(14, 60)
        Me.lbTaglia.Name = "lbTaglia"
        Me.lbTaglia.NTSDbField = ""
        Me.lbTaglia.Size = New System.Drawing.Size(35, 13)
        Me.lbTaglia.TabIndex = 13
        Me.lbTaglia.Text = "Taglia"
        Me.lbTaglia.UseMnemonic = False
        '
        'edQuant01
        '
        Me.edQuant01.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant01.EditValue = "0"
        Me.edQuant01.Location = New System.Drawing.Point(69, 82)
        Me.edQuant01.Name = "edQuant01"
        Me.edQuant01.NTSDbField = ""
        Me.edQuant01.NTSFormat = "0"
        Me.edQuant01.NTSForzaVisZoom = False
        Me.edQuant01.NTSOldValue = ""
        Me.edQuant01.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant01.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant01.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant01.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant01.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant01.Properties.MaxLength = 65536
        Me.edQuant01.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant01.Size = New System.Drawing.Size(50, 20)
        Me.edQuant01.TabIndex = 11
        '
        'FRMDBDQTA
        '
        Me.ClientSize = New System.Drawing.Size(683, 187)
        Me.Controls.Add(Me.pnDqta)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMDBDQTA"
        Me.Text = "DETTAGLIO QUANTITA' PER TAGLIA"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDqta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDqta.ResumeLayout(False)
        Me.pnDqta.PerformLayout()
        CType(Me.edQuant24.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant12.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant23.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant11.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant22.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant10.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant21.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant09.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant20.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant08.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant19.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant07.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant18.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant06.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant17.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant05.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant16.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant04.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant15.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant03.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant14.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant02.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant13.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant01.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
