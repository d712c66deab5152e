Partial Class FRMVEBANC_F
    Inherits FRM__CHIL


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents pnBanc As SytaVan.NTSPanel
    Public WithEvents lbTb_codbanc As SytaVan.NTSLabel
    Public WithEvents edTb_codbanc As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_desbanc As SytaVan.NTSLabel
    Public WithEvents edTb_desbanc As SytaVan.NTSTextBoxStr
    Public WithEvents lbTb_conbanc As SytaVan.NTSLabel
    Public WithEvents edTb_conbanc As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_abi As SytaVan.NTSLabel
    Public WithEvents edTb_abi As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_cab As SytaVan.NTSLabel
    Public WithEvents edTb_cab As SytaVan.NTSTextBoxNum
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbPrimo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbPrecedente As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSuccessivo As SytaVan.NTSBarButtonItem
    Public WithEvents edTb_csbf As SytaVan.NTSTextBoxStr
    Public WithEvents edTb_rifriba As SytaVan.NTSTextBoxStr
    Public WithEvents lbTb_csbf As SytaVan.NTSLabel
    Public WithEvents lbTb_rifriba As SytaVan.NTSLabel
    Public WithEvents edTb_fido As SytaVan.NTSTextBoxNum
    Public WithEvents lbTb_tiprap As SytaVan.NTSLabel
    Public WithEvents cbTb_tiprap As SytaVan.NTSComboBox
    Public WithEvents lbTb_iban As SytaVan.NTSLabel
    Public WithEvents lbTb_desbanc3 As SytaVan.NTSLabel
    Public WithEvents lbTb_desbanc2 As SytaVan.NTSLabel
    Public WithEvents edTb_iban As SytaVan.NTSTextBoxStr
    Public WithEvents edTb_desbanc3 As SytaVan.NTSTextBoxStr
    Public WithEvents edTb_desbanc2 As SytaVan.NTSTextBoxStr
    Public WithEvents lbTb_ritfisc As SytaVan.NTSLabel
    Public WithEvents lbTb_fido As SytaVan.NTSLabel
    Public WithEvents edTb_ritfisc As SytaVan.NTSTextBoxNum
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbImpostaStampante As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampa As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaVideo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCambioDitta As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCondizioni As SytaVan.NTSBarButtonItem
    Public WithEvents tlbTassi As SytaVan.NTSBarButtonItem
    Public WithEvents fmIbanItalia As SytaVan.NTSGroupBox
    Public WithEvents edTb_cin As SytaVan.NTSTextBoxStr
    Public WithEvents lbTb_prefiban As SytaVan.NTSLabel
    Public WithEvents edTb_prefiban As SytaVan.NTSTextBoxStr
    Public WithEvents lbTb_conanticip As SytaVan.NTSLabel
    Public WithEvents edTb_conanticip As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_conanticip As SytaVan.NTSLabel
    Public WithEvents lbXx_conbanc As SytaVan.NTSLabel
    Public WithEvents tlbUltimo As SytaVan.NTSBarButtonItem
    Public WithEvents lbTb_cin As SytaVan.NTSLabel
    Public WithEvents lbTb_swift As SytaVan.NTSLabel
    Public WithEvents edTb_swift As SytaVan.NTSTextBoxStr
#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEBANC_F))
        Me.edTb_codbanc = New SytaVan.NTSTextBoxNum()
        Me.lbTb_codbanc = New SytaVan.NTSLabel()
        Me.edTb_desbanc = New SytaVan.NTSTextBoxStr()
        Me.lbTb_desbanc = New SytaVan.NTSLabel()
        Me.lbTb_conbanc = New SytaVan.NTSLabel()
        Me.edTb_conbanc = New SytaVan.NTSTextBoxNum()
        Me.lbTb_cab = New SytaVan.NTSLabel()
        Me.edTb_cab = New SytaVan.NTSTextBoxNum()
        Me.edTb_abi = New SytaVan.NTSTextBoxNum()
        Me.lbTb_abi = New SytaVan.NTSLabel()
        Me.lbTb_rifriba = New SytaVan.NTSLabel()
        Me.lbTb_csbf = New SytaVan.NTSLabel()
        Me.edTb_rifriba = New SytaVan.NTSTextBoxStr()
        Me.edTb_csbf = New SytaVan.NTSTextBoxStr()
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem()
        Me.tlbSalva = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbCancella = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbPrimo = New SytaVan.NTSBarButtonItem()
        Me.tlbPrecedente = New SytaVan.NTSBarButtonItem()
        Me.tlbSuccessivo = New SytaVan.NTSBarButtonItem()
        Me.tlbUltimo = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbCambioDitta = New SytaVan.NTSBarButtonItem()
        Me.tlbCondizioni = New SytaVan.NTSBarButtonItem()
        Me.tlbTassi = New SytaVan.NTSBarButtonItem()
        Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem()
        Me.tlbStampa = New SytaVan.NTSBarButtonItem()
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.pnBanc = New SytaVan.NTSPanel()
        Me.lbXx_conanticip = New SytaVan.NTSLabel()
        Me.lbXx_conbanc = New SytaVan.NTSLabel()
        Me.lbTb_conanticip = New SytaVan.NTSLabel()
        Me.edTb_conanticip = New SytaVan.NTSTextBoxNum()
        Me.fmIbanItalia = New SytaVan.NTSGroupBox()
        Me.lbTb_swift = New SytaVan.NTSLabel()
        Me.edTb_swift = New SytaVan.NTSTextBoxStr()
        Me.lbTb_cin = New SytaVan.NTSLabel()
        Me.edTb_cin = New SytaVan.NTSTextBoxStr()
        Me.lbTb_prefiban = New SytaVan.NTSLabel()
        Me.edTb_prefiban = New SytaVan.NTSTextBoxStr()
        Me.lbTb_tiprap = New SytaVan.NTSLabel()
        Me.cbTb_tiprap = New SytaVan.NTSComboBox()
        Me.lbTb_iban = New SytaVan.NTSLabel()
        Me.lbTb_desbanc3 = New SytaVan.NTSLabel()
        Me.lbTb_desbanc2 = New SytaVan.NTSLabel()
        Me.edTb_desbanc3 = New SytaVan.NTSTextBoxStr()
        Me.edTb_iban = New SytaVan.NTSTextBoxStr()
        Me.edTb_desbanc2 = New SytaVan.NTSTextBoxStr()
        Me.lbTb_ritfisc = New SytaVan.NTSLabel()
        Me.lbTb_fido = New SytaVan.NTSLabel()
        Me.edTb_ritfisc = New SytaVan.NTSTextBoxNum()
        Me.edTb_fido = New SytaVan.NTSTextBoxNum()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_codbanc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_desbanc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_conbanc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_cab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_abi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_rifriba.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_csbf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBanc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBanc.SuspendLayout()
        CType(Me.edTb_conanticip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmIbanItalia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmIbanItalia.SuspendLayout()
        CType(Me.edTb_swift.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_cin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_prefiban.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTb_tiprap.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_desbanc3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_iban.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_desbanc2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_ritfisc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_fido.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'edTb_codbanc
        '
        Me.edTb_codbanc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_codbanc.EditValue = "0"
        Me.edTb_codbanc.Location = New System.Drawing.Point(181, 5)
        Me.edTb_codbanc.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.edTb_codbanc.Name = "edTb_codbanc"
        Me.edTb_codbanc.NTSDbField = ""
        Me.edTb_codbanc.NTSFormat = "0"
        Me.edTb_codbanc.NTSForzaVisZoom = False
        Me.edTb_codbanc.NTSOldValue = ""
        Me.edTb_codbanc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_codbanc.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_codbanc.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_codbanc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_codbanc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_codbanc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_codbanc.Properties.AutoHeight = False
        Me.edTb_codbanc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_codbanc.Properties.MaxLength = 65536
        Me.edTb_codbanc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_codbanc.Size = New System.Drawing.Size(57, 20)
        Me.edTb_codbanc.TabIndex = 0
        '
        'lbTb_codbanc
        '
        Me.lbTb_codbanc.AutoSize = True
        Me.lbTb_codbanc.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_codbanc.Location = New System.Drawing.Point(13, 8)
        Me.lbTb_codbanc.Name = "lbTb_codbanc"
        Me.lbTb_codbanc.NTSDbField = ""
        Me.lbTb_codbanc.Size = New System.Drawing.Size(39, 13)
        Me.lbTb_codbanc.TabIndex = 1
        Me.lbTb_codbanc.Text = "Codice"
        Me.lbTb_codbanc.Tooltip = ""
        Me.lbTb_codbanc.UseMnemonic = False
        '
        'edTb_desbanc
        '
        Me.edTb_desbanc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_desbanc.Location = New System.Drawing.Point(181, 27)
        Me.edTb_desbanc.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.edTb_desbanc.Name = "edTb_desbanc"
        Me.edTb_desbanc.NTSDbField = ""
        Me.edTb_desbanc.NTSForzaVisZoom = False
        Me.edTb_desbanc.NTSOldValue = ""
        Me.edTb_desbanc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_desbanc.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_desbanc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_desbanc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_desbanc.Properties.AutoHeight = False
        Me.edTb_desbanc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_desbanc.Properties.MaxLength = 65536
        Me.edTb_desbanc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_desbanc.Size = New System.Drawing.Size(274, 20)
        Me.edTb_desbanc.TabIndex = 2
        '
        'lbTb_desbanc
        '
        Me.lbTb_desbanc.AutoSize = True
        Me.lbTb_desbanc.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_desbanc.Location = New System.Drawing.Point(13, 30)
        Me.lbTb_desbanc.Name = "lbTb_desbanc"
        Me.lbTb_desbanc.NTSDbField = ""
        Me.lbTb_desbanc.Size = New System.Drawing.Size(61, 13)
        Me.lbTb_desbanc.TabIndex = 3
        Me.lbTb_desbanc.Text = "Descrizione"
        Me.lbTb_desbanc.Tooltip = ""
        Me.lbTb_desbanc.UseMnemonic = False
        '
        'lbTb_conbanc
        '
        Me.lbTb_conbanc.AutoSize = True
        Me.lbTb_conbanc.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_conbanc.Location = New System.Drawing.Point(13, 52)
        Me.lbTb_conbanc.Name = "lbTb_conbanc"
        Me.lbTb_conbanc.NTSDbField = ""
        Me.lbTb_conbanc.Size = New System.Drawing.Size(110, 13)
        Me.lbTb_conbanc.TabIndex = 5
        Me.lbTb_conbanc.Text = "Conto Piano dei Conti"
        Me.lbTb_conbanc.Tooltip = ""
        Me.lbTb_conbanc.UseMnemonic = False
        '
        'edTb_conbanc
        '
        Me.edTb_conbanc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_conbanc.EditValue = "0"
        Me.edTb_conbanc.Location = New System.Drawing.Point(181, 49)
        Me.edTb_conbanc.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.edTb_conbanc.Name = "edTb_conbanc"
        Me.edTb_conbanc.NTSDbField = ""
        Me.edTb_conbanc.NTSFormat = "0"
        Me.edTb_conbanc.NTSForzaVisZoom = False
        Me.edTb_conbanc.NTSOldValue = ""
        Me.edTb_conbanc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_conbanc.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_conbanc.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_conbanc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_conbanc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_conbanc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_conbanc.Properties.AutoHeight = False
        Me.edTb_conbanc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_conbanc.Properties.MaxLength = 65536
        Me.edTb_conbanc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_conbanc.Size = New System.Drawing.Size(100, 20)
        Me.edTb_conbanc.TabIndex = 1
        '
        'lbTb_cab
        '
        Me.lbTb_cab.AutoSize = True
        Me.lbTb_cab.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_cab.Location = New System.Drawing.Point(5, 47)
        Me.lbTb_cab.Name = "lbTb_cab"
        Me.lbTb_cab.NTSDbField = ""
        Me.lbTb_cab.Size = New System.Drawing.Size(62, 13)
        Me.lbTb_cab.TabIndex = 7
        Me.lbTb_cab.Text = "Codice CAB"
        Me.lbTb_cab.Tooltip = ""
        Me.lbTb_cab.UseMnemonic = False
        '
        'edTb_cab
        '
        Me.edTb_cab.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_cab.EditValue = "0"
        Me.edTb_cab.Location = New System.Drawing.Point(173, 44)
        Me.edTb_cab.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.edTb_cab.Name = "edTb_cab"
        Me.edTb_cab.NTSDbField = ""
        Me.edTb_cab.NTSFormat = "0"
        Me.edTb_cab.NTSForzaVisZoom = False
        Me.edTb_cab.NTSOldValue = ""
        Me.edTb_cab.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_cab.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_cab.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_cab.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_cab.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_cab.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_cab.Properties.AutoHeight = False
        Me.edTb_cab.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_cab.Properties.MaxLength = 65536
        Me.edTb_cab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_cab.Size = New System.Drawing.Size(78, 20)
        Me.edTb_cab.TabIndex = 4
        '
        'edTb_abi
        '
        Me.edTb_abi.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_abi.EditValue = "0"
        Me.edTb_abi.Location = New System.Drawing.Point(173, 22)
        Me.edTb_abi.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.edTb_abi.Name = "edTb_abi"
        Me.edTb_abi.NTSDbField = ""
        Me.edTb_abi.NTSFormat = "0"
        Me.edTb_abi.NTSForzaVisZoom = False
        Me.edTb_abi.NTSOldValue = ""
        Me.edTb_abi.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_abi.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_abi.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_abi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_abi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_abi.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_abi.Properties.AutoHeight = False
        Me.edTb_abi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_abi.Properties.MaxLength = 65536
        Me.edTb_abi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_abi.Size = New System.Drawing.Size(78, 20)
        Me.edTb_abi.TabIndex = 3
        '
        'lbTb_abi
        '
        Me.lbTb_abi.AutoSize = True
        Me.lbTb_abi.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_abi.Location = New System.Drawing.Point(5, 25)
        Me.lbTb_abi.Name = "lbTb_abi"
        Me.lbTb_abi.NTSDbField = ""
        Me.lbTb_abi.Size = New System.Drawing.Size(59, 13)
        Me.lbTb_abi.TabIndex = 9
        Me.lbTb_abi.Text = "Codice ABI"
        Me.lbTb_abi.Tooltip = ""
        Me.lbTb_abi.UseMnemonic = False
        '
        'lbTb_rifriba
        '
        Me.lbTb_rifriba.AutoSize = True
        Me.lbTb_rifriba.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_rifriba.Location = New System.Drawing.Point(361, 285)
        Me.lbTb_rifriba.Name = "lbTb_rifriba"
        Me.lbTb_rifriba.NTSDbField = ""
        Me.lbTb_rifriba.Size = New System.Drawing.Size(59, 13)
        Me.lbTb_rifriba.TabIndex = 10
        Me.lbTb_rifriba.Text = "Codice SIA"
        Me.lbTb_rifriba.Tooltip = ""
        Me.lbTb_rifriba.UseMnemonic = False
        '
        'lbTb_csbf
        '
        Me.lbTb_csbf.AutoSize = True
        Me.lbTb_csbf.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_csbf.Location = New System.Drawing.Point(5, 69)
        Me.lbTb_csbf.Name = "lbTb_csbf"
        Me.lbTb_csbf.NTSDbField = ""
        Me.lbTb_csbf.Size = New System.Drawing.Size(40, 13)
        Me.lbTb_csbf.TabIndex = 11
        Me.lbTb_csbf.Text = "N° C/C"
        Me.lbTb_csbf.Tooltip = ""
        Me.lbTb_csbf.UseMnemonic = False
        '
        'edTb_rifriba
        '
        Me.edTb_rifriba.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_rifriba.Location = New System.Drawing.Point(505, 282)
        Me.edTb_rifriba.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.edTb_rifriba.Name = "edTb_rifriba"
        Me.edTb_rifriba.NTSDbField = ""
        Me.edTb_rifriba.NTSForzaVisZoom = False
        Me.edTb_rifriba.NTSOldValue = ""
        Me.edTb_rifriba.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_rifriba.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_rifriba.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_rifriba.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_rifriba.Properties.AutoHeight = False
        Me.edTb_rifriba.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_rifriba.Properties.MaxLength = 65536
        Me.edTb_rifriba.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_rifriba.Size = New System.Drawing.Size(100, 20)
        Me.edTb_rifriba.TabIndex = 12
        '
        'edTb_csbf
        '
        Me.edTb_csbf.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_csbf.Location = New System.Drawing.Point(173, 66)
        Me.edTb_csbf.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.edTb_csbf.Name = "edTb_csbf"
        Me.edTb_csbf.NTSDbField = ""
        Me.edTb_csbf.NTSForzaVisZoom = False
        Me.edTb_csbf.NTSOldValue = ""
        Me.edTb_csbf.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_csbf.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_csbf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_csbf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_csbf.Properties.AutoHeight = False
        Me.edTb_csbf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_csbf.Properties.MaxLength = 65536
        Me.edTb_csbf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_csbf.Size = New System.Drawing.Size(274, 20)
        Me.edTb_csbf.TabIndex = 13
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbZoom, Me.tlbPrimo, Me.tlbPrecedente, Me.tlbSuccessivo, Me.tlbUltimo, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbGuida, Me.tlbEsci, Me.tlbCambioDitta, Me.tlbCondizioni, Me.tlbTassi})
        Me.NtsBarManager1.MaxItemId = 18
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrimo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrecedente), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSuccessivo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbUltimo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbNuovo
        '
        Me.tlbNuovo.Caption = "Nuovo"
        Me.tlbNuovo.Glyph = CType(resources.GetObject("tlbNuovo.Glyph"), System.Drawing.Image)
        Me.tlbNuovo.Id = 0
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.Id = 1
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 3
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.Id = 2
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 4
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbPrimo
        '
        Me.tlbPrimo.Caption = "Primo"
        Me.tlbPrimo.Glyph = CType(resources.GetObject("tlbPrimo.Glyph"), System.Drawing.Image)
        Me.tlbPrimo.Id = 5
        Me.tlbPrimo.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P))
        Me.tlbPrimo.Name = "tlbPrimo"
        Me.tlbPrimo.Visible = True
        '
        'tlbPrecedente
        '
        Me.tlbPrecedente.Caption = "Precedente"
        Me.tlbPrecedente.Glyph = CType(resources.GetObject("tlbPrecedente.Glyph"), System.Drawing.Image)
        Me.tlbPrecedente.Id = 6
        Me.tlbPrecedente.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R))
        Me.tlbPrecedente.Name = "tlbPrecedente"
        Me.tlbPrecedente.Visible = True
        '
        'tlbSuccessivo
        '
        Me.tlbSuccessivo.Caption = "Successivo"
        Me.tlbSuccessivo.Glyph = CType(resources.GetObject("tlbSuccessivo.Glyph"), System.Drawing.Image)
        Me.tlbSuccessivo.Id = 7
        Me.tlbSuccessivo.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S))
        Me.tlbSuccessivo.Name = "tlbSuccessivo"
        Me.tlbSuccessivo.Visible = True
        '
        'tlbUltimo
        '
        Me.tlbUltimo.Caption = "Ultimo"
        Me.tlbUltimo.Glyph = CType(resources.GetObject("tlbUltimo.Glyph"), System.Drawing.Image)
        Me.tlbUltimo.Id = 8
        Me.tlbUltimo.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U))
        Me.tlbUltimo.Name = "tlbUltimo"
        Me.tlbUltimo.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 9
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCambioDitta), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCondizioni, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbTassi), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante, True)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbCambioDitta
        '
        Me.tlbCambioDitta.Caption = "Cambio ditta"
        Me.tlbCambioDitta.Id = 15
        Me.tlbCambioDitta.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D))
        Me.tlbCambioDitta.Name = "tlbCambioDitta"
        Me.tlbCambioDitta.Visible = True
        '
        'tlbCondizioni
        '
        Me.tlbCondizioni.Caption = "Condizioni per tipo di operazione"
        Me.tlbCondizioni.Id = 16
        Me.tlbCondizioni.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7))
        Me.tlbCondizioni.Name = "tlbCondizioni"
        Me.tlbCondizioni.Visible = True
        '
        'tlbTassi
        '
        Me.tlbTassi.Caption = "Tassi applicati"
        Me.tlbTassi.Id = 17
        Me.tlbTassi.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8))
        Me.tlbTassi.Name = "tlbTassi"
        Me.tlbTassi.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta stampante"
        Me.tlbImpostaStampante.Id = 10
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.Id = 11
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "Stampa a video"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.Id = 12
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 13
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 14
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'pnBanc
        '
        Me.pnBanc.AllowDrop = True
        Me.pnBanc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBanc.Appearance.Options.UseBackColor = True
        Me.pnBanc.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBanc.Controls.Add(Me.lbXx_conanticip)
        Me.pnBanc.Controls.Add(Me.lbXx_conbanc)
        Me.pnBanc.Controls.Add(Me.lbTb_conanticip)
        Me.pnBanc.Controls.Add(Me.edTb_conanticip)
        Me.pnBanc.Controls.Add(Me.fmIbanItalia)
        Me.pnBanc.Controls.Add(Me.lbTb_tiprap)
        Me.pnBanc.Controls.Add(Me.cbTb_tiprap)
        Me.pnBanc.Controls.Add(Me.lbTb_iban)
        Me.pnBanc.Controls.Add(Me.lbTb_desbanc3)
        Me.pnBanc.Controls.Add(Me.lbTb_desbanc2)
        Me.pnBanc.Controls.Add(Me.edTb_desbanc3)
        Me.pnBanc.Controls.Add(Me.edTb_iban)
        Me.pnBanc.Controls.Add(Me.edTb_desbanc2)
        Me.pnBanc.Controls.Add(Me.lbTb_ritfisc)
        Me.pnBanc.Controls.Add(Me.lbTb_fido)
        Me.pnBanc.Controls.Add(Me.edTb_ritfisc)
        Me.pnBanc.Controls.Add(Me.edTb_fido)
        Me.pnBanc.Controls.Add(Me.edTb_rifriba)
        Me.pnBanc.Controls.Add(Me.lbTb_rifriba)
        Me.pnBanc.Controls.Add(Me.edTb_codbanc)
        Me.pnBanc.Controls.Add(Me.lbTb_codbanc)
        Me.pnBanc.Controls.Add(Me.edTb_desbanc)
        Me.pnBanc.Controls.Add(Me.lbTb_desbanc)
        Me.pnBanc.Controls.Add(Me.edTb_conbanc)
        Me.pnBanc.Controls.Add(Me.lbTb_conbanc)
        Me.pnBanc.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBanc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnBanc.Location = New System.Drawing.Point(0, 30)
        Me.pnBanc.Name = "pnBanc"
        Me.pnBanc.NTSActiveTrasparency = True
        Me.pnBanc.Size = New System.Drawing.Size(643, 352)
        Me.pnBanc.TabIndex = 10
        Me.pnBanc.Text = "pnBanc"
        '
        'lbXx_conanticip
        '
        Me.lbXx_conanticip.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_conanticip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_conanticip.Location = New System.Drawing.Point(287, 71)
        Me.lbXx_conanticip.Name = "lbXx_conanticip"
        Me.lbXx_conanticip.NTSDbField = ""
        Me.lbXx_conanticip.Size = New System.Drawing.Size(347, 20)
        Me.lbXx_conanticip.TabIndex = 37
        Me.lbXx_conanticip.Tooltip = ""
        Me.lbXx_conanticip.UseMnemonic = False
        '
        'lbXx_conbanc
        '
        Me.lbXx_conbanc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_conbanc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_conbanc.Location = New System.Drawing.Point(287, 49)
        Me.lbXx_conbanc.Name = "lbXx_conbanc"
        Me.lbXx_conbanc.NTSDbField = ""
        Me.lbXx_conbanc.Size = New System.Drawing.Size(347, 20)
        Me.lbXx_conbanc.TabIndex = 36
        Me.lbXx_conbanc.Tooltip = ""
        Me.lbXx_conbanc.UseMnemonic = False
        '
        'lbTb_conanticip
        '
        Me.lbTb_conanticip.AutoSize = True
        Me.lbTb_conanticip.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_conanticip.Location = New System.Drawing.Point(13, 74)
        Me.lbTb_conanticip.Name = "lbTb_conanticip"
        Me.lbTb_conanticip.NTSDbField = ""
        Me.lbTb_conanticip.Size = New System.Drawing.Size(151, 13)
        Me.lbTb_conanticip.TabIndex = 34
        Me.lbTb_conanticip.Text = "Conto per anticipazioni su C/C"
        Me.lbTb_conanticip.Tooltip = ""
        Me.lbTb_conanticip.UseMnemonic = False
        '
        'edTb_conanticip
        '
        Me.edTb_conanticip.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_conanticip.EditValue = "0"
        Me.edTb_conanticip.Location = New System.Drawing.Point(181, 71)
        Me.edTb_conanticip.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.edTb_conanticip.Name = "edTb_conanticip"
        Me.edTb_conanticip.NTSDbField = ""
        Me.edTb_conanticip.NTSFormat = "0"
        Me.edTb_conanticip.NTSForzaVisZoom = False
        Me.edTb_conanticip.NTSOldValue = ""
        Me.edTb_conanticip.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_conanticip.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_conanticip.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_conanticip.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_conanticip.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_conanticip.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_conanticip.Properties.AutoHeight = False
        Me.edTb_conanticip.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_conanticip.Properties.MaxLength = 65536
        Me.edTb_conanticip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_conanticip.Size = New System.Drawing.Size(100, 20)
        Me.edTb_conanticip.TabIndex = 33
        '
        'fmIbanItalia
        '
        Me.fmIbanItalia.AllowDrop = True
        Me.fmIbanItalia.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmIbanItalia.Appearance.Options.UseBackColor = True
        Me.fmIbanItalia.Controls.Add(Me.lbTb_swift)
        Me.fmIbanItalia.Controls.Add(Me.edTb_swift)
        Me.fmIbanItalia.Controls.Add(Me.lbTb_cin)
        Me.fmIbanItalia.Controls.Add(Me.edTb_cin)
        Me.fmIbanItalia.Controls.Add(Me.lbTb_prefiban)
        Me.fmIbanItalia.Controls.Add(Me.edTb_prefiban)
        Me.fmIbanItalia.Controls.Add(Me.lbTb_csbf)
        Me.fmIbanItalia.Controls.Add(Me.edTb_cab)
        Me.fmIbanItalia.Controls.Add(Me.lbTb_cab)
        Me.fmIbanItalia.Controls.Add(Me.edTb_abi)
        Me.fmIbanItalia.Controls.Add(Me.lbTb_abi)
        Me.fmIbanItalia.Controls.Add(Me.edTb_csbf)
        Me.fmIbanItalia.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmIbanItalia.Location = New System.Drawing.Point(8, 93)
        Me.fmIbanItalia.Name = "fmIbanItalia"
        Me.fmIbanItalia.Size = New System.Drawing.Size(626, 140)
        Me.fmIbanItalia.TabIndex = 31
        Me.fmIbanItalia.Text = "IBAN italia"
        '
        'lbTb_swift
        '
        Me.lbTb_swift.AutoSize = True
        Me.lbTb_swift.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_swift.Location = New System.Drawing.Point(6, 114)
        Me.lbTb_swift.Name = "lbTb_swift"
        Me.lbTb_swift.NTSDbField = ""
        Me.lbTb_swift.Size = New System.Drawing.Size(48, 13)
        Me.lbTb_swift.TabIndex = 672
        Me.lbTb_swift.Text = "Bic/Swift"
        Me.lbTb_swift.Tooltip = ""
        Me.lbTb_swift.UseMnemonic = False
        '
        'edTb_swift
        '
        Me.edTb_swift.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edTb_swift.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_swift.Location = New System.Drawing.Point(173, 111)
        Me.edTb_swift.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.edTb_swift.Name = "edTb_swift"
        Me.edTb_swift.NTSDbField = ""
        Me.edTb_swift.NTSForzaVisZoom = False
        Me.edTb_swift.NTSOldValue = ""
        Me.edTb_swift.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_swift.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_swift.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_swift.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_swift.Properties.AutoHeight = False
        Me.edTb_swift.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_swift.Properties.MaxLength = 65536
        Me.edTb_swift.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_swift.Size = New System.Drawing.Size(274, 20)
        Me.edTb_swift.TabIndex = 671
        '
        'lbTb_cin
        '
        Me.lbTb_cin.AutoSize = True
        Me.lbTb_cin.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_cin.Location = New System.Drawing.Point(466, 69)
        Me.lbTb_cin.Name = "lbTb_cin"
        Me.lbTb_cin.NTSDbField = ""
        Me.lbTb_cin.Size = New System.Drawing.Size(25, 13)
        Me.lbTb_cin.TabIndex = 22
        Me.lbTb_cin.Text = "CIN"
        Me.lbTb_cin.Tooltip = ""
        Me.lbTb_cin.UseMnemonic = False
        '
        'edTb_cin
        '
        Me.edTb_cin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_cin.Location = New System.Drawing.Point(497, 66)
        Me.edTb_cin.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.edTb_cin.Name = "edTb_cin"
        Me.edTb_cin.NTSDbField = ""
        Me.edTb_cin.NTSForzaVisZoom = False
        Me.edTb_cin.NTSOldValue = ""
        Me.edTb_cin.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_cin.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_cin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_cin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_cin.Properties.AutoHeight = False
        Me.edTb_cin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_cin.Properties.MaxLength = 65536
        Me.edTb_cin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_cin.Size = New System.Drawing.Size(24, 20)
        Me.edTb_cin.TabIndex = 21
        '
        'lbTb_prefiban
        '
        Me.lbTb_prefiban.AutoSize = True
        Me.lbTb_prefiban.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_prefiban.Location = New System.Drawing.Point(5, 91)
        Me.lbTb_prefiban.Name = "lbTb_prefiban"
        Me.lbTb_prefiban.NTSDbField = ""
        Me.lbTb_prefiban.Size = New System.Drawing.Size(72, 13)
        Me.lbTb_prefiban.TabIndex = 20
        Me.lbTb_prefiban.Text = "Prefisso IBAN"
        Me.lbTb_prefiban.Tooltip = ""
        Me.lbTb_prefiban.UseMnemonic = False
        '
        'edTb_prefiban
        '
        Me.edTb_prefiban.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_prefiban.Location = New System.Drawing.Point(173, 88)
        Me.edTb_prefiban.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.edTb_prefiban.Name = "edTb_prefiban"
        Me.edTb_prefiban.NTSDbField = ""
        Me.edTb_prefiban.NTSForzaVisZoom = False
        Me.edTb_prefiban.NTSOldValue = ""
        Me.edTb_prefiban.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_prefiban.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_prefiban.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_prefiban.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_prefiban.Properties.AutoHeight = False
        Me.edTb_prefiban.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_prefiban.Properties.MaxLength = 65536
        Me.edTb_prefiban.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_prefiban.Size = New System.Drawing.Size(100, 20)
        Me.edTb_prefiban.TabIndex = 19
        '
        'lbTb_tiprap
        '
        Me.lbTb_tiprap.AutoSize = True
        Me.lbTb_tiprap.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_tiprap.Location = New System.Drawing.Point(14, 285)
        Me.lbTb_tiprap.Name = "lbTb_tiprap"
        Me.lbTb_tiprap.NTSDbField = ""
        Me.lbTb_tiprap.Size = New System.Drawing.Size(72, 13)
        Me.lbTb_tiprap.TabIndex = 25
        Me.lbTb_tiprap.Text = "Tipo rapporto"
        Me.lbTb_tiprap.Tooltip = ""
        Me.lbTb_tiprap.UseMnemonic = False
        '
        'cbTb_tiprap
        '
        Me.cbTb_tiprap.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTb_tiprap.DataSource = Nothing
        Me.cbTb_tiprap.DisplayMember = ""
        Me.cbTb_tiprap.Location = New System.Drawing.Point(181, 282)
        Me.cbTb_tiprap.Name = "cbTb_tiprap"
        Me.cbTb_tiprap.NTSDbField = ""
        Me.cbTb_tiprap.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTb_tiprap.Properties.Appearance.Options.UseBackColor = True
        Me.cbTb_tiprap.Properties.AutoHeight = False
        Me.cbTb_tiprap.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTb_tiprap.Properties.DropDownRows = 30
        Me.cbTb_tiprap.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbTb_tiprap.SelectedValue = ""
        Me.cbTb_tiprap.Size = New System.Drawing.Size(100, 20)
        Me.cbTb_tiprap.TabIndex = 24
        Me.cbTb_tiprap.ValueMember = ""
        '
        'lbTb_iban
        '
        Me.lbTb_iban.AutoSize = True
        Me.lbTb_iban.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_iban.Location = New System.Drawing.Point(13, 241)
        Me.lbTb_iban.Name = "lbTb_iban"
        Me.lbTb_iban.NTSDbField = ""
        Me.lbTb_iban.Size = New System.Drawing.Size(65, 13)
        Me.lbTb_iban.TabIndex = 23
        Me.lbTb_iban.Text = "IBAN estero"
        Me.lbTb_iban.Tooltip = ""
        Me.lbTb_iban.UseMnemonic = False
        '
        'lbTb_desbanc3
        '
        Me.lbTb_desbanc3.AutoSize = True
        Me.lbTb_desbanc3.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_desbanc3.Location = New System.Drawing.Point(14, 329)
        Me.lbTb_desbanc3.Name = "lbTb_desbanc3"
        Me.lbTb_desbanc3.NTSDbField = ""
        Me.lbTb_desbanc3.Size = New System.Drawing.Size(123, 13)
        Me.lbTb_desbanc3.TabIndex = 22
        Me.lbTb_desbanc3.Text = "Descrizione aggiuntiva 2"
        Me.lbTb_desbanc3.Tooltip = ""
        Me.lbTb_desbanc3.UseMnemonic = False
        '
        'lbTb_desbanc2
        '
        Me.lbTb_desbanc2.AutoSize = True
        Me.lbTb_desbanc2.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_desbanc2.Location = New System.Drawing.Point(14, 307)
        Me.lbTb_desbanc2.Name = "lbTb_desbanc2"
        Me.lbTb_desbanc2.NTSDbField = ""
        Me.lbTb_desbanc2.Size = New System.Drawing.Size(123, 13)
        Me.lbTb_desbanc2.TabIndex = 21
        Me.lbTb_desbanc2.Text = "Descrizione aggiuntiva 1"
        Me.lbTb_desbanc2.Tooltip = ""
        Me.lbTb_desbanc2.UseMnemonic = False
        '
        'edTb_desbanc3
        '
        Me.edTb_desbanc3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_desbanc3.Location = New System.Drawing.Point(181, 326)
        Me.edTb_desbanc3.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.edTb_desbanc3.Name = "edTb_desbanc3"
        Me.edTb_desbanc3.NTSDbField = ""
        Me.edTb_desbanc3.NTSForzaVisZoom = False
        Me.edTb_desbanc3.NTSOldValue = ""
        Me.edTb_desbanc3.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_desbanc3.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_desbanc3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_desbanc3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_desbanc3.Properties.AutoHeight = False
        Me.edTb_desbanc3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_desbanc3.Properties.MaxLength = 65536
        Me.edTb_desbanc3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_desbanc3.Size = New System.Drawing.Size(453, 20)
        Me.edTb_desbanc3.TabIndex = 19
        '
        'edTb_iban
        '
        Me.edTb_iban.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_iban.Location = New System.Drawing.Point(181, 238)
        Me.edTb_iban.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.edTb_iban.Name = "edTb_iban"
        Me.edTb_iban.NTSDbField = ""
        Me.edTb_iban.NTSForzaVisZoom = False
        Me.edTb_iban.NTSOldValue = ""
        Me.edTb_iban.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_iban.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_iban.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_iban.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_iban.Properties.AutoHeight = False
        Me.edTb_iban.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_iban.Properties.MaxLength = 65536
        Me.edTb_iban.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_iban.Size = New System.Drawing.Size(453, 20)
        Me.edTb_iban.TabIndex = 20
        '
        'edTb_desbanc2
        '
        Me.edTb_desbanc2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_desbanc2.Location = New System.Drawing.Point(181, 304)
        Me.edTb_desbanc2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.edTb_desbanc2.Name = "edTb_desbanc2"
        Me.edTb_desbanc2.NTSDbField = ""
        Me.edTb_desbanc2.NTSForzaVisZoom = False
        Me.edTb_desbanc2.NTSOldValue = ""
        Me.edTb_desbanc2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_desbanc2.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_desbanc2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_desbanc2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_desbanc2.Properties.AutoHeight = False
        Me.edTb_desbanc2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_desbanc2.Properties.MaxLength = 65536
        Me.edTb_desbanc2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_desbanc2.Size = New System.Drawing.Size(453, 20)
        Me.edTb_desbanc2.TabIndex = 18
        '
        'lbTb_ritfisc
        '
        Me.lbTb_ritfisc.AutoSize = True
        Me.lbTb_ritfisc.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_ritfisc.Location = New System.Drawing.Point(361, 263)
        Me.lbTb_ritfisc.Name = "lbTb_ritfisc"
        Me.lbTb_ritfisc.NTSDbField = ""
        Me.lbTb_ritfisc.Size = New System.Drawing.Size(138, 13)
        Me.lbTb_ritfisc.TabIndex = 17
        Me.lbTb_ritfisc.Text = "Percentuale ritenuta fiscale"
        Me.lbTb_ritfisc.Tooltip = ""
        Me.lbTb_ritfisc.UseMnemonic = False
        '
        'lbTb_fido
        '
        Me.lbTb_fido.AutoSize = True
        Me.lbTb_fido.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_fido.Location = New System.Drawing.Point(13, 263)
        Me.lbTb_fido.Name = "lbTb_fido"
        Me.lbTb_fido.NTSDbField = ""
        Me.lbTb_fido.Size = New System.Drawing.Size(66, 13)
        Me.lbTb_fido.TabIndex = 16
        Me.lbTb_fido.Text = "Importo fido"
        Me.lbTb_fido.Tooltip = ""
        Me.lbTb_fido.UseMnemonic = False
        '
        'edTb_ritfisc
        '
        Me.edTb_ritfisc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_ritfisc.EditValue = "0"
        Me.edTb_ritfisc.Location = New System.Drawing.Point(505, 260)
        Me.edTb_ritfisc.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.edTb_ritfisc.Name = "edTb_ritfisc"
        Me.edTb_ritfisc.NTSDbField = ""
        Me.edTb_ritfisc.NTSFormat = "0"
        Me.edTb_ritfisc.NTSForzaVisZoom = False
        Me.edTb_ritfisc.NTSOldValue = ""
        Me.edTb_ritfisc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_ritfisc.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_ritfisc.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_ritfisc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_ritfisc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_ritfisc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_ritfisc.Properties.AutoHeight = False
        Me.edTb_ritfisc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_ritfisc.Properties.MaxLength = 65536
        Me.edTb_ritfisc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_ritfisc.Size = New System.Drawing.Size(56, 20)
        Me.edTb_ritfisc.TabIndex = 15
        '
        'edTb_fido
        '
        Me.edTb_fido.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_fido.EditValue = "0"
        Me.edTb_fido.Location = New System.Drawing.Point(181, 260)
        Me.edTb_fido.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.edTb_fido.Name = "edTb_fido"
        Me.edTb_fido.NTSDbField = ""
        Me.edTb_fido.NTSFormat = "0"
        Me.edTb_fido.NTSForzaVisZoom = False
        Me.edTb_fido.NTSOldValue = ""
        Me.edTb_fido.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_fido.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_fido.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_fido.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_fido.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_fido.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_fido.Properties.AutoHeight = False
        Me.edTb_fido.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_fido.Properties.MaxLength = 65536
        Me.edTb_fido.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_fido.Size = New System.Drawing.Size(100, 20)
        Me.edTb_fido.TabIndex = 14
        '
        'FRMVEBANC_F
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(643, 382)
        Me.Controls.Add(Me.pnBanc)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FRMVEBANC_F"
        Me.Text = "BANCHE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_codbanc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_desbanc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_conbanc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_cab.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_abi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_rifriba.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_csbf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBanc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBanc.ResumeLayout(False)
        Me.pnBanc.PerformLayout()
        CType(Me.edTb_conanticip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmIbanItalia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmIbanItalia.ResumeLayout(False)
        Me.fmIbanItalia.PerformLayout()
        CType(Me.edTb_swift.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_cin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_prefiban.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTb_tiprap.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_desbanc3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_iban.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_desbanc2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_ritfisc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTb_fido.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region


End Class
