Partial Class FRMORGSOR_T
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart13()
        '
        'edEt_codagen
        '
        Me.edEt_codagen.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codagen.EditValue = "0"
        Me.edEt_codagen.Location = New System.Drawing.Point(96, 155)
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
        'pnDatiTesta3
        '
        Me.pnDatiTesta3.AllowDrop = True
        Me.pnDatiTesta3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDatiTesta3.Appearance.Options.UseBackColor = True
        Me.pnDatiTesta3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDatiTesta3.Controls.Add(Me.fmBanca)
        Me.pnDatiTesta3.Controls.Add(Me.fmCa)
        Me.pnDatiTesta3.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDatiTesta3.Location = New System.Drawing.Point(0, 356)
        Me.pnDatiTesta3.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnDatiTesta3.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnDatiTesta3.Name = "pnDatiTesta3"
        Me.pnDatiTesta3.NTSActiveTrasparency = True
        Me.pnDatiTesta3.Size = New System.Drawing.Size(569, 219)
        Me.pnDatiTesta3.TabIndex = 70
        '
        'fmBanca
        '
        Me.fmBanca.AllowDrop = True
        Me.fmBanca.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmBanca.Appearance.Options.UseBackColor = True
        Me.fmBanca.Controls.Add(Me.lbXx_codbanc)
        Me.fmBanca.Controls.Add(Me.edEt_codbanc)
        Me.fmBanca.Controls.Add(Me.lbEt_codbanc)
        Me.fmBanca.Controls.Add(Me.edEt_banc2)
        Me.fmBanca.Controls.Add(Me.edEt_banc1)
        Me.fmBanca.Controls.Add(Me.edEt_cab)
        Me.fmBanca.Controls.Add(Me.edEt_abi)
        Me.fmBanca.Controls.Add(Me.lbEt_cab)
        Me.fmBanca.Controls.Add(Me.lbEt_abi)
        Me.fmBanca.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmBanca.Location = New System.Drawing.Point(3, 3)
        Me.fmBanca.Name = "fmBanca"
        Me.fmBanca.Size = New System.Drawing.Size(560, 92)
        Me.fmBanca.TabIndex = 6
        Me.fmBanca.Text = "Banca d'appoggio"
        '
        'lbXx_codbanc
        '
        Me.lbXx_codbanc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_codbanc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codbanc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codbanc.Location = New System.Drawing.Point(178, 66)
        Me.lbXx_codbanc.Name = "lbXx_codbanc"
        Me.lbXx_codbanc.NTSDbField = ""
        Me.lbXx_codbanc.Size = New System.Drawing.Size(371, 20)
        Me.lbXx_codbanc.TabIndex = 53
        Me.lbXx_codbanc.Tooltip = ""
        Me.lbXx_codbanc.UseMnemonic = False
        '
        'edEt_codbanc
        '
        Me.edEt_codbanc.Cursor = System.Windows.Forms.Cursors.Default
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
        Me.edEt_codbanc.Size = New System.Drawing.Size(84, 20)
        Me.edEt_codbanc.TabIndex = 52
        '
        'lbEt_codbanc
        '
        Me.lbEt_codbanc.AutoSize = True
        Me.lbEt_codbanc.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codbanc.Location = New System.Drawing.Point(4, 69)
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
        Me.edEt_banc2.Location = New System.Drawing.Point(178, 44)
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
        Me.edEt_banc2.Size = New System.Drawing.Size(371, 20)
        Me.edEt_banc2.TabIndex = 50
        '
        'edEt_banc1
        '
        Me.edEt_banc1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edEt_banc1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_banc1.EditValue = ""
        Me.edEt_banc1.Location = New System.Drawing.Point(177, 22)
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
        Me.edEt_banc1.Size = New System.Drawing.Size(372, 20)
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
        Me.edEt_cab.Size = New System.Drawing.Size(83, 20)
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
        Me.edEt_abi.Size = New System.Drawing.Size(83, 20)
        Me.edEt_abi.TabIndex = 47
        '
        'lbEt_cab
        '
        Me.lbEt_cab.AutoSize = True
        Me.lbEt_cab.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_cab.Location = New System.Drawing.Point(4, 47)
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
        Me.lbEt_abi.Location = New System.Drawing.Point(4, 25)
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
        Me.fmCa.Size = New System.Drawing.Size(560, 116)
        Me.fmCa.TabIndex = 8
        Me.fmCa.Text = "Contabilità industriale"
        '
        'lbXx_codcli
        '
        Me.lbXx_codcli.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcli.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcli.Location = New System.Drawing.Point(177, 91)
        Me.lbXx_codcli.Name = "lbXx_codcli"
        Me.lbXx_codcli.NTSDbField = ""
        Me.lbXx_codcli.Size = New System.Drawing.Size(367, 20)
        Me.lbXx_codcli.TabIndex = 69
        Me.lbXx_codcli.Tooltip = ""
        Me.lbXx_codcli.UseMnemonic = False
        '
        'edEt_codcli
        '
        Me.edEt_codcli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codcli.EditValue = "0"
        Me.edEt_codcli.Location = New System.Drawing.Point(88, 91)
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
        Me.edEt_codcli.TabIndex = 68
        '
        'lbEt_codcli
        '
        Me.lbEt_codcli.AutoSize = True
        Me.lbEt_codcli.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codcli.Location = New System.Drawing.Point(4, 92)
        Me.lbEt_codcli.Name = "lbEt_codcli"
        Me.lbEt_codcli.NTSDbField = ""
        Me.lbEt_codcli.Size = New System.Drawing.Size(61, 13)
        Me.lbEt_codcli.TabIndex = 67
        Me.lbEt_codcli.Text = "Cliente C/A"
        Me.lbEt_codcli.Tooltip = ""
        Me.lbEt_codcli.UseMnemonic = False
        '
        'lbXx_coddivi
        '
        Me.lbXx_coddivi.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_coddivi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_coddivi.Location = New System.Drawing.Point(143, 67)
        Me.lbXx_coddivi.Name = "lbXx_coddivi"
        Me.lbXx_coddivi.NTSDbField = ""
        Me.lbXx_coddivi.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_coddivi.TabIndex = 66
        Me.lbXx_coddivi.Tooltip = ""
        Me.lbXx_coddivi.UseMnemonic = False
        '
        'edEt_coddivi
        '
        Me.edEt_coddivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_coddivi.EditValue = "0"
        Me.edEt_coddivi.Location = New System.Drawing.Point(88, 67)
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
        Me.edEt_coddivi.Size = New System.Drawing.Size(53, 20)
        Me.edEt_coddivi.TabIndex = 65
        '
        'lbEt_coddivi
        '
        Me.lbEt_coddivi.AutoSize = True
        Me.lbEt_coddivi.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_coddivi.Location = New System.Drawing.Point(4, 70)
        Me.lbEt_coddivi.Name = "lbEt_coddivi"
        Me.lbEt_coddivi.NTSDbField = ""
        Me.lbEt_coddivi.Size = New System.Drawing.Size(49, 13)
        Me.lbEt_coddivi.TabIndex = 64
        Me.lbEt_coddivi.Text = "Divisione"
        Me.lbEt_coddivi.Tooltip = ""
        Me.lbEt_coddivi.UseMnemonic = False
        '
        'edEt_subcommeca
        '
        Me.edEt_subcommeca.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_subcommeca.EditValue = ""
        Me.edEt_subcommeca.Location = New System.Drawing.Point(177, 21)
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
        Me.edEt_subcommeca.Size = New System.Drawing.Size(35, 20)
        Me.edEt_subcommeca.TabIndex = 57
        '
        'lbXx_commeca
        '
        Me.lbXx_commeca.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_commeca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_commeca.Location = New System.Drawing.Point(218, 21)
        Me.lbXx_commeca.Name = "lbXx_commeca"
        Me.lbXx_commeca.NTSDbField = ""
        Me.lbXx_commeca.Size = New System.Drawing.Size(327, 20)
        Me.lbXx_commeca.TabIndex = 55
        Me.lbXx_commeca.Tooltip = ""
        Me.lbXx_commeca.UseMnemonic = False
        '
        'lbXx_codcena
        '
        Me.lbXx_codcena.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcena.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcena.Location = New System.Drawing.Point(143, 43)
        Me.lbXx_codcena.Name = "lbXx_codcena"
        Me.lbXx_codcena.NTSDbField = ""
        Me.lbXx_codcena.Size = New System.Drawing.Size(403, 20)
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
        'pnTestataSx
        '
        Me.pnTestataSx.AllowDrop = True
        Me.pnTestataSx.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTestataSx.Appearance.Options.UseBackColor = True
        Me.pnTestataSx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTestataSx.Controls.Add(Me.cmdSitcli)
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
        Me.pnTestataSx.Size = New System.Drawing.Size(153, 384)
        Me.pnTestataSx.TabIndex = 0
        '
        'cmdSitcli
        '
        Me.cmdSitcli.ImagePath = ""
        Me.cmdSitcli.ImageText = ""
        Me.cmdSitcli.Location = New System.Drawing.Point(8, 141)
        Me.cmdSitcli.Name = "cmdSitcli"
        Me.cmdSitcli.NTSContextMenu = Nothing
        Me.cmdSitcli.Size = New System.Drawing.Size(131, 28)
        Me.cmdSitcli.TabIndex = 126
        Me.cmdSitcli.Text = "Situaz. cliente/fornitore"
        '
        'cmdDatiTesta4
        '
        Me.cmdDatiTesta4.ImagePath = ""
        Me.cmdDatiTesta4.ImageText = ""
        Me.cmdDatiTesta4.Location = New System.Drawing.Point(8, 107)
        Me.cmdDatiTesta4.Name = "cmdDatiTesta4"
        Me.cmdDatiTesta4.NTSContextMenu = Nothing
        Me.cmdDatiTesta4.Size = New System.Drawing.Size(131, 28)
        Me.cmdDatiTesta4.TabIndex = 125
        Me.cmdDatiTesta4.Text = "Altri dati"
        '
        'cmdDatiTesta3
        '
        Me.cmdDatiTesta3.ImagePath = ""
        Me.cmdDatiTesta3.ImageText = ""
        Me.cmdDatiTesta3.Location = New System.Drawing.Point(8, 73)
        Me.cmdDatiTesta3.Name = "cmdDatiTesta3"
        Me.cmdDatiTesta3.NTSContextMenu = Nothing
        Me.cmdDatiTesta3.Size = New System.Drawing.Size(131, 28)
        Me.cmdDatiTesta3.TabIndex = 124
        Me.cmdDatiTesta3.Text = "Banca / Cont. ind."
        '
        'cmdDatiTesta2
        '
        Me.cmdDatiTesta2.ImagePath = ""
        Me.cmdDatiTesta2.ImageText = ""
        Me.cmdDatiTesta2.Location = New System.Drawing.Point(8, 39)
        Me.cmdDatiTesta2.Name = "cmdDatiTesta2"
        Me.cmdDatiTesta2.NTSContextMenu = Nothing
        Me.cmdDatiTesta2.Size = New System.Drawing.Size(131, 28)
        Me.cmdDatiTesta2.TabIndex = 123
        Me.cmdDatiTesta2.Text = "Cond. pag./ magaz."
        '
        'cmdDatiTesta1
        '
        Me.cmdDatiTesta1.ImagePath = ""
        Me.cmdDatiTesta1.ImageText = ""
        Me.cmdDatiTesta1.Location = New System.Drawing.Point(8, 5)
        Me.cmdDatiTesta1.Name = "cmdDatiTesta1"
        Me.cmdDatiTesta1.NTSContextMenu = Nothing
        Me.cmdDatiTesta1.Size = New System.Drawing.Size(131, 28)
        Me.cmdDatiTesta1.TabIndex = 122
        Me.cmdDatiTesta1.Text = "Dati principali"
        '
        'tsGsor
        '
        Me.tsGsor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsGsor.Location = New System.Drawing.Point(0, 61)
        Me.tsGsor.Name = "tsGsor"
        Me.tsGsor.SelectedTabPage = Me.TabPage2
        Me.tsGsor.Size = New System.Drawing.Size(731, 414)
        Me.tsGsor.TabIndex = 45
        Me.tsGsor.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TabPage1, Me.TabPage2, Me.TabPage3, Me.TabPage4, Me.tpContratti})
        '
        'tpContratti
        '
        Me.tpContratti.AllowDrop = True
        Me.tpContratti.Controls.Add(Me.pnContratti)
        Me.tpContratti.Enable = True
        Me.tpContratti.Name = "tpContratti"
        Me.tpContratti.Size = New System.Drawing.Size(722, 384)
        Me.tpContratti.Text = "&5 - Contratti"
        '
        'pnContratti
        '
        Me.pnContratti.AllowDrop = True
        Me.pnContratti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnContratti.Appearance.Options.UseBackColor = True
        Me.pnContratti.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnContratti.Controls.Add(Me.fmContratti)
        Me.pnContratti.Controls.Add(Me.fmPromozioni)
        Me.pnContratti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnContratti.Location = New System.Drawing.Point(0, 0)
        Me.pnContratti.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnContratti.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnContratti.Name = "pnContratti"
        Me.pnContratti.NTSActiveTrasparency = True
        Me.pnContratti.Size = New System.Drawing.Size(722, 384)
        Me.pnContratti.TabIndex = 1
        Me.pnContratti.Text = "SolnonexPanel1"
        '
        'fmContratti
        '
        Me.fmContratti.AllowDrop = True
        Me.fmContratti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmContratti.Appearance.Options.UseBackColor = True
        Me.fmContratti.Controls.Add(Me.edEt_codtes)
        Me.fmContratti.Controls.Add(Me.lbEt_codtes)
        Me.fmContratti.Controls.Add(Me.pnPromoData)
        Me.fmContratti.Controls.Add(Me.cmdCaricaContratti)
        Me.fmContratti.Controls.Add(Me.cmdCancContratto6)
        Me.fmContratti.Controls.Add(Me.lbEt_codtes2)
        Me.fmContratti.Controls.Add(Me.cmdCancContratto5)
        Me.fmContratti.Controls.Add(Me.lbEt_codtes3)
        Me.fmContratti.Controls.Add(Me.cmdCancContratto4)
        Me.fmContratti.Controls.Add(Me.lbEt_codtes4)
        Me.fmContratti.Controls.Add(Me.cmdCancContratto3)
        Me.fmContratti.Controls.Add(Me.lbEt_codtes5)
        Me.fmContratti.Controls.Add(Me.cmdCancContratto2)
        Me.fmContratti.Controls.Add(Me.lbEt_codtes6)
        Me.fmContratti.Controls.Add(Me.cmdCancContratto1)
        Me.fmContratti.Controls.Add(Me.edEt_codtes2)
        Me.fmContratti.Controls.Add(Me.edEt_codtes3)
        Me.fmContratti.Controls.Add(Me.edEt_codtes4)
        Me.fmContratti.Controls.Add(Me.edEt_codtes5)
        Me.fmContratti.Controls.Add(Me.lbXx_codtes6)
        Me.fmContratti.Controls.Add(Me.edEt_codtes6)
        Me.fmContratti.Controls.Add(Me.lbXx_codtes5)
        Me.fmContratti.Controls.Add(Me.lbXx_codtes)
        Me.fmContratti.Controls.Add(Me.lbXx_codtes4)
        Me.fmContratti.Controls.Add(Me.lbXx_codtes2)
        Me.fmContratti.Controls.Add(Me.lbXx_codtes3)
        Me.fmContratti.Location = New System.Drawing.Point(3, 3)
        Me.fmContratti.Name = "fmContratti"
        Me.fmContratti.Size = New System.Drawing.Size(363, 377)
        Me.fmContratti.TabIndex = 5
        Me.fmContratti.Text = "Contratti applicati all'ordine"
        '
        'edEt_codtes
        '
        Me.edEt_codtes.EditValue = "0"
        Me.edEt_codtes.Enabled = False
        Me.edEt_codtes.Location = New System.Drawing.Point(77, 52)
        Me.edEt_codtes.Name = "edEt_codtes"
        Me.edEt_codtes.NTSDbField = ""
        Me.edEt_codtes.NTSFormat = "0"
        Me.edEt_codtes.NTSForzaVisZoom = True
        Me.edEt_codtes.NTSOldValue = ""
        Me.edEt_codtes.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codtes.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codtes.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codtes.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codtes.Properties.AutoHeight = False
        Me.edEt_codtes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codtes.Properties.MaxLength = 65536
        Me.edEt_codtes.RightToLeft = System.Windows.Forms.RightToLeft.No
    End Sub

End Class
