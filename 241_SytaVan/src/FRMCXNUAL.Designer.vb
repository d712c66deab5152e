Partial Class FRMCXNUAL

#Region " Windows Form Designer "
    Public WithEvents grSchb As NTSGrid
    Public WithEvents grvSchb As NTSGridView
    Public WithEvents pbt_codgrua As NTSGridColumn
    Public WithEvents pbt_tipork As NTSGridColumn
    Public WithEvents pbt_coddica As NTSGridColumn
    Public WithEvents pbt_codtcdc As NTSGridColumn
    Public WithEvents pbt_escompg As NTSGridColumn
    Public WithEvents pbt_rev As NTSGridColumn
    Public WithEvents pbt_descr As NTSGridColumn
    Public WithEvents pbt_note As NTSGridColumn
    Public WithEvents ckRevisione As NTSCheckBox
    Public WithEvents xx_codgrua As NTSGridColumn
    Public WithEvents xx_coddica As NTSGridColumn
    Public WithEvents xx_codtcdc As NTSGridColumn
    Public WithEvents xx_escompg As NTSGridColumn
    Public WithEvents cmdRicerca As NTSButton
    Public WithEvents pnTop As NTSPanel
    Public WithEvents lbPbt_descr As NTSLabel
    Public WithEvents edPbt_descr As NTSTextBoxStr
    Public WithEvents pnBottom As NTSPanel
    Public WithEvents lbCopiaDa As NTSLabel
    Public WithEvents opConsuntivo As NTSRadioButton
    Public WithEvents opPreventivo As NTSRadioButton
    Public WithEvents lbXx_coddica As NTSLabel
    Public WithEvents edPbt_coddica As NTSTextBoxStr
    Public WithEvents lbPbt_coddica As NTSLabel
    Public WithEvents edPbt_codgrua As NTSTextBoxNum
    Public WithEvents edPbt_codtcdc As NTSTextBoxNum
    Public WithEvents lbPbt_codgrua As NTSLabel
    Public WithEvents lbPbt_codtcdc As NTSLabel
    Public WithEvents lbXx_codtcdc As NTSLabel
    Public WithEvents edPbt_rev As NTSTextBoxNum
    Public WithEvents lbPbt_escompg As NTSLabel
    Public WithEvents lbPbt_tipork As NTSLabel
    Public WithEvents lbXx_codgrua As NTSLabel
    Public WithEvents lbXx_escompg As NTSLabel
    Public WithEvents cbPbt_tipork As NTSComboBox
    Public WithEvents edPbt_escompg As NTSTextBoxNum
    Public WithEvents cmdConferma As NTSButton
    Public WithEvents cmdAnnulla As NTSButton
    Public WithEvents pnLeft As NTSPanel

    'NOTA: la procedura che segue è richiesta da Windows Form Designer
    'Può essere modificata in Windows Form Designer.  
    'Non modificarla nell'editor del codice.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTA: la procedura che segue è richiesta da Windows Form Designer
    'Può essere modificata in Windows Form Designer.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbXx_coddica = New SytaVan.NTSLabel
        Me.edPbt_coddica = New SytaVan.NTSTextBoxStr
        Me.lbPbt_coddica = New SytaVan.NTSLabel
        Me.edPbt_codgrua = New SytaVan.NTSTextBoxNum
        Me.edPbt_codtcdc = New SytaVan.NTSTextBoxNum
        Me.lbPbt_codgrua = New SytaVan.NTSLabel
        Me.lbPbt_codtcdc = New SytaVan.NTSLabel
        Me.lbXx_codtcdc = New SytaVan.NTSLabel
        Me.edPbt_rev = New SytaVan.NTSTextBoxNum
        Me.lbPbt_escompg = New SytaVan.NTSLabel
        Me.lbPbt_tipork = New SytaVan.NTSLabel
        Me.lbXx_codgrua = New SytaVan.NTSLabel
        Me.lbXx_escompg = New SytaVan.NTSLabel
        Me.cbPbt_tipork = New SytaVan.NTSComboBox
        Me.edPbt_escompg = New SytaVan.NTSTextBoxNum
        Me.cmdConferma = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.pnLeft = New SytaVan.NTSPanel
        Me.grSchb = New SytaVan.NTSGrid
        Me.grvSchb = New SytaVan.NTSGridView
        Me.pbt_codgrua = New SytaVan.NTSGridColumn
        Me.xx_codgrua = New SytaVan.NTSGridColumn
        Me.pbt_tipork = New SytaVan.NTSGridColumn
        Me.pbt_coddica = New SytaVan.NTSGridColumn
        Me.xx_coddica = New SytaVan.NTSGridColumn
        Me.pbt_codtcdc = New SytaVan.NTSGridColumn
        Me.xx_codtcdc = New SytaVan.NTSGridColumn
        Me.pbt_escompg = New SytaVan.NTSGridColumn
        Me.xx_escompg = New SytaVan.NTSGridColumn
        Me.pbt_rev = New SytaVan.NTSGridColumn
        Me.pbt_descr = New SytaVan.NTSGridColumn
        Me.pbt_note = New SytaVan.NTSGridColumn
        Me.pnBottom = New SytaVan.NTSPanel
        Me.opConsuntivo = New SytaVan.NTSRadioButton
        Me.opPreventivo = New SytaVan.NTSRadioButton
        Me.lbCopiaDa = New SytaVan.NTSLabel
        Me.pnTop = New SytaVan.NTSPanel
        Me.edPbt_descr = New SytaVan.NTSTextBoxStr
        Me.lbPbt_descr = New SytaVan.NTSLabel
        Me.ckRevisione = New SytaVan.NTSCheckBox
        Me.cmdRicerca = New SytaVan.NTSButton
        CType(Me.edPbt_coddica.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPbt_codgrua.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPbt_codtcdc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPbt_rev.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPbt_tipork.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPbt_escompg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLeft.SuspendLayout()
        CType(Me.grSchb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvSchb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
        CType(Me.opConsuntivo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opPreventivo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.edPbt_descr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRevisione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        '
        'lbXx_coddica
        '
        Me.lbXx_coddica.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_coddica.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_coddica.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_coddica.Location = New System.Drawing.Point(234, 91)
        Me.lbXx_coddica.Name = "lbXx_coddica"
        Me.lbXx_coddica.NTSDbField = ""
        Me.lbXx_coddica.Size = New System.Drawing.Size(469, 20)
        Me.lbXx_coddica.TabIndex = 561
        Me.lbXx_coddica.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_coddica.UseMnemonic = False
        '
        'edPbt_coddica
        '
        Me.edPbt_coddica.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPbt_coddica.Enabled = False
        Me.edPbt_coddica.Location = New System.Drawing.Point(128, 91)
        Me.edPbt_coddica.Name = "edPbt_coddica"
        Me.edPbt_coddica.NTSDbField = ""
        Me.edPbt_coddica.NTSForzaVisZoom = False
        Me.edPbt_coddica.NTSOldValue = ""
        Me.edPbt_coddica.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPbt_coddica.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPbt_coddica.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPbt_coddica.Properties.MaxLength = 65536
        Me.edPbt_coddica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPbt_coddica.Size = New System.Drawing.Size(100, 20)
        Me.edPbt_coddica.TabIndex = 560
        '
        'lbPbt_coddica
        '
        Me.lbPbt_coddica.AutoSize = True
        Me.lbPbt_coddica.BackColor = System.Drawing.Color.Transparent
        Me.lbPbt_coddica.Location = New System.Drawing.Point(3, 94)
        Me.lbPbt_coddica.Name = "lbPbt_coddica"
        Me.lbPbt_coddica.NTSDbField = ""
        Me.lbPbt_coddica.Size = New System.Drawing.Size(108, 13)
        Me.lbPbt_coddica.TabIndex = 559
        Me.lbPbt_coddica.Text = "Cod. aggreg. budget"
        Me.lbPbt_coddica.UseMnemonic = False
        '
        'edPbt_codgrua
        '
        Me.edPbt_codgrua.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPbt_codgrua.EditValue = "0"
        Me.edPbt_codgrua.Enabled = False
        Me.edPbt_codgrua.Location = New System.Drawing.Point(128, 47)
        Me.edPbt_codgrua.Name = "edPbt_codgrua"
        Me.edPbt_codgrua.NTSDbField = ""
        Me.edPbt_codgrua.NTSFormat = "0"
        Me.edPbt_codgrua.NTSForzaVisZoom = False
        Me.edPbt_codgrua.NTSOldValue = ""
        Me.edPbt_codgrua.Properties.Appearance.Options.UseTextOptions = True
        Me.edPbt_codgrua.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edPbt_codgrua.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPbt_codgrua.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPbt_codgrua.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPbt_codgrua.Properties.MaxLength = 65536
        Me.edPbt_codgrua.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPbt_codgrua.Size = New System.Drawing.Size(74, 20)
        Me.edPbt_codgrua.TabIndex = 547
        '
        'edPbt_codtcdc
        '
        Me.edPbt_codtcdc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPbt_codtcdc.EditValue = "0"
        Me.edPbt_codtcdc.Enabled = False
        Me.edPbt_codtcdc.Location = New System.Drawing.Point(128, 25)
        Me.edPbt_codtcdc.Name = "edPbt_codtcdc"
        Me.edPbt_codtcdc.NTSDbField = ""
        Me.edPbt_codtcdc.NTSFormat = "0"
        Me.edPbt_codtcdc.NTSForzaVisZoom = False
        Me.edPbt_codtcdc.NTSOldValue = ""
        Me.edPbt_codtcdc.Properties.Appearance.Options.UseTextOptions = True
        Me.edPbt_codtcdc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edPbt_codtcdc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPbt_codtcdc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPbt_codtcdc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPbt_codtcdc.Properties.MaxLength = 65536
        Me.edPbt_codtcdc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPbt_codtcdc.Size = New System.Drawing.Size(74, 20)
        Me.edPbt_codtcdc.TabIndex = 557
        '
        'lbPbt_codgrua
        '
        Me.lbPbt_codgrua.AutoSize = True
        Me.lbPbt_codgrua.BackColor = System.Drawing.Color.Transparent
        Me.lbPbt_codgrua.Location = New System.Drawing.Point(3, 50)
        Me.lbPbt_codgrua.Name = "lbPbt_codgrua"
        Me.lbPbt_codgrua.NTSDbField = ""
        Me.lbPbt_codgrua.Size = New System.Drawing.Size(82, 13)
        Me.lbPbt_codgrua.TabIndex = 546
        Me.lbPbt_codgrua.Text = "Gruppo aziende"
        Me.lbPbt_codgrua.UseMnemonic = False
        '
        'lbPbt_codtcdc
        '
        Me.lbPbt_codtcdc.AutoSize = True
        Me.lbPbt_codtcdc.BackColor = System.Drawing.Color.Transparent
        Me.lbPbt_codtcdc.Location = New System.Drawing.Point(3, 28)
        Me.lbPbt_codtcdc.Name = "lbPbt_codtcdc"
        Me.lbPbt_codtcdc.NTSDbField = ""
        Me.lbPbt_codtcdc.Size = New System.Drawing.Size(80, 13)
        Me.lbPbt_codtcdc.TabIndex = 556
        Me.lbPbt_codtcdc.Text = "Tipologia entità"
        Me.lbPbt_codtcdc.UseMnemonic = False
        '
        'lbXx_codtcdc
        '
        Me.lbXx_codtcdc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_codtcdc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codtcdc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codtcdc.Location = New System.Drawing.Point(208, 25)
        Me.lbXx_codtcdc.Name = "lbXx_codtcdc"
        Me.lbXx_codtcdc.NTSDbField = ""
        Me.lbXx_codtcdc.Size = New System.Drawing.Size(495, 20)
        Me.lbXx_codtcdc.TabIndex = 558
        Me.lbXx_codtcdc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_codtcdc.UseMnemonic = False
        '
        'edPbt_rev
        '
        Me.edPbt_rev.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPbt_rev.EditValue = "0"
        Me.edPbt_rev.Enabled = False
        Me.edPbt_rev.Location = New System.Drawing.Point(128, 113)
        Me.edPbt_rev.Name = "edPbt_rev"
        Me.edPbt_rev.NTSDbField = ""
        Me.edPbt_rev.NTSFormat = "0"
        Me.edPbt_rev.NTSForzaVisZoom = False
        Me.edPbt_rev.NTSOldValue = ""
        Me.edPbt_rev.Properties.Appearance.Options.UseTextOptions = True
        Me.edPbt_rev.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edPbt_rev.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPbt_rev.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPbt_rev.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPbt_rev.Properties.MaxLength = 65536
        Me.edPbt_rev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPbt_rev.Size = New System.Drawing.Size(74, 20)
        Me.edPbt_rev.TabIndex = 555
        '
        'lbPbt_escompg
        '
        Me.lbPbt_escompg.AutoSize = True
        Me.lbPbt_escompg.BackColor = System.Drawing.Color.Transparent
        Me.lbPbt_escompg.Location = New System.Drawing.Point(3, 72)
        Me.lbPbt_escompg.Name = "lbPbt_escompg"
        Me.lbPbt_escompg.NTSDbField = ""
        Me.lbPbt_escompg.Size = New System.Drawing.Size(48, 13)
        Me.lbPbt_escompg.TabIndex = 551
        Me.lbPbt_escompg.Text = "Esercizio"
        Me.lbPbt_escompg.UseMnemonic = False
        '
        'lbPbt_tipork
        '
        Me.lbPbt_tipork.AutoSize = True
        Me.lbPbt_tipork.BackColor = System.Drawing.Color.Transparent
        Me.lbPbt_tipork.Location = New System.Drawing.Point(3, 6)
        Me.lbPbt_tipork.Name = "lbPbt_tipork"
        Me.lbPbt_tipork.NTSDbField = ""
        Me.lbPbt_tipork.Size = New System.Drawing.Size(64, 13)
        Me.lbPbt_tipork.TabIndex = 550
        Me.lbPbt_tipork.Text = "Tipo budget"
        Me.lbPbt_tipork.UseMnemonic = False
        '
        'lbXx_codgrua
        '
        Me.lbXx_codgrua.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_codgrua.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codgrua.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codgrua.Location = New System.Drawing.Point(208, 47)
        Me.lbXx_codgrua.Name = "lbXx_codgrua"
        Me.lbXx_codgrua.NTSDbField = ""
        Me.lbXx_codgrua.Size = New System.Drawing.Size(495, 20)
        Me.lbXx_codgrua.TabIndex = 548
        Me.lbXx_codgrua.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_codgrua.UseMnemonic = False
        '
        'lbXx_escompg
        '
        Me.lbXx_escompg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_escompg.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_escompg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_escompg.Location = New System.Drawing.Point(208, 69)
        Me.lbXx_escompg.Name = "lbXx_escompg"
        Me.lbXx_escompg.NTSDbField = ""
        Me.lbXx_escompg.Size = New System.Drawing.Size(495, 20)
        Me.lbXx_escompg.TabIndex = 553
        Me.lbXx_escompg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_escompg.UseMnemonic = False
        '
        'cbPbt_tipork
        '
        Me.cbPbt_tipork.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPbt_tipork.DataSource = Nothing
        Me.cbPbt_tipork.DisplayMember = ""
        Me.cbPbt_tipork.Enabled = False
        Me.cbPbt_tipork.Location = New System.Drawing.Point(128, 3)
        Me.cbPbt_tipork.Name = "cbPbt_tipork"
        Me.cbPbt_tipork.NTSDbField = ""
        Me.cbPbt_tipork.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPbt_tipork.Properties.DropDownRows = 30
        Me.cbPbt_tipork.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPbt_tipork.SelectedValue = ""
        Me.cbPbt_tipork.Size = New System.Drawing.Size(221, 20)
        Me.cbPbt_tipork.TabIndex = 549
        Me.cbPbt_tipork.ValueMember = ""
        '
        'edPbt_escompg
        '
        Me.edPbt_escompg.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPbt_escompg.EditValue = "0"
        Me.edPbt_escompg.Location = New System.Drawing.Point(128, 69)
        Me.edPbt_escompg.Name = "edPbt_escompg"
        Me.edPbt_escompg.NTSDbField = ""
        Me.edPbt_escompg.NTSFormat = "0"
        Me.edPbt_escompg.NTSForzaVisZoom = False
        Me.edPbt_escompg.NTSOldValue = "0"
        Me.edPbt_escompg.Properties.Appearance.Options.UseTextOptions = True
        Me.edPbt_escompg.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edPbt_escompg.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPbt_escompg.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPbt_escompg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPbt_escompg.Properties.MaxLength = 65536
        Me.edPbt_escompg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPbt_escompg.Size = New System.Drawing.Size(74, 20)
        Me.edPbt_escompg.TabIndex = 552
        '
        'cmdConferma
        '
        Me.cmdConferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConferma.Location = New System.Drawing.Point(717, 35)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(75, 23)
        Me.cmdConferma.TabIndex = 562
        Me.cmdConferma.Text = "Conferma"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnulla.Location = New System.Drawing.Point(717, 64)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(75, 23)
        Me.cmdAnnulla.TabIndex = 563
        Me.cmdAnnulla.Text = "Annulla"
        '
        'pnLeft
        '
        Me.pnLeft.AllowDrop = True
        Me.pnLeft.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnLeft.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnLeft.Appearance.Options.UseBackColor = True
        Me.pnLeft.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnLeft.Controls.Add(Me.grSchb)
        Me.pnLeft.Controls.Add(Me.pnBottom)
        Me.pnLeft.Controls.Add(Me.pnTop)
        Me.pnLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnLeft.Name = "pnLeft"
        Me.pnLeft.Size = New System.Drawing.Size(710, 477)
        Me.pnLeft.TabIndex = 564
        Me.pnLeft.Text = "NtsPanel1"
        '
        'grSchb
        '
        Me.grSchb.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grSchb.EmbeddedNavigator
        '
        Me.grSchb.EmbeddedNavigator.Name = ""
        Me.grSchb.Location = New System.Drawing.Point(0, 160)
        Me.grSchb.MainView = Me.grvSchb
        Me.grSchb.Name = "grSchb"
        Me.grSchb.Size = New System.Drawing.Size(710, 294)
        Me.grSchb.TabIndex = 562
        Me.grSchb.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvSchb})
        '
        'grvSchb
        '
        Me.grvSchb.ActiveFilterEnabled = False
        Me.grvSchb.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.pbt_codgrua, Me.xx_codgrua, Me.pbt_tipork, Me.pbt_coddica, Me.xx_coddica, Me.pbt_codtcdc, Me.xx_codtcdc, Me.pbt_escompg, Me.xx_escompg, Me.pbt_rev, Me.pbt_descr, Me.pbt_note})
        Me.grvSchb.Enabled = False
        Me.grvSchb.GridControl = Me.grSchb
        Me.grvSchb.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvSchb.Name = "grvSchb"
        Me.grvSchb.NTSAllowDelete = True
        Me.grvSchb.NTSAllowInsert = True
        Me.grvSchb.NTSAllowUpdate = True
        Me.grvSchb.NTSMenuContext = Nothing
        Me.grvSchb.OptionsBehavior.Editable = False
        Me.grvSchb.OptionsCustomization.AllowRowSizing = True
        Me.grvSchb.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvSchb.OptionsNavigation.UseTabKey = False
        Me.grvSchb.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvSchb.OptionsView.ColumnAutoWidth = False
        Me.grvSchb.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvSchb.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvSchb.OptionsView.ShowGroupPanel = False
        Me.grvSchb.RowHeight = 14
        '
        'pbt_codgrua
        '
        Me.pbt_codgrua.AppearanceCell.Options.UseBackColor = True
        Me.pbt_codgrua.AppearanceCell.Options.UseTextOptions = True
        Me.pbt_codgrua.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pbt_codgrua.Caption = "Gruppo aziende"
        Me.pbt_codgrua.Enabled = True
        Me.pbt_codgrua.FieldName = "pbt_codgrua"
        Me.pbt_codgrua.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pbt_codgrua.Name = "pbt_codgrua"
        Me.pbt_codgrua.NTSRepositoryComboBox = Nothing
        Me.pbt_codgrua.NTSRepositoryItemCheck = Nothing
        Me.pbt_codgrua.NTSRepositoryItemMemo = Nothing
        Me.pbt_codgrua.NTSRepositoryItemText = Nothing
        Me.pbt_codgrua.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pbt_codgrua.OptionsFilter.AllowFilter = False
        Me.pbt_codgrua.Visible = True
        Me.pbt_codgrua.VisibleIndex = 0
        '
        'xx_codgrua
        '
        Me.xx_codgrua.AppearanceCell.Options.UseBackColor = True
        Me.xx_codgrua.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codgrua.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codgrua.Caption = "Descr. gruppo aziende"
        Me.xx_codgrua.Enabled = True
        Me.xx_codgrua.FieldName = "xx_codgrua"
        Me.xx_codgrua.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codgrua.Name = "xx_codgrua"
        Me.xx_codgrua.NTSRepositoryComboBox = Nothing
        Me.xx_codgrua.NTSRepositoryItemCheck = Nothing
        Me.xx_codgrua.NTSRepositoryItemMemo = Nothing
        Me.xx_codgrua.NTSRepositoryItemText = Nothing
        Me.xx_codgrua.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codgrua.OptionsFilter.AllowFilter = False
        Me.xx_codgrua.Visible = True
        Me.xx_codgrua.VisibleIndex = 1
        '
        'pbt_tipork
        '
        Me.pbt_tipork.AppearanceCell.Options.UseBackColor = True
        Me.pbt_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.pbt_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pbt_tipork.Caption = "Tipo budget"
        Me.pbt_tipork.Enabled = True
        Me.pbt_tipork.FieldName = "pbt_tipork"
        Me.pbt_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pbt_tipork.Name = "pbt_tipork"
        Me.pbt_tipork.NTSRepositoryComboBox = Nothing
        Me.pbt_tipork.NTSRepositoryItemCheck = Nothing
        Me.pbt_tipork.NTSRepositoryItemMemo = Nothing
        Me.pbt_tipork.NTSRepositoryItemText = Nothing
        Me.pbt_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pbt_tipork.OptionsFilter.AllowFilter = False
        Me.pbt_tipork.Visible = True
        Me.pbt_tipork.VisibleIndex = 2
        '
        'pbt_coddica
        '
        Me.pbt_coddica.AppearanceCell.Options.UseBackColor = True
        Me.pbt_coddica.AppearanceCell.Options.UseTextOptions = True
        Me.pbt_coddica.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pbt_coddica.Caption = "Cod. Aggreg."
        Me.pbt_coddica.Enabled = True
        Me.pbt_coddica.FieldName = "pbt_coddica"
        Me.pbt_coddica.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pbt_coddica.Name = "pbt_coddica"
        Me.pbt_coddica.NTSRepositoryComboBox = Nothing
        Me.pbt_coddica.NTSRepositoryItemCheck = Nothing
        Me.pbt_coddica.NTSRepositoryItemMemo = Nothing
        Me.pbt_coddica.NTSRepositoryItemText = Nothing
        Me.pbt_coddica.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pbt_coddica.OptionsFilter.AllowFilter = False
        Me.pbt_coddica.Visible = True
        Me.pbt_coddica.VisibleIndex = 3
        '
        'xx_coddica
        '
        Me.xx_coddica.AppearanceCell.Options.UseBackColor = True
        Me.xx_coddica.AppearanceCell.Options.UseTextOptions = True
        Me.xx_coddica.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_coddica.Caption = "Descr. cod. aggregazione"
        Me.xx_coddica.Enabled = True
        Me.xx_coddica.FieldName = "xx_coddica"
        Me.xx_coddica.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_coddica.Name = "xx_coddica"
        Me.xx_coddica.NTSRepositoryComboBox = Nothing
        Me.xx_coddica.NTSRepositoryItemCheck = Nothing
        Me.xx_coddica.NTSRepositoryItemMemo = Nothing
        Me.xx_coddica.NTSRepositoryItemText = Nothing
        Me.xx_coddica.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_coddica.OptionsFilter.AllowFilter = False
        Me.xx_coddica.Visible = True
        Me.xx_coddica.VisibleIndex = 4
        '
        'pbt_codtcdc
        '
        Me.pbt_codtcdc.AppearanceCell.Options.UseBackColor = True
        Me.pbt_codtcdc.AppearanceCell.Options.UseTextOptions = True
        Me.pbt_codtcdc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pbt_codtcdc.Caption = "Tipologia entità"
        Me.pbt_codtcdc.Enabled = True
        Me.pbt_codtcdc.FieldName = "pbt_codtcdc"
        Me.pbt_codtcdc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pbt_codtcdc.Name = "pbt_codtcdc"
        Me.pbt_codtcdc.NTSRepositoryComboBox = Nothing
        Me.pbt_codtcdc.NTSRepositoryItemCheck = Nothing
        Me.pbt_codtcdc.NTSRepositoryItemMemo = Nothing
        Me.pbt_codtcdc.NTSRepositoryItemText = Nothing
        Me.pbt_codtcdc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pbt_codtcdc.OptionsFilter.AllowFilter = False
        Me.pbt_codtcdc.Visible = True
        Me.pbt_codtcdc.VisibleIndex = 5
        '
        'xx_codtcdc
        '
        Me.xx_codtcdc.AppearanceCell.Options.UseBackColor = True
        Me.xx_codtcdc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codtcdc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codtcdc.Caption = "Descr. tipologia entità"
        Me.xx_codtcdc.Enabled = True
        Me.xx_codtcdc.FieldName = "xx_codtcdc"
        Me.xx_codtcdc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codtcdc.Name = "xx_codtcdc"
        Me.xx_codtcdc.NTSRepositoryComboBox = Nothing
        Me.xx_codtcdc.NTSRepositoryItemCheck = Nothing
        Me.xx_codtcdc.NTSRepositoryItemMemo = Nothing
        Me.xx_codtcdc.NTSRepositoryItemText = Nothing
        Me.xx_codtcdc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codtcdc.OptionsFilter.AllowFilter = False
        Me.xx_codtcdc.Visible = True
        Me.xx_codtcdc.VisibleIndex = 6
        '
        'pbt_escompg
        '
        Me.pbt_escompg.AppearanceCell.Options.UseBackColor = True
        Me.pbt_escompg.AppearanceCell.Options.UseTextOptions = True
        Me.pbt_escompg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pbt_escompg.Caption = "Esercizio"
        Me.pbt_escompg.Enabled = True
        Me.pbt_escompg.FieldName = "pbt_escompg"
        Me.pbt_escompg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pbt_escompg.Name = "pbt_escompg"
        Me.pbt_escompg.NTSRepositoryComboBox = Nothing
        Me.pbt_escompg.NTSRepositoryItemCheck = Nothing
        Me.pbt_escompg.NTSRepositoryItemMemo = Nothing
        Me.pbt_escompg.NTSRepositoryItemText = Nothing
        Me.pbt_escompg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pbt_escompg.OptionsFilter.AllowFilter = False
        Me.pbt_escompg.Visible = True
        Me.pbt_escompg.VisibleIndex = 7
        '
        'xx_escompg
        '
        Me.xx_escompg.AppearanceCell.Options.UseBackColor = True
        Me.xx_escompg.AppearanceCell.Options.UseTextOptions = True
        Me.xx_escompg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_escompg.Caption = "Descr."
        Me.xx_escompg.Enabled = True
        Me.xx_escompg.FieldName = "xx_escompg"
        Me.xx_escompg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_escompg.Name = "xx_escompg"
        Me.xx_escompg.NTSRepositoryComboBox = Nothing
        Me.xx_escompg.NTSRepositoryItemCheck = Nothing
        Me.xx_escompg.NTSRepositoryItemMemo = Nothing
        Me.xx_escompg.NTSRepositoryItemText = Nothing
        Me.xx_escompg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_escompg.OptionsFilter.AllowFilter = False
        Me.xx_escompg.Visible = True
        Me.xx_escompg.VisibleIndex = 8
        '
        'pbt_rev
        '
        Me.pbt_rev.AppearanceCell.Options.UseBackColor = True
        Me.pbt_rev.AppearanceCell.Options.UseTextOptions = True
        Me.pbt_rev.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pbt_rev.Caption = "Revisione"
        Me.pbt_rev.Enabled = True
        Me.pbt_rev.FieldName = "pbt_rev"
        Me.pbt_rev.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pbt_rev.Name = "pbt_rev"
        Me.pbt_rev.NTSRepositoryComboBox = Nothing
        Me.pbt_rev.NTSRepositoryItemCheck = Nothing
        Me.pbt_rev.NTSRepositoryItemMemo = Nothing
        Me.pbt_rev.NTSRepositoryItemText = Nothing
        Me.pbt_rev.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pbt_rev.OptionsFilter.AllowFilter = False
        Me.pbt_rev.Visible = True
        Me.pbt_rev.VisibleIndex = 9
        '
        'pbt_descr
        '
        Me.pbt_descr.AppearanceCell.Options.UseBackColor = True
        Me.pbt_descr.AppearanceCell.Options.UseTextOptions = True
        Me.pbt_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pbt_descr.Caption = "Descrizione"
        Me.pbt_descr.Enabled = True
        Me.pbt_descr.FieldName = "pbt_descr"
        Me.pbt_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pbt_descr.Name = "pbt_descr"
        Me.pbt_descr.NTSRepositoryComboBox = Nothing
        Me.pbt_descr.NTSRepositoryItemCheck = Nothing
        Me.pbt_descr.NTSRepositoryItemMemo = Nothing
        Me.pbt_descr.NTSRepositoryItemText = Nothing
        Me.pbt_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pbt_descr.OptionsFilter.AllowFilter = False
        Me.pbt_descr.Visible = True
        Me.pbt_descr.VisibleIndex = 10
        '
        'pbt_note
        '
        Me.pbt_note.AppearanceCell.Options.UseBackColor = True
        Me.pbt_note.AppearanceCell.Options.UseTextOptions = True
        Me.pbt_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pbt_note.Caption = "Note"
        Me.pbt_note.Enabled = True
        Me.pbt_note.FieldName = "pbt_note"
        Me.pbt_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pbt_note.Name = "pbt_note"
        Me.pbt_note.NTSRepositoryComboBox = Nothing
        Me.pbt_note.NTSRepositoryItemCheck = Nothing
        Me.pbt_note.NTSRepositoryItemMemo = Nothing
        Me.pbt_note.NTSRepositoryItemText = Nothing
        Me.pbt_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pbt_note.OptionsFilter.AllowFilter = False
        Me.pbt_note.Visible = True
        Me.pbt_note.VisibleIndex = 11
        '
        'pnBottom
        '
        Me.pnBottom.AllowDrop = True
        Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottom.Appearance.Options.UseBackColor = True
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.opConsuntivo)
        Me.pnBottom.Controls.Add(Me.opPreventivo)
        Me.pnBottom.Controls.Add(Me.lbCopiaDa)
        Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(0, 454)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.Size = New System.Drawing.Size(710, 23)
        Me.pnBottom.TabIndex = 565
        Me.pnBottom.Text = "NtsPanel1"
        '
        'opConsuntivo
        '
        Me.opConsuntivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.opConsuntivo.Cursor = System.Windows.Forms.Cursors.Default
        Me.opConsuntivo.Location = New System.Drawing.Point(396, 3)
        Me.opConsuntivo.Name = "opConsuntivo"
        Me.opConsuntivo.NTSCheckValue = "S"
        Me.opConsuntivo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opConsuntivo.Properties.Appearance.Options.UseBackColor = True
        Me.opConsuntivo.Properties.Caption = "Consuntivo precedente"
        Me.opConsuntivo.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opConsuntivo.Size = New System.Drawing.Size(138, 19)
        Me.opConsuntivo.TabIndex = 4
        '
        'opPreventivo
        '
        Me.opPreventivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.opPreventivo.Cursor = System.Windows.Forms.Cursors.Default
        Me.opPreventivo.EditValue = True
        Me.opPreventivo.Location = New System.Drawing.Point(250, 3)
        Me.opPreventivo.Name = "opPreventivo"
        Me.opPreventivo.NTSCheckValue = "S"
        Me.opPreventivo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opPreventivo.Properties.Appearance.Options.UseBackColor = True
        Me.opPreventivo.Properties.Caption = "Preventivo precedente"
        Me.opPreventivo.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opPreventivo.Size = New System.Drawing.Size(140, 19)
        Me.opPreventivo.TabIndex = 3
        '
        'lbCopiaDa
        '
        Me.lbCopiaDa.AutoSize = True
        Me.lbCopiaDa.BackColor = System.Drawing.Color.Transparent
        Me.lbCopiaDa.Location = New System.Drawing.Point(3, 5)
        Me.lbCopiaDa.Name = "lbCopiaDa"
        Me.lbCopiaDa.NTSDbField = ""
        Me.lbCopiaDa.Size = New System.Drawing.Size(241, 13)
        Me.lbCopiaDa.TabIndex = 2
        Me.lbCopiaDa.Text = "Compila la colonna preventivo con i dati presi da:"
        Me.lbCopiaDa.UseMnemonic = False
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.edPbt_descr)
        Me.pnTop.Controls.Add(Me.lbPbt_descr)
        Me.pnTop.Controls.Add(Me.cbPbt_tipork)
        Me.pnTop.Controls.Add(Me.ckRevisione)
        Me.pnTop.Controls.Add(Me.lbPbt_codgrua)
        Me.pnTop.Controls.Add(Me.lbPbt_codtcdc)
        Me.pnTop.Controls.Add(Me.lbPbt_tipork)
        Me.pnTop.Controls.Add(Me.lbXx_codtcdc)
        Me.pnTop.Controls.Add(Me.edPbt_escompg)
        Me.pnTop.Controls.Add(Me.edPbt_codtcdc)
        Me.pnTop.Controls.Add(Me.edPbt_rev)
        Me.pnTop.Controls.Add(Me.lbXx_coddica)
        Me.pnTop.Controls.Add(Me.edPbt_codgrua)
        Me.pnTop.Controls.Add(Me.lbXx_escompg)
        Me.pnTop.Controls.Add(Me.lbPbt_escompg)
        Me.pnTop.Controls.Add(Me.edPbt_coddica)
        Me.pnTop.Controls.Add(Me.lbPbt_coddica)
        Me.pnTop.Controls.Add(Me.lbXx_codgrua)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 0)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(710, 160)
        Me.pnTop.TabIndex = 564
        Me.pnTop.Text = "NtsPanel1"
        '
        'edPbt_descr
        '
        Me.edPbt_descr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edPbt_descr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPbt_descr.Location = New System.Drawing.Point(128, 135)
        Me.edPbt_descr.Name = "edPbt_descr"
        Me.edPbt_descr.NTSDbField = ""
        Me.edPbt_descr.NTSForzaVisZoom = False
        Me.edPbt_descr.NTSOldValue = ""
        Me.edPbt_descr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPbt_descr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPbt_descr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPbt_descr.Properties.MaxLength = 65536
        Me.edPbt_descr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPbt_descr.Size = New System.Drawing.Size(575, 20)
        Me.edPbt_descr.TabIndex = 565
        '
        'lbPbt_descr
        '
        Me.lbPbt_descr.AutoSize = True
        Me.lbPbt_descr.BackColor = System.Drawing.Color.Transparent
        Me.lbPbt_descr.Location = New System.Drawing.Point(3, 138)
        Me.lbPbt_descr.Name = "lbPbt_descr"
        Me.lbPbt_descr.NTSDbField = ""
        Me.lbPbt_descr.Size = New System.Drawing.Size(61, 13)
        Me.lbPbt_descr.TabIndex = 564
        Me.lbPbt_descr.Text = "Descrizione"
        Me.lbPbt_descr.UseMnemonic = False
        '
        'ckRevisione
        '
        Me.ckRevisione.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRevisione.Location = New System.Drawing.Point(6, 114)
        Me.ckRevisione.Name = "ckRevisione"
        Me.ckRevisione.NTSCheckValue = "S"
        Me.ckRevisione.NTSUnCheckValue = "N"
        Me.ckRevisione.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckRevisione.Properties.Appearance.Options.UseBackColor = True
        Me.ckRevisione.Properties.Caption = "Revisione"
        Me.ckRevisione.Size = New System.Drawing.Size(79, 19)
        Me.ckRevisione.TabIndex = 563
        '
        'cmdRicerca
        '
        Me.cmdRicerca.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRicerca.Location = New System.Drawing.Point(717, 6)
        Me.cmdRicerca.Name = "cmdRicerca"
        Me.cmdRicerca.Size = New System.Drawing.Size(75, 23)
        Me.cmdRicerca.TabIndex = 565
        Me.cmdRicerca.Text = "Ricerca"
        '
        'FRMCXNUAL
        '
        Me.ClientSize = New System.Drawing.Size(798, 477)
        Me.Controls.Add(Me.cmdRicerca)
        Me.Controls.Add(Me.pnLeft)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.cmdConferma)
        Me.Name = "FRMCXNUAL"
        Me.Text = "SELEZIONE SCHEMA"
        CType(Me.edPbt_coddica.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPbt_codgrua.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPbt_codtcdc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPbt_rev.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPbt_tipork.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPbt_escompg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLeft.ResumeLayout(False)
        CType(Me.grSchb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvSchb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        Me.pnBottom.PerformLayout()
        CType(Me.opConsuntivo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opPreventivo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        CType(Me.edPbt_descr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckRevisione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
