Partial Class FRMORGSOR_F
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart4()
        '
        'lbEt_cig
        '
        Me.lbEt_cig.Size = New System.Drawing.Size(42, 13)
        Me.lbEt_cig.TabIndex = 6
        Me.lbEt_cig.Text = "Cig"
        Me.lbEt_cig.Tooltip = ""
        Me.lbEt_cig.UseMnemonic = False
        '
        'lbEt_cup
        '
        Me.lbEt_cup.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_cup.Location = New System.Drawing.Point(7, 25)
        Me.lbEt_cup.Name = "lbEt_cup"
        Me.lbEt_cup.NTSDbField = ""
        Me.lbEt_cup.Size = New System.Drawing.Size(46, 13)
        Me.lbEt_cup.TabIndex = 5
        Me.lbEt_cup.Text = "Cup"
        Me.lbEt_cup.Tooltip = ""
        Me.lbEt_cup.UseMnemonic = False
        '
        'lbXx_vettor
        '
        Me.lbXx_vettor.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_vettor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_vettor.Location = New System.Drawing.Point(154, 91)
        Me.lbXx_vettor.Name = "lbXx_vettor"
        Me.lbXx_vettor.NTSDbField = ""
        Me.lbXx_vettor.Size = New System.Drawing.Size(410, 20)
        Me.lbXx_vettor.TabIndex = 140
        Me.lbXx_vettor.Tooltip = ""
        Me.lbXx_vettor.UseMnemonic = False
        '
        'fmProvvigioni
        '
        Me.fmProvvigioni.AllowDrop = True
        Me.fmProvvigioni.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmProvvigioni.Appearance.Options.UseBackColor = True
        Me.fmProvvigioni.Controls.Add(Me.edEt_totprov)
        Me.fmProvvigioni.Controls.Add(Me.lbEt_totprov)
        Me.fmProvvigioni.Controls.Add(Me.edEt_impprov)
        Me.fmProvvigioni.Controls.Add(Me.lbEt_impprov)
        Me.fmProvvigioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmProvvigioni.Location = New System.Drawing.Point(3, 179)
        Me.fmProvvigioni.Name = "fmProvvigioni"
        Me.fmProvvigioni.Size = New System.Drawing.Size(215, 91)
        Me.fmProvvigioni.TabIndex = 3
        Me.fmProvvigioni.Text = "Provvigioni"
        '
        'edEt_totprov
        '
        Me.edEt_totprov.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totprov.Enabled = False
        Me.edEt_totprov.Location = New System.Drawing.Point(129, 52)
        Me.edEt_totprov.Name = "edEt_totprov"
        Me.edEt_totprov.NTSDbField = ""
        Me.edEt_totprov.NTSFormat = "0"
        Me.edEt_totprov.NTSForzaVisZoom = False
        Me.edEt_totprov.NTSOldValue = ""
        Me.edEt_totprov.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totprov.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totprov.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totprov.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totprov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totprov.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totprov.Properties.AutoHeight = False
        Me.edEt_totprov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totprov.Properties.MaxLength = 65536
        Me.edEt_totprov.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totprov.Size = New System.Drawing.Size(81, 20)
        Me.edEt_totprov.TabIndex = 55
        '
        'lbEt_totprov
        '
        Me.lbEt_totprov.AutoSize = True
        Me.lbEt_totprov.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_totprov.Location = New System.Drawing.Point(7, 55)
        Me.lbEt_totprov.Name = "lbEt_totprov"
        Me.lbEt_totprov.NTSDbField = ""
        Me.lbEt_totprov.Size = New System.Drawing.Size(100, 13)
        Me.lbEt_totprov.TabIndex = 54
        Me.lbEt_totprov.Text = "Provvigione agente"
        Me.lbEt_totprov.Tooltip = ""
        Me.lbEt_totprov.UseMnemonic = False
        '
        'edEt_impprov
        '
        Me.edEt_impprov.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_impprov.Enabled = False
        Me.edEt_impprov.Location = New System.Drawing.Point(129, 30)
        Me.edEt_impprov.Name = "edEt_impprov"
        Me.edEt_impprov.NTSDbField = ""
        Me.edEt_impprov.NTSFormat = "0"
        Me.edEt_impprov.NTSForzaVisZoom = False
        Me.edEt_impprov.NTSOldValue = ""
        Me.edEt_impprov.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_impprov.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_impprov.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_impprov.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_impprov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_impprov.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_impprov.Properties.AutoHeight = False
        Me.edEt_impprov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_impprov.Properties.MaxLength = 65536
        Me.edEt_impprov.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_impprov.Size = New System.Drawing.Size(81, 20)
        Me.edEt_impprov.TabIndex = 53
        '
        'lbEt_impprov
        '
        Me.lbEt_impprov.AutoSize = True
        Me.lbEt_impprov.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_impprov.Location = New System.Drawing.Point(7, 33)
        Me.lbEt_impprov.Name = "lbEt_impprov"
        Me.lbEt_impprov.NTSDbField = ""
        Me.lbEt_impprov.Size = New System.Drawing.Size(55, 13)
        Me.lbEt_impprov.TabIndex = 52
        Me.lbEt_impprov.Text = "Imponibile"
        Me.lbEt_impprov.Tooltip = ""
        Me.lbEt_impprov.UseMnemonic = False
        '
        'lbEt_vettor
        '
        Me.lbEt_vettor.AutoSize = True
        Me.lbEt_vettor.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_vettor.Location = New System.Drawing.Point(10, 94)
        Me.lbEt_vettor.Name = "lbEt_vettor"
        Me.lbEt_vettor.NTSDbField = ""
        Me.lbEt_vettor.Size = New System.Drawing.Size(43, 13)
        Me.lbEt_vettor.TabIndex = 138
        Me.lbEt_vettor.Text = "Vettore"
        Me.lbEt_vettor.Tooltip = ""
        Me.lbEt_vettor.UseMnemonic = False
        '
        'edEt_vettor
        '
        Me.edEt_vettor.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_vettor.Location = New System.Drawing.Point(101, 91)
        Me.edEt_vettor.Name = "edEt_vettor"
        Me.edEt_vettor.NTSDbField = ""
        Me.edEt_vettor.NTSFormat = "0"
        Me.edEt_vettor.NTSForzaVisZoom = False
        Me.edEt_vettor.NTSOldValue = ""
        Me.edEt_vettor.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_vettor.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_vettor.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_vettor.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_vettor.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_vettor.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_vettor.Properties.AutoHeight = False
        Me.edEt_vettor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_vettor.Properties.MaxLength = 65536
        Me.edEt_vettor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_vettor.Size = New System.Drawing.Size(53, 20)
        Me.edEt_vettor.TabIndex = 139
        '
        'lbXx_totquant
        '
        Me.lbXx_totquant.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_totquant.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_totquant.Location = New System.Drawing.Point(159, 157)
        Me.lbXx_totquant.Name = "lbXx_totquant"
        Me.lbXx_totquant.NTSDbField = ""
        Me.lbXx_totquant.Size = New System.Drawing.Size(57, 19)
        Me.lbXx_totquant.TabIndex = 74
        Me.lbXx_totquant.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbXx_totquant.Tooltip = ""
        Me.lbXx_totquant.UseMnemonic = False
        '
        'edEt_caustra
        '
        Me.edEt_caustra.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_caustra.Location = New System.Drawing.Point(101, 3)
        Me.edEt_caustra.Name = "edEt_caustra"
        Me.edEt_caustra.NTSDbField = ""
        Me.edEt_caustra.NTSFormat = "0"
        Me.edEt_caustra.NTSForzaVisZoom = False
        Me.edEt_caustra.NTSOldValue = ""
        Me.edEt_caustra.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_caustra.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_caustra.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_caustra.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_caustra.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_caustra.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_caustra.Properties.AutoHeight = False
        Me.edEt_caustra.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_caustra.Properties.MaxLength = 65536
        Me.edEt_caustra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_caustra.Size = New System.Drawing.Size(52, 20)
        Me.edEt_caustra.TabIndex = 51
        '
        'lbEt_acuradi
        '
        Me.lbEt_acuradi.AutoSize = True
        Me.lbEt_acuradi.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_acuradi.Location = New System.Drawing.Point(10, 50)
        Me.lbEt_acuradi.Name = "lbEt_acuradi"
        Me.lbEt_acuradi.NTSDbField = ""
        Me.lbEt_acuradi.Size = New System.Drawing.Size(88, 13)
        Me.lbEt_acuradi.TabIndex = 73
        Me.lbEt_acuradi.Text = "Trasp. a cura del"
        Me.lbEt_acuradi.Tooltip = ""
        Me.lbEt_acuradi.UseMnemonic = False
        '
        'lbEt_caustra
        '
        Me.lbEt_caustra.AutoSize = True
        Me.lbEt_caustra.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_caustra.Location = New System.Drawing.Point(10, 6)
        Me.lbEt_caustra.Name = "lbEt_caustra"
        Me.lbEt_caustra.NTSDbField = ""
        Me.lbEt_caustra.Size = New System.Drawing.Size(45, 13)
        Me.lbEt_caustra.TabIndex = 50
        Me.lbEt_caustra.Text = "Causale"
        Me.lbEt_caustra.Tooltip = ""
        Me.lbEt_caustra.UseMnemonic = False
        '
        'edEt_aspetto
        '
        Me.edEt_aspetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_aspetto.Location = New System.Drawing.Point(155, 25)
        Me.edEt_aspetto.Name = "edEt_aspetto"
        Me.edEt_aspetto.NTSDbField = ""
        Me.edEt_aspetto.NTSForzaVisZoom = False
        Me.edEt_aspetto.NTSOldValue = ""
        Me.edEt_aspetto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_aspetto.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_aspetto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_aspetto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_aspetto.Properties.AutoHeight = False
        Me.edEt_aspetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_aspetto.Properties.MaxLength = 65536
        Me.edEt_aspetto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_aspetto.Size = New System.Drawing.Size(265, 20)
        Me.edEt_aspetto.TabIndex = 72
        '
        'lbXx_caustra
        '
        Me.lbXx_caustra.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_caustra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_caustra.Location = New System.Drawing.Point(154, 3)
        Me.lbXx_caustra.Name = "lbXx_caustra"
        Me.lbXx_caustra.NTSDbField = ""
        Me.lbXx_caustra.Size = New System.Drawing.Size(410, 20)
        Me.lbXx_caustra.TabIndex = 52
        Me.lbXx_caustra.Tooltip = ""
        Me.lbXx_caustra.UseMnemonic = False
        '
        'edEt_pesonetto
        '
        Me.edEt_pesonetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_pesonetto.Location = New System.Drawing.Point(345, 157)
        Me.edEt_pesonetto.Name = "edEt_pesonetto"
        Me.edEt_pesonetto.NTSDbField = ""
        Me.edEt_pesonetto.NTSFormat = "0"
        Me.edEt_pesonetto.NTSForzaVisZoom = False
        Me.edEt_pesonetto.NTSOldValue = ""
        Me.edEt_pesonetto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_pesonetto.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_pesonetto.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_pesonetto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_pesonetto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_pesonetto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_pesonetto.Properties.AutoHeight = False
        Me.edEt_pesonetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_pesonetto.Properties.MaxLength = 65536
        Me.edEt_pesonetto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_pesonetto.Size = New System.Drawing.Size(80, 20)
        Me.edEt_pesonetto.TabIndex = 71
        '
        'lbEt_codaspe
        '
        Me.lbEt_codaspe.AutoSize = True
        Me.lbEt_codaspe.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codaspe.Location = New System.Drawing.Point(10, 28)
        Me.lbEt_codaspe.Name = "lbEt_codaspe"
        Me.lbEt_codaspe.NTSDbField = ""
        Me.lbEt_codaspe.Size = New System.Drawing.Size(85, 13)
        Me.lbEt_codaspe.TabIndex = 53
        Me.lbEt_codaspe.Text = "Aspetto dei beni"
        Me.lbEt_codaspe.Tooltip = ""
        Me.lbEt_codaspe.UseMnemonic = False
        '
        'lbPesoNettoLordo
        '
        Me.lbPesoNettoLordo.AutoSize = True
        Me.lbPesoNettoLordo.BackColor = System.Drawing.Color.Transparent
        Me.lbPesoNettoLordo.Location = New System.Drawing.Point(243, 159)
        Me.lbPesoNettoLordo.Name = "lbPesoNettoLordo"
        Me.lbPesoNettoLordo.NTSDbField = ""
        Me.lbPesoNettoLordo.Size = New System.Drawing.Size(87, 13)
        Me.lbPesoNettoLordo.TabIndex = 70
        Me.lbPesoNettoLordo.Text = "Peso netto/lordo"
        Me.lbPesoNettoLordo.Tooltip = ""
        Me.lbPesoNettoLordo.UseMnemonic = False
        '
        'edEt_codaspe
        '
        Me.edEt_codaspe.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codaspe.Location = New System.Drawing.Point(101, 25)
        Me.edEt_codaspe.Name = "edEt_codaspe"
        Me.edEt_codaspe.NTSDbField = ""
        Me.edEt_codaspe.NTSFormat = "0"
        Me.edEt_codaspe.NTSForzaVisZoom = False
        Me.edEt_codaspe.NTSOldValue = ""
        Me.edEt_codaspe.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codaspe.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codaspe.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codaspe.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codaspe.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codaspe.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codaspe.Properties.AutoHeight = False
        Me.edEt_codaspe.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codaspe.Properties.MaxLength = 65536
        Me.edEt_codaspe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codaspe.Size = New System.Drawing.Size(52, 20)
        Me.edEt_codaspe.TabIndex = 54
        '
        'edEt_peso
        '
        Me.edEt_peso.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_peso.Location = New System.Drawing.Point(436, 157)
        Me.edEt_peso.Name = "edEt_peso"
        Me.edEt_peso.NTSDbField = ""
        Me.edEt_peso.NTSFormat = "0"
        Me.edEt_peso.NTSForzaVisZoom = False
        Me.edEt_peso.NTSOldValue = ""
        Me.edEt_peso.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_peso.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_peso.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_peso.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_peso.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_peso.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_peso.Properties.AutoHeight = False
        Me.edEt_peso.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_peso.Properties.MaxLength = 65536
        Me.edEt_peso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_peso.Size = New System.Drawing.Size(80, 20)
        Me.edEt_peso.TabIndex = 69
        '
        'lbEt_coddest2
        '
        Me.lbEt_coddest2.AutoSize = True
        Me.lbEt_coddest2.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_coddest2.Location = New System.Drawing.Point(10, 72)
        Me.lbEt_coddest2.Name = "lbEt_coddest2"
        Me.lbEt_coddest2.NTSDbField = ""
        Me.lbEt_coddest2.Size = New System.Drawing.Size(88, 13)
        Me.lbEt_coddest2.TabIndex = 56
        Me.lbEt_coddest2.Text = "Destin. diversa 2"
        Me.lbEt_coddest2.Tooltip = ""
        Me.lbEt_coddest2.UseMnemonic = False
        '
        'edEt_totcoll
        '
        Me.edEt_totcoll.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totcoll.Location = New System.Drawing.Point(101, 157)
        Me.edEt_totcoll.Name = "edEt_totcoll"
        Me.edEt_totcoll.NTSDbField = ""
        Me.edEt_totcoll.NTSFormat = "0"
        Me.edEt_totcoll.NTSForzaVisZoom = False
        Me.edEt_totcoll.NTSOldValue = ""
        Me.edEt_totcoll.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totcoll.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totcoll.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totcoll.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totcoll.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totcoll.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totcoll.Properties.AutoHeight = False
        Me.edEt_totcoll.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totcoll.Properties.MaxLength = 65536
        Me.edEt_totcoll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totcoll.Size = New System.Drawing.Size(52, 20)
        Me.edEt_totcoll.TabIndex = 68
        '
        'edEt_coddest2
        '
        Me.edEt_coddest2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_coddest2.Location = New System.Drawing.Point(101, 69)
        Me.edEt_coddest2.Name = "edEt_coddest2"
        Me.edEt_coddest2.NTSDbField = ""
        Me.edEt_coddest2.NTSFormat = "0"
        Me.edEt_coddest2.NTSForzaVisZoom = False
        Me.edEt_coddest2.NTSOldValue = ""
        Me.edEt_coddest2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_coddest2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_coddest2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_coddest2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_coddest2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_coddest2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_coddest2.Properties.AutoHeight = False
        Me.edEt_coddest2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_coddest2.Properties.MaxLength = 65536
        Me.edEt_coddest2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_coddest2.Size = New System.Drawing.Size(102, 20)
        Me.edEt_coddest2.TabIndex = 57
        '
        'lbEt_totcoll
        '
        Me.lbEt_totcoll.AutoSize = True
        Me.lbEt_totcoll.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_totcoll.Location = New System.Drawing.Point(10, 160)
        Me.lbEt_totcoll.Name = "lbEt_totcoll"
        Me.lbEt_totcoll.NTSDbField = ""
        Me.lbEt_totcoll.Size = New System.Drawing.Size(57, 13)
        Me.lbEt_totcoll.TabIndex = 67
        Me.lbEt_totcoll.Text = "Totale colli"
        Me.lbEt_totcoll.Tooltip = ""
        Me.lbEt_totcoll.UseMnemonic = False
        '
        'lbXx_coddest2
        '
        Me.lbXx_coddest2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_coddest2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_coddest2.Location = New System.Drawing.Point(208, 69)
        Me.lbXx_coddest2.Name = "lbXx_coddest2"
        Me.lbXx_coddest2.NTSDbField = ""
        Me.lbXx_coddest2.Size = New System.Drawing.Size(356, 20)
        Me.lbXx_coddest2.TabIndex = 58
        Me.lbXx_coddest2.Tooltip = ""
        Me.lbXx_coddest2.UseMnemonic = False
        '
        'lbXx_porto
        '
        Me.lbXx_porto.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_porto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_porto.Location = New System.Drawing.Point(154, 135)
        Me.lbXx_porto.Name = "lbXx_porto"
        Me.lbXx_porto.NTSDbField = ""
        Me.lbXx_porto.Size = New System.Drawing.Size(410, 20)
        Me.lbXx_porto.TabIndex = 66
        Me.lbXx_porto.Tooltip = ""
        Me.lbXx_porto.UseMnemonic = False
        '
        'lbEt_vettor2
        '
        Me.lbEt_vettor2.AutoSize = True
        Me.lbEt_vettor2.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_vettor2.Location = New System.Drawing.Point(10, 116)
        Me.lbEt_vettor2.Name = "lbEt_vettor2"
        Me.lbEt_vettor2.NTSDbField = ""
        Me.lbEt_vettor2.Size = New System.Drawing.Size(52, 13)
        Me.lbEt_vettor2.TabIndex = 59
        Me.lbEt_vettor2.Text = "Vettore 2"
        Me.lbEt_vettor2.Tooltip = ""
        Me.lbEt_vettor2.UseMnemonic = False
        '
        'edEt_porto
        '
        Me.edEt_porto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_porto.Location = New System.Drawing.Point(101, 135)
        Me.edEt_porto.Name = "edEt_porto"
        Me.edEt_porto.NTSDbField = ""
        Me.edEt_porto.NTSForzaVisZoom = False
        Me.edEt_porto.NTSOldValue = ""
        Me.edEt_porto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_porto.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_porto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_porto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_porto.Properties.AutoHeight = False
        Me.edEt_porto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_porto.Properties.MaxLength = 65536
        Me.edEt_porto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_porto.Size = New System.Drawing.Size(52, 20)
        Me.edEt_porto.TabIndex = 65
        '
        'edEt_vettor2
        '
        Me.edEt_vettor2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_vettor2.Location = New System.Drawing.Point(101, 113)
        Me.edEt_vettor2.Name = "edEt_vettor2"
        Me.edEt_vettor2.NTSDbField = ""
        Me.edEt_vettor2.NTSFormat = "0"
        Me.edEt_vettor2.NTSForzaVisZoom = False
        Me.edEt_vettor2.NTSOldValue = ""
        Me.edEt_vettor2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_vettor2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_vettor2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_vettor2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_vettor2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_vettor2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_vettor2.Properties.AutoHeight = False
        Me.edEt_vettor2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_vettor2.Properties.MaxLength = 65536
        Me.edEt_vettor2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_vettor2.Size = New System.Drawing.Size(52, 20)
        Me.edEt_vettor2.TabIndex = 60
        '
        'lbEt_porto
        '
        Me.lbEt_porto.AutoSize = True
        Me.lbEt_porto.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_porto.Location = New System.Drawing.Point(10, 138)
        Me.lbEt_porto.Name = "lbEt_porto"
        Me.lbEt_porto.NTSDbField = ""
        Me.lbEt_porto.Size = New System.Drawing.Size(33, 13)
        Me.lbEt_porto.TabIndex = 64
        Me.lbEt_porto.Text = "Porto"
        Me.lbEt_porto.Tooltip = ""
        Me.lbEt_porto.UseMnemonic = False
        '
        'lbXx_vettor2
        '
        Me.lbXx_vettor2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_vettor2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_vettor2.Location = New System.Drawing.Point(154, 113)
        Me.lbXx_vettor2.Name = "lbXx_vettor2"
        Me.lbXx_vettor2.NTSDbField = ""
        Me.lbXx_vettor2.Size = New System.Drawing.Size(410, 20)
        Me.lbXx_vettor2.TabIndex = 61
        Me.lbXx_vettor2.Tooltip = ""
        Me.lbXx_vettor2.UseMnemonic = False
        '
        'cbEt_acuradi
        '
        Me.cbEt_acuradi.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEt_acuradi.DataSource = Nothing
        Me.cbEt_acuradi.DisplayMember = ""
        Me.cbEt_acuradi.Location = New System.Drawing.Point(101, 47)
        Me.cbEt_acuradi.Name = "cbEt_acuradi"
        Me.cbEt_acuradi.NTSDbField = ""
        Me.cbEt_acuradi.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbEt_acuradi.Properties.Appearance.Options.UseBackColor = True
        Me.cbEt_acuradi.Properties.AutoHeight = False
        Me.cbEt_acuradi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEt_acuradi.Properties.DropDownRows = 30
        Me.cbEt_acuradi.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEt_acuradi.SelectedValue = ""
        Me.cbEt_acuradi.Size = New System.Drawing.Size(163, 20)
        Me.cbEt_acuradi.TabIndex = 63
        Me.cbEt_acuradi.ValueMember = ""
        '
        'pnPiedeSx
        '
        Me.pnPiedeSx.AllowDrop = True
        Me.pnPiedeSx.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPiedeSx.Appearance.Options.UseBackColor = True
        Me.pnPiedeSx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPiedeSx.Controls.Add(Me.cmdPiedeTrasporto)
        Me.pnPiedeSx.Controls.Add(Me.cmdPiedeTotali)
        Me.pnPiedeSx.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPiedeSx.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnPiedeSx.Location = New System.Drawing.Point(0, 0)
        Me.pnPiedeSx.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPiedeSx.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPiedeSx.Name = "pnPiedeSx"
        Me.pnPiedeSx.NTSActiveTrasparency = True
        Me.pnPiedeSx.Size = New System.Drawing.Size(152, 384)
        Me.pnPiedeSx.TabIndex = 129
        '
        'cmdPiedeTrasporto
        '
        Me.cmdPiedeTrasporto.ImagePath = ""
        Me.cmdPiedeTrasporto.ImageText = ""
        Me.cmdPiedeTrasporto.Location = New System.Drawing.Point(8, 39)
        Me.cmdPiedeTrasporto.Name = "cmdPiedeTrasporto"
        Me.cmdPiedeTrasporto.NTSContextMenu = Nothing
        Me.cmdPiedeTrasporto.Size = New System.Drawing.Size(131, 28)
        Me.cmdPiedeTrasporto.TabIndex = 120
        Me.cmdPiedeTrasporto.Text = "Altri dati Piede"
        '
        'cmdPiedeTotali
        '
        Me.cmdPiedeTotali.ImagePath = ""
        Me.cmdPiedeTotali.ImageText = ""
        Me.cmdPiedeTotali.Location = New System.Drawing.Point(8, 5)
        Me.cmdPiedeTotali.Name = "cmdPiedeTotali"
        Me.cmdPiedeTotali.NTSContextMenu = Nothing
        Me.cmdPiedeTotali.Size = New System.Drawing.Size(131, 28)
        Me.cmdPiedeTotali.TabIndex = 118
        Me.cmdPiedeTotali.Text = "Totali"
        '
        'TabPage2
        '
        Me.TabPage2.AllowDrop = True
        Me.TabPage2.Controls.Add(Me.pnGriglia)
        Me.TabPage2.Controls.Add(Me.pnCorpo)
        Me.TabPage2.Enable = True
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(722, 384)
        Me.TabPage2.Text = "&2 - Corpo"
        '
        'pnGriglia
        '
        Me.pnGriglia.AllowDrop = True
        Me.pnGriglia.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGriglia.Appearance.Options.UseBackColor = True
        Me.pnGriglia.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGriglia.Controls.Add(Me.grRighe)
        Me.pnGriglia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGriglia.Location = New System.Drawing.Point(0, 41)
        Me.pnGriglia.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnGriglia.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnGriglia.Name = "pnGriglia"
        Me.pnGriglia.NTSActiveTrasparency = True
        Me.pnGriglia.Size = New System.Drawing.Size(722, 343)
        Me.pnGriglia.TabIndex = 2
        '
        'grRighe
        '
        Me.grRighe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grRighe.EmbeddedNavigator.Name = ""
        Me.grRighe.Location = New System.Drawing.Point(0, 0)
        Me.grRighe.MainView = Me.grvRighe
        Me.grRighe.Name = "grRighe"
        Me.grRighe.Size = New System.Drawing.Size(722, 343)
        Me.grRighe.TabIndex = 1
        Me.grRighe.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRighe})
        '
        'grvRighe
        '
        Me.grvRighe.ActiveFilterEnabled = False
        '
        'xxo_percricarico
        '
        Me.xxo_percricarico.AppearanceCell.Options.UseBackColor = True
        Me.xxo_percricarico.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_percricarico.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_percricarico.Caption = "% Ricarico"
        Me.xxo_percricarico.Enabled = False
        Me.xxo_percricarico.FieldName = "xxo_percricarico"
        Me.xxo_percricarico.Name = "xxo_percricarico"
        Me.xxo_percricarico.NTSRepositoryComboBox = Nothing
        Me.xxo_percricarico.NTSRepositoryItemCheck = Nothing
        Me.xxo_percricarico.NTSRepositoryItemMemo = Nothing
        Me.xxo_percricarico.NTSRepositoryItemText = Nothing
        Me.xxo_percricarico.OptionsColumn.AllowEdit = False
        Me.xxo_percricarico.OptionsColumn.ReadOnly = True
        '
        'xxo_percmargine
        '
        Me.xxo_percmargine.AppearanceCell.Options.UseBackColor = True
        Me.xxo_percmargine.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_percmargine.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_percmargine.Caption = "% Margine"
        Me.xxo_percmargine.Enabled = False
        Me.xxo_percmargine.FieldName = "xxo_percmargine"
        Me.xxo_percmargine.Name = "xxo_percmargine"
        Me.xxo_percmargine.NTSRepositoryComboBox = Nothing
        Me.xxo_percmargine.NTSRepositoryItemCheck = Nothing
        Me.xxo_percmargine.NTSRepositoryItemMemo = Nothing
        Me.xxo_percmargine.NTSRepositoryItemText = Nothing
        Me.xxo_percmargine.OptionsColumn.AllowEdit = False
        Me.xxo_percmargine.OptionsColumn.ReadOnly = True
        '
        'xxo_marginevalore
        '
        Me.xxo_marginevalore.AppearanceCell.Options.UseBackColor = True
        Me.xxo_marginevalore.AppearanceCell.Options.UseTextOptions = True
    End Sub

End Class
