Partial Class FRMMGPEAC
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "
    Private Sub InitializeComponentPart3()
        '
        'edTb_ccdfconv
        '
        Me.edTb_ccdfconv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_ccdfconv.Properties.MaxLength = 65536
        Me.edTb_ccdfconv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_ccdfconv.Size = New System.Drawing.Size(69, 20)
        Me.edTb_ccdfconv.TabIndex = 17
        '
        'lbTb_ccdfconv
        '
        Me.lbTb_ccdfconv.AutoSize = True
        Me.lbTb_ccdfconv.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_ccdfconv.Location = New System.Drawing.Point(13, 134)
        Me.lbTb_ccdfconv.Name = "lbTb_ccdfconv"
        Me.lbTb_ccdfconv.NTSDbField = ""
        Me.lbTb_ccdfconv.Size = New System.Drawing.Size(217, 13)
        Me.lbTb_ccdfconv.TabIndex = 110
        Me.lbTb_ccdfconv.Text = "Conto contropartita Ricavi spese accessorie"
        Me.lbTb_ccdfconv.Tooltip = ""
        Me.lbTb_ccdfconv.UseMnemonic = False
        '
        'lbXx_ccdaconv
        '
        Me.lbXx_ccdaconv.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_ccdaconv.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_ccdaconv.Location = New System.Drawing.Point(311, 103)
        Me.lbXx_ccdaconv.Name = "lbXx_ccdaconv"
        Me.lbXx_ccdaconv.NTSDbField = ""
        Me.lbXx_ccdaconv.Size = New System.Drawing.Size(388, 20)
        Me.lbXx_ccdaconv.TabIndex = 105
        Me.lbXx_ccdaconv.Tooltip = ""
        Me.lbXx_ccdaconv.UseMnemonic = False
        '
        'edTb_ccdaconv
        '
        Me.edTb_ccdaconv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_ccdaconv.Location = New System.Drawing.Point(236, 105)
        Me.edTb_ccdaconv.Name = "edTb_ccdaconv"
        Me.edTb_ccdaconv.NTSDbField = ""
        Me.edTb_ccdaconv.NTSFormat = "0"
        Me.edTb_ccdaconv.NTSForzaVisZoom = False
        Me.edTb_ccdaconv.NTSOldValue = ""
        Me.edTb_ccdaconv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_ccdaconv.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_ccdaconv.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_ccdaconv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_ccdaconv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_ccdaconv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_ccdaconv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_ccdaconv.Properties.MaxLength = 65536
        Me.edTb_ccdaconv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_ccdaconv.Size = New System.Drawing.Size(69, 20)
        Me.edTb_ccdaconv.TabIndex = 1
        '
        'lbTb_ccdaconv
        '
        Me.lbTb_ccdaconv.AutoSize = True
        Me.lbTb_ccdaconv.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_ccdaconv.Location = New System.Drawing.Point(13, 108)
        Me.lbTb_ccdaconv.Name = "lbTb_ccdaconv"
        Me.lbTb_ccdaconv.NTSDbField = ""
        Me.lbTb_ccdaconv.Size = New System.Drawing.Size(154, 13)
        Me.lbTb_ccdaconv.TabIndex = 104
        Me.lbTb_ccdaconv.Text = "Controp.diff.attive di convers."
        Me.lbTb_ccdaconv.Tooltip = ""
        Me.lbTb_ccdaconv.UseMnemonic = False
        '
        'lbXx_acaumag
        '
        Me.lbXx_acaumag.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_acaumag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_acaumag.Location = New System.Drawing.Point(311, 79)
        Me.lbXx_acaumag.Name = "lbXx_acaumag"
        Me.lbXx_acaumag.NTSDbField = ""
        Me.lbXx_acaumag.Size = New System.Drawing.Size(388, 20)
        Me.lbXx_acaumag.TabIndex = 102
        Me.lbXx_acaumag.Tooltip = ""
        Me.lbXx_acaumag.UseMnemonic = False
        '
        'edTb_acaumag
        '
        Me.edTb_acaumag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_acaumag.Location = New System.Drawing.Point(236, 79)
        Me.edTb_acaumag.Name = "edTb_acaumag"
        Me.edTb_acaumag.NTSDbField = ""
        Me.edTb_acaumag.NTSFormat = "0"
        Me.edTb_acaumag.NTSForzaVisZoom = False
        Me.edTb_acaumag.NTSOldValue = ""
        Me.edTb_acaumag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_acaumag.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_acaumag.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_acaumag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_acaumag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_acaumag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_acaumag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_acaumag.Properties.MaxLength = 65536
        Me.edTb_acaumag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_acaumag.Size = New System.Drawing.Size(69, 20)
        Me.edTb_acaumag.TabIndex = 14
        '
        'lbTb_acaumag
        '
        Me.lbTb_acaumag.AutoSize = True
        Me.lbTb_acaumag.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_acaumag.Location = New System.Drawing.Point(13, 82)
        Me.lbTb_acaumag.Name = "lbTb_acaumag"
        Me.lbTb_acaumag.NTSDbField = ""
        Me.lbTb_acaumag.Size = New System.Drawing.Size(145, 13)
        Me.lbTb_acaumag.TabIndex = 101
        Me.lbTb_acaumag.Text = "Cod.Caus.Magazz.Test.Bolla"
        Me.lbTb_acaumag.Tooltip = ""
        Me.lbTb_acaumag.UseMnemonic = False
        '
        'lbXx_amagazz
        '
        Me.lbXx_amagazz.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_amagazz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_amagazz.Location = New System.Drawing.Point(311, 53)
        Me.lbXx_amagazz.Name = "lbXx_amagazz"
        Me.lbXx_amagazz.NTSDbField = ""
        Me.lbXx_amagazz.Size = New System.Drawing.Size(388, 20)
        Me.lbXx_amagazz.TabIndex = 99
        Me.lbXx_amagazz.Tooltip = ""
        Me.lbXx_amagazz.UseMnemonic = False
        '
        'edTb_amagazz
        '
        Me.edTb_amagazz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_amagazz.Location = New System.Drawing.Point(236, 53)
        Me.edTb_amagazz.Name = "edTb_amagazz"
        Me.edTb_amagazz.NTSDbField = ""
        Me.edTb_amagazz.NTSFormat = "0"
        Me.edTb_amagazz.NTSForzaVisZoom = False
        Me.edTb_amagazz.NTSOldValue = ""
        Me.edTb_amagazz.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_amagazz.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_amagazz.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_amagazz.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_amagazz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_amagazz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_amagazz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_amagazz.Properties.MaxLength = 65536
        Me.edTb_amagazz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_amagazz.Size = New System.Drawing.Size(69, 20)
        Me.edTb_amagazz.TabIndex = 13
        '
        'lbTb_amagazz
        '
        Me.lbTb_amagazz.AutoSize = True
        Me.lbTb_amagazz.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_amagazz.Location = New System.Drawing.Point(13, 56)
        Me.lbTb_amagazz.Name = "lbTb_amagazz"
        Me.lbTb_amagazz.NTSDbField = ""
        Me.lbTb_amagazz.Size = New System.Drawing.Size(141, 13)
        Me.lbTb_amagazz.TabIndex = 98
        Me.lbTb_amagazz.Text = "Cod.Magazz.Car.Test. Bolla"
        Me.lbTb_amagazz.Tooltip = ""
        Me.lbTb_amagazz.UseMnemonic = False
        '
        'lbXx_acontro
        '
        Me.lbXx_acontro.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_acontro.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_acontro.Location = New System.Drawing.Point(311, 27)
        Me.lbXx_acontro.Name = "lbXx_acontro"
        Me.lbXx_acontro.NTSDbField = ""
        Me.lbXx_acontro.Size = New System.Drawing.Size(388, 20)
        Me.lbXx_acontro.TabIndex = 96
        Me.lbXx_acontro.Tooltip = ""
        Me.lbXx_acontro.UseMnemonic = False
        '
        'edTb_acontro
        '
        Me.edTb_acontro.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_acontro.Location = New System.Drawing.Point(236, 27)
        Me.edTb_acontro.Name = "edTb_acontro"
        Me.edTb_acontro.NTSDbField = ""
        Me.edTb_acontro.NTSFormat = "0"
        Me.edTb_acontro.NTSForzaVisZoom = False
        Me.edTb_acontro.NTSOldValue = ""
        Me.edTb_acontro.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_acontro.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_acontro.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_acontro.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_acontro.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_acontro.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_acontro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_acontro.Properties.MaxLength = 65536
        Me.edTb_acontro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_acontro.Size = New System.Drawing.Size(69, 20)
        Me.edTb_acontro.TabIndex = 12
        '
        'lbTb_acontro
        '
        Me.lbTb_acontro.AutoSize = True
        Me.lbTb_acontro.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_acontro.Location = New System.Drawing.Point(13, 30)
        Me.lbTb_acontro.Name = "lbTb_acontro"
        Me.lbTb_acontro.NTSDbField = ""
        Me.lbTb_acontro.Size = New System.Drawing.Size(147, 13)
        Me.lbTb_acontro.TabIndex = 95
        Me.lbTb_acontro.Text = "Codice Controp.Testata Bolla"
        Me.lbTb_acontro.Tooltip = ""
        Me.lbTb_acontro.UseMnemonic = False
        '
        'lbXx_atipobf
        '
        Me.lbXx_atipobf.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_atipobf.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_atipobf.Location = New System.Drawing.Point(311, 3)
        Me.lbXx_atipobf.Name = "lbXx_atipobf"
        Me.lbXx_atipobf.NTSDbField = ""
        Me.lbXx_atipobf.Size = New System.Drawing.Size(388, 20)
        Me.lbXx_atipobf.TabIndex = 93
        Me.lbXx_atipobf.Tooltip = ""
        Me.lbXx_atipobf.UseMnemonic = False
        '
        'edTb_atipobf
        '
        Me.edTb_atipobf.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_atipobf.Location = New System.Drawing.Point(236, 3)
        Me.edTb_atipobf.Name = "edTb_atipobf"
        Me.edTb_atipobf.NTSDbField = ""
        Me.edTb_atipobf.NTSFormat = "0"
        Me.edTb_atipobf.NTSForzaVisZoom = False
        Me.edTb_atipobf.NTSOldValue = ""
        Me.edTb_atipobf.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_atipobf.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_atipobf.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_atipobf.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_atipobf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_atipobf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_atipobf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_atipobf.Properties.MaxLength = 65536
        Me.edTb_atipobf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_atipobf.Size = New System.Drawing.Size(69, 20)
        Me.edTb_atipobf.TabIndex = 11
        '
        'lbTb_atipobf
        '
        Me.lbTb_atipobf.AutoSize = True
        Me.lbTb_atipobf.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_atipobf.Location = New System.Drawing.Point(13, 6)
        Me.lbTb_atipobf.Name = "lbTb_atipobf"
        Me.lbTb_atipobf.NTSDbField = ""
        Me.lbTb_atipobf.Size = New System.Drawing.Size(205, 13)
        Me.lbTb_atipobf.TabIndex = 92
        Me.lbTb_atipobf.Text = "Tipo Bolla/Fattura generico per Test.Bolla"
        Me.lbTb_atipobf.Tooltip = ""
        Me.lbTb_atipobf.UseMnemonic = False
        '
        'NtsTabPage3
        '
        Me.NtsTabPage3.AllowDrop = True
        Me.NtsTabPage3.Controls.Add(Me.pnPeac3)
        Me.NtsTabPage3.Enable = True
        Me.NtsTabPage3.Name = "NtsTabPage3"
        Me.NtsTabPage3.Size = New System.Drawing.Size(715, 373)
        Me.NtsTabPage3.Text = "Pagina &3"
        '
        'pnPeac3
        '
        Me.pnPeac3.AllowDrop = True
        Me.pnPeac3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPeac3.Appearance.Options.UseBackColor = True
        Me.pnPeac3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPeac3.Controls.Add(Me.lbTb_aconabat)
        Me.pnPeac3.Controls.Add(Me.lbXx_acontimba)
        Me.pnPeac3.Controls.Add(Me.edTb_acontimba)
        Me.pnPeac3.Controls.Add(Me.lbTb_acontimba)
        Me.pnPeac3.Controls.Add(Me.lbXx_aconriac)
        Me.pnPeac3.Controls.Add(Me.edTb_aconriac)
        Me.pnPeac3.Controls.Add(Me.lbTb_aconriac)
        Me.pnPeac3.Controls.Add(Me.lbXx_aconriin)
        Me.pnPeac3.Controls.Add(Me.edTb_aconriin)
        Me.pnPeac3.Controls.Add(Me.lbTb_aconriin)
        Me.pnPeac3.Controls.Add(Me.lbXx_aconribo)
        Me.pnPeac3.Controls.Add(Me.edTb_aconribo)
        Me.pnPeac3.Controls.Add(Me.lbTb_aconribo)
        Me.pnPeac3.Controls.Add(Me.lbXx_aconomag)
        Me.pnPeac3.Controls.Add(Me.edTb_aconomag)
        Me.pnPeac3.Controls.Add(Me.lbTb_aconomag)
        Me.pnPeac3.Controls.Add(Me.lbXx_aconabpa)
        Me.pnPeac3.Controls.Add(Me.edTb_aconabpa)
        Me.pnPeac3.Controls.Add(Me.lbTb_aconabpa)
        Me.pnPeac3.Controls.Add(Me.lbXx_aconabat)
        Me.pnPeac3.Controls.Add(Me.edTb_aconabat)
        Me.pnPeac3.Controls.Add(Me.lbXx_aconcas)
        Me.pnPeac3.Controls.Add(Me.edTb_aconcas)
        Me.pnPeac3.Controls.Add(Me.lbTb_aconcas)
        Me.pnPeac3.Controls.Add(Me.lbXx_aconcauz)
        Me.pnPeac3.Controls.Add(Me.edTb_aconcauz)
        Me.pnPeac3.Controls.Add(Me.lbTb_aconcauz)
        Me.pnPeac3.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPeac3.Location = New System.Drawing.Point(3, 3)
        Me.pnPeac3.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPeac3.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPeac3.Name = "pnPeac3"
        Me.pnPeac3.NTSActiveTrasparency = True
        Me.pnPeac3.Size = New System.Drawing.Size(712, 341)
        Me.pnPeac3.TabIndex = 0
        Me.pnPeac3.Text = "NtsPanel1"
        '
        'lbTb_aconabat
        '
        Me.lbTb_aconabat.AutoSize = True
        Me.lbTb_aconabat.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aconabat.Location = New System.Drawing.Point(13, 58)
        Me.lbTb_aconabat.Name = "lbTb_aconabat"
        Me.lbTb_aconabat.NTSDbField = ""
        Me.lbTb_aconabat.Size = New System.Drawing.Size(152, 13)
        Me.lbTb_aconabat.TabIndex = 141
        Me.lbTb_aconabat.Text = "Conto Controp. Abbuoni Attivi"
        Me.lbTb_aconabat.Tooltip = ""
        Me.lbTb_aconabat.UseMnemonic = False
        '
        'lbXx_acontimba
        '
        Me.lbXx_acontimba.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_acontimba.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_acontimba.Location = New System.Drawing.Point(338, 209)
        Me.lbXx_acontimba.Name = "lbXx_acontimba"
        Me.lbXx_acontimba.NTSDbField = ""
        Me.lbXx_acontimba.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_acontimba.TabIndex = 140
        Me.lbXx_acontimba.Tooltip = ""
        Me.lbXx_acontimba.UseMnemonic = False
        '
        'edTb_acontimba
        '
        Me.edTb_acontimba.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_acontimba.Location = New System.Drawing.Point(236, 209)
        Me.edTb_acontimba.Name = "edTb_acontimba"
        Me.edTb_acontimba.NTSDbField = ""
        Me.edTb_acontimba.NTSFormat = "0"
        Me.edTb_acontimba.NTSForzaVisZoom = False
        Me.edTb_acontimba.NTSOldValue = ""
        Me.edTb_acontimba.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_acontimba.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_acontimba.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_acontimba.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_acontimba.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_acontimba.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_acontimba.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_acontimba.Properties.MaxLength = 65536
        Me.edTb_acontimba.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_acontimba.Size = New System.Drawing.Size(96, 20)
        Me.edTb_acontimba.TabIndex = 123
        '
        'lbTb_acontimba
        '
        Me.lbTb_acontimba.AutoSize = True
        Me.lbTb_acontimba.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_acontimba.Location = New System.Drawing.Point(13, 214)
        Me.lbTb_acontimba.Name = "lbTb_acontimba"
        Me.lbTb_acontimba.NTSDbField = ""
        Me.lbTb_acontimba.Size = New System.Drawing.Size(147, 13)
        Me.lbTb_acontimba.TabIndex = 139
        Me.lbTb_acontimba.Text = "Conto Controp. Spese Imballi"
        Me.lbTb_acontimba.Tooltip = ""
        Me.lbTb_acontimba.UseMnemonic = False
        '
        'lbXx_aconriac
        '
        Me.lbXx_aconriac.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aconriac.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aconriac.Location = New System.Drawing.Point(338, 183)
        Me.lbXx_aconriac.Name = "lbXx_aconriac"
        Me.lbXx_aconriac.NTSDbField = ""
        Me.lbXx_aconriac.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_aconriac.TabIndex = 138
        Me.lbXx_aconriac.Tooltip = ""
        Me.lbXx_aconriac.UseMnemonic = False
        '
        'edTb_aconriac
        '
        Me.edTb_aconriac.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aconriac.Location = New System.Drawing.Point(236, 183)
        Me.edTb_aconriac.Name = "edTb_aconriac"
        Me.edTb_aconriac.NTSDbField = ""
        Me.edTb_aconriac.NTSFormat = "0"
        Me.edTb_aconriac.NTSForzaVisZoom = False
        Me.edTb_aconriac.NTSOldValue = ""
        Me.edTb_aconriac.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aconriac.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aconriac.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aconriac.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aconriac.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aconriac.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aconriac.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_aconriac.Properties.MaxLength = 65536
        Me.edTb_aconriac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aconriac.Size = New System.Drawing.Size(96, 20)
        Me.edTb_aconriac.TabIndex = 122
        '
        'lbTb_aconriac
        '
        Me.lbTb_aconriac.AutoSize = True
        Me.lbTb_aconriac.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aconriac.Location = New System.Drawing.Point(13, 188)
        Me.lbTb_aconriac.Name = "lbTb_aconriac"
        Me.lbTb_aconriac.NTSDbField = ""
        Me.lbTb_aconriac.Size = New System.Drawing.Size(172, 13)
        Me.lbTb_aconriac.TabIndex = 137
        Me.lbTb_aconriac.Text = "Conto Controp. Costo Sp. Access."
        Me.lbTb_aconriac.Tooltip = ""
        Me.lbTb_aconriac.UseMnemonic = False
        '
        'lbXx_aconriin
        '
        Me.lbXx_aconriin.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aconriin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aconriin.Location = New System.Drawing.Point(338, 157)
        Me.lbXx_aconriin.Name = "lbXx_aconriin"
        Me.lbXx_aconriin.NTSDbField = ""
        Me.lbXx_aconriin.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_aconriin.TabIndex = 136
        Me.lbXx_aconriin.Tooltip = ""
        Me.lbXx_aconriin.UseMnemonic = False
        '
        'edTb_aconriin
        '
        Me.edTb_aconriin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aconriin.Location = New System.Drawing.Point(236, 157)
        Me.edTb_aconriin.Name = "edTb_aconriin"
        Me.edTb_aconriin.NTSDbField = ""
        Me.edTb_aconriin.NTSFormat = "0"
        Me.edTb_aconriin.NTSForzaVisZoom = False
        Me.edTb_aconriin.NTSOldValue = ""
        Me.edTb_aconriin.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aconriin.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aconriin.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aconriin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aconriin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aconriin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aconriin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_aconriin.Properties.MaxLength = 65536
        Me.edTb_aconriin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aconriin.Size = New System.Drawing.Size(96, 20)
        Me.edTb_aconriin.TabIndex = 121
        '
        'lbTb_aconriin
        '
        Me.lbTb_aconriin.AutoSize = True
        Me.lbTb_aconriin.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aconriin.Location = New System.Drawing.Point(13, 162)
        Me.lbTb_aconriin.Name = "lbTb_aconriin"
        Me.lbTb_aconriin.NTSDbField = ""
        Me.lbTb_aconriin.Size = New System.Drawing.Size(172, 13)
        Me.lbTb_aconriin.TabIndex = 135
        Me.lbTb_aconriin.Text = "Conto Controp. Costo Sp. Incasso"
        Me.lbTb_aconriin.Tooltip = ""
        Me.lbTb_aconriin.UseMnemonic = False
        '
        'lbXx_aconribo
        '
        Me.lbXx_aconribo.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aconribo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aconribo.Location = New System.Drawing.Point(338, 131)
        Me.lbXx_aconribo.Name = "lbXx_aconribo"
        Me.lbXx_aconribo.NTSDbField = ""
        Me.lbXx_aconribo.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_aconribo.TabIndex = 134
        Me.lbXx_aconribo.Tooltip = ""
        Me.lbXx_aconribo.UseMnemonic = False
        '
        'edTb_aconribo
        '
        Me.edTb_aconribo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aconribo.Location = New System.Drawing.Point(236, 131)
        Me.edTb_aconribo.Name = "edTb_aconribo"
        Me.edTb_aconribo.NTSDbField = ""
        Me.edTb_aconribo.NTSFormat = "0"
        Me.edTb_aconribo.NTSForzaVisZoom = False
        Me.edTb_aconribo.NTSOldValue = ""
        Me.edTb_aconribo.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aconribo.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aconribo.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aconribo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aconribo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aconribo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aconribo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_aconribo.Properties.MaxLength = 65536
        Me.edTb_aconribo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aconribo.Size = New System.Drawing.Size(96, 20)
        Me.edTb_aconribo.TabIndex = 120
        '
        'lbTb_aconribo
        '
        Me.lbTb_aconribo.AutoSize = True
        Me.lbTb_aconribo.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aconribo.Location = New System.Drawing.Point(13, 136)
        Me.lbTb_aconribo.Name = "lbTb_aconribo"
        Me.lbTb_aconribo.NTSDbField = ""
        Me.lbTb_aconribo.Size = New System.Drawing.Size(153, 13)
        Me.lbTb_aconribo.TabIndex = 133
        Me.lbTb_aconribo.Text = "Conto Controp. Costo Sp. Bolli"
        Me.lbTb_aconribo.Tooltip = ""
        Me.lbTb_aconribo.UseMnemonic = False
        '
        'lbXx_aconomag
        '
        Me.lbXx_aconomag.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aconomag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aconomag.Location = New System.Drawing.Point(338, 103)
        Me.lbXx_aconomag.Name = "lbXx_aconomag"
        Me.lbXx_aconomag.NTSDbField = ""
        Me.lbXx_aconomag.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_aconomag.TabIndex = 132
        Me.lbXx_aconomag.Tooltip = ""
        Me.lbXx_aconomag.UseMnemonic = False
        '
        'edTb_aconomag
        '
        Me.edTb_aconomag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aconomag.Location = New System.Drawing.Point(236, 105)
        Me.edTb_aconomag.Name = "edTb_aconomag"
        Me.edTb_aconomag.NTSDbField = ""
        Me.edTb_aconomag.NTSFormat = "0"
        Me.edTb_aconomag.NTSForzaVisZoom = False
        Me.edTb_aconomag.NTSOldValue = ""
        Me.edTb_aconomag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aconomag.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aconomag.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aconomag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aconomag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aconomag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aconomag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_aconomag.Properties.MaxLength = 65536
        Me.edTb_aconomag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aconomag.Size = New System.Drawing.Size(96, 20)
        Me.edTb_aconomag.TabIndex = 119
        '
        'lbTb_aconomag
        '
        Me.lbTb_aconomag.AutoSize = True
        Me.lbTb_aconomag.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aconomag.Location = New System.Drawing.Point(13, 110)
        Me.lbTb_aconomag.Name = "lbTb_aconomag"
        Me.lbTb_aconomag.NTSDbField = ""
        Me.lbTb_aconomag.Size = New System.Drawing.Size(157, 13)
        Me.lbTb_aconomag.TabIndex = 131
        Me.lbTb_aconomag.Text = "Conto Controp. Omaggi (ricavi)"
        Me.lbTb_aconomag.Tooltip = ""
        Me.lbTb_aconomag.UseMnemonic = False
        '
        'lbXx_aconabpa
        '
        Me.lbXx_aconabpa.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aconabpa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aconabpa.Location = New System.Drawing.Point(338, 79)
        Me.lbXx_aconabpa.Name = "lbXx_aconabpa"
        Me.lbXx_aconabpa.NTSDbField = ""
        Me.lbXx_aconabpa.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_aconabpa.TabIndex = 130
        Me.lbXx_aconabpa.Tooltip = ""
        Me.lbXx_aconabpa.UseMnemonic = False
        '
        'edTb_aconabpa
        '
        Me.edTb_aconabpa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aconabpa.Location = New System.Drawing.Point(236, 79)
        Me.edTb_aconabpa.Name = "edTb_aconabpa"
        Me.edTb_aconabpa.NTSDbField = ""
        Me.edTb_aconabpa.NTSFormat = "0"
        Me.edTb_aconabpa.NTSForzaVisZoom = False
        Me.edTb_aconabpa.NTSOldValue = ""
        Me.edTb_aconabpa.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aconabpa.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aconabpa.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aconabpa.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aconabpa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aconabpa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aconabpa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_aconabpa.Properties.MaxLength = 65536
        Me.edTb_aconabpa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aconabpa.Size = New System.Drawing.Size(96, 20)
        Me.edTb_aconabpa.TabIndex = 118
        '
        'lbTb_aconabpa
        '
        Me.lbTb_aconabpa.AutoSize = True
        Me.lbTb_aconabpa.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_aconabpa.Location = New System.Drawing.Point(13, 84)
        Me.lbTb_aconabpa.Name = "lbTb_aconabpa"
        Me.lbTb_aconabpa.NTSDbField = ""
        Me.lbTb_aconabpa.Size = New System.Drawing.Size(159, 13)
        Me.lbTb_aconabpa.TabIndex = 129
        Me.lbTb_aconabpa.Text = "Conto Controp. Abbuoni Passivi"
        Me.lbTb_aconabpa.Tooltip = ""
        Me.lbTb_aconabpa.UseMnemonic = False
        '
        'lbXx_aconabat
        '
        Me.lbXx_aconabat.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aconabat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aconabat.Location = New System.Drawing.Point(338, 53)
        Me.lbXx_aconabat.Name = "lbXx_aconabat"
        Me.lbXx_aconabat.NTSDbField = ""
        Me.lbXx_aconabat.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_aconabat.TabIndex = 128
        Me.lbXx_aconabat.Tooltip = ""
        Me.lbXx_aconabat.UseMnemonic = False
        '
        'edTb_aconabat
        '
        Me.edTb_aconabat.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aconabat.Location = New System.Drawing.Point(236, 53)
        Me.edTb_aconabat.Name = "edTb_aconabat"
        Me.edTb_aconabat.NTSDbField = ""
        Me.edTb_aconabat.NTSFormat = "0"
        Me.edTb_aconabat.NTSForzaVisZoom = False
        Me.edTb_aconabat.NTSOldValue = ""
        Me.edTb_aconabat.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aconabat.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aconabat.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aconabat.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aconabat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aconabat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aconabat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_aconabat.Properties.MaxLength = 65536
        Me.edTb_aconabat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aconabat.Size = New System.Drawing.Size(96, 20)
        Me.edTb_aconabat.TabIndex = 117
        '
        'lbXx_aconcas
        '
        Me.lbXx_aconcas.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_aconcas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_aconcas.Location = New System.Drawing.Point(338, 27)
        Me.lbXx_aconcas.Name = "lbXx_aconcas"
        Me.lbXx_aconcas.NTSDbField = ""
        Me.lbXx_aconcas.Size = New System.Drawing.Size(359, 20)
        Me.lbXx_aconcas.TabIndex = 127
        Me.lbXx_aconcas.Tooltip = ""
        Me.lbXx_aconcas.UseMnemonic = False
        '
        'edTb_aconcas
        '
        Me.edTb_aconcas.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_aconcas.Location = New System.Drawing.Point(236, 27)
        Me.edTb_aconcas.Name = "edTb_aconcas"
        Me.edTb_aconcas.NTSDbField = ""
        Me.edTb_aconcas.NTSFormat = "0"
        Me.edTb_aconcas.NTSForzaVisZoom = False
        Me.edTb_aconcas.NTSOldValue = ""
        Me.edTb_aconcas.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTb_aconcas.Properties.Appearance.Options.UseBackColor = True
        Me.edTb_aconcas.Properties.Appearance.Options.UseTextOptions = True
        Me.edTb_aconcas.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTb_aconcas.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_aconcas.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_aconcas.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTb_aconcas.Properties.MaxLength = 65536
        Me.edTb_aconcas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_aconcas.Size = New System.Drawing.Size(96, 20)
        Me.edTb_aconcas.TabIndex = 116
    End Sub

#End Region

End Class
