Partial Class FRMCSGSCO
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart3()
        Me.edNnc_coddest.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_coddest.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_coddest.Properties.AutoHeight = False
        Me.edNnc_coddest.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_coddest.Properties.MaxLength = 65536
        Me.edNnc_coddest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_coddest.Size = New System.Drawing.Size(37, 20)
        Me.edNnc_coddest.TabIndex = 50
        '
        'lbNnc_conto
        '
        Me.lbNnc_conto.AutoSize = True
        Me.lbNnc_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_conto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNnc_conto.Location = New System.Drawing.Point(6, 12)
        Me.lbNnc_conto.Name = "lbNnc_conto"
        Me.lbNnc_conto.NTSDbField = ""
        Me.lbNnc_conto.Size = New System.Drawing.Size(81, 13)
        Me.lbNnc_conto.TabIndex = 49
        Me.lbNnc_conto.Text = "Cliente/Dest."
        Me.lbNnc_conto.Tooltip = ""
        Me.lbNnc_conto.UseMnemonic = False
        '
        'lbXx_desconto2
        '
        Me.lbXx_desconto2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_desconto2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_desconto2.Location = New System.Drawing.Point(472, 12)
        Me.lbXx_desconto2.Name = "lbXx_desconto2"
        Me.lbXx_desconto2.NTSDbField = ""
        Me.lbXx_desconto2.Size = New System.Drawing.Size(260, 35)
        Me.lbXx_desconto2.TabIndex = 48
        Me.lbXx_desconto2.Tooltip = ""
        Me.lbXx_desconto2.UseMnemonic = False
        '
        'NtsTabPage4
        '
        Me.NtsTabPage4.AllowDrop = True
        Me.NtsTabPage4.Controls.Add(Me.pnTabpag4)
        Me.NtsTabPage4.Enable = True
        Me.NtsTabPage4.Name = "NtsTabPage4"
        Me.NtsTabPage4.Size = New System.Drawing.Size(738, 431)
        Me.NtsTabPage4.Text = "&2 - Altri dati / Note"
        '
        'pnTabpag4
        '
        Me.pnTabpag4.AllowDrop = True
        Me.pnTabpag4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTabpag4.Appearance.Options.UseBackColor = True
        Me.pnTabpag4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTabpag4.Controls.Add(Me.pnAbiCab)
        Me.pnTabpag4.Controls.Add(Me.fmFatturazSint)
        Me.pnTabpag4.Controls.Add(Me.lbNnc_note)
        Me.pnTabpag4.Controls.Add(Me.edNnc_note)
        Me.pnTabpag4.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTabpag4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTabpag4.Location = New System.Drawing.Point(0, 0)
        Me.pnTabpag4.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTabpag4.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTabpag4.Name = "pnTabpag4"
        Me.pnTabpag4.NTSActiveTrasparency = True
        Me.pnTabpag4.Size = New System.Drawing.Size(738, 431)
        Me.pnTabpag4.TabIndex = 0
        Me.pnTabpag4.Text = "NtsPanel1"
        '
        'pnAbiCab
        '
        Me.pnAbiCab.AllowDrop = True
        Me.pnAbiCab.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAbiCab.Appearance.Options.UseBackColor = True
        Me.pnAbiCab.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAbiCab.Controls.Add(Me.lbNnc_vprovv)
        Me.pnAbiCab.Controls.Add(Me.edNnc_vprovv)
        Me.pnAbiCab.Controls.Add(Me.fmPa)
        Me.pnAbiCab.Controls.Add(Me.edNnc_vprovv2)
        Me.pnAbiCab.Controls.Add(Me.lbNnc_vprovv2)
        Me.pnAbiCab.Controls.Add(Me.edXx_cab)
        Me.pnAbiCab.Controls.Add(Me.edXx_abi)
        Me.pnAbiCab.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAbiCab.Location = New System.Drawing.Point(3, 8)
        Me.pnAbiCab.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnAbiCab.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnAbiCab.Name = "pnAbiCab"
        Me.pnAbiCab.NTSActiveTrasparency = True
        Me.pnAbiCab.Size = New System.Drawing.Size(331, 192)
        Me.pnAbiCab.TabIndex = 147
        Me.pnAbiCab.Text = "NtsPanel1"
        '
        'lbNnc_vprovv
        '
        Me.lbNnc_vprovv.AutoSize = True
        Me.lbNnc_vprovv.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_vprovv.Location = New System.Drawing.Point(4, 17)
        Me.lbNnc_vprovv.Name = "lbNnc_vprovv"
        Me.lbNnc_vprovv.NTSDbField = ""
        Me.lbNnc_vprovv.Size = New System.Drawing.Size(24, 13)
        Me.lbNnc_vprovv.TabIndex = 3
        Me.lbNnc_vprovv.Text = "ABI"
        Me.lbNnc_vprovv.Tooltip = ""
        Me.lbNnc_vprovv.UseMnemonic = False
        '
        'edNnc_vprovv
        '
        Me.edNnc_vprovv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_vprovv.EditValue = "0"
        Me.edNnc_vprovv.Location = New System.Drawing.Point(36, 15)
        Me.edNnc_vprovv.Name = "edNnc_vprovv"
        Me.edNnc_vprovv.NTSDbField = ""
        Me.edNnc_vprovv.NTSFormat = "0"
        Me.edNnc_vprovv.NTSForzaVisZoom = False
        Me.edNnc_vprovv.NTSOldValue = ""
        Me.edNnc_vprovv.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_vprovv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnc_vprovv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_vprovv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_vprovv.Properties.AutoHeight = False
        Me.edNnc_vprovv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_vprovv.Properties.MaxLength = 65536
        Me.edNnc_vprovv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_vprovv.Size = New System.Drawing.Size(69, 20)
        Me.edNnc_vprovv.TabIndex = 0
        '
        'fmPa
        '
        Me.fmPa.AllowDrop = True
        Me.fmPa.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmPa.Appearance.Options.UseBackColor = True
        Me.fmPa.Controls.Add(Me.edNnc_riferimpa)
        Me.fmPa.Controls.Add(Me.lbNnc_riferimpa)
        Me.fmPa.Controls.Add(Me.edNnc_cig)
        Me.fmPa.Controls.Add(Me.edNnc_cup)
        Me.fmPa.Controls.Add(Me.lbNnc_cig)
        Me.fmPa.Controls.Add(Me.lbNnc_cup)
        Me.fmPa.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmPa.Location = New System.Drawing.Point(11, 95)
        Me.fmPa.Name = "fmPa"
        Me.fmPa.Size = New System.Drawing.Size(317, 94)
        Me.fmPa.TabIndex = 146
        Me.fmPa.Text = "Pubblica amministrazione"
        '
        'edNnc_riferimpa
        '
        Me.edNnc_riferimpa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_riferimpa.EditValue = ""
        Me.edNnc_riferimpa.Location = New System.Drawing.Point(111, 66)
        Me.edNnc_riferimpa.Name = "edNnc_riferimpa"
        Me.edNnc_riferimpa.NTSDbField = ""
        Me.edNnc_riferimpa.NTSForzaVisZoom = False
        Me.edNnc_riferimpa.NTSOldValue = ""
        Me.edNnc_riferimpa.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edNnc_riferimpa.Properties.Appearance.Options.UseBackColor = True
        Me.edNnc_riferimpa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_riferimpa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_riferimpa.Properties.AutoHeight = False
        Me.edNnc_riferimpa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_riferimpa.Properties.MaxLength = 65536
        Me.edNnc_riferimpa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_riferimpa.Size = New System.Drawing.Size(201, 20)
        Me.edNnc_riferimpa.TabIndex = 52
        '
        'lbNnc_riferimpa
        '
        Me.lbNnc_riferimpa.AutoSize = True
        Me.lbNnc_riferimpa.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_riferimpa.Location = New System.Drawing.Point(7, 69)
        Me.lbNnc_riferimpa.Name = "lbNnc_riferimpa"
        Me.lbNnc_riferimpa.NTSDbField = ""
        Me.lbNnc_riferimpa.Size = New System.Drawing.Size(95, 13)
        Me.lbNnc_riferimpa.TabIndex = 51
        Me.lbNnc_riferimpa.Text = "Riferimento ordine"
        Me.lbNnc_riferimpa.Tooltip = ""
        Me.lbNnc_riferimpa.UseMnemonic = False
        '
        'edNnc_cig
        '
        Me.edNnc_cig.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_cig.EditValue = ""
        Me.edNnc_cig.Location = New System.Drawing.Point(111, 44)
        Me.edNnc_cig.Name = "edNnc_cig"
        Me.edNnc_cig.NTSDbField = ""
        Me.edNnc_cig.NTSForzaVisZoom = False
        Me.edNnc_cig.NTSOldValue = ""
        Me.edNnc_cig.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edNnc_cig.Properties.Appearance.Options.UseBackColor = True
        Me.edNnc_cig.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_cig.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_cig.Properties.AutoHeight = False
        Me.edNnc_cig.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_cig.Properties.MaxLength = 65536
        Me.edNnc_cig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_cig.Size = New System.Drawing.Size(201, 20)
        Me.edNnc_cig.TabIndex = 50
        '
        'edNnc_cup
        '
        Me.edNnc_cup.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_cup.EditValue = ""
        Me.edNnc_cup.Location = New System.Drawing.Point(111, 22)
        Me.edNnc_cup.Name = "edNnc_cup"
        Me.edNnc_cup.NTSDbField = ""
        Me.edNnc_cup.NTSForzaVisZoom = False
        Me.edNnc_cup.NTSOldValue = ""
        Me.edNnc_cup.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edNnc_cup.Properties.Appearance.Options.UseBackColor = True
        Me.edNnc_cup.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_cup.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_cup.Properties.AutoHeight = False
        Me.edNnc_cup.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_cup.Properties.MaxLength = 65536
        Me.edNnc_cup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_cup.Size = New System.Drawing.Size(201, 20)
        Me.edNnc_cup.TabIndex = 49
        '
        'lbNnc_cig
        '
        Me.lbNnc_cig.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_cig.Location = New System.Drawing.Point(7, 47)
        Me.lbNnc_cig.Name = "lbNnc_cig"
        Me.lbNnc_cig.NTSDbField = ""
        Me.lbNnc_cig.Size = New System.Drawing.Size(37, 13)
        Me.lbNnc_cig.TabIndex = 6
        Me.lbNnc_cig.Text = "Cig"
        Me.lbNnc_cig.Tooltip = ""
        Me.lbNnc_cig.UseMnemonic = False
        '
        'lbNnc_cup
        '
        Me.lbNnc_cup.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_cup.Location = New System.Drawing.Point(7, 25)
        Me.lbNnc_cup.Name = "lbNnc_cup"
        Me.lbNnc_cup.NTSDbField = ""
        Me.lbNnc_cup.Size = New System.Drawing.Size(47, 13)
        Me.lbNnc_cup.TabIndex = 5
        Me.lbNnc_cup.Text = "Cup"
        Me.lbNnc_cup.Tooltip = ""
        Me.lbNnc_cup.UseMnemonic = False
        '
        'edNnc_vprovv2
        '
        Me.edNnc_vprovv2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_vprovv2.EditValue = "0"
        Me.edNnc_vprovv2.Location = New System.Drawing.Point(36, 37)
        Me.edNnc_vprovv2.Name = "edNnc_vprovv2"
        Me.edNnc_vprovv2.NTSDbField = ""
        Me.edNnc_vprovv2.NTSFormat = "0"
        Me.edNnc_vprovv2.NTSForzaVisZoom = False
        Me.edNnc_vprovv2.NTSOldValue = ""
        Me.edNnc_vprovv2.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_vprovv2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnc_vprovv2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_vprovv2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_vprovv2.Properties.AutoHeight = False
        Me.edNnc_vprovv2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_vprovv2.Properties.MaxLength = 65536
        Me.edNnc_vprovv2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_vprovv2.Size = New System.Drawing.Size(69, 20)
        Me.edNnc_vprovv2.TabIndex = 1
        '
        'lbNnc_vprovv2
        '
        Me.lbNnc_vprovv2.AutoSize = True
        Me.lbNnc_vprovv2.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_vprovv2.Location = New System.Drawing.Point(3, 41)
        Me.lbNnc_vprovv2.Name = "lbNnc_vprovv2"
        Me.lbNnc_vprovv2.NTSDbField = ""
        Me.lbNnc_vprovv2.Size = New System.Drawing.Size(27, 13)
        Me.lbNnc_vprovv2.TabIndex = 4
        Me.lbNnc_vprovv2.Text = "CAB"
        Me.lbNnc_vprovv2.Tooltip = ""
        Me.lbNnc_vprovv2.UseMnemonic = False
        '
        'edXx_cab
        '
        Me.edXx_cab.BackColor = System.Drawing.Color.Transparent
        Me.edXx_cab.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.edXx_cab.Location = New System.Drawing.Point(108, 37)
        Me.edXx_cab.Name = "edXx_cab"
        Me.edXx_cab.NTSDbField = ""
        Me.edXx_cab.Size = New System.Drawing.Size(209, 20)
        Me.edXx_cab.TabIndex = 49
        Me.edXx_cab.Tooltip = ""
        Me.edXx_cab.UseMnemonic = False
        '
        'edXx_abi
        '
        Me.edXx_abi.BackColor = System.Drawing.Color.Transparent
        Me.edXx_abi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.edXx_abi.Location = New System.Drawing.Point(108, 15)
        Me.edXx_abi.Name = "edXx_abi"
        Me.edXx_abi.NTSDbField = ""
        Me.edXx_abi.Size = New System.Drawing.Size(209, 20)
        Me.edXx_abi.TabIndex = 48
        Me.edXx_abi.Tooltip = ""
        Me.edXx_abi.UseMnemonic = False
        '
        'fmFatturazSint
        '
        Me.fmFatturazSint.AllowDrop = True
        Me.fmFatturazSint.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmFatturazSint.Appearance.Options.UseBackColor = True
        Me.fmFatturazSint.Controls.Add(Me.lbNnc_cartcanas)
        Me.fmFatturazSint.Controls.Add(Me.edNnc_cartcanas)
        Me.fmFatturazSint.Controls.Add(Me.edNnc_commeca)
        Me.fmFatturazSint.Controls.Add(Me.edNnc_codcena)
        Me.fmFatturazSint.Controls.Add(Me.edNnc_codiva)
        Me.fmFatturazSint.Controls.Add(Me.edNnc_controp)
        Me.fmFatturazSint.Controls.Add(Me.edNnc_contocontr)
        Me.fmFatturazSint.Controls.Add(Me.lbNnc_commeca)
        Me.fmFatturazSint.Controls.Add(Me.lbNnc_codcena)
        Me.fmFatturazSint.Controls.Add(Me.lbNnc_codiva)
        Me.fmFatturazSint.Controls.Add(Me.lbXx_contocontr)
        Me.fmFatturazSint.Controls.Add(Me.lbNnc_controp)
        Me.fmFatturazSint.Controls.Add(Me.lbXx_controp)
        Me.fmFatturazSint.Controls.Add(Me.lbNnc_contocontr)
        Me.fmFatturazSint.Controls.Add(Me.lbXx_codiva)
        Me.fmFatturazSint.Controls.Add(Me.lbXx_cartcanas)
        Me.fmFatturazSint.Controls.Add(Me.lbXx_codcena)
        Me.fmFatturazSint.Controls.Add(Me.lbXx_commeca)
        Me.fmFatturazSint.Location = New System.Drawing.Point(335, 14)
        Me.fmFatturazSint.Name = "fmFatturazSint"
        Me.fmFatturazSint.Size = New System.Drawing.Size(397, 183)
        Me.fmFatturazSint.TabIndex = 96
        Me.fmFatturazSint.Text = "Fatturazione (proposti da tipo contratto)"
        '
        'lbNnc_cartcanas
        '
        Me.lbNnc_cartcanas.AutoSize = True
        Me.lbNnc_cartcanas.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_cartcanas.Location = New System.Drawing.Point(5, 34)
        Me.lbNnc_cartcanas.Name = "lbNnc_cartcanas"
        Me.lbNnc_cartcanas.NTSDbField = ""
        Me.lbNnc_cartcanas.Size = New System.Drawing.Size(81, 13)
        Me.lbNnc_cartcanas.TabIndex = 73
        Me.lbNnc_cartcanas.Text = "Articolo canone"
        Me.lbNnc_cartcanas.Tooltip = ""
        Me.lbNnc_cartcanas.UseMnemonic = False
        '
        'edNnc_cartcanas
        '
        Me.edNnc_cartcanas.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_cartcanas.EditValue = ""
        Me.edNnc_cartcanas.Location = New System.Drawing.Point(110, 31)
        Me.edNnc_cartcanas.Name = "edNnc_cartcanas"
        Me.edNnc_cartcanas.NTSDbField = ""
        Me.edNnc_cartcanas.NTSForzaVisZoom = False
        Me.edNnc_cartcanas.NTSOldValue = ""
        Me.edNnc_cartcanas.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_cartcanas.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_cartcanas.Properties.AutoHeight = False
        Me.edNnc_cartcanas.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_cartcanas.Properties.MaxLength = 65536
        Me.edNnc_cartcanas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_cartcanas.Size = New System.Drawing.Size(140, 20)
        Me.edNnc_cartcanas.TabIndex = 59
        '
        'edNnc_commeca
        '
        Me.edNnc_commeca.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_commeca.EditValue = "0"
        Me.edNnc_commeca.Location = New System.Drawing.Point(110, 55)
        Me.edNnc_commeca.Name = "edNnc_commeca"
        Me.edNnc_commeca.NTSDbField = ""
        Me.edNnc_commeca.NTSFormat = "0"
        Me.edNnc_commeca.NTSForzaVisZoom = False
        Me.edNnc_commeca.NTSOldValue = ""
        Me.edNnc_commeca.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_commeca.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnc_commeca.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_commeca.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_commeca.Properties.AutoHeight = False
        Me.edNnc_commeca.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_commeca.Properties.MaxLength = 65536
        Me.edNnc_commeca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_commeca.Size = New System.Drawing.Size(100, 20)
        Me.edNnc_commeca.TabIndex = 60
        '
        'edNnc_codcena
        '
        Me.edNnc_codcena.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_codcena.EditValue = "0"
        Me.edNnc_codcena.Location = New System.Drawing.Point(110, 79)
        Me.edNnc_codcena.Name = "edNnc_codcena"
        Me.edNnc_codcena.NTSDbField = ""
        Me.edNnc_codcena.NTSFormat = "0"
        Me.edNnc_codcena.NTSForzaVisZoom = False
        Me.edNnc_codcena.NTSOldValue = ""
        Me.edNnc_codcena.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_codcena.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnc_codcena.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_codcena.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_codcena.Properties.AutoHeight = False
        Me.edNnc_codcena.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_codcena.Properties.MaxLength = 65536
        Me.edNnc_codcena.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_codcena.Size = New System.Drawing.Size(64, 20)
        Me.edNnc_codcena.TabIndex = 61
        '
        'edNnc_codiva
        '
        Me.edNnc_codiva.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_codiva.EditValue = "0"
        Me.edNnc_codiva.Location = New System.Drawing.Point(110, 103)
        Me.edNnc_codiva.Name = "edNnc_codiva"
        Me.edNnc_codiva.NTSDbField = ""
        Me.edNnc_codiva.NTSFormat = "0"
        Me.edNnc_codiva.NTSForzaVisZoom = False
        Me.edNnc_codiva.NTSOldValue = ""
        Me.edNnc_codiva.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_codiva.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnc_codiva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_codiva.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_codiva.Properties.AutoHeight = False
        Me.edNnc_codiva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_codiva.Properties.MaxLength = 65536
        Me.edNnc_codiva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_codiva.Size = New System.Drawing.Size(64, 20)
        Me.edNnc_codiva.TabIndex = 62
        '
        'edNnc_controp
        '
        Me.edNnc_controp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_controp.EditValue = "0"
        Me.edNnc_controp.Location = New System.Drawing.Point(110, 127)
        Me.edNnc_controp.Name = "edNnc_controp"
        Me.edNnc_controp.NTSDbField = ""
        Me.edNnc_controp.NTSFormat = "0"
        Me.edNnc_controp.NTSForzaVisZoom = False
        Me.edNnc_controp.NTSOldValue = ""
        Me.edNnc_controp.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_controp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnc_controp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_controp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_controp.Properties.AutoHeight = False
        Me.edNnc_controp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_controp.Properties.MaxLength = 65536
        Me.edNnc_controp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_controp.Size = New System.Drawing.Size(64, 20)
        Me.edNnc_controp.TabIndex = 63
        '
        'edNnc_contocontr
        '
        Me.edNnc_contocontr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_contocontr.EditValue = "0"
        Me.edNnc_contocontr.Location = New System.Drawing.Point(110, 151)
        Me.edNnc_contocontr.Name = "edNnc_contocontr"
        Me.edNnc_contocontr.NTSDbField = ""
        Me.edNnc_contocontr.NTSFormat = "0"
        Me.edNnc_contocontr.NTSForzaVisZoom = False
        Me.edNnc_contocontr.NTSOldValue = ""
        Me.edNnc_contocontr.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_contocontr.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnc_contocontr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_contocontr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_contocontr.Properties.AutoHeight = False
        Me.edNnc_contocontr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_contocontr.Properties.MaxLength = 65536
        Me.edNnc_contocontr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_contocontr.Size = New System.Drawing.Size(100, 20)
        Me.edNnc_contocontr.TabIndex = 64
        '
        'lbNnc_commeca
        '
        Me.lbNnc_commeca.AutoSize = True
        Me.lbNnc_commeca.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_commeca.Location = New System.Drawing.Point(5, 58)
        Me.lbNnc_commeca.Name = "lbNnc_commeca"
        Me.lbNnc_commeca.NTSDbField = ""
        Me.lbNnc_commeca.Size = New System.Drawing.Size(58, 13)
        Me.lbNnc_commeca.TabIndex = 74
        Me.lbNnc_commeca.Text = "Commessa"
        Me.lbNnc_commeca.Tooltip = ""
        Me.lbNnc_commeca.UseMnemonic = False
        '
        'lbNnc_codcena
        '
        Me.lbNnc_codcena.AutoSize = True
        Me.lbNnc_codcena.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_codcena.Location = New System.Drawing.Point(5, 82)
        Me.lbNnc_codcena.Name = "lbNnc_codcena"
        Me.lbNnc_codcena.NTSDbField = ""
        Me.lbNnc_codcena.Size = New System.Drawing.Size(40, 13)
        Me.lbNnc_codcena.TabIndex = 75
        Me.lbNnc_codcena.Text = "Centro"
        Me.lbNnc_codcena.Tooltip = ""
        Me.lbNnc_codcena.UseMnemonic = False
        '
        'lbNnc_codiva
        '
        Me.lbNnc_codiva.AutoSize = True
        Me.lbNnc_codiva.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_codiva.Location = New System.Drawing.Point(5, 106)
        Me.lbNnc_codiva.Name = "lbNnc_codiva"
        Me.lbNnc_codiva.NTSDbField = ""
        Me.lbNnc_codiva.Size = New System.Drawing.Size(58, 13)
        Me.lbNnc_codiva.TabIndex = 76
        Me.lbNnc_codiva.Text = "Codice Iva"
        Me.lbNnc_codiva.Tooltip = ""
        Me.lbNnc_codiva.UseMnemonic = False
        '
        'lbXx_contocontr
        '
        Me.lbXx_contocontr.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_contocontr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_contocontr.Location = New System.Drawing.Point(216, 151)
        Me.lbXx_contocontr.Name = "lbXx_contocontr"
        Me.lbXx_contocontr.NTSDbField = ""
        Me.lbXx_contocontr.Size = New System.Drawing.Size(176, 20)
        Me.lbXx_contocontr.TabIndex = 85
        Me.lbXx_contocontr.Tooltip = ""
        Me.lbXx_contocontr.UseMnemonic = False
        '
        'lbNnc_controp
        '
        Me.lbNnc_controp.AutoSize = True
        Me.lbNnc_controp.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_controp.Location = New System.Drawing.Point(5, 130)
        Me.lbNnc_controp.Name = "lbNnc_controp"
        Me.lbNnc_controp.NTSDbField = ""
        Me.lbNnc_controp.Size = New System.Drawing.Size(72, 13)
        Me.lbNnc_controp.TabIndex = 77
        Me.lbNnc_controp.Text = "Contropartita"
        Me.lbNnc_controp.Tooltip = ""
        Me.lbNnc_controp.UseMnemonic = False
        '
        'lbXx_controp
        '
        Me.lbXx_controp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_controp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_controp.Location = New System.Drawing.Point(180, 127)
        Me.lbXx_controp.Name = "lbXx_controp"
        Me.lbXx_controp.NTSDbField = ""
        Me.lbXx_controp.Size = New System.Drawing.Size(212, 20)
        Me.lbXx_controp.TabIndex = 84
        Me.lbXx_controp.Tooltip = ""
        Me.lbXx_controp.UseMnemonic = False
        '
        'lbNnc_contocontr
        '
        Me.lbNnc_contocontr.AutoSize = True
        Me.lbNnc_contocontr.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_contocontr.Location = New System.Drawing.Point(5, 154)
        Me.lbNnc_contocontr.Name = "lbNnc_contocontr"
        Me.lbNnc_contocontr.NTSDbField = ""
        Me.lbNnc_contocontr.Size = New System.Drawing.Size(53, 13)
        Me.lbNnc_contocontr.TabIndex = 78
        Me.lbNnc_contocontr.Text = "Conto CA"
        Me.lbNnc_contocontr.Tooltip = ""
        Me.lbNnc_contocontr.UseMnemonic = False
        '
        'lbXx_codiva
        '
        Me.lbXx_codiva.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codiva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codiva.Location = New System.Drawing.Point(180, 103)
        Me.lbXx_codiva.Name = "lbXx_codiva"
        Me.lbXx_codiva.NTSDbField = ""
        Me.lbXx_codiva.Size = New System.Drawing.Size(212, 20)
        Me.lbXx_codiva.TabIndex = 83
        Me.lbXx_codiva.Tooltip = ""
        Me.lbXx_codiva.UseMnemonic = False
        '
        'lbXx_cartcanas
        '
        Me.lbXx_cartcanas.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_cartcanas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_cartcanas.Location = New System.Drawing.Point(256, 31)
        Me.lbXx_cartcanas.Name = "lbXx_cartcanas"
        Me.lbXx_cartcanas.NTSDbField = ""
        Me.lbXx_cartcanas.Size = New System.Drawing.Size(136, 20)
        Me.lbXx_cartcanas.TabIndex = 80
        Me.lbXx_cartcanas.Tooltip = ""
        Me.lbXx_cartcanas.UseMnemonic = False
        '
        'lbXx_codcena
        '
        Me.lbXx_codcena.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcena.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcena.Location = New System.Drawing.Point(180, 79)
        Me.lbXx_codcena.Name = "lbXx_codcena"
        Me.lbXx_codcena.NTSDbField = ""
        Me.lbXx_codcena.Size = New System.Drawing.Size(212, 20)
        Me.lbXx_codcena.TabIndex = 82
        Me.lbXx_codcena.Tooltip = ""
        Me.lbXx_codcena.UseMnemonic = False
        '
        'lbXx_commeca
        '
        Me.lbXx_commeca.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_commeca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_commeca.Location = New System.Drawing.Point(216, 55)
        Me.lbXx_commeca.Name = "lbXx_commeca"
        Me.lbXx_commeca.NTSDbField = ""
        Me.lbXx_commeca.Size = New System.Drawing.Size(176, 20)
        Me.lbXx_commeca.TabIndex = 81
        Me.lbXx_commeca.Tooltip = ""
        Me.lbXx_commeca.UseMnemonic = False
        '
        'lbNnc_note
        '
        Me.lbNnc_note.AutoSize = True
        Me.lbNnc_note.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_note.Location = New System.Drawing.Point(9, 210)
        Me.lbNnc_note.Name = "lbNnc_note"
        Me.lbNnc_note.NTSDbField = ""
        Me.lbNnc_note.Size = New System.Drawing.Size(30, 13)
        Me.lbNnc_note.TabIndex = 50
        Me.lbNnc_note.Text = "Note"
        Me.lbNnc_note.Tooltip = ""
        Me.lbNnc_note.UseMnemonic = False
        '
        'edNnc_note
        '
        Me.edNnc_note.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edNnc_note.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_note.Location = New System.Drawing.Point(9, 226)
        Me.edNnc_note.Name = "edNnc_note"
        Me.edNnc_note.NTSDbField = ""
        Me.edNnc_note.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_note.Size = New System.Drawing.Size(723, 199)
        Me.edNnc_note.TabIndex = 2
        '
        'NtsTabPage2
        '
        Me.NtsTabPage2.AllowDrop = True
        Me.NtsTabPage2.Controls.Add(Me.pnTabpag2)
        Me.NtsTabPage2.Enable = True
        Me.NtsTabPage2.Name = "NtsTabPage2"
        Me.NtsTabPage2.Size = New System.Drawing.Size(738, 431)
        Me.NtsTabPage2.Text = "&3 - Rinnovi"
        '
        'pnTabpag2
        '
        Me.pnTabpag2.AllowDrop = True
        Me.pnTabpag2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTabpag2.Appearance.Options.UseBackColor = True
        Me.pnTabpag2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTabpag2.Controls.Add(Me.pnCorpo)
        Me.pnTabpag2.Controls.Add(Me.pnRinnovi)
        Me.pnTabpag2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTabpag2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTabpag2.Location = New System.Drawing.Point(0, 0)
        Me.pnTabpag2.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTabpag2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTabpag2.Name = "pnTabpag2"
        Me.pnTabpag2.NTSActiveTrasparency = True
        Me.pnTabpag2.Size = New System.Drawing.Size(738, 431)
        Me.pnTabpag2.TabIndex = 550
        Me.pnTabpag2.Text = "NtsPanel1"
        '
        'pnCorpo
        '
        Me.pnCorpo.AllowDrop = True
        Me.pnCorpo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCorpo.Appearance.Options.UseBackColor = True
        Me.pnCorpo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCorpo.Controls.Add(Me.grRighe)
        Me.pnCorpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCorpo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnCorpo.Location = New System.Drawing.Point(0, 287)
        Me.pnCorpo.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnCorpo.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnCorpo.Name = "pnCorpo"
        Me.pnCorpo.NTSActiveTrasparency = True
        Me.pnCorpo.Size = New System.Drawing.Size(738, 144)
        Me.pnCorpo.TabIndex = 0
        Me.pnCorpo.Text = "NtsPanel1"
        '
        'grRighe
        '
        Me.grRighe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grRighe.EmbeddedNavigator.Name = ""
        Me.grRighe.Location = New System.Drawing.Point(0, 0)
    End Sub

End Class
