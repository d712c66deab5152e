Partial Class FRMCXSESC
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  Non modificarla
    'nell'editor del codice.
    Private Sub InitializeComponent()
        Me.lbXx_coddica = New NTSLabel()
        Me.edPbt_coddica = New NTSTextBoxStr()
        Me.lbPbt_coddica = New NTSLabel()
        Me.edPbt_codgrua = New NTSTextBoxNum()
        Me.edPbt_codtcdc = New NTSTextBoxNum()
        Me.lbPbt_codgrua = New NTSLabel()
        Me.lbPbt_codtcdc = New NTSLabel()
        Me.lbXx_codtcdc = New NTSLabel()
        Me.edPbt_rev = New NTSTextBoxNum()
        Me.lbPbt_escompg = New NTSLabel()
        Me.lbPbt_tipork = New NTSLabel()
        Me.lbXx_codgrua = New NTSLabel()
        Me.lbXx_escompg = New NTSLabel()
        Me.cbPbt_tipork = New NTSComboBox()
        Me.edPbt_escompg = New NTSTextBoxNum()
        Me.cmdConferma = New NTSButton()
        Me.cmdAnnulla = New NTSButton()
        Me.pnLeft = New NTSPanel()
        Me.grSchb = New NTSGrid()
        Me.grvSchb = New NTSGridView()
        Me.pbt_codgrua = New NTSGridColumn()
        Me.xx_codgrua = New NTSGridColumn()
        Me.pbt_tipork = New NTSGridColumn()
        Me.pbt_coddica = New NTSGridColumn()
        Me.xx_coddica = New NTSGridColumn()
        Me.pbt_codtcdc = New NTSGridColumn()
        Me.xx_codtcdc = New NTSGridColumn()
        Me.pbt_escompg = New NTSGridColumn()
        Me.xx_escompg = New NTSGridColumn()
        Me.pbt_rev = New NTSGridColumn()
        Me.pbt_descr = New NTSGridColumn()
        Me.pbt_note = New NTSGridColumn()
        Me.bu_codcena = New NTSGridColumn()
        Me.xx_codcena = New NTSGridColumn()
        Me.bu_commeca = New NTSGridColumn()
        Me.xx_commeca = New NTSGridColumn()
        Me.bu_codcfam = New NTSGridColumn()
        Me.xx_codcfam = New NTSGridColumn()
        Me.bu_coddivi = New NTSGridColumn()
        Me.xx_coddivi = New NTSGridColumn()
        Me.bu_codstab = New NTSGridColumn()
        Me.xx_codstab = New NTSGridColumn()
        Me.bu_codcli = New NTSGridColumn()
        Me.xx_codcli = New NTSGridColumn()
        Me.bu_codart = New NTSGridColumn()
        Me.xx_codart = New NTSGridColumn()
        Me.bu_fase = New NTSGridColumn()
        Me.xx_fase = New NTSGridColumn()
        Me.bu_coddicv = New NTSGridColumn()
        Me.xx_coddicv = New NTSGridColumn()
        Me.pnTop = New NTSPanel()
        Me.ckNoCongelate = New NTSCheckBox()
        Me.pnStr = New NTSPanel()
        Me.edStr = New NTSTextBoxStr()
        Me.lbStr = New NTSLabel()
        Me.pnNum = New NTSPanel()
        Me.edNum = New NTSTextBoxNum()
        Me.lbNum = New NTSLabel()
        Me.edPbt_descr = New NTSTextBoxStr()
        Me.lbPbt_descr = New NTSLabel()
        Me.ckRevisione = New NTSCheckBox()
        Me.cmdRicerca = New NTSButton()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.ckNoCongelate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnStr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnStr.SuspendLayout()
        CType(Me.edStr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnNum.SuspendLayout()
        CType(Me.edNum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.frmPopup.Location = New System.Drawing.Point(0, 25)
        '
        'frmAuto
        '
        Me.frmAuto.Appearance.BackColor = System.Drawing.Color.Black
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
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
        Me.lbXx_coddica.Tooltip = ""
        Me.lbXx_coddica.UseMnemonic = False
        '
        'edPbt_coddica
        '
        Me.edPbt_coddica.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPbt_coddica.Location = New System.Drawing.Point(128, 91)
        Me.edPbt_coddica.Name = "edPbt_coddica"
        Me.edPbt_coddica.NTSDbField = ""
        Me.edPbt_coddica.NTSForzaVisZoom = False
        Me.edPbt_coddica.NTSOldValue = ""
        Me.edPbt_coddica.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPbt_coddica.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPbt_coddica.Properties.AutoHeight = False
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
        Me.lbPbt_coddica.Tooltip = ""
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
        Me.edPbt_codgrua.Properties.AutoHeight = False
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
        Me.edPbt_codtcdc.Properties.AutoHeight = False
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
        Me.lbPbt_codgrua.Tooltip = ""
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
        Me.lbPbt_codtcdc.Tooltip = ""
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
        Me.lbXx_codtcdc.Tooltip = ""
        Me.lbXx_codtcdc.UseMnemonic = False
        '
        'edPbt_rev
        '
        Me.edPbt_rev.Cursor = System.Windows.Forms.Cursors.Hand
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
        Me.edPbt_rev.Properties.AutoHeight = False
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
        Me.lbPbt_escompg.Tooltip = ""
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
        Me.lbPbt_tipork.Tooltip = ""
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
        Me.lbXx_codgrua.Tooltip = ""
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
        Me.lbXx_escompg.Tooltip = ""
        Me.lbXx_escompg.UseMnemonic = False
        '
        'cbPbt_tipork
        '
        Me.cbPbt_tipork.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPbt_tipork.DataSource = Nothing
        Me.cbPbt_tipork.DisplayMember = ""
        Me.cbPbt_tipork.Location = New System.Drawing.Point(128, 3)
        Me.cbPbt_tipork.Name = "cbPbt_tipork"
        Me.cbPbt_tipork.NTSDbField = ""
        Me.cbPbt_tipork.Properties.AutoHeight = False
        Me.cbPbt_tipork.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPbt_tipork.Properties.DropDownRows = 30
        Me.cbPbt_tipork.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPbt_tipork.SelectedValue = ""
        Me.cbPbt_tipork.Size = New System.Drawing.Size(154, 20)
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
        Me.edPbt_escompg.Properties.AutoHeight = False
        Me.edPbt_escompg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPbt_escompg.Properties.MaxLength = 65536
        Me.edPbt_escompg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPbt_escompg.Size = New System.Drawing.Size(74, 20)
        Me.edPbt_escompg.TabIndex = 552
        '
        'cmdConferma
        '
        Me.cmdConferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConferma.ImagePath = ""
        Me.cmdConferma.ImageText = ""
        Me.cmdConferma.Location = New System.Drawing.Point(717, 35)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.NTSContextMenu = Nothing
        Me.cmdConferma.Size = New System.Drawing.Size(75, 23)
        Me.cmdConferma.TabIndex = 562
        Me.cmdConferma.Text = "Conferma"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnulla.ImagePath = ""
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(717, 64)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.NTSContextMenu = Nothing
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
        Me.pnLeft.Controls.Add(Me.pnTop)
        Me.pnLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnLeft.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnLeft.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnLeft.Name = "pnLeft"
        Me.pnLeft.NTSActiveTrasparency = True
        Me.pnLeft.Size = New System.Drawing.Size(710, 411)
        Me.pnLeft.TabIndex = 564
        Me.pnLeft.Text = "NtsPanel1"
        '
        'grSchb
        '
        Me.grSchb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grSchb.EmbeddedNavigator.Name = ""
        Me.grSchb.Location = New System.Drawing.Point(0, 162)
        Me.grSchb.MainView = Me.grvSchb
        Me.grSchb.Name = "grSchb"
        Me.grSchb.Size = New System.Drawing.Size(710, 249)
        Me.grSchb.TabIndex = 562
        Me.grSchb.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvSchb})
        '
        'grvSchb
        '
        Me.grvSchb.ActiveFilterEnabled = False
        Me.grvSchb.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.pbt_codgrua, Me.xx_codgrua, Me.pbt_tipork, Me.pbt_coddica, Me.xx_coddica, Me.pbt_codtcdc, Me.xx_codtcdc, Me.pbt_escompg, Me.xx_escompg, Me.pbt_rev, Me.pbt_descr, Me.pbt_note, Me.bu_codcena, Me.xx_codcena, Me.bu_commeca, Me.xx_commeca, Me.bu_codcfam, Me.xx_codcfam, Me.bu_coddivi, Me.xx_coddivi, Me.bu_codstab, Me.xx_codstab, Me.bu_codcli, Me.xx_codcli, Me.bu_codart, Me.xx_codart, Me.bu_fase, Me.xx_fase, Me.bu_coddicv, Me.xx_coddicv})
        Me.grvSchb.Enabled = False
        Me.grvSchb.GridControl = Me.grSchb
        Me.grvSchb.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvSchb.MinRowHeight = 14
        Me.grvSchb.Name = "grvSchb"
        Me.grvSchb.NTSAllowDelete = True
        Me.grvSchb.NTSAllowInsert = True
        Me.grvSchb.NTSAllowUpdate = True
        Me.grvSchb.NTSMenuContext = Nothing
        Me.grvSchb.OptionsBehavior.Editable = False
        Me.grvSchb.OptionsCustomization.AllowRowSizing = True
        Me.grvSchb.OptionsFilter.AllowFilterEditor = False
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
        Me.pbt_tipork.VisibleIndex = 0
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
        Me.pbt_coddica.VisibleIndex = 1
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
        Me.xx_coddica.VisibleIndex = 2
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
        Me.pbt_codtcdc.VisibleIndex = 3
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
        Me.xx_codtcdc.VisibleIndex = 4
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
        Me.pbt_escompg.VisibleIndex = 5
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
        Me.xx_escompg.VisibleIndex = 6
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
        Me.pbt_rev.VisibleIndex = 7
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
        Me.pbt_descr.VisibleIndex = 8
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
        Me.pbt_note.VisibleIndex = 9
        '
        'bu_codcena
        '
        Me.bu_codcena.AppearanceCell.Options.UseBackColor = True
        Me.bu_codcena.AppearanceCell.Options.UseTextOptions = True
        Me.bu_codcena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bu_codcena.Caption = "Centro"
        Me.bu_codcena.Enabled = True
        Me.bu_codcena.FieldName = "bu_codcena"
        Me.bu_codcena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bu_codcena.Name = "bu_codcena"
        Me.bu_codcena.NTSRepositoryComboBox = Nothing
        Me.bu_codcena.NTSRepositoryItemCheck = Nothing
        Me.bu_codcena.NTSRepositoryItemMemo = Nothing
        Me.bu_codcena.NTSRepositoryItemText = Nothing
        Me.bu_codcena.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bu_codcena.OptionsFilter.AllowFilter = False
        Me.bu_codcena.Visible = True
        Me.bu_codcena.VisibleIndex = 10
        '
        'xx_codcena
        '
        Me.xx_codcena.AppearanceCell.Options.UseBackColor = True
        Me.xx_codcena.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codcena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codcena.Caption = "Descr. Centro"
        Me.xx_codcena.Enabled = True
        Me.xx_codcena.FieldName = "xx_codcena"
        Me.xx_codcena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codcena.Name = "xx_codcena"
        Me.xx_codcena.NTSRepositoryComboBox = Nothing
        Me.xx_codcena.NTSRepositoryItemCheck = Nothing
        Me.xx_codcena.NTSRepositoryItemMemo = Nothing
        Me.xx_codcena.NTSRepositoryItemText = Nothing
        Me.xx_codcena.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codcena.OptionsFilter.AllowFilter = False
        Me.xx_codcena.Visible = True
        Me.xx_codcena.VisibleIndex = 11
        '
        'bu_commeca
        '
        Me.bu_commeca.AppearanceCell.Options.UseBackColor = True
        Me.bu_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.bu_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bu_commeca.Caption = "Commessa"
        Me.bu_commeca.Enabled = True
        Me.bu_commeca.FieldName = "bu_commeca"
        Me.bu_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bu_commeca.Name = "bu_commeca"
        Me.bu_commeca.NTSRepositoryComboBox = Nothing
        Me.bu_commeca.NTSRepositoryItemCheck = Nothing
        Me.bu_commeca.NTSRepositoryItemMemo = Nothing
        Me.bu_commeca.NTSRepositoryItemText = Nothing
        Me.bu_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bu_commeca.OptionsFilter.AllowFilter = False
        Me.bu_commeca.Visible = True
        Me.bu_commeca.VisibleIndex = 12
        '
        'xx_commeca
        '
        Me.xx_commeca.AppearanceCell.Options.UseBackColor = True
        Me.xx_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.xx_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_commeca.Caption = "Descr. Commessa"
        Me.xx_commeca.Enabled = True
        Me.xx_commeca.FieldName = "xx_commeca"
        Me.xx_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_commeca.Name = "xx_commeca"
        Me.xx_commeca.NTSRepositoryComboBox = Nothing
        Me.xx_commeca.NTSRepositoryItemCheck = Nothing
        Me.xx_commeca.NTSRepositoryItemMemo = Nothing
        Me.xx_commeca.NTSRepositoryItemText = Nothing
        Me.xx_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_commeca.OptionsFilter.AllowFilter = False
        Me.xx_commeca.Visible = True
        Me.xx_commeca.VisibleIndex = 13
        '
        'bu_codcfam
        '
        Me.bu_codcfam.AppearanceCell.Options.UseBackColor = True
        Me.bu_codcfam.AppearanceCell.Options.UseTextOptions = True
        Me.bu_codcfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bu_codcfam.Caption = "Linea\Prodotto"
        Me.bu_codcfam.Enabled = True
        Me.bu_codcfam.FieldName = "bu_codcfam"
        Me.bu_codcfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bu_codcfam.Name = "bu_codcfam"
        Me.bu_codcfam.NTSRepositoryComboBox = Nothing
        Me.bu_codcfam.NTSRepositoryItemCheck = Nothing
        Me.bu_codcfam.NTSRepositoryItemMemo = Nothing
        Me.bu_codcfam.NTSRepositoryItemText = Nothing
        Me.bu_codcfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bu_codcfam.OptionsFilter.AllowFilter = False
        Me.bu_codcfam.Visible = True
        Me.bu_codcfam.VisibleIndex = 14
        '
        'xx_codcfam
        '
        Me.xx_codcfam.AppearanceCell.Options.UseBackColor = True
        Me.xx_codcfam.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codcfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codcfam.Caption = "Descr. Linea\Prodotto"
        Me.xx_codcfam.Enabled = True
        Me.xx_codcfam.FieldName = "xx_codcfam"
        Me.xx_codcfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codcfam.Name = "xx_codcfam"
        Me.xx_codcfam.NTSRepositoryComboBox = Nothing
        Me.xx_codcfam.NTSRepositoryItemCheck = Nothing
        Me.xx_codcfam.NTSRepositoryItemMemo = Nothing
        Me.xx_codcfam.NTSRepositoryItemText = Nothing
        Me.xx_codcfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codcfam.OptionsFilter.AllowFilter = False
        Me.xx_codcfam.Visible = True
        Me.xx_codcfam.VisibleIndex = 15
        '
        'bu_coddivi
        '
        Me.bu_coddivi.AppearanceCell.Options.UseBackColor = True
        Me.bu_coddivi.AppearanceCell.Options.UseTextOptions = True
        Me.bu_coddivi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bu_coddivi.Caption = "Divisione"
        Me.bu_coddivi.Enabled = True
        Me.bu_coddivi.FieldName = "bu_coddivi"
        Me.bu_coddivi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bu_coddivi.Name = "bu_coddivi"
        Me.bu_coddivi.NTSRepositoryComboBox = Nothing
        Me.bu_coddivi.NTSRepositoryItemCheck = Nothing
        Me.bu_coddivi.NTSRepositoryItemMemo = Nothing
        Me.bu_coddivi.NTSRepositoryItemText = Nothing
        Me.bu_coddivi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bu_coddivi.OptionsFilter.AllowFilter = False
        Me.bu_coddivi.Visible = True
        Me.bu_coddivi.VisibleIndex = 16
        '
        'xx_coddivi
        '
        Me.xx_coddivi.AppearanceCell.Options.UseBackColor = True
        Me.xx_coddivi.AppearanceCell.Options.UseTextOptions = True
        Me.xx_coddivi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_coddivi.Caption = "Descr. Divisione"
        Me.xx_coddivi.Enabled = True
        Me.xx_coddivi.FieldName = "xx_coddivi"
        Me.xx_coddivi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_coddivi.Name = "xx_coddivi"
        Me.xx_coddivi.NTSRepositoryComboBox = Nothing
        Me.xx_coddivi.NTSRepositoryItemCheck = Nothing
        Me.xx_coddivi.NTSRepositoryItemMemo = Nothing
        Me.xx_coddivi.NTSRepositoryItemText = Nothing
        Me.xx_coddivi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_coddivi.OptionsFilter.AllowFilter = False
        Me.xx_coddivi.Visible = True
        Me.xx_coddivi.VisibleIndex = 17
        '
        'bu_codstab
        '
        Me.bu_codstab.AppearanceCell.Options.UseBackColor = True
        Me.bu_codstab.AppearanceCell.Options.UseTextOptions = True
        Me.bu_codstab.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bu_codstab.Caption = "Stabilimento"
        Me.bu_codstab.Enabled = True
        Me.bu_codstab.FieldName = "bu_codstab"
        Me.bu_codstab.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bu_codstab.Name = "bu_codstab"
        Me.bu_codstab.NTSRepositoryComboBox = Nothing
        Me.bu_codstab.NTSRepositoryItemCheck = Nothing
        Me.bu_codstab.NTSRepositoryItemMemo = Nothing
        Me.bu_codstab.NTSRepositoryItemText = Nothing
        Me.bu_codstab.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bu_codstab.OptionsFilter.AllowFilter = False
        Me.bu_codstab.Visible = True
        Me.bu_codstab.VisibleIndex = 18
        '
        'xx_codstab
        '
        Me.xx_codstab.AppearanceCell.Options.UseBackColor = True
        Me.xx_codstab.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codstab.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codstab.Caption = "Descr. Stabilimento"
        Me.xx_codstab.Enabled = True
        Me.xx_codstab.FieldName = "xx_codstab"
        Me.xx_codstab.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codstab.Name = "xx_codstab"
        Me.xx_codstab.NTSRepositoryComboBox = Nothing
        Me.xx_codstab.NTSRepositoryItemCheck = Nothing
        Me.xx_codstab.NTSRepositoryItemMemo = Nothing
        Me.xx_codstab.NTSRepositoryItemText = Nothing
        Me.xx_codstab.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codstab.OptionsFilter.AllowFilter = False
        Me.xx_codstab.Visible = True
        Me.xx_codstab.VisibleIndex = 19
        '
        'bu_codcli
        '
        Me.bu_codcli.AppearanceCell.Options.UseBackColor = True
        Me.bu_codcli.AppearanceCell.Options.UseTextOptions = True
        Me.bu_codcli.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bu_codcli.Caption = "Cliente"
        Me.bu_codcli.Enabled = True
        Me.bu_codcli.FieldName = "bu_codcli"
        Me.bu_codcli.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bu_codcli.Name = "bu_codcli"
        Me.bu_codcli.NTSRepositoryComboBox = Nothing
        Me.bu_codcli.NTSRepositoryItemCheck = Nothing
        Me.bu_codcli.NTSRepositoryItemMemo = Nothing
        Me.bu_codcli.NTSRepositoryItemText = Nothing
        Me.bu_codcli.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bu_codcli.OptionsFilter.AllowFilter = False
        Me.bu_codcli.Visible = True
        Me.bu_codcli.VisibleIndex = 20
        '
        'xx_codcli
        '
        Me.xx_codcli.AppearanceCell.Options.UseBackColor = True
        Me.xx_codcli.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codcli.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codcli.Caption = "Descr. Cliente"
        Me.xx_codcli.Enabled = True
        Me.xx_codcli.FieldName = "xx_codcli"
        Me.xx_codcli.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codcli.Name = "xx_codcli"
        Me.xx_codcli.NTSRepositoryComboBox = Nothing
        Me.xx_codcli.NTSRepositoryItemCheck = Nothing
        Me.xx_codcli.NTSRepositoryItemMemo = Nothing
        Me.xx_codcli.NTSRepositoryItemText = Nothing
        Me.xx_codcli.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codcli.OptionsFilter.AllowFilter = False
        Me.xx_codcli.Visible = True
        Me.xx_codcli.VisibleIndex = 21
        '
        'bu_codart
        '
        Me.bu_codart.AppearanceCell.Options.UseBackColor = True
        Me.bu_codart.AppearanceCell.Options.UseTextOptions = True
        Me.bu_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bu_codart.Caption = "Articolo"
        Me.bu_codart.Enabled = True
        Me.bu_codart.FieldName = "bu_codart"
        Me.bu_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bu_codart.Name = "bu_codart"
        Me.bu_codart.NTSRepositoryComboBox = Nothing
        Me.bu_codart.NTSRepositoryItemCheck = Nothing
        Me.bu_codart.NTSRepositoryItemMemo = Nothing
        Me.bu_codart.NTSRepositoryItemText = Nothing
        Me.bu_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bu_codart.OptionsFilter.AllowFilter = False
        Me.bu_codart.Visible = True
        Me.bu_codart.VisibleIndex = 22
        '
        'xx_codart
        '
        Me.xx_codart.AppearanceCell.Options.UseBackColor = True
        Me.xx_codart.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codart.Caption = "Descr. Articolo"
        Me.xx_codart.Enabled = True
        Me.xx_codart.FieldName = "xx_codart"
        Me.xx_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codart.Name = "xx_codart"
        Me.xx_codart.NTSRepositoryComboBox = Nothing
        Me.xx_codart.NTSRepositoryItemCheck = Nothing
        Me.xx_codart.NTSRepositoryItemMemo = Nothing
        Me.xx_codart.NTSRepositoryItemText = Nothing
        Me.xx_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codart.OptionsFilter.AllowFilter = False
        Me.xx_codart.Visible = True
        Me.xx_codart.VisibleIndex = 23
        '
        'bu_fase
        '
        Me.bu_fase.AppearanceCell.Options.UseBackColor = True
        Me.bu_fase.AppearanceCell.Options.UseTextOptions = True
        Me.bu_fase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bu_fase.Caption = "Fase"
        Me.bu_fase.Enabled = True
        Me.bu_fase.FieldName = "bu_fase"
        Me.bu_fase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bu_fase.Name = "bu_fase"
        Me.bu_fase.NTSRepositoryComboBox = Nothing
        Me.bu_fase.NTSRepositoryItemCheck = Nothing
        Me.bu_fase.NTSRepositoryItemMemo = Nothing
        Me.bu_fase.NTSRepositoryItemText = Nothing
        Me.bu_fase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bu_fase.OptionsFilter.AllowFilter = False
        Me.bu_fase.Visible = True
        Me.bu_fase.VisibleIndex = 24
        '
        'xx_fase
        '
        Me.xx_fase.AppearanceCell.Options.UseBackColor = True
        Me.xx_fase.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_fase.Caption = "Descr. Fase"
        Me.xx_fase.Enabled = True
        Me.xx_fase.FieldName = "xx_fase"
        Me.xx_fase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fase.Name = "xx_fase"
        Me.xx_fase.NTSRepositoryComboBox = Nothing
        Me.xx_fase.NTSRepositoryItemCheck = Nothing
        Me.xx_fase.NTSRepositoryItemMemo = Nothing
        Me.xx_fase.NTSRepositoryItemText = Nothing
        Me.xx_fase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_fase.OptionsFilter.AllowFilter = False
        Me.xx_fase.Visible = True
        Me.xx_fase.VisibleIndex = 25
        '
        'bu_coddicv
        '
        Me.bu_coddicv.AppearanceCell.Options.UseBackColor = True
        Me.bu_coddicv.AppearanceCell.Options.UseTextOptions = True
        Me.bu_coddicv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bu_coddicv.Caption = "Valore Agg. Budget"
        Me.bu_coddicv.Enabled = True
        Me.bu_coddicv.FieldName = "bu_coddicv"
        Me.bu_coddicv.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bu_coddicv.Name = "bu_coddicv"
        Me.bu_coddicv.NTSRepositoryComboBox = Nothing
        Me.bu_coddicv.NTSRepositoryItemCheck = Nothing
        Me.bu_coddicv.NTSRepositoryItemMemo = Nothing
        Me.bu_coddicv.NTSRepositoryItemText = Nothing
        Me.bu_coddicv.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bu_coddicv.OptionsFilter.AllowFilter = False
        Me.bu_coddicv.Visible = True
        Me.bu_coddicv.VisibleIndex = 26
        '
        'xx_coddicv
        '
        Me.xx_coddicv.AppearanceCell.Options.UseBackColor = True
        Me.xx_coddicv.AppearanceCell.Options.UseTextOptions = True
        Me.xx_coddicv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_coddicv.Caption = "Descr. Val. Agg. Budget"
        Me.xx_coddicv.Enabled = True
        Me.xx_coddicv.FieldName = "xx_coddicv"
        Me.xx_coddicv.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_coddicv.Name = "xx_coddicv"
        Me.xx_coddicv.NTSRepositoryComboBox = Nothing
        Me.xx_coddicv.NTSRepositoryItemCheck = Nothing
        Me.xx_coddicv.NTSRepositoryItemMemo = Nothing
        Me.xx_coddicv.NTSRepositoryItemText = Nothing
        Me.xx_coddicv.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_coddicv.OptionsFilter.AllowFilter = False
        Me.xx_coddicv.Visible = True
        Me.xx_coddicv.VisibleIndex = 27
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.ckNoCongelate)
        Me.pnTop.Controls.Add(Me.pnStr)
        Me.pnTop.Controls.Add(Me.pnNum)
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
        Me.pnTop.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTop.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTop.Name = "pnTop"
        Me.pnTop.NTSActiveTrasparency = True
        Me.pnTop.Size = New System.Drawing.Size(710, 162)
        Me.pnTop.TabIndex = 564
        Me.pnTop.Text = "NtsPanel1"
        '
        'ckNoCongelate
        '
        Me.ckNoCongelate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNoCongelate.EditValue = True
        Me.ckNoCongelate.Location = New System.Drawing.Point(208, 114)
        Me.ckNoCongelate.Name = "ckNoCongelate"
        Me.ckNoCongelate.NTSCheckValue = "S"
        Me.ckNoCongelate.NTSUnCheckValue = "N"
        Me.ckNoCongelate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNoCongelate.Properties.Appearance.Options.UseBackColor = True
        Me.ckNoCongelate.Properties.AutoHeight = False
        Me.ckNoCongelate.Properties.Caption = "Non visualizzare le revisioni bloccate\congelate"
        Me.ckNoCongelate.Size = New System.Drawing.Size(250, 19)
        Me.ckNoCongelate.TabIndex = 572
        '
        'pnStr
        '
        Me.pnStr.AllowDrop = True
        Me.pnStr.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnStr.Appearance.Options.UseBackColor = True
        Me.pnStr.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnStr.Controls.Add(Me.edStr)
        Me.pnStr.Controls.Add(Me.lbStr)
        Me.pnStr.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnStr.Location = New System.Drawing.Point(503, 111)
        Me.pnStr.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnStr.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnStr.Name = "pnStr"
        Me.pnStr.NTSActiveTrasparency = True
        Me.pnStr.Size = New System.Drawing.Size(200, 22)
        Me.pnStr.TabIndex = 571
        Me.pnStr.Text = "NtsPanel1"
        Me.pnStr.Visible = False
        '
        'edStr
        '
        Me.edStr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edStr.Location = New System.Drawing.Point(1, 1)
        Me.edStr.Name = "edStr"
        Me.edStr.NTSDbField = ""
        Me.edStr.NTSForzaVisZoom = False
        Me.edStr.NTSOldValue = ""
        Me.edStr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edStr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edStr.Properties.AutoHeight = False
        Me.edStr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edStr.Properties.MaxLength = 65536
        Me.edStr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edStr.Size = New System.Drawing.Size(80, 20)
        Me.edStr.TabIndex = 566
        '
        'lbStr
        '
        Me.lbStr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbStr.BackColor = System.Drawing.Color.Transparent
        Me.lbStr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbStr.Location = New System.Drawing.Point(84, 1)
        Me.lbStr.Name = "lbStr"
        Me.lbStr.NTSDbField = ""
        Me.lbStr.Size = New System.Drawing.Size(113, 20)
        Me.lbStr.TabIndex = 569
        Me.lbStr.Tooltip = ""
        Me.lbStr.UseMnemonic = False
        '
        'pnNum
        '
        Me.pnNum.AllowDrop = True
        Me.pnNum.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnNum.Appearance.Options.UseBackColor = True
        Me.pnNum.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnNum.Controls.Add(Me.edNum)
        Me.pnNum.Controls.Add(Me.lbNum)
        Me.pnNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnNum.Location = New System.Drawing.Point(285, 2)
        Me.pnNum.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnNum.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnNum.Name = "pnNum"
        Me.pnNum.NTSActiveTrasparency = True
        Me.pnNum.Size = New System.Drawing.Size(421, 22)
        Me.pnNum.TabIndex = 570
        Me.pnNum.Text = "NtsPanel1"
        Me.pnNum.Visible = False
        '
        'edNum
        '
        Me.edNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNum.EditValue = "0"
        Me.edNum.Location = New System.Drawing.Point(1, 1)
        Me.edNum.Name = "edNum"
        Me.edNum.NTSDbField = ""
        Me.edNum.NTSFormat = "0"
        Me.edNum.NTSForzaVisZoom = False
        Me.edNum.NTSOldValue = ""
        Me.edNum.Properties.Appearance.Options.UseTextOptions = True
        Me.edNum.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNum.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNum.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNum.Properties.AutoHeight = False
        Me.edNum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNum.Properties.MaxLength = 65536
        Me.edNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNum.Size = New System.Drawing.Size(80, 20)
        Me.edNum.TabIndex = 567
        '
        'lbNum
        '
        Me.lbNum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbNum.BackColor = System.Drawing.Color.Transparent
        Me.lbNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbNum.Location = New System.Drawing.Point(84, 1)
        Me.lbNum.Name = "lbNum"
        Me.lbNum.NTSDbField = ""
        Me.lbNum.Size = New System.Drawing.Size(334, 20)
        Me.lbNum.TabIndex = 568
        Me.lbNum.Tooltip = ""
        Me.lbNum.UseMnemonic = False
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
        Me.edPbt_descr.Properties.AutoHeight = False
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
        Me.lbPbt_descr.Tooltip = ""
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
        Me.ckRevisione.Properties.AutoHeight = False
        Me.ckRevisione.Properties.Caption = "Revisione"
        Me.ckRevisione.Size = New System.Drawing.Size(79, 19)
        Me.ckRevisione.TabIndex = 563
        '
        'cmdRicerca
        '
        Me.cmdRicerca.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRicerca.ImagePath = ""
        Me.cmdRicerca.ImageText = ""
        Me.cmdRicerca.Location = New System.Drawing.Point(717, 6)
        Me.cmdRicerca.Name = "cmdRicerca"
        Me.cmdRicerca.NTSContextMenu = Nothing
        Me.cmdRicerca.Size = New System.Drawing.Size(75, 23)
        Me.cmdRicerca.TabIndex = 565
        Me.cmdRicerca.Text = "Ricerca"
        '
        'FRMCXSESC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 411)
        Me.Controls.Add(Me.cmdRicerca)
        Me.Controls.Add(Me.pnLeft)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.cmdConferma)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMCXSESC"
        Me.Text = "SELEZIONE SCHEMA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        CType(Me.ckNoCongelate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnStr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnStr.ResumeLayout(False)
        CType(Me.edStr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnNum.ResumeLayout(False)
        CType(Me.edNum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPbt_descr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckRevisione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
