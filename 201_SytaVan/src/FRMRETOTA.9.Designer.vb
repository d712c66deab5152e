Partial Class FRMRETOTA
    Inherits FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata utilizzando Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponentPart6()
        Me.edEt_codbanc.Location = New System.Drawing.Point(44, 77)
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
        Me.edEt_codbanc.Size = New System.Drawing.Size(50, 24)
        Me.edEt_codbanc.TabIndex = 164
        '
        'lbEt_cab
        '
        Me.lbEt_cab.AutoSize = True
        Me.lbEt_cab.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_cab.Location = New System.Drawing.Point(3, 56)
        Me.lbEt_cab.Name = "lbEt_cab"
        Me.lbEt_cab.NTSDbField = ""
        Me.lbEt_cab.Size = New System.Drawing.Size(26, 13)
        Me.lbEt_cab.TabIndex = 158
        Me.lbEt_cab.Text = "Cab"
        Me.lbEt_cab.Tooltip = ""
        Me.lbEt_cab.UseMnemonic = False
        '
        'lbEt_codbanc
        '
        Me.lbEt_codbanc.AutoSize = True
        Me.lbEt_codbanc.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codbanc.Location = New System.Drawing.Point(3, 84)
        Me.lbEt_codbanc.Name = "lbEt_codbanc"
        Me.lbEt_codbanc.NTSDbField = ""
        Me.lbEt_codbanc.Size = New System.Drawing.Size(36, 13)
        Me.lbEt_codbanc.TabIndex = 163
        Me.lbEt_codbanc.Text = "Banca"
        Me.lbEt_codbanc.Tooltip = ""
        Me.lbEt_codbanc.UseMnemonic = False
        '
        'edEt_cab
        '
        Me.edEt_cab.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_cab.EditValue = "0"
        Me.edEt_cab.Location = New System.Drawing.Point(44, 49)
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
        Me.edEt_cab.Size = New System.Drawing.Size(50, 24)
        Me.edEt_cab.TabIndex = 160
        '
        'edEt_banc2
        '
        Me.edEt_banc2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edEt_banc2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_banc2.EditValue = ""
        Me.edEt_banc2.Location = New System.Drawing.Point(96, 49)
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
        Me.edEt_banc2.Size = New System.Drawing.Size(182, 24)
        Me.edEt_banc2.TabIndex = 162
        '
        'edEt_banc1
        '
        Me.edEt_banc1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edEt_banc1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_banc1.EditValue = ""
        Me.edEt_banc1.Location = New System.Drawing.Point(96, 22)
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
        Me.edEt_banc1.Size = New System.Drawing.Size(182, 24)
        Me.edEt_banc1.TabIndex = 161
        '
        'fmCa
        '
        Me.fmCa.AllowDrop = True
        Me.fmCa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.fmCa.Location = New System.Drawing.Point(443, 110)
        Me.fmCa.Name = "fmCa"
        Me.fmCa.Size = New System.Drawing.Size(279, 135)
        Me.fmCa.TabIndex = 156
        Me.fmCa.Text = "Contabilità industriale"
        '
        'lbXx_codcli
        '
        Me.lbXx_codcli.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_codcli.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcli.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcli.Location = New System.Drawing.Point(174, 105)
        Me.lbXx_codcli.Name = "lbXx_codcli"
        Me.lbXx_codcli.NTSDbField = ""
        Me.lbXx_codcli.Size = New System.Drawing.Size(100, 26)
        Me.lbXx_codcli.TabIndex = 63
        Me.lbXx_codcli.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_codcli.Tooltip = ""
        Me.lbXx_codcli.UseMnemonic = False
        '
        'edEt_codcli
        '
        Me.edEt_codcli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codcli.EditValue = "0"
        Me.edEt_codcli.Location = New System.Drawing.Point(88, 105)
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
        Me.edEt_codcli.Size = New System.Drawing.Size(83, 26)
        Me.edEt_codcli.TabIndex = 62
        '
        'lbEt_codcli
        '
        Me.lbEt_codcli.AutoSize = True
        Me.lbEt_codcli.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codcli.Location = New System.Drawing.Point(4, 111)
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
        Me.lbXx_coddivi.Location = New System.Drawing.Point(144, 77)
        Me.lbXx_coddivi.Name = "lbXx_coddivi"
        Me.lbXx_coddivi.NTSDbField = ""
        Me.lbXx_coddivi.Size = New System.Drawing.Size(130, 26)
        Me.lbXx_coddivi.TabIndex = 60
        Me.lbXx_coddivi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_coddivi.Tooltip = ""
        Me.lbXx_coddivi.UseMnemonic = False
        '
        'edEt_coddivi
        '
        Me.edEt_coddivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_coddivi.EditValue = "0"
        Me.edEt_coddivi.Location = New System.Drawing.Point(88, 77)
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
        Me.edEt_coddivi.Size = New System.Drawing.Size(52, 26)
        Me.edEt_coddivi.TabIndex = 59
        '
        'lbEt_coddivi
        '
        Me.lbEt_coddivi.AutoSize = True
        Me.lbEt_coddivi.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_coddivi.Location = New System.Drawing.Point(5, 83)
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
        Me.edEt_subcommeca.Size = New System.Drawing.Size(36, 26)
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
        Me.lbXx_commeca.Size = New System.Drawing.Size(58, 26)
        Me.lbXx_commeca.TabIndex = 55
        Me.lbXx_commeca.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_commeca.Tooltip = ""
        Me.lbXx_commeca.UseMnemonic = False
        '
        'lbXx_codcena
        '
        Me.lbXx_codcena.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_codcena.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcena.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcena.Location = New System.Drawing.Point(144, 49)
        Me.lbXx_codcena.Name = "lbXx_codcena"
        Me.lbXx_codcena.NTSDbField = ""
        Me.lbXx_codcena.Size = New System.Drawing.Size(130, 26)
        Me.lbXx_codcena.TabIndex = 53
        Me.lbXx_codcena.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_codcena.Tooltip = ""
        Me.lbXx_codcena.UseMnemonic = False
        '
        'edEt_codcena
        '
        Me.edEt_codcena.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edEt_codcena.EditValue = "0"
        Me.edEt_codcena.Location = New System.Drawing.Point(88, 49)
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
        Me.edEt_codcena.Size = New System.Drawing.Size(52, 26)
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
        Me.edEt_commeca.Size = New System.Drawing.Size(83, 26)
        Me.edEt_commeca.TabIndex = 47
        '
        'lbEt_codcena
        '
        Me.lbEt_codcena.AutoSize = True
        Me.lbEt_codcena.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codcena.Location = New System.Drawing.Point(4, 55)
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
        Me.lbEt_commeca.Location = New System.Drawing.Point(2, 27)
        Me.lbEt_commeca.Name = "lbEt_commeca"
        Me.lbEt_commeca.NTSDbField = ""
        Me.lbEt_commeca.Size = New System.Drawing.Size(88, 13)
        Me.lbEt_commeca.TabIndex = 6
        Me.lbEt_commeca.Text = "Commessa/subc."
        Me.lbEt_commeca.Tooltip = ""
        Me.lbEt_commeca.UseMnemonic = False
        '
        'ckEt_flevas
        '
        Me.ckEt_flevas.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flevas.Location = New System.Drawing.Point(380, 210)
        Me.ckEt_flevas.Name = "ckEt_flevas"
        Me.ckEt_flevas.NTSCheckValue = "S"
        Me.ckEt_flevas.NTSUnCheckValue = "N"
        Me.ckEt_flevas.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flevas.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flevas.Properties.AutoHeight = False
        Me.ckEt_flevas.Properties.Caption = "Evaso"
        Me.ckEt_flevas.Size = New System.Drawing.Size(56, 26)
        Me.ckEt_flevas.TabIndex = 155
        '
        'ckEt_scorpo
        '
        Me.ckEt_scorpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_scorpo.Location = New System.Drawing.Point(162, 210)
        Me.ckEt_scorpo.Name = "ckEt_scorpo"
        Me.ckEt_scorpo.NTSCheckValue = "S"
        Me.ckEt_scorpo.NTSUnCheckValue = "N"
        Me.ckEt_scorpo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_scorpo.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_scorpo.Properties.AutoHeight = False
        Me.ckEt_scorpo.Properties.Caption = "Scor&poro"
        Me.ckEt_scorpo.Size = New System.Drawing.Size(94, 26)
        Me.ckEt_scorpo.TabIndex = 0
        '
        'edSerieDoc
        '
        Me.edSerieDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSerieDoc.EditValue = " "
        Me.edSerieDoc.Enabled = False
        Me.edSerieDoc.Location = New System.Drawing.Point(382, 3)
        Me.edSerieDoc.Name = "edSerieDoc"
        Me.edSerieDoc.NTSDbField = ""
        Me.edSerieDoc.NTSForzaVisZoom = False
        Me.edSerieDoc.NTSOldValue = " "
        Me.edSerieDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edSerieDoc.Properties.Appearance.Options.UseBackColor = True
        Me.edSerieDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSerieDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSerieDoc.Properties.AutoHeight = False
        Me.edSerieDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edSerieDoc.Properties.MaxLength = 65536
        Me.edSerieDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSerieDoc.Size = New System.Drawing.Size(54, 24)
        Me.edSerieDoc.TabIndex = 153
        '
        'lbEt_serie
        '
        Me.lbEt_serie.AutoSize = True
        Me.lbEt_serie.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_serie.Location = New System.Drawing.Point(345, 8)
        Me.lbEt_serie.Name = "lbEt_serie"
        Me.lbEt_serie.NTSDbField = ""
        Me.lbEt_serie.Size = New System.Drawing.Size(31, 13)
        Me.lbEt_serie.TabIndex = 154
        Me.lbEt_serie.Text = "Serie"
        Me.lbEt_serie.Tooltip = ""
        Me.lbEt_serie.UseMnemonic = False
        '
        'edEt_orpromo
        '
        Me.edEt_orpromo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_orpromo.EditValue = "0"
        Me.edEt_orpromo.Location = New System.Drawing.Point(191, 29)
        Me.edEt_orpromo.Name = "edEt_orpromo"
        Me.edEt_orpromo.NTSDbField = ""
        Me.edEt_orpromo.NTSFormat = "0"
        Me.edEt_orpromo.NTSForzaVisZoom = False
        Me.edEt_orpromo.NTSOldValue = ""
        Me.edEt_orpromo.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_orpromo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_orpromo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_orpromo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_orpromo.Properties.AutoHeight = False
        Me.edEt_orpromo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_orpromo.Properties.MaxLength = 65536
        Me.edEt_orpromo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_orpromo.Size = New System.Drawing.Size(53, 24)
        Me.edEt_orpromo.TabIndex = 149
        '
        'lbBarra
        '
        Me.lbBarra.AutoSize = True
        Me.lbBarra.BackColor = System.Drawing.Color.Transparent
        Me.lbBarra.Location = New System.Drawing.Point(179, 34)
        Me.lbBarra.Name = "lbBarra"
        Me.lbBarra.NTSDbField = ""
        Me.lbBarra.Size = New System.Drawing.Size(11, 13)
        Me.lbBarra.TabIndex = 148
        Me.lbBarra.Text = "/"
        Me.lbBarra.Tooltip = ""
        Me.lbBarra.UseMnemonic = False
        '
        'edEt_datpromo
        '
        Me.edEt_datpromo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datpromo.EditValue = "01/01/1900"
        Me.edEt_datpromo.Location = New System.Drawing.Point(94, 29)
        Me.edEt_datpromo.Name = "edEt_datpromo"
        Me.edEt_datpromo.NTSDbField = ""
        Me.edEt_datpromo.NTSForzaVisZoom = False
        Me.edEt_datpromo.NTSOldValue = ""
        Me.edEt_datpromo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_datpromo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_datpromo.Properties.AutoHeight = False
        Me.edEt_datpromo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_datpromo.Properties.MaxLength = 65536
        Me.edEt_datpromo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datpromo.Size = New System.Drawing.Size(82, 24)
        Me.edEt_datpromo.TabIndex = 147
        '
        'lbValPromo
        '
        Me.lbValPromo.AutoSize = True
        Me.lbValPromo.BackColor = System.Drawing.Color.Transparent
        Me.lbValPromo.Location = New System.Drawing.Point(7, 34)
        Me.lbValPromo.Name = "lbValPromo"
        Me.lbValPromo.NTSDbField = ""
        Me.lbValPromo.Size = New System.Drawing.Size(87, 13)
        Me.lbValPromo.TabIndex = 146
        Me.lbValPromo.Text = "Data/ora promo."
        Me.lbValPromo.Tooltip = ""
        Me.lbValPromo.UseMnemonic = False
        '
        'edDatDoc
        '
        Me.edDatDoc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edDatDoc.EditValue = "01/01/1900"
        Me.edDatDoc.Location = New System.Drawing.Point(94, 3)
        Me.edDatDoc.Name = "edDatDoc"
        Me.edDatDoc.NTSDbField = ""
        Me.edDatDoc.NTSForzaVisZoom = False
        Me.edDatDoc.NTSOldValue = ""
        Me.edDatDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatDoc.Properties.AutoHeight = False
        Me.edDatDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDatDoc.Properties.MaxLength = 65536
        Me.edDatDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatDoc.Size = New System.Drawing.Size(82, 24)
        Me.edDatDoc.TabIndex = 145
        '
        'edEt_datcom
        '
        Me.edEt_datcom.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datcom.EditValue = "01/01/1900"
        Me.edEt_datcom.Location = New System.Drawing.Point(191, 3)
        Me.edEt_datcom.Name = "edEt_datcom"
        Me.edEt_datcom.NTSDbField = ""
        Me.edEt_datcom.NTSForzaVisZoom = False
        Me.edEt_datcom.NTSOldValue = ""
        Me.edEt_datcom.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_datcom.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_datcom.Properties.AutoHeight = False
        Me.edEt_datcom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_datcom.Properties.MaxLength = 65536
        Me.edEt_datcom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datcom.Size = New System.Drawing.Size(82, 24)
        Me.edEt_datcom.TabIndex = 145
        Me.edEt_datcom.Visible = False
        '
        'lbEt_datcom
        '
        Me.lbEt_datcom.AutoSize = True
        Me.lbEt_datcom.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_datcom.Location = New System.Drawing.Point(7, 8)
        Me.lbEt_datcom.Name = "lbEt_datcom"
        Me.lbEt_datcom.NTSDbField = ""
        Me.lbEt_datcom.Size = New System.Drawing.Size(86, 13)
        Me.lbEt_datcom.TabIndex = 144
        Me.lbEt_datcom.Text = "Data documento"
        Me.lbEt_datcom.Tooltip = ""
        Me.lbEt_datcom.UseMnemonic = False
        '
        'lbXx_codagen
        '
        Me.lbXx_codagen.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codagen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codagen.Location = New System.Drawing.Point(162, 55)
        Me.lbXx_codagen.Name = "lbXx_codagen"
        Me.lbXx_codagen.NTSDbField = ""
        Me.lbXx_codagen.Size = New System.Drawing.Size(274, 24)
        Me.lbXx_codagen.TabIndex = 143
        Me.lbXx_codagen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_codagen.Tooltip = ""
        Me.lbXx_codagen.UseMnemonic = False
        '
        'lbXx_magaz
        '
        Me.lbXx_magaz.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magaz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_magaz.Location = New System.Drawing.Point(162, 159)
        Me.lbXx_magaz.Name = "lbXx_magaz"
        Me.lbXx_magaz.NTSDbField = ""
        Me.lbXx_magaz.Size = New System.Drawing.Size(274, 24)
        Me.lbXx_magaz.TabIndex = 142
        Me.lbXx_magaz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_magaz.Tooltip = ""
        Me.lbXx_magaz.UseMnemonic = False
        '
        'lbXx_contfatt
        '
        Me.lbXx_contfatt.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_contfatt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_contfatt.Location = New System.Drawing.Point(192, 237)
        Me.lbXx_contfatt.Name = "lbXx_contfatt"
        Me.lbXx_contfatt.NTSDbField = ""
        Me.lbXx_contfatt.Size = New System.Drawing.Size(244, 24)
        Me.lbXx_contfatt.TabIndex = 141
        Me.lbXx_contfatt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_contfatt.Tooltip = ""
        Me.lbXx_contfatt.UseMnemonic = False
        '
        'lbXx_controp
        '
        Me.lbXx_controp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_controp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_controp.Location = New System.Drawing.Point(162, 107)
        Me.lbXx_controp.Name = "lbXx_controp"
        Me.lbXx_controp.NTSDbField = ""
        Me.lbXx_controp.Size = New System.Drawing.Size(274, 24)
        Me.lbXx_controp.TabIndex = 140
        Me.lbXx_controp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_controp.Tooltip = ""
        Me.lbXx_controp.UseMnemonic = False
        '
        'lbXx_causale
        '
        Me.lbXx_causale.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_causale.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_causale.Location = New System.Drawing.Point(162, 133)
        Me.lbXx_causale.Name = "lbXx_causale"
        Me.lbXx_causale.NTSDbField = ""
        Me.lbXx_causale.Size = New System.Drawing.Size(274, 24)
        Me.lbXx_causale.TabIndex = 139
        Me.lbXx_causale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_causale.Tooltip = ""
        Me.lbXx_causale.UseMnemonic = False
        '
        'lbXx_magaz2
        '
        Me.lbXx_magaz2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magaz2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_magaz2.Location = New System.Drawing.Point(162, 185)
        Me.lbXx_magaz2.Name = "lbXx_magaz2"
        Me.lbXx_magaz2.NTSDbField = ""
        Me.lbXx_magaz2.Size = New System.Drawing.Size(274, 24)
        Me.lbXx_magaz2.TabIndex = 138
        Me.lbXx_magaz2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_magaz2.Tooltip = ""
        Me.lbXx_magaz2.UseMnemonic = False
        '
        'lbXx_codese
        '
        Me.lbXx_codese.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codese.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codese.Location = New System.Drawing.Point(162, 81)
        Me.lbXx_codese.Name = "lbXx_codese"
        Me.lbXx_codese.NTSDbField = ""
        Me.lbXx_codese.Size = New System.Drawing.Size(274, 24)
        Me.lbXx_codese.TabIndex = 137
        Me.lbXx_codese.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_codese.Tooltip = ""
        Me.lbXx_codese.UseMnemonic = False
        '
        'lbEt_contfatt
        '
        Me.lbEt_contfatt.AutoSize = True
        Me.lbEt_contfatt.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_contfatt.Location = New System.Drawing.Point(6, 242)
        Me.lbEt_contfatt.Name = "lbEt_contfatt"
        Me.lbEt_contfatt.NTSDbField = ""
        Me.lbEt_contfatt.Size = New System.Drawing.Size(82, 13)
        Me.lbEt_contfatt.TabIndex = 136
        Me.lbEt_contfatt.Text = "Conto fatturaz."
        Me.lbEt_contfatt.Tooltip = ""
        Me.lbEt_contfatt.UseMnemonic = False
        '
        'lbEt_codagen
        '
        Me.lbEt_codagen.AutoSize = True
        Me.lbEt_codagen.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codagen.Location = New System.Drawing.Point(6, 60)
        Me.lbEt_codagen.Name = "lbEt_codagen"
        Me.lbEt_codagen.NTSDbField = ""
        Me.lbEt_codagen.Size = New System.Drawing.Size(67, 13)
        Me.lbEt_codagen.TabIndex = 134
        Me.lbEt_codagen.Text = "Cod. agente"
        Me.lbEt_codagen.Tooltip = ""
        Me.lbEt_codagen.UseMnemonic = False
        '
        'lbEt_codese
        '
        Me.lbEt_codese.AutoSize = True
        Me.lbEt_codese.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codese.Location = New System.Drawing.Point(6, 86)
        Me.lbEt_codese.Name = "lbEt_codese"
        Me.lbEt_codese.NTSDbField = ""
        Me.lbEt_codese.Size = New System.Drawing.Size(81, 13)
        Me.lbEt_codese.TabIndex = 133
        Me.lbEt_codese.Text = "Cod. esenzione"
        Me.lbEt_codese.Tooltip = ""
        Me.lbEt_codese.UseMnemonic = False
        '
        'lbEt_listino
        '
        Me.lbEt_listino.AutoSize = True
        Me.lbEt_listino.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_listino.Location = New System.Drawing.Point(6, 214)
        Me.lbEt_listino.Name = "lbEt_listino"
        Me.lbEt_listino.NTSDbField = ""
        Me.lbEt_listino.Size = New System.Drawing.Size(37, 13)
        Me.lbEt_listino.TabIndex = 131
        Me.lbEt_listino.Text = "Listino"
        Me.lbEt_listino.Tooltip = ""
        Me.lbEt_listino.UseMnemonic = False
    End Sub
End Class
