Partial Class FRMVEDTSC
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

    Public Overridable Sub InitializeComponent()
        Me.edEt_impsca_1 = New SytaVan.NTSTextBoxNum
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        Me.lb1 = New SytaVan.NTSLabel
        Me.pnSpese = New SytaVan.NTSPanel
        Me.cbEt_tippaga_8 = New SytaVan.NTSComboBox
        Me.cbEt_tippaga_7 = New SytaVan.NTSComboBox
        Me.cbEt_tippaga_6 = New SytaVan.NTSComboBox
        Me.cbEt_tippaga_5 = New SytaVan.NTSComboBox
        Me.cbEt_tippaga_4 = New SytaVan.NTSComboBox
        Me.cbEt_tippaga_3 = New SytaVan.NTSComboBox
        Me.cbEt_tippaga_2 = New SytaVan.NTSComboBox
        Me.cbEt_tippaga_1 = New SytaVan.NTSComboBox
        Me.edEt_datsca_8 = New SytaVan.NTSTextBoxData
        Me.edEt_datsca_7 = New SytaVan.NTSTextBoxData
        Me.edEt_datsca_6 = New SytaVan.NTSTextBoxData
        Me.edEt_datsca_5 = New SytaVan.NTSTextBoxData
        Me.edEt_datsca_4 = New SytaVan.NTSTextBoxData
        Me.edEt_datsca_3 = New SytaVan.NTSTextBoxData
        Me.edEt_datsca_2 = New SytaVan.NTSTextBoxData
        Me.edEt_datsca_1 = New SytaVan.NTSTextBoxData
        Me.edEt_impscav_8 = New SytaVan.NTSTextBoxNum
        Me.edEt_impscav_7 = New SytaVan.NTSTextBoxNum
        Me.edEt_impscav_6 = New SytaVan.NTSTextBoxNum
        Me.edEt_impscav_5 = New SytaVan.NTSTextBoxNum
        Me.edEt_impscav_4 = New SytaVan.NTSTextBoxNum
        Me.edEt_impscav_3 = New SytaVan.NTSTextBoxNum
        Me.edEt_impscav_2 = New SytaVan.NTSTextBoxNum
        Me.edEt_impscav_1 = New SytaVan.NTSTextBoxNum
        Me.lbImportoValuta = New SytaVan.NTSLabel
        Me.lbImporto = New SytaVan.NTSLabel
        Me.lbScadenza = New SytaVan.NTSLabel
        Me.lbTipo = New SytaVan.NTSLabel
        Me.lb8 = New SytaVan.NTSLabel
        Me.edEt_impsca_8 = New SytaVan.NTSTextBoxNum
        Me.lb7 = New SytaVan.NTSLabel
        Me.edEt_impsca_7 = New SytaVan.NTSTextBoxNum
        Me.lb6 = New SytaVan.NTSLabel
        Me.edEt_impsca_6 = New SytaVan.NTSTextBoxNum
        Me.lb5 = New SytaVan.NTSLabel
        Me.lb4 = New SytaVan.NTSLabel
        Me.lb3 = New SytaVan.NTSLabel
        Me.lb2 = New SytaVan.NTSLabel
        Me.edEt_impsca_5 = New SytaVan.NTSTextBoxNum
        Me.edEt_impsca_4 = New SytaVan.NTSTextBoxNum
        Me.edEt_impsca_3 = New SytaVan.NTSTextBoxNum
        Me.edEt_impsca_2 = New SytaVan.NTSTextBoxNum
        Me.pnRight = New SytaVan.NTSPanel
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_impsca_1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnSpese, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnSpese.SuspendLayout()
        CType(Me.cbEt_tippaga_8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEt_tippaga_7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEt_tippaga_6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEt_tippaga_5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEt_tippaga_4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEt_tippaga_3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEt_tippaga_2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEt_tippaga_1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_datsca_8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_datsca_7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_datsca_6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_datsca_5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_datsca_4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_datsca_3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_datsca_2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_datsca_1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_impscav_8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_impscav_7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_impscav_6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_impscav_5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_impscav_4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_impscav_3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_impscav_2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_impscav_1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_impsca_8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_impsca_7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_impsca_6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_impsca_5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_impsca_4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_impsca_3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_impsca_2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRight.SuspendLayout()
        Me.SuspendLayout()
        '
        'edEt_impsca_1
        '
        Me.edEt_impsca_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_impsca_1.EditValue = "0"
        Me.edEt_impsca_1.Location = New System.Drawing.Point(236, 28)
        Me.edEt_impsca_1.Name = "edEt_impsca_1"
        Me.edEt_impsca_1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_impsca_1.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_impsca_1.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_impsca_1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_impsca_1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_impsca_1.Properties.MaxLength = 9
        Me.edEt_impsca_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_impsca_1.Size = New System.Drawing.Size(100, 20)
        Me.edEt_impsca_1.TabIndex = 8
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(4, 36)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(100, 26)
        Me.cmdAnnulla.TabIndex = 1
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(4, 4)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(100, 26)
        Me.cmdOk.TabIndex = 2
        Me.cmdOk.Text = "&Conferma"
        '
        'lb1
        '
        Me.lb1.BackColor = System.Drawing.Color.Transparent
        Me.lb1.Location = New System.Drawing.Point(4, 28)
        Me.lb1.Name = "lb1"
        Me.lb1.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Default
        Me.lb1.Size = New System.Drawing.Size(20, 20)
        Me.lb1.TabIndex = 3
        Me.lb1.Text = "1:"
        Me.lb1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lb1.Tooltip = ""
        Me.lb1.UseMnemonic = False
        '
        'pnSpese
        '
        Me.pnSpese.AllowDrop = True
        Me.pnSpese.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnSpese.Appearance.Options.UseBackColor = True
        Me.pnSpese.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnSpese.Controls.Add(Me.cbEt_tippaga_8)
        Me.pnSpese.Controls.Add(Me.cbEt_tippaga_7)
        Me.pnSpese.Controls.Add(Me.cbEt_tippaga_6)
        Me.pnSpese.Controls.Add(Me.cbEt_tippaga_5)
        Me.pnSpese.Controls.Add(Me.cbEt_tippaga_4)
        Me.pnSpese.Controls.Add(Me.cbEt_tippaga_3)
        Me.pnSpese.Controls.Add(Me.cbEt_tippaga_2)
        Me.pnSpese.Controls.Add(Me.cbEt_tippaga_1)
        Me.pnSpese.Controls.Add(Me.edEt_datsca_8)
        Me.pnSpese.Controls.Add(Me.edEt_datsca_7)
        Me.pnSpese.Controls.Add(Me.edEt_datsca_6)
        Me.pnSpese.Controls.Add(Me.edEt_datsca_5)
        Me.pnSpese.Controls.Add(Me.edEt_datsca_4)
        Me.pnSpese.Controls.Add(Me.edEt_datsca_3)
        Me.pnSpese.Controls.Add(Me.edEt_datsca_2)
        Me.pnSpese.Controls.Add(Me.edEt_datsca_1)
        Me.pnSpese.Controls.Add(Me.edEt_impscav_8)
        Me.pnSpese.Controls.Add(Me.edEt_impscav_7)
        Me.pnSpese.Controls.Add(Me.edEt_impscav_6)
        Me.pnSpese.Controls.Add(Me.edEt_impscav_5)
        Me.pnSpese.Controls.Add(Me.edEt_impscav_4)
        Me.pnSpese.Controls.Add(Me.edEt_impscav_3)
        Me.pnSpese.Controls.Add(Me.edEt_impscav_2)
        Me.pnSpese.Controls.Add(Me.edEt_impscav_1)
        Me.pnSpese.Controls.Add(Me.lbImportoValuta)
        Me.pnSpese.Controls.Add(Me.lbImporto)
        Me.pnSpese.Controls.Add(Me.lbScadenza)
        Me.pnSpese.Controls.Add(Me.lbTipo)
        Me.pnSpese.Controls.Add(Me.lb8)
        Me.pnSpese.Controls.Add(Me.edEt_impsca_8)
        Me.pnSpese.Controls.Add(Me.lb7)
        Me.pnSpese.Controls.Add(Me.edEt_impsca_7)
        Me.pnSpese.Controls.Add(Me.lb6)
        Me.pnSpese.Controls.Add(Me.edEt_impsca_6)
        Me.pnSpese.Controls.Add(Me.lb5)
        Me.pnSpese.Controls.Add(Me.lb4)
        Me.pnSpese.Controls.Add(Me.lb3)
        Me.pnSpese.Controls.Add(Me.lb2)
        Me.pnSpese.Controls.Add(Me.edEt_impsca_5)
        Me.pnSpese.Controls.Add(Me.edEt_impsca_4)
        Me.pnSpese.Controls.Add(Me.edEt_impsca_3)
        Me.pnSpese.Controls.Add(Me.edEt_impsca_2)
        Me.pnSpese.Controls.Add(Me.lb1)
        Me.pnSpese.Controls.Add(Me.edEt_impsca_1)
        Me.pnSpese.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnSpese.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnSpese.FreeLayout = False
        Me.pnSpese.Location = New System.Drawing.Point(0, 0)
        Me.pnSpese.Manager = Nothing
        Me.pnSpese.Name = "pnSpese"
        Me.pnSpese.NTSAutoScroll = False
        Me.pnSpese.Size = New System.Drawing.Size(449, 221)
        Me.pnSpese.TabIndex = 9
        '
        'cbEt_tippaga_8
        '
        Me.cbEt_tippaga_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEt_tippaga_8.DataSource = Nothing
        Me.cbEt_tippaga_8.DisplayMember = ""
        Me.cbEt_tippaga_8.Location = New System.Drawing.Point(28, 196)
        Me.cbEt_tippaga_8.Name = "cbEt_tippaga_8"
        Me.cbEt_tippaga_8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEt_tippaga_8.Properties.DropDownRows = 30
        Me.cbEt_tippaga_8.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEt_tippaga_8.SelectedValue = ""
        Me.cbEt_tippaga_8.Size = New System.Drawing.Size(100, 20)
        Me.cbEt_tippaga_8.TabIndex = 50
        Me.cbEt_tippaga_8.ValueMember = ""
        '
        'cbEt_tippaga_7
        '
        Me.cbEt_tippaga_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEt_tippaga_7.DataSource = Nothing
        Me.cbEt_tippaga_7.DisplayMember = ""
        Me.cbEt_tippaga_7.Location = New System.Drawing.Point(28, 172)
        Me.cbEt_tippaga_7.Name = "cbEt_tippaga_7"
        Me.cbEt_tippaga_7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEt_tippaga_7.Properties.DropDownRows = 30
        Me.cbEt_tippaga_7.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEt_tippaga_7.SelectedValue = ""
        Me.cbEt_tippaga_7.Size = New System.Drawing.Size(100, 20)
        Me.cbEt_tippaga_7.TabIndex = 49
        Me.cbEt_tippaga_7.ValueMember = ""
        '
        'cbEt_tippaga_6
        '
        Me.cbEt_tippaga_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEt_tippaga_6.DataSource = Nothing
        Me.cbEt_tippaga_6.DisplayMember = ""
        Me.cbEt_tippaga_6.Location = New System.Drawing.Point(28, 148)
        Me.cbEt_tippaga_6.Name = "cbEt_tippaga_6"
        Me.cbEt_tippaga_6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEt_tippaga_6.Properties.DropDownRows = 30
        Me.cbEt_tippaga_6.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEt_tippaga_6.SelectedValue = ""
        Me.cbEt_tippaga_6.Size = New System.Drawing.Size(100, 20)
        Me.cbEt_tippaga_6.TabIndex = 48
        Me.cbEt_tippaga_6.ValueMember = ""
        '
        'cbEt_tippaga_5
        '
        Me.cbEt_tippaga_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEt_tippaga_5.DataSource = Nothing
        Me.cbEt_tippaga_5.DisplayMember = ""
        Me.cbEt_tippaga_5.Location = New System.Drawing.Point(28, 124)
        Me.cbEt_tippaga_5.Name = "cbEt_tippaga_5"
        Me.cbEt_tippaga_5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEt_tippaga_5.Properties.DropDownRows = 30
        Me.cbEt_tippaga_5.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEt_tippaga_5.SelectedValue = ""
        Me.cbEt_tippaga_5.Size = New System.Drawing.Size(100, 20)
        Me.cbEt_tippaga_5.TabIndex = 47
        Me.cbEt_tippaga_5.ValueMember = ""
        '
        'cbEt_tippaga_4
        '
        Me.cbEt_tippaga_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEt_tippaga_4.DataSource = Nothing
        Me.cbEt_tippaga_4.DisplayMember = ""
        Me.cbEt_tippaga_4.Location = New System.Drawing.Point(28, 100)
        Me.cbEt_tippaga_4.Name = "cbEt_tippaga_4"
        Me.cbEt_tippaga_4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEt_tippaga_4.Properties.DropDownRows = 30
        Me.cbEt_tippaga_4.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEt_tippaga_4.SelectedValue = ""
        Me.cbEt_tippaga_4.Size = New System.Drawing.Size(100, 20)
        Me.cbEt_tippaga_4.TabIndex = 46
        Me.cbEt_tippaga_4.ValueMember = ""
        '
        'cbEt_tippaga_3
        '
        Me.cbEt_tippaga_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEt_tippaga_3.DataSource = Nothing
        Me.cbEt_tippaga_3.DisplayMember = ""
        Me.cbEt_tippaga_3.Location = New System.Drawing.Point(28, 76)
        Me.cbEt_tippaga_3.Name = "cbEt_tippaga_3"
        Me.cbEt_tippaga_3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEt_tippaga_3.Properties.DropDownRows = 30
        Me.cbEt_tippaga_3.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEt_tippaga_3.SelectedValue = ""
        Me.cbEt_tippaga_3.Size = New System.Drawing.Size(100, 20)
        Me.cbEt_tippaga_3.TabIndex = 45
        Me.cbEt_tippaga_3.ValueMember = ""
        '
        'cbEt_tippaga_2
        '
        Me.cbEt_tippaga_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEt_tippaga_2.DataSource = Nothing
        Me.cbEt_tippaga_2.DisplayMember = ""
        Me.cbEt_tippaga_2.Location = New System.Drawing.Point(28, 52)
        Me.cbEt_tippaga_2.Name = "cbEt_tippaga_2"
        Me.cbEt_tippaga_2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEt_tippaga_2.Properties.DropDownRows = 30
        Me.cbEt_tippaga_2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEt_tippaga_2.SelectedValue = ""
        Me.cbEt_tippaga_2.Size = New System.Drawing.Size(100, 20)
        Me.cbEt_tippaga_2.TabIndex = 44
        Me.cbEt_tippaga_2.ValueMember = ""
        '
        'cbEt_tippaga_1
        '
        Me.cbEt_tippaga_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEt_tippaga_1.DataSource = Nothing
        Me.cbEt_tippaga_1.DisplayMember = ""
        Me.cbEt_tippaga_1.Location = New System.Drawing.Point(28, 28)
        Me.cbEt_tippaga_1.Name = "cbEt_tippaga_1"
        Me.cbEt_tippaga_1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEt_tippaga_1.Properties.DropDownRows = 30
        Me.cbEt_tippaga_1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEt_tippaga_1.SelectedValue = ""
        Me.cbEt_tippaga_1.Size = New System.Drawing.Size(100, 20)
        Me.cbEt_tippaga_1.TabIndex = 43
        Me.cbEt_tippaga_1.ValueMember = ""
        '
        'edEt_datsca_8
        '
        Me.edEt_datsca_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datsca_8.Location = New System.Drawing.Point(132, 196)
        Me.edEt_datsca_8.Name = "edEt_datsca_8"
        Me.edEt_datsca_8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_datsca_8.Properties.MaxLength = 65536
        Me.edEt_datsca_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datsca_8.Size = New System.Drawing.Size(100, 20)
        Me.edEt_datsca_8.TabIndex = 42
        '
        'edEt_datsca_7
        '
        Me.edEt_datsca_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datsca_7.Location = New System.Drawing.Point(132, 172)
        Me.edEt_datsca_7.Name = "edEt_datsca_7"
        Me.edEt_datsca_7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_datsca_7.Properties.MaxLength = 65536
        Me.edEt_datsca_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datsca_7.Size = New System.Drawing.Size(100, 20)
        Me.edEt_datsca_7.TabIndex = 41
        '
        'edEt_datsca_6
        '
        Me.edEt_datsca_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datsca_6.Location = New System.Drawing.Point(132, 148)
        Me.edEt_datsca_6.Name = "edEt_datsca_6"
        Me.edEt_datsca_6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_datsca_6.Properties.MaxLength = 65536
        Me.edEt_datsca_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datsca_6.Size = New System.Drawing.Size(100, 20)
        Me.edEt_datsca_6.TabIndex = 40
        '
        'edEt_datsca_5
        '
        Me.edEt_datsca_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datsca_5.Location = New System.Drawing.Point(132, 124)
        Me.edEt_datsca_5.Name = "edEt_datsca_5"
        Me.edEt_datsca_5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_datsca_5.Properties.MaxLength = 65536
        Me.edEt_datsca_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datsca_5.Size = New System.Drawing.Size(100, 20)
        Me.edEt_datsca_5.TabIndex = 39
        '
        'edEt_datsca_4
        '
        Me.edEt_datsca_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datsca_4.Location = New System.Drawing.Point(132, 100)
        Me.edEt_datsca_4.Name = "edEt_datsca_4"
        Me.edEt_datsca_4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_datsca_4.Properties.MaxLength = 65536
        Me.edEt_datsca_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datsca_4.Size = New System.Drawing.Size(100, 20)
        Me.edEt_datsca_4.TabIndex = 38
        '
        'edEt_datsca_3
        '
        Me.edEt_datsca_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datsca_3.Location = New System.Drawing.Point(132, 76)
        Me.edEt_datsca_3.Name = "edEt_datsca_3"
        Me.edEt_datsca_3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_datsca_3.Properties.MaxLength = 65536
        Me.edEt_datsca_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datsca_3.Size = New System.Drawing.Size(100, 20)
        Me.edEt_datsca_3.TabIndex = 37
        '
        'edEt_datsca_2
        '
        Me.edEt_datsca_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datsca_2.Location = New System.Drawing.Point(132, 52)
        Me.edEt_datsca_2.Name = "edEt_datsca_2"
        Me.edEt_datsca_2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_datsca_2.Properties.MaxLength = 65536
        Me.edEt_datsca_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datsca_2.Size = New System.Drawing.Size(100, 20)
        Me.edEt_datsca_2.TabIndex = 36
        '
        'edEt_datsca_1
        '
        Me.edEt_datsca_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datsca_1.Location = New System.Drawing.Point(132, 28)
        Me.edEt_datsca_1.Name = "edEt_datsca_1"
        Me.edEt_datsca_1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_datsca_1.Properties.MaxLength = 65536
        Me.edEt_datsca_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datsca_1.Size = New System.Drawing.Size(100, 20)
        Me.edEt_datsca_1.TabIndex = 35
        '
        'edEt_impscav_8
        '
        Me.edEt_impscav_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_impscav_8.EditValue = "0"
        Me.edEt_impscav_8.Location = New System.Drawing.Point(340, 196)
        Me.edEt_impscav_8.Name = "edEt_impscav_8"
        Me.edEt_impscav_8.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_impscav_8.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_impscav_8.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_impscav_8.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_impscav_8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_impscav_8.Properties.MaxLength = 9
        Me.edEt_impscav_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_impscav_8.Size = New System.Drawing.Size(100, 20)
        Me.edEt_impscav_8.TabIndex = 34
        '
        'edEt_impscav_7
        '
        Me.edEt_impscav_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_impscav_7.EditValue = "0"
        Me.edEt_impscav_7.Location = New System.Drawing.Point(340, 172)
        Me.edEt_impscav_7.Name = "edEt_impscav_7"
        Me.edEt_impscav_7.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_impscav_7.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_impscav_7.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_impscav_7.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_impscav_7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_impscav_7.Properties.MaxLength = 9
        Me.edEt_impscav_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_impscav_7.Size = New System.Drawing.Size(100, 20)
        Me.edEt_impscav_7.TabIndex = 33
        '
        'edEt_impscav_6
        '
        Me.edEt_impscav_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_impscav_6.EditValue = "0"
        Me.edEt_impscav_6.Location = New System.Drawing.Point(340, 148)
        Me.edEt_impscav_6.Name = "edEt_impscav_6"
        Me.edEt_impscav_6.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_impscav_6.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_impscav_6.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_impscav_6.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_impscav_6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_impscav_6.Properties.MaxLength = 9
        Me.edEt_impscav_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_impscav_6.Size = New System.Drawing.Size(100, 20)
        Me.edEt_impscav_6.TabIndex = 32
        '
        'edEt_impscav_5
        '
        Me.edEt_impscav_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_impscav_5.EditValue = "0"
        Me.edEt_impscav_5.Location = New System.Drawing.Point(340, 124)
        Me.edEt_impscav_5.Name = "edEt_impscav_5"
        Me.edEt_impscav_5.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_impscav_5.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_impscav_5.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_impscav_5.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_impscav_5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_impscav_5.Properties.MaxLength = 9
        Me.edEt_impscav_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_impscav_5.Size = New System.Drawing.Size(100, 20)
        Me.edEt_impscav_5.TabIndex = 31
        '
        'edEt_impscav_4
        '
        Me.edEt_impscav_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_impscav_4.EditValue = "0"
        Me.edEt_impscav_4.Location = New System.Drawing.Point(340, 100)
        Me.edEt_impscav_4.Name = "edEt_impscav_4"
        Me.edEt_impscav_4.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_impscav_4.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_impscav_4.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_impscav_4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_impscav_4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_impscav_4.Properties.MaxLength = 9
        Me.edEt_impscav_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_impscav_4.Size = New System.Drawing.Size(100, 20)
        Me.edEt_impscav_4.TabIndex = 30
        '
        'edEt_impscav_3
        '
        Me.edEt_impscav_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_impscav_3.EditValue = "0"
        Me.edEt_impscav_3.Location = New System.Drawing.Point(340, 76)
        Me.edEt_impscav_3.Name = "edEt_impscav_3"
        Me.edEt_impscav_3.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_impscav_3.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_impscav_3.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_impscav_3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_impscav_3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_impscav_3.Properties.MaxLength = 9
        Me.edEt_impscav_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_impscav_3.Size = New System.Drawing.Size(100, 20)
        Me.edEt_impscav_3.TabIndex = 29
        '
        'edEt_impscav_2
        '
        Me.edEt_impscav_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_impscav_2.EditValue = "0"
        Me.edEt_impscav_2.Location = New System.Drawing.Point(340, 52)
        Me.edEt_impscav_2.Name = "edEt_impscav_2"
        Me.edEt_impscav_2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_impscav_2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_impscav_2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_impscav_2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_impscav_2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_impscav_2.Properties.MaxLength = 9
        Me.edEt_impscav_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_impscav_2.Size = New System.Drawing.Size(100, 20)
        Me.edEt_impscav_2.TabIndex = 28
        '
        'edEt_impscav_1
        '
        Me.edEt_impscav_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_impscav_1.EditValue = "0"
        Me.edEt_impscav_1.Location = New System.Drawing.Point(340, 28)
        Me.edEt_impscav_1.Name = "edEt_impscav_1"
        Me.edEt_impscav_1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_impscav_1.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_impscav_1.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_impscav_1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_impscav_1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_impscav_1.Properties.MaxLength = 9
        Me.edEt_impscav_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_impscav_1.Size = New System.Drawing.Size(100, 20)
        Me.edEt_impscav_1.TabIndex = 27
        '
        'lbImportoValuta
        '
        Me.lbImportoValuta.BackColor = System.Drawing.Color.Transparent
        Me.lbImportoValuta.Location = New System.Drawing.Point(340, 4)
        Me.lbImportoValuta.Name = "lbImportoValuta"
        Me.lbImportoValuta.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.None
        Me.lbImportoValuta.Size = New System.Drawing.Size(100, 20)
        Me.lbImportoValuta.TabIndex = 26
        Me.lbImportoValuta.Text = "Importo valuta"
        Me.lbImportoValuta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbImportoValuta.Tooltip = ""
        Me.lbImportoValuta.UseMnemonic = False
        '
        'lbImporto
        '
        Me.lbImporto.BackColor = System.Drawing.Color.Transparent
        Me.lbImporto.Location = New System.Drawing.Point(236, 4)
        Me.lbImporto.Name = "lbImporto"
        Me.lbImporto.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.None
        Me.lbImporto.Size = New System.Drawing.Size(100, 20)
        Me.lbImporto.TabIndex = 25
        Me.lbImporto.Text = "Importo"
        Me.lbImporto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbImporto.Tooltip = ""
        Me.lbImporto.UseMnemonic = False
        '
        'lbScadenza
        '
        Me.lbScadenza.BackColor = System.Drawing.Color.Transparent
        Me.lbScadenza.Location = New System.Drawing.Point(132, 4)
        Me.lbScadenza.Name = "lbScadenza"
        Me.lbScadenza.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.None
        Me.lbScadenza.Size = New System.Drawing.Size(100, 20)
        Me.lbScadenza.TabIndex = 24
        Me.lbScadenza.Text = "Scadenza"
        Me.lbScadenza.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbScadenza.Tooltip = ""
        Me.lbScadenza.UseMnemonic = False
        '
        'lbTipo
        '
        Me.lbTipo.BackColor = System.Drawing.Color.Transparent
        Me.lbTipo.Location = New System.Drawing.Point(28, 4)
        Me.lbTipo.Name = "lbTipo"
        Me.lbTipo.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.None
        Me.lbTipo.Size = New System.Drawing.Size(100, 20)
        Me.lbTipo.TabIndex = 23
        Me.lbTipo.Text = "Tipo"
        Me.lbTipo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbTipo.Tooltip = ""
        Me.lbTipo.UseMnemonic = False
        '
        'lb8
        '
        Me.lb8.BackColor = System.Drawing.Color.Transparent
        Me.lb8.Location = New System.Drawing.Point(4, 196)
        Me.lb8.Name = "lb8"
        Me.lb8.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Default
        Me.lb8.Size = New System.Drawing.Size(20, 20)
        Me.lb8.TabIndex = 22
        Me.lb8.Text = "8:"
        Me.lb8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lb8.Tooltip = ""
        Me.lb8.UseMnemonic = False
        '
        'edEt_impsca_8
        '
        Me.edEt_impsca_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_impsca_8.EditValue = "0"
        Me.edEt_impsca_8.Location = New System.Drawing.Point(236, 196)
        Me.edEt_impsca_8.Name = "edEt_impsca_8"
        Me.edEt_impsca_8.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_impsca_8.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_impsca_8.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_impsca_8.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_impsca_8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_impsca_8.Properties.MaxLength = 9
        Me.edEt_impsca_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_impsca_8.Size = New System.Drawing.Size(100, 20)
        Me.edEt_impsca_8.TabIndex = 21
        '
        'lb7
        '
        Me.lb7.BackColor = System.Drawing.Color.Transparent
        Me.lb7.Location = New System.Drawing.Point(4, 172)
        Me.lb7.Name = "lb7"
        Me.lb7.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Default
        Me.lb7.Size = New System.Drawing.Size(20, 20)
        Me.lb7.TabIndex = 20
        Me.lb7.Text = "7:"
        Me.lb7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lb7.Tooltip = ""
        Me.lb7.UseMnemonic = False
        '
        'edEt_impsca_7
        '
        Me.edEt_impsca_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_impsca_7.EditValue = "0"
        Me.edEt_impsca_7.Location = New System.Drawing.Point(236, 172)
        Me.edEt_impsca_7.Name = "edEt_impsca_7"
        Me.edEt_impsca_7.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_impsca_7.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_impsca_7.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_impsca_7.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_impsca_7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_impsca_7.Properties.MaxLength = 9
        Me.edEt_impsca_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_impsca_7.Size = New System.Drawing.Size(100, 20)
        Me.edEt_impsca_7.TabIndex = 19
        '
        'lb6
        '
        Me.lb6.BackColor = System.Drawing.Color.Transparent
        Me.lb6.Location = New System.Drawing.Point(4, 148)
        Me.lb6.Name = "lb6"
        Me.lb6.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Default
        Me.lb6.Size = New System.Drawing.Size(20, 20)
        Me.lb6.TabIndex = 18
        Me.lb6.Text = "6:"
        Me.lb6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lb6.Tooltip = ""
        Me.lb6.UseMnemonic = False
        '
        'edEt_impsca_6
        '
        Me.edEt_impsca_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_impsca_6.EditValue = "0"
        Me.edEt_impsca_6.Location = New System.Drawing.Point(236, 148)
        Me.edEt_impsca_6.Name = "edEt_impsca_6"
        Me.edEt_impsca_6.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_impsca_6.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_impsca_6.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_impsca_6.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_impsca_6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_impsca_6.Properties.MaxLength = 9
        Me.edEt_impsca_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_impsca_6.Size = New System.Drawing.Size(100, 20)
        Me.edEt_impsca_6.TabIndex = 17
        '
        'lb5
        '
        Me.lb5.BackColor = System.Drawing.Color.Transparent
        Me.lb5.Location = New System.Drawing.Point(4, 124)
        Me.lb5.Name = "lb5"
        Me.lb5.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Default
        Me.lb5.Size = New System.Drawing.Size(20, 20)
        Me.lb5.TabIndex = 16
        Me.lb5.Text = "5:"
        Me.lb5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lb5.Tooltip = ""
        Me.lb5.UseMnemonic = False
        '
        'lb4
        '
        Me.lb4.BackColor = System.Drawing.Color.Transparent
        Me.lb4.Location = New System.Drawing.Point(4, 100)
        Me.lb4.Name = "lb4"
        Me.lb4.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Default
        Me.lb4.Size = New System.Drawing.Size(20, 20)
        Me.lb4.TabIndex = 15
        Me.lb4.Text = "4:"
        Me.lb4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lb4.Tooltip = ""
        Me.lb4.UseMnemonic = False
        '
        'lb3
        '
        Me.lb3.BackColor = System.Drawing.Color.Transparent
        Me.lb3.Location = New System.Drawing.Point(4, 76)
        Me.lb3.Name = "lb3"
        Me.lb3.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Default
        Me.lb3.Size = New System.Drawing.Size(20, 20)
        Me.lb3.TabIndex = 14
        Me.lb3.Text = "3:"
        Me.lb3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lb3.Tooltip = ""
        Me.lb3.UseMnemonic = False
        '
        'lb2
        '
        Me.lb2.BackColor = System.Drawing.Color.Transparent
        Me.lb2.Location = New System.Drawing.Point(4, 52)
        Me.lb2.Name = "lb2"
        Me.lb2.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Default
        Me.lb2.Size = New System.Drawing.Size(20, 20)
        Me.lb2.TabIndex = 13
        Me.lb2.Text = "2:"
        Me.lb2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lb2.Tooltip = ""
        Me.lb2.UseMnemonic = False
        '
        'edEt_impsca_5
        '
        Me.edEt_impsca_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_impsca_5.EditValue = "0"
        Me.edEt_impsca_5.Location = New System.Drawing.Point(236, 124)
        Me.edEt_impsca_5.Name = "edEt_impsca_5"
        Me.edEt_impsca_5.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_impsca_5.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_impsca_5.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_impsca_5.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_impsca_5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_impsca_5.Properties.MaxLength = 9
        Me.edEt_impsca_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_impsca_5.Size = New System.Drawing.Size(100, 20)
        Me.edEt_impsca_5.TabIndex = 12
        '
        'edEt_impsca_4
        '
        Me.edEt_impsca_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_impsca_4.EditValue = "0"
        Me.edEt_impsca_4.Location = New System.Drawing.Point(236, 100)
        Me.edEt_impsca_4.Name = "edEt_impsca_4"
        Me.edEt_impsca_4.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_impsca_4.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_impsca_4.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_impsca_4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_impsca_4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_impsca_4.Properties.MaxLength = 9
        Me.edEt_impsca_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_impsca_4.Size = New System.Drawing.Size(100, 20)
        Me.edEt_impsca_4.TabIndex = 11
        '
        'edEt_impsca_3
        '
        Me.edEt_impsca_3.AllowDrop = True
        Me.edEt_impsca_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_impsca_3.EditValue = "0"
        Me.edEt_impsca_3.Location = New System.Drawing.Point(236, 76)
        Me.edEt_impsca_3.Name = "edEt_impsca_3"
        Me.edEt_impsca_3.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_impsca_3.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_impsca_3.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_impsca_3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_impsca_3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_impsca_3.Properties.MaxLength = 9
        Me.edEt_impsca_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_impsca_3.Size = New System.Drawing.Size(100, 20)
        Me.edEt_impsca_3.TabIndex = 10
        '
        'edEt_impsca_2
        '
        Me.edEt_impsca_2.AllowDrop = True
        Me.edEt_impsca_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_impsca_2.EditValue = "0"
        Me.edEt_impsca_2.Location = New System.Drawing.Point(236, 52)
        Me.edEt_impsca_2.Name = "edEt_impsca_2"
        Me.edEt_impsca_2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_impsca_2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_impsca_2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_impsca_2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_impsca_2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_impsca_2.Properties.MaxLength = 9
        Me.edEt_impsca_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_impsca_2.Size = New System.Drawing.Size(100, 20)
        Me.edEt_impsca_2.TabIndex = 9
        '
        'pnRight
        '
        Me.pnRight.AllowDrop = True
        Me.pnRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnRight.Controls.Add(Me.cmdOk)
        Me.pnRight.Controls.Add(Me.cmdAnnulla)
        Me.pnRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnRight.FreeLayout = False
        Me.pnRight.Location = New System.Drawing.Point(448, 0)
        Me.pnRight.Manager = Nothing
        Me.pnRight.Name = "pnRight"
        Me.pnRight.NTSAutoScroll = False
        Me.pnRight.Size = New System.Drawing.Size(108, 221)
        Me.pnRight.TabIndex = 10
        '
        'FRMVEDTSC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(557, 221)
        Me.Controls.Add(Me.pnSpese)
        Me.Controls.Add(Me.pnRight)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMVEDTSC"
        Me.Text = "MODIFICA RATE SCADENZE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impsca_1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnSpese, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnSpese.ResumeLayout(False)
        CType(Me.cbEt_tippaga_8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEt_tippaga_7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEt_tippaga_6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEt_tippaga_5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEt_tippaga_4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEt_tippaga_3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEt_tippaga_2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEt_tippaga_1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_datsca_8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_datsca_7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_datsca_6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_datsca_5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_datsca_4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_datsca_3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_datsca_2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_datsca_1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impscav_8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impscav_7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impscav_6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impscav_5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impscav_4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impscav_3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impscav_2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impscav_1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impsca_8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impsca_7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impsca_6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impsca_5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impsca_4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impsca_3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_impsca_2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRight.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents edEt_impsca_1 As SytaVan.NTSTextBoxNum
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents lb1 As SytaVan.NTSLabel
    Public WithEvents lb5 As SytaVan.NTSLabel
    Public WithEvents lb4 As SytaVan.NTSLabel
    Public WithEvents lb3 As SytaVan.NTSLabel
    Public WithEvents lb2 As SytaVan.NTSLabel
    Public WithEvents edEt_impsca_5 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_impsca_4 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_impsca_3 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_impsca_2 As SytaVan.NTSTextBoxNum
    Public WithEvents lb8 As SytaVan.NTSLabel
    Public WithEvents edEt_impsca_8 As SytaVan.NTSTextBoxNum
    Public WithEvents lb7 As SytaVan.NTSLabel
    Public WithEvents edEt_impsca_7 As SytaVan.NTSTextBoxNum
    Public WithEvents lb6 As SytaVan.NTSLabel
    Public WithEvents edEt_impsca_6 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_datsca_8 As SytaVan.NTSTextBoxData
    Public WithEvents edEt_datsca_7 As SytaVan.NTSTextBoxData
    Public WithEvents edEt_datsca_6 As SytaVan.NTSTextBoxData
    Public WithEvents edEt_datsca_5 As SytaVan.NTSTextBoxData
    Public WithEvents edEt_datsca_4 As SytaVan.NTSTextBoxData
    Public WithEvents edEt_datsca_3 As SytaVan.NTSTextBoxData
    Public WithEvents edEt_datsca_2 As SytaVan.NTSTextBoxData
    Public WithEvents edEt_datsca_1 As SytaVan.NTSTextBoxData
    Public WithEvents edEt_impscav_8 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_impscav_7 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_impscav_6 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_impscav_5 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_impscav_4 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_impscav_3 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_impscav_2 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_impscav_1 As SytaVan.NTSTextBoxNum
    Public WithEvents lbImportoValuta As SytaVan.NTSLabel
    Public WithEvents lbImporto As SytaVan.NTSLabel
    Public WithEvents lbScadenza As SytaVan.NTSLabel
    Public WithEvents lbTipo As SytaVan.NTSLabel
    Public WithEvents cbEt_tippaga_8 As SytaVan.NTSComboBox
    Public WithEvents cbEt_tippaga_7 As SytaVan.NTSComboBox
    Public WithEvents cbEt_tippaga_6 As SytaVan.NTSComboBox
    Public WithEvents cbEt_tippaga_5 As SytaVan.NTSComboBox
    Public WithEvents cbEt_tippaga_4 As SytaVan.NTSComboBox
    Public WithEvents cbEt_tippaga_3 As SytaVan.NTSComboBox
    Public WithEvents cbEt_tippaga_2 As SytaVan.NTSComboBox
    Public WithEvents cbEt_tippaga_1 As SytaVan.NTSComboBox
    Public WithEvents pnRight As SytaVan.NTSPanel
    Public WithEvents pnSpese As SytaVan.NTSPanel
End Class
