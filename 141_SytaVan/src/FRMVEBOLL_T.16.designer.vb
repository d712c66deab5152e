Partial Class FRMVEBOLL_T
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponentPart14()
        '
        'fmBanca
        '
        Me.fmBanca.Text = "Banca d'appoggio"
        '
        'ckEt_autpag
        '
        Me.ckEt_autpag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ckEt_autpag.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_autpag.Location = New System.Drawing.Point(231, 69)
        Me.ckEt_autpag.Name = "ckEt_autpag"
        Me.ckEt_autpag.NTSCheckValue = "S"
        Me.ckEt_autpag.NTSUnCheckValue = "N"
        Me.ckEt_autpag.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_autpag.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_autpag.Properties.AutoHeight = False
        Me.ckEt_autpag.Properties.Caption = "Aut. pag."
        Me.ckEt_autpag.Size = New System.Drawing.Size(74, 19)
        Me.ckEt_autpag.TabIndex = 54
        '
        'lbXx_codbanc
        '
        Me.lbXx_codbanc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_codbanc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codbanc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codbanc.Location = New System.Drawing.Point(144, 66)
        Me.lbXx_codbanc.Name = "lbXx_codbanc"
        Me.lbXx_codbanc.NTSDbField = ""
        Me.lbXx_codbanc.Size = New System.Drawing.Size(81, 20)
        Me.lbXx_codbanc.TabIndex = 53
        Me.lbXx_codbanc.Tooltip = ""
        Me.lbXx_codbanc.UseMnemonic = False
        '
        'edEt_codbanc
        '
        Me.edEt_codbanc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edEt_codbanc.EditValue = "0"
        Me.edEt_codbanc.Location = New System.Drawing.Point(88, 66)
        Me.edEt_codbanc.Name = "edEt_codbanc"
        Me.edEt_codbanc.NTSDbField = ""
        Me.edEt_codbanc.NTSFormat = "0"
        Me.edEt_codbanc.NTSForzaVisZoom = False
        Me.edEt_codbanc.NTSOldValue = ""
        Me.edEt_codbanc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codbanc.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codbanc.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codbanc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codbanc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codbanc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codbanc.Properties.AutoHeight = False
        Me.edEt_codbanc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codbanc.Properties.MaxLength = 65536
        Me.edEt_codbanc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codbanc.Size = New System.Drawing.Size(52, 20)
        Me.edEt_codbanc.TabIndex = 52
        '
        'lbEt_codbanc
        '
        Me.lbEt_codbanc.AutoSize = True
        Me.lbEt_codbanc.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codbanc.Location = New System.Drawing.Point(7, 69)
        Me.lbEt_codbanc.Name = "lbEt_codbanc"
        Me.lbEt_codbanc.NTSDbField = ""
        Me.lbEt_codbanc.Size = New System.Drawing.Size(55, 13)
        Me.lbEt_codbanc.TabIndex = 51
        Me.lbEt_codbanc.Text = "Ns. Banca"
        Me.lbEt_codbanc.Tooltip = ""
        Me.lbEt_codbanc.UseMnemonic = False
        '
        'edEt_banc2
        '
        Me.edEt_banc2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edEt_banc2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_banc2.EditValue = ""
        Me.edEt_banc2.Location = New System.Drawing.Point(144, 44)
        Me.edEt_banc2.Name = "edEt_banc2"
        Me.edEt_banc2.NTSDbField = ""
        Me.edEt_banc2.NTSForzaVisZoom = False
        Me.edEt_banc2.NTSOldValue = ""
        Me.edEt_banc2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_banc2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_banc2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_banc2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_banc2.Properties.AutoHeight = False
        Me.edEt_banc2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_banc2.Properties.MaxLength = 65536
        Me.edEt_banc2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_banc2.Size = New System.Drawing.Size(161, 20)
        Me.edEt_banc2.TabIndex = 50
        '
        'edEt_banc1
        '
        Me.edEt_banc1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edEt_banc1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_banc1.EditValue = ""
        Me.edEt_banc1.Location = New System.Drawing.Point(144, 22)
        Me.edEt_banc1.Name = "edEt_banc1"
        Me.edEt_banc1.NTSDbField = ""
        Me.edEt_banc1.NTSForzaVisZoom = False
        Me.edEt_banc1.NTSOldValue = ""
        Me.edEt_banc1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_banc1.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_banc1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_banc1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_banc1.Properties.AutoHeight = False
        Me.edEt_banc1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_banc1.Properties.MaxLength = 65536
        Me.edEt_banc1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_banc1.Size = New System.Drawing.Size(161, 20)
        Me.edEt_banc1.TabIndex = 49
        '
        'edEt_cab
        '
        Me.edEt_cab.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_cab.EditValue = "0"
        Me.edEt_cab.Location = New System.Drawing.Point(88, 44)
        Me.edEt_cab.Name = "edEt_cab"
        Me.edEt_cab.NTSDbField = ""
        Me.edEt_cab.NTSFormat = "0"
        Me.edEt_cab.NTSForzaVisZoom = False
        Me.edEt_cab.NTSOldValue = ""
        Me.edEt_cab.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_cab.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_cab.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_cab.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_cab.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_cab.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_cab.Properties.AutoHeight = False
        Me.edEt_cab.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_cab.Properties.MaxLength = 65536
        Me.edEt_cab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_cab.Size = New System.Drawing.Size(52, 20)
        Me.edEt_cab.TabIndex = 48
        '
        'edEt_abi
        '
        Me.edEt_abi.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_abi.EditValue = "0"
        Me.edEt_abi.Location = New System.Drawing.Point(88, 22)
        Me.edEt_abi.Name = "edEt_abi"
        Me.edEt_abi.NTSDbField = ""
        Me.edEt_abi.NTSFormat = "0"
        Me.edEt_abi.NTSForzaVisZoom = False
        Me.edEt_abi.NTSOldValue = ""
        Me.edEt_abi.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_abi.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_abi.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_abi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_abi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_abi.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_abi.Properties.AutoHeight = False
        Me.edEt_abi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_abi.Properties.MaxLength = 65536
        Me.edEt_abi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_abi.Size = New System.Drawing.Size(52, 20)
        Me.edEt_abi.TabIndex = 47
        '
        'lbEt_cab
        '
        Me.lbEt_cab.AutoSize = True
        Me.lbEt_cab.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_cab.Location = New System.Drawing.Point(7, 47)
        Me.lbEt_cab.Name = "lbEt_cab"
        Me.lbEt_cab.NTSDbField = ""
        Me.lbEt_cab.Size = New System.Drawing.Size(26, 13)
        Me.lbEt_cab.TabIndex = 6
        Me.lbEt_cab.Text = "Cab"
        Me.lbEt_cab.Tooltip = ""
        Me.lbEt_cab.UseMnemonic = False
        '
        'lbEt_abi
        '
        Me.lbEt_abi.AutoSize = True
        Me.lbEt_abi.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_abi.Location = New System.Drawing.Point(7, 25)
        Me.lbEt_abi.Name = "lbEt_abi"
        Me.lbEt_abi.NTSDbField = ""
        Me.lbEt_abi.Size = New System.Drawing.Size(22, 13)
        Me.lbEt_abi.TabIndex = 5
        Me.lbEt_abi.Text = "Abi"
        Me.lbEt_abi.Tooltip = ""
        Me.lbEt_abi.UseMnemonic = False
        '
        'fmCa
        '
        Me.fmCa.AllowDrop = True
        Me.fmCa.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmCa.Appearance.Options.UseBackColor = True
        Me.fmCa.Controls.Add(Me.lbXx_codcli)
        Me.fmCa.Controls.Add(Me.edEt_codcli)
        Me.fmCa.Controls.Add(Me.lbEt_codcli)
        Me.fmCa.Controls.Add(Me.lbXx_coddivi)
        Me.fmCa.Controls.Add(Me.edEt_coddivi)
        Me.fmCa.Controls.Add(Me.lbEt_coddivi)
        Me.fmCa.Controls.Add(Me.edEt_subcommeca)
        Me.fmCa.Controls.Add(Me.lbXx_commeca)
        Me.fmCa.Controls.Add(Me.lbXx_codcena)
        Me.fmCa.Controls.Add(Me.edEt_codcena)
        Me.fmCa.Controls.Add(Me.edEt_commeca)
        Me.fmCa.Controls.Add(Me.lbEt_codcena)
        Me.fmCa.Controls.Add(Me.lbEt_commeca)
        Me.fmCa.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmCa.Location = New System.Drawing.Point(3, 99)
        Me.fmCa.Name = "fmCa"
        Me.fmCa.Size = New System.Drawing.Size(564, 116)
        Me.fmCa.TabIndex = 8
        Me.fmCa.Text = "Contabilità industriale"
        '
        'lbXx_codcli
        '
        Me.lbXx_codcli.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_codcli.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcli.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcli.Location = New System.Drawing.Point(174, 90)
        Me.lbXx_codcli.Name = "lbXx_codcli"
        Me.lbXx_codcli.NTSDbField = ""
        Me.lbXx_codcli.Size = New System.Drawing.Size(379, 20)
        Me.lbXx_codcli.TabIndex = 63
        Me.lbXx_codcli.Tooltip = ""
        Me.lbXx_codcli.UseMnemonic = False
        '
        'edEt_codcli
        '
        Me.edEt_codcli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codcli.EditValue = "0"
        Me.edEt_codcli.Location = New System.Drawing.Point(88, 90)
        Me.edEt_codcli.Name = "edEt_codcli"
        Me.edEt_codcli.NTSDbField = ""
        Me.edEt_codcli.NTSFormat = "0"
        Me.edEt_codcli.NTSForzaVisZoom = False
        Me.edEt_codcli.NTSOldValue = ""
        Me.edEt_codcli.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codcli.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codcli.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codcli.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codcli.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codcli.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codcli.Properties.AutoHeight = False
        Me.edEt_codcli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codcli.Properties.MaxLength = 65536
        Me.edEt_codcli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codcli.Size = New System.Drawing.Size(83, 20)
        Me.edEt_codcli.TabIndex = 62
        '
        'lbEt_codcli
        '
        Me.lbEt_codcli.AutoSize = True
        Me.lbEt_codcli.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codcli.Location = New System.Drawing.Point(4, 91)
        Me.lbEt_codcli.Name = "lbEt_codcli"
        Me.lbEt_codcli.NTSDbField = ""
        Me.lbEt_codcli.Size = New System.Drawing.Size(61, 13)
        Me.lbEt_codcli.TabIndex = 61
        Me.lbEt_codcli.Text = "Cliente C/A"
        Me.lbEt_codcli.Tooltip = ""
        Me.lbEt_codcli.UseMnemonic = False
        '
        'lbXx_coddivi
        '
        Me.lbXx_coddivi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_coddivi.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_coddivi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_coddivi.Location = New System.Drawing.Point(144, 66)
        Me.lbXx_coddivi.Name = "lbXx_coddivi"
        Me.lbXx_coddivi.NTSDbField = ""
        Me.lbXx_coddivi.Size = New System.Drawing.Size(409, 20)
        Me.lbXx_coddivi.TabIndex = 60
        Me.lbXx_coddivi.Tooltip = ""
        Me.lbXx_coddivi.UseMnemonic = False
        '
        'edEt_coddivi
        '
        Me.edEt_coddivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_coddivi.EditValue = "0"
        Me.edEt_coddivi.Location = New System.Drawing.Point(88, 66)
        Me.edEt_coddivi.Name = "edEt_coddivi"
        Me.edEt_coddivi.NTSDbField = ""
        Me.edEt_coddivi.NTSFormat = "0"
        Me.edEt_coddivi.NTSForzaVisZoom = False
        Me.edEt_coddivi.NTSOldValue = ""
        Me.edEt_coddivi.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_coddivi.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_coddivi.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_coddivi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_coddivi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_coddivi.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_coddivi.Properties.AutoHeight = False
        Me.edEt_coddivi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_coddivi.Properties.MaxLength = 65536
        Me.edEt_coddivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_coddivi.Size = New System.Drawing.Size(52, 20)
        Me.edEt_coddivi.TabIndex = 59
        '
        'lbEt_coddivi
        '
        Me.lbEt_coddivi.AutoSize = True
        Me.lbEt_coddivi.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_coddivi.Location = New System.Drawing.Point(4, 67)
        Me.lbEt_coddivi.Name = "lbEt_coddivi"
        Me.lbEt_coddivi.NTSDbField = ""
        Me.lbEt_coddivi.Size = New System.Drawing.Size(49, 13)
        Me.lbEt_coddivi.TabIndex = 58
        Me.lbEt_coddivi.Text = "Divisione"
        Me.lbEt_coddivi.Tooltip = ""
        Me.lbEt_coddivi.UseMnemonic = False
        '
        'edEt_subcommeca
        '
        Me.edEt_subcommeca.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_subcommeca.EditValue = ""
        Me.edEt_subcommeca.Location = New System.Drawing.Point(174, 21)
        Me.edEt_subcommeca.Name = "edEt_subcommeca"
        Me.edEt_subcommeca.NTSDbField = ""
        Me.edEt_subcommeca.NTSForzaVisZoom = False
        Me.edEt_subcommeca.NTSOldValue = ""
        Me.edEt_subcommeca.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_subcommeca.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_subcommeca.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_subcommeca.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_subcommeca.Properties.AutoHeight = False
        Me.edEt_subcommeca.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_subcommeca.Properties.MaxLength = 65536
        Me.edEt_subcommeca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_subcommeca.Size = New System.Drawing.Size(36, 20)
        Me.edEt_subcommeca.TabIndex = 57
        '
        'lbXx_commeca
        '
        Me.lbXx_commeca.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_commeca.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_commeca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_commeca.Location = New System.Drawing.Point(216, 21)
        Me.lbXx_commeca.Name = "lbXx_commeca"
        Me.lbXx_commeca.NTSDbField = ""
        Me.lbXx_commeca.Size = New System.Drawing.Size(337, 20)
        Me.lbXx_commeca.TabIndex = 55
        Me.lbXx_commeca.Tooltip = ""
        Me.lbXx_commeca.UseMnemonic = False
        '
        'lbXx_codcena
        '
        Me.lbXx_codcena.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_codcena.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcena.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcena.Location = New System.Drawing.Point(144, 43)
        Me.lbXx_codcena.Name = "lbXx_codcena"
        Me.lbXx_codcena.NTSDbField = ""
        Me.lbXx_codcena.Size = New System.Drawing.Size(409, 20)
        Me.lbXx_codcena.TabIndex = 53
        Me.lbXx_codcena.Tooltip = ""
        Me.lbXx_codcena.UseMnemonic = False
        '
        'edEt_codcena
        '
        Me.edEt_codcena.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codcena.EditValue = "0"
        Me.edEt_codcena.Location = New System.Drawing.Point(88, 43)
        Me.edEt_codcena.Name = "edEt_codcena"
        Me.edEt_codcena.NTSDbField = ""
        Me.edEt_codcena.NTSFormat = "0"
        Me.edEt_codcena.NTSForzaVisZoom = False
        Me.edEt_codcena.NTSOldValue = ""
        Me.edEt_codcena.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codcena.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codcena.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codcena.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codcena.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codcena.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codcena.Properties.AutoHeight = False
        Me.edEt_codcena.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codcena.Properties.MaxLength = 65536
        Me.edEt_codcena.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codcena.Size = New System.Drawing.Size(52, 20)
        Me.edEt_codcena.TabIndex = 51
        '
        'edEt_commeca
        '
        Me.edEt_commeca.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_commeca.EditValue = "0"
        Me.edEt_commeca.Location = New System.Drawing.Point(88, 21)
        Me.edEt_commeca.Name = "edEt_commeca"
        Me.edEt_commeca.NTSDbField = ""
        Me.edEt_commeca.NTSFormat = "0"
        Me.edEt_commeca.NTSForzaVisZoom = False
        Me.edEt_commeca.NTSOldValue = ""
        Me.edEt_commeca.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_commeca.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_commeca.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_commeca.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_commeca.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_commeca.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_commeca.Properties.AutoHeight = False
        Me.edEt_commeca.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_commeca.Properties.MaxLength = 65536
        Me.edEt_commeca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_commeca.Size = New System.Drawing.Size(83, 20)
        Me.edEt_commeca.TabIndex = 47
        '
        'lbEt_codcena
        '
        Me.lbEt_codcena.AutoSize = True
        Me.lbEt_codcena.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codcena.Location = New System.Drawing.Point(4, 46)
        Me.lbEt_codcena.Name = "lbEt_codcena"
        Me.lbEt_codcena.NTSDbField = ""
        Me.lbEt_codcena.Size = New System.Drawing.Size(40, 13)
        Me.lbEt_codcena.TabIndex = 7
        Me.lbEt_codcena.Text = "Centro"
        Me.lbEt_codcena.Tooltip = ""
        Me.lbEt_codcena.UseMnemonic = False
        '
        'lbEt_commeca
        '
        Me.lbEt_commeca.AutoSize = True
        Me.lbEt_commeca.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_commeca.Location = New System.Drawing.Point(4, 24)
        Me.lbEt_commeca.Name = "lbEt_commeca"
        Me.lbEt_commeca.NTSDbField = ""
        Me.lbEt_commeca.Size = New System.Drawing.Size(88, 13)
        Me.lbEt_commeca.TabIndex = 6
        Me.lbEt_commeca.Text = "Commessa/subc."
        Me.lbEt_commeca.Tooltip = ""
        Me.lbEt_commeca.UseMnemonic = False
        '
        'pnDatiTesta1
        '
        Me.pnDatiTesta1.AllowDrop = True
        Me.pnDatiTesta1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDatiTesta1.Appearance.Options.UseBackColor = True
        Me.pnDatiTesta1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDatiTesta1.Controls.Add(Me.lbet_datdoc)
        Me.pnDatiTesta1.Controls.Add(Me.edet_datdoc)
        Me.pnDatiTesta1.Controls.Add(Me.lbXx_coddest)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_conto)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_conto)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_coddest)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_coddest)
        Me.pnDatiTesta1.Controls.Add(Me.lbXx_conto)
        Me.pnDatiTesta1.Controls.Add(Me.lbXx_tipobf)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_tipobf)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_tipobf)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_riferim)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_riferim)
        Me.pnDatiTesta1.Controls.Add(Me.lbXx_codagen)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_codagen)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_codagen)
        Me.pnDatiTesta1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDatiTesta1.Location = New System.Drawing.Point(0, 0)
        Me.pnDatiTesta1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnDatiTesta1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnDatiTesta1.Name = "pnDatiTesta1"
        Me.pnDatiTesta1.NTSActiveTrasparency = True
        Me.pnDatiTesta1.Size = New System.Drawing.Size(570, 178)
        Me.pnDatiTesta1.TabIndex = 68
        Me.pnDatiTesta1.Text = "NtsPanel1"
        '
        'lbXx_tipobf
        '
        Me.lbXx_tipobf.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tipobf.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_tipobf.Location = New System.Drawing.Point(151, 79)
        Me.lbXx_tipobf.Name = "lbXx_tipobf"
        Me.lbXx_tipobf.NTSDbField = ""
        Me.lbXx_tipobf.Size = New System.Drawing.Size(371, 20)
        Me.lbXx_tipobf.TabIndex = 49
        Me.lbXx_tipobf.Tooltip = ""
        Me.lbXx_tipobf.UseMnemonic = False
        '
        'lbEt_tipobf
        '
        Me.lbEt_tipobf.AutoSize = True
        Me.lbEt_tipobf.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_tipobf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_tipobf.Location = New System.Drawing.Point(5, 82)
        Me.lbEt_tipobf.Name = "lbEt_tipobf"
        Me.lbEt_tipobf.NTSDbField = ""
        Me.lbEt_tipobf.Size = New System.Drawing.Size(91, 13)
        Me.lbEt_tipobf.TabIndex = 0
        Me.lbEt_tipobf.Text = "Tipo bolla/fatt."
        Me.lbEt_tipobf.Tooltip = ""
        Me.lbEt_tipobf.UseMnemonic = False
        '
        'edEt_tipobf
        '
        Me.edEt_tipobf.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_tipobf.EditValue = "0"
        Me.edEt_tipobf.Location = New System.Drawing.Point(98, 79)
        Me.edEt_tipobf.Name = "edEt_tipobf"
        Me.edEt_tipobf.NTSDbField = ""
        Me.edEt_tipobf.NTSFormat = "0"
        Me.edEt_tipobf.NTSForzaVisZoom = False
        Me.edEt_tipobf.NTSOldValue = ""
        Me.edEt_tipobf.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_tipobf.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_tipobf.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_tipobf.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_tipobf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_tipobf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_tipobf.Properties.AutoHeight = False
        Me.edEt_tipobf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_tipobf.Properties.MaxLength = 65536
        Me.edEt_tipobf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_tipobf.Size = New System.Drawing.Size(52, 20)
        Me.edEt_tipobf.TabIndex = 47
        '
        'edEt_riferim
        '
        Me.edEt_riferim.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_riferim.EditValue = ""
        Me.edEt_riferim.Location = New System.Drawing.Point(98, 103)
        Me.edEt_riferim.Name = "edEt_riferim"
        Me.edEt_riferim.NTSDbField = ""
        Me.edEt_riferim.NTSForzaVisZoom = False
        Me.edEt_riferim.NTSOldValue = ""
        Me.edEt_riferim.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_riferim.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_riferim.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_riferim.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_riferim.Properties.AutoHeight = False
        Me.edEt_riferim.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_riferim.Properties.MaxLength = 65536
        Me.edEt_riferim.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_riferim.Size = New System.Drawing.Size(424, 20)
        Me.edEt_riferim.TabIndex = 57
        '
        'lbEt_riferim
        '
        Me.lbEt_riferim.AutoSize = True
        Me.lbEt_riferim.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_riferim.Location = New System.Drawing.Point(7, 106)
        Me.lbEt_riferim.Name = "lbEt_riferim"
        Me.lbEt_riferim.NTSDbField = ""
        Me.lbEt_riferim.Size = New System.Drawing.Size(58, 13)
        Me.lbEt_riferim.TabIndex = 4
        Me.lbEt_riferim.Text = "Riferimenti"
        Me.lbEt_riferim.Tooltip = ""
        Me.lbEt_riferim.UseMnemonic = False
        '
        'lbXx_codagen
        '
        Me.lbXx_codagen.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codagen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codagen.Location = New System.Drawing.Point(151, 146)
        Me.lbXx_codagen.Name = "lbXx_codagen"
        Me.lbXx_codagen.NTSDbField = ""
        Me.lbXx_codagen.Size = New System.Drawing.Size(371, 20)
        Me.lbXx_codagen.TabIndex = 50
        Me.lbXx_codagen.Tooltip = ""
        Me.lbXx_codagen.UseMnemonic = False
        '
        'lbEt_codagen
        '
        Me.lbEt_codagen.AutoSize = True
        Me.lbEt_codagen.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codagen.Location = New System.Drawing.Point(7, 149)
        Me.lbEt_codagen.Name = "lbEt_codagen"
        Me.lbEt_codagen.NTSDbField = ""
        Me.lbEt_codagen.Size = New System.Drawing.Size(68, 13)
        Me.lbEt_codagen.TabIndex = 1
        Me.lbEt_codagen.Text = "Cod. Agente"
        Me.lbEt_codagen.Tooltip = ""
        Me.lbEt_codagen.UseMnemonic = False
        '
        'edEt_codagen
        '
        Me.edEt_codagen.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codagen.EditValue = "0"
        Me.edEt_codagen.Location = New System.Drawing.Point(98, 146)
        Me.edEt_codagen.Name = "edEt_codagen"
        Me.edEt_codagen.NTSDbField = ""
        Me.edEt_codagen.NTSFormat = "0"
        Me.edEt_codagen.NTSForzaVisZoom = False
        Me.edEt_codagen.NTSOldValue = ""
        Me.edEt_codagen.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codagen.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codagen.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codagen.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codagen.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codagen.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codagen.Properties.AutoHeight = False
        Me.edEt_codagen.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codagen.Properties.MaxLength = 65536
        Me.edEt_codagen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codagen.Size = New System.Drawing.Size(52, 20)
        Me.edEt_codagen.TabIndex = 48
        '
        'pnTestataSx
        '
        Me.pnTestataSx.AllowDrop = True
        Me.pnTestataSx.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTestataSx.Appearance.Options.UseBackColor = True
        Me.pnTestataSx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTestataSx.Controls.Add(Me.cmdDatiTesta4)
        Me.pnTestataSx.Controls.Add(Me.cmdDatiTesta3)
        Me.pnTestataSx.Controls.Add(Me.cmdDatiTesta2)
        Me.pnTestataSx.Controls.Add(Me.cmdDatiTesta1)
        Me.pnTestataSx.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTestataSx.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnTestataSx.Location = New System.Drawing.Point(0, 0)
        Me.pnTestataSx.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTestataSx.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTestataSx.Name = "pnTestataSx"
        Me.pnTestataSx.NTSActiveTrasparency = True
        Me.pnTestataSx.Size = New System.Drawing.Size(149, 600)
        Me.pnTestataSx.TabIndex = 0
        '
        'cmdDatiTesta4
        '
        Me.cmdDatiTesta4.ImagePath = ""
        Me.cmdDatiTesta4.ImageText = ""
        Me.cmdDatiTesta4.Location = New System.Drawing.Point(8, 108)
        Me.cmdDatiTesta4.Name = "cmdDatiTesta4"
        Me.cmdDatiTesta4.NTSContextMenu = Nothing
        Me.cmdDatiTesta4.Size = New System.Drawing.Size(131, 28)
        Me.cmdDatiTesta4.TabIndex = 129
        Me.cmdDatiTesta4.Text = "Altri dati"
        '
        'cmdDatiTesta3
        '
        Me.cmdDatiTesta3.ImagePath = ""
        Me.cmdDatiTesta3.ImageText = ""
        Me.cmdDatiTesta3.Location = New System.Drawing.Point(8, 74)
        Me.cmdDatiTesta3.Name = "cmdDatiTesta3"
        Me.cmdDatiTesta3.NTSContextMenu = Nothing
        Me.cmdDatiTesta3.Size = New System.Drawing.Size(131, 28)
        Me.cmdDatiTesta3.TabIndex = 128
        Me.cmdDatiTesta3.Text = "Banca / Cont. ind."
        '
        'cmdDatiTesta2
        '
        Me.cmdDatiTesta2.ImagePath = ""
    End Sub

End Class
