Partial Class FRMORGSOR
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart3()
        Me.edEt_codagen2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codagen2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codagen2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codagen2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codagen2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codagen2.Properties.AutoHeight = False
        Me.edEt_codagen2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codagen2.Properties.MaxLength = 65536
        Me.edEt_codagen2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codagen2.Size = New System.Drawing.Size(81, 20)
        Me.edEt_codagen2.TabIndex = 59
        '
        'lbEt_codagen2
        '
        Me.lbEt_codagen2.AutoSize = True
        Me.lbEt_codagen2.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codagen2.Location = New System.Drawing.Point(4, 47)
        Me.lbEt_codagen2.Name = "lbEt_codagen2"
        Me.lbEt_codagen2.NTSDbField = ""
        Me.lbEt_codagen2.Size = New System.Drawing.Size(51, 13)
        Me.lbEt_codagen2.TabIndex = 57
        Me.lbEt_codagen2.Text = "Agente 2"
        Me.lbEt_codagen2.Tooltip = ""
        Me.lbEt_codagen2.UseMnemonic = False
        '
        'edEt_totprov2
        '
        Me.edEt_totprov2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totprov2.EditValue = "0"
        Me.edEt_totprov2.Enabled = False
        Me.edEt_totprov2.Location = New System.Drawing.Point(337, 44)
        Me.edEt_totprov2.Name = "edEt_totprov2"
        Me.edEt_totprov2.NTSDbField = ""
        Me.edEt_totprov2.NTSFormat = "0"
        Me.edEt_totprov2.NTSForzaVisZoom = False
        Me.edEt_totprov2.NTSOldValue = ""
        Me.edEt_totprov2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totprov2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totprov2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totprov2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totprov2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totprov2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totprov2.Properties.AutoHeight = False
        Me.edEt_totprov2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totprov2.Properties.MaxLength = 65536
        Me.edEt_totprov2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totprov2.Size = New System.Drawing.Size(77, 20)
        Me.edEt_totprov2.TabIndex = 56
        '
        'edEt_totprov
        '
        Me.edEt_totprov.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totprov.EditValue = "0"
        Me.edEt_totprov.Enabled = False
        Me.edEt_totprov.Location = New System.Drawing.Point(337, 22)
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
        Me.edEt_totprov.Size = New System.Drawing.Size(77, 20)
        Me.edEt_totprov.TabIndex = 55
        '
        'lbEt_totprov
        '
        Me.lbEt_totprov.AutoSize = True
        Me.lbEt_totprov.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_totprov.Location = New System.Drawing.Point(255, 25)
        Me.lbEt_totprov.Name = "lbEt_totprov"
        Me.lbEt_totprov.NTSDbField = ""
        Me.lbEt_totprov.Size = New System.Drawing.Size(76, 13)
        Me.lbEt_totprov.TabIndex = 54
        Me.lbEt_totprov.Text = "Provv. agente"
        Me.lbEt_totprov.Tooltip = ""
        Me.lbEt_totprov.UseMnemonic = False
        '
        'edEt_impprov
        '
        Me.edEt_impprov.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_impprov.EditValue = "0"
        Me.edEt_impprov.Enabled = False
        Me.edEt_impprov.Location = New System.Drawing.Point(66, 22)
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
        Me.lbEt_impprov.Location = New System.Drawing.Point(4, 25)
        Me.lbEt_impprov.Name = "lbEt_impprov"
        Me.lbEt_impprov.NTSDbField = ""
        Me.lbEt_impprov.Size = New System.Drawing.Size(55, 13)
        Me.lbEt_impprov.TabIndex = 52
        Me.lbEt_impprov.Text = "Imponibile"
        Me.lbEt_impprov.Tooltip = ""
        Me.lbEt_impprov.UseMnemonic = False
        '
        'fmPartita
        '
        Me.fmPartita.AllowDrop = True
        Me.fmPartita.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmPartita.Appearance.Options.UseBackColor = True
        Me.fmPartita.Controls.Add(Me.lbEt_datpar)
        Me.fmPartita.Controls.Add(Me.edEt_datpar)
        Me.fmPartita.Controls.Add(Me.edEt_numpar)
        Me.fmPartita.Controls.Add(Me.lbEt_numpar)
        Me.fmPartita.Controls.Add(Me.edEt_alfpar)
        Me.fmPartita.Controls.Add(Me.lbEt_annpar)
        Me.fmPartita.Controls.Add(Me.edEt_annpar)
        Me.fmPartita.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmPartita.Location = New System.Drawing.Point(5, 260)
        Me.fmPartita.Name = "fmPartita"
        Me.fmPartita.Size = New System.Drawing.Size(160, 105)
        Me.fmPartita.TabIndex = 2
        Me.fmPartita.Text = "Partita"
        '
        'lbEt_datpar
        '
        Me.lbEt_datpar.AutoSize = True
        Me.lbEt_datpar.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_datpar.Location = New System.Drawing.Point(5, 76)
        Me.lbEt_datpar.Name = "lbEt_datpar"
        Me.lbEt_datpar.NTSDbField = ""
        Me.lbEt_datpar.Size = New System.Drawing.Size(30, 13)
        Me.lbEt_datpar.TabIndex = 74
        Me.lbEt_datpar.Text = "Data"
        Me.lbEt_datpar.Tooltip = ""
        Me.lbEt_datpar.UseMnemonic = False
        '
        'edEt_datpar
        '
        Me.edEt_datpar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datpar.EditValue = "01/01/1900"
        Me.edEt_datpar.Location = New System.Drawing.Point(67, 73)
        Me.edEt_datpar.Name = "edEt_datpar"
        Me.edEt_datpar.NTSDbField = ""
        Me.edEt_datpar.NTSForzaVisZoom = False
        Me.edEt_datpar.NTSOldValue = ""
        Me.edEt_datpar.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_datpar.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_datpar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_datpar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_datpar.Properties.AutoHeight = False
        Me.edEt_datpar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_datpar.Properties.MaxLength = 65536
        Me.edEt_datpar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datpar.Size = New System.Drawing.Size(89, 20)
        Me.edEt_datpar.TabIndex = 73
        '
        'edEt_numpar
        '
        Me.edEt_numpar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_numpar.EditValue = "0"
        Me.edEt_numpar.Location = New System.Drawing.Point(67, 50)
        Me.edEt_numpar.Name = "edEt_numpar"
        Me.edEt_numpar.NTSDbField = ""
        Me.edEt_numpar.NTSFormat = "0"
        Me.edEt_numpar.NTSForzaVisZoom = False
        Me.edEt_numpar.NTSOldValue = ""
        Me.edEt_numpar.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_numpar.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_numpar.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_numpar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_numpar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_numpar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_numpar.Properties.AutoHeight = False
        Me.edEt_numpar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_numpar.Properties.MaxLength = 65536
        Me.edEt_numpar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_numpar.Size = New System.Drawing.Size(89, 20)
        Me.edEt_numpar.TabIndex = 72
        '
        'lbEt_numpar
        '
        Me.lbEt_numpar.AutoSize = True
        Me.lbEt_numpar.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_numpar.Location = New System.Drawing.Point(5, 53)
        Me.lbEt_numpar.Name = "lbEt_numpar"
        Me.lbEt_numpar.NTSDbField = ""
        Me.lbEt_numpar.Size = New System.Drawing.Size(44, 13)
        Me.lbEt_numpar.TabIndex = 71
        Me.lbEt_numpar.Text = "Numero"
        Me.lbEt_numpar.Tooltip = ""
        Me.lbEt_numpar.UseMnemonic = False
        '
        'edEt_alfpar
        '
        Me.edEt_alfpar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_alfpar.EditValue = ""
        Me.edEt_alfpar.Location = New System.Drawing.Point(111, 26)
        Me.edEt_alfpar.Name = "edEt_alfpar"
        Me.edEt_alfpar.NTSDbField = ""
        Me.edEt_alfpar.NTSForzaVisZoom = False
        Me.edEt_alfpar.NTSOldValue = ""
        Me.edEt_alfpar.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_alfpar.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_alfpar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_alfpar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_alfpar.Properties.AutoHeight = False
        Me.edEt_alfpar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_alfpar.Properties.MaxLength = 65536
        Me.edEt_alfpar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_alfpar.Size = New System.Drawing.Size(45, 20)
        Me.edEt_alfpar.TabIndex = 70
        '
        'lbEt_annpar
        '
        Me.lbEt_annpar.AutoSize = True
        Me.lbEt_annpar.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_annpar.Location = New System.Drawing.Point(5, 29)
        Me.lbEt_annpar.Name = "lbEt_annpar"
        Me.lbEt_annpar.NTSDbField = ""
        Me.lbEt_annpar.Size = New System.Drawing.Size(59, 13)
        Me.lbEt_annpar.TabIndex = 68
        Me.lbEt_annpar.Text = "Anno/serie"
        Me.lbEt_annpar.Tooltip = ""
        Me.lbEt_annpar.UseMnemonic = False
        '
        'edEt_annpar
        '
        Me.edEt_annpar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_annpar.EditValue = "0"
        Me.edEt_annpar.Location = New System.Drawing.Point(67, 26)
        Me.edEt_annpar.Name = "edEt_annpar"
        Me.edEt_annpar.NTSDbField = ""
        Me.edEt_annpar.NTSFormat = "0"
        Me.edEt_annpar.NTSForzaVisZoom = False
        Me.edEt_annpar.NTSOldValue = ""
        Me.edEt_annpar.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_annpar.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_annpar.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_annpar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_annpar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_annpar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_annpar.Properties.AutoHeight = False
        Me.edEt_annpar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_annpar.Properties.MaxLength = 65536
        Me.edEt_annpar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_annpar.Size = New System.Drawing.Size(42, 20)
        Me.edEt_annpar.TabIndex = 43
        '
        'fmTrasporto
        '
        Me.fmTrasporto.AllowDrop = True
        Me.fmTrasporto.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTrasporto.Appearance.Options.UseBackColor = True
        Me.fmTrasporto.Controls.Add(Me.lbXx_totquant)
        Me.fmTrasporto.Controls.Add(Me.lbEt_acuradi)
        Me.fmTrasporto.Controls.Add(Me.edEt_aspetto)
        Me.fmTrasporto.Controls.Add(Me.edEt_pesonetto)
        Me.fmTrasporto.Controls.Add(Me.lbPesoNettoLordo)
        Me.fmTrasporto.Controls.Add(Me.edEt_peso)
        Me.fmTrasporto.Controls.Add(Me.edEt_totcoll)
        Me.fmTrasporto.Controls.Add(Me.lbEt_totcoll)
        Me.fmTrasporto.Controls.Add(Me.lbXx_porto)
        Me.fmTrasporto.Controls.Add(Me.edEt_porto)
        Me.fmTrasporto.Controls.Add(Me.lbEt_porto)
        Me.fmTrasporto.Controls.Add(Me.cbEt_acuradi)
        Me.fmTrasporto.Controls.Add(Me.lbXx_vettor2)
        Me.fmTrasporto.Controls.Add(Me.edEt_vettor2)
        Me.fmTrasporto.Controls.Add(Me.lbEt_vettor2)
        Me.fmTrasporto.Controls.Add(Me.lbXx_coddest2)
        Me.fmTrasporto.Controls.Add(Me.edEt_coddest2)
        Me.fmTrasporto.Controls.Add(Me.lbEt_coddest2)
        Me.fmTrasporto.Controls.Add(Me.edEt_codaspe)
        Me.fmTrasporto.Controls.Add(Me.lbEt_codaspe)
        Me.fmTrasporto.Controls.Add(Me.lbXx_caustra)
        Me.fmTrasporto.Controls.Add(Me.edEt_caustra)
        Me.fmTrasporto.Controls.Add(Me.lbEt_caustra)
        Me.fmTrasporto.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTrasporto.Location = New System.Drawing.Point(5, 4)
        Me.fmTrasporto.Name = "fmTrasporto"
        Me.fmTrasporto.Size = New System.Drawing.Size(420, 177)
        Me.fmTrasporto.TabIndex = 1
        Me.fmTrasporto.Text = "Trasporto"
        '
        'lbXx_totquant
        '
        Me.lbXx_totquant.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_totquant.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_totquant.Location = New System.Drawing.Point(150, 153)
        Me.lbXx_totquant.Name = "lbXx_totquant"
        Me.lbXx_totquant.NTSDbField = ""
        Me.lbXx_totquant.Size = New System.Drawing.Size(57, 19)
        Me.lbXx_totquant.TabIndex = 74
        Me.lbXx_totquant.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbXx_totquant.Tooltip = ""
        Me.lbXx_totquant.UseMnemonic = False
        '
        'lbEt_acuradi
        '
        Me.lbEt_acuradi.AutoSize = True
        Me.lbEt_acuradi.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_acuradi.Location = New System.Drawing.Point(5, 66)
        Me.lbEt_acuradi.Name = "lbEt_acuradi"
        Me.lbEt_acuradi.NTSDbField = ""
        Me.lbEt_acuradi.Size = New System.Drawing.Size(88, 13)
        Me.lbEt_acuradi.TabIndex = 73
        Me.lbEt_acuradi.Text = "Trasp. a cura del"
        Me.lbEt_acuradi.Tooltip = ""
        Me.lbEt_acuradi.UseMnemonic = False
        '
        'edEt_aspetto
        '
        Me.edEt_aspetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_aspetto.EditValue = ""
        Me.edEt_aspetto.Location = New System.Drawing.Point(150, 41)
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
        'edEt_pesonetto
        '
        Me.edEt_pesonetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_pesonetto.EditValue = "0"
        Me.edEt_pesonetto.Location = New System.Drawing.Point(294, 153)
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
        Me.edEt_pesonetto.Size = New System.Drawing.Size(60, 20)
        Me.edEt_pesonetto.TabIndex = 71
        '
        'lbPesoNettoLordo
        '
        Me.lbPesoNettoLordo.AutoSize = True
        Me.lbPesoNettoLordo.BackColor = System.Drawing.Color.Transparent
        Me.lbPesoNettoLordo.Location = New System.Drawing.Point(207, 156)
        Me.lbPesoNettoLordo.Name = "lbPesoNettoLordo"
        Me.lbPesoNettoLordo.NTSDbField = ""
        Me.lbPesoNettoLordo.Size = New System.Drawing.Size(87, 13)
        Me.lbPesoNettoLordo.TabIndex = 70
        Me.lbPesoNettoLordo.Text = "Peso netto/lordo"
        Me.lbPesoNettoLordo.Tooltip = ""
        Me.lbPesoNettoLordo.UseMnemonic = False
        '
        'edEt_peso
        '
        Me.edEt_peso.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_peso.EditValue = "0"
        Me.edEt_peso.Location = New System.Drawing.Point(355, 153)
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
        Me.edEt_peso.Size = New System.Drawing.Size(60, 20)
        Me.edEt_peso.TabIndex = 69
        '
        'edEt_totcoll
        '
        Me.edEt_totcoll.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totcoll.EditValue = "0"
        Me.edEt_totcoll.Location = New System.Drawing.Point(96, 153)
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
        'lbEt_totcoll
        '
        Me.lbEt_totcoll.AutoSize = True
        Me.lbEt_totcoll.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_totcoll.Location = New System.Drawing.Point(5, 156)
        Me.lbEt_totcoll.Name = "lbEt_totcoll"
        Me.lbEt_totcoll.NTSDbField = ""
        Me.lbEt_totcoll.Size = New System.Drawing.Size(57, 13)
        Me.lbEt_totcoll.TabIndex = 67
        Me.lbEt_totcoll.Text = "Totale colli"
        Me.lbEt_totcoll.Tooltip = ""
        Me.lbEt_totcoll.UseMnemonic = False
        '
        'lbXx_porto
        '
        Me.lbXx_porto.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_porto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_porto.Location = New System.Drawing.Point(149, 132)
        Me.lbXx_porto.Name = "lbXx_porto"
        Me.lbXx_porto.NTSDbField = ""
        Me.lbXx_porto.Size = New System.Drawing.Size(266, 20)
        Me.lbXx_porto.TabIndex = 66
        Me.lbXx_porto.Tooltip = ""
        Me.lbXx_porto.UseMnemonic = False
        '
        'edEt_porto
        '
        Me.edEt_porto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_porto.EditValue = ""
        Me.edEt_porto.Location = New System.Drawing.Point(96, 132)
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
        'lbEt_porto
        '
        Me.lbEt_porto.AutoSize = True
        Me.lbEt_porto.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_porto.Location = New System.Drawing.Point(5, 135)
        Me.lbEt_porto.Name = "lbEt_porto"
        Me.lbEt_porto.NTSDbField = ""
        Me.lbEt_porto.Size = New System.Drawing.Size(33, 13)
        Me.lbEt_porto.TabIndex = 64
        Me.lbEt_porto.Text = "Porto"
        Me.lbEt_porto.Tooltip = ""
        Me.lbEt_porto.UseMnemonic = False
        '
        'cbEt_acuradi
        '
        Me.cbEt_acuradi.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEt_acuradi.DataSource = Nothing
        Me.cbEt_acuradi.DisplayMember = ""
        Me.cbEt_acuradi.Location = New System.Drawing.Point(96, 63)
        Me.cbEt_acuradi.Name = "cbEt_acuradi"
        Me.cbEt_acuradi.NTSDbField = ""
        Me.cbEt_acuradi.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbEt_acuradi.Properties.Appearance.Options.UseBackColor = True
        Me.cbEt_acuradi.Properties.AutoHeight = False
        Me.cbEt_acuradi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEt_acuradi.Properties.DropDownRows = 30
        Me.cbEt_acuradi.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEt_acuradi.SelectedValue = ""
        Me.cbEt_acuradi.Size = New System.Drawing.Size(319, 20)
        Me.cbEt_acuradi.TabIndex = 63
        Me.cbEt_acuradi.ValueMember = ""
        '
        'lbXx_vettor2
        '
        Me.lbXx_vettor2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_vettor2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_vettor2.Location = New System.Drawing.Point(149, 110)
        Me.lbXx_vettor2.Name = "lbXx_vettor2"
        Me.lbXx_vettor2.NTSDbField = ""
        Me.lbXx_vettor2.Size = New System.Drawing.Size(266, 20)
        Me.lbXx_vettor2.TabIndex = 61
        Me.lbXx_vettor2.Tooltip = ""
        Me.lbXx_vettor2.UseMnemonic = False
        '
        'edEt_vettor2
        '
        Me.edEt_vettor2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_vettor2.EditValue = "0"
        Me.edEt_vettor2.Location = New System.Drawing.Point(96, 110)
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
        'lbEt_vettor2
        '
        Me.lbEt_vettor2.AutoSize = True
        Me.lbEt_vettor2.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_vettor2.Location = New System.Drawing.Point(5, 113)
        Me.lbEt_vettor2.Name = "lbEt_vettor2"
        Me.lbEt_vettor2.NTSDbField = ""
        Me.lbEt_vettor2.Size = New System.Drawing.Size(52, 13)
        Me.lbEt_vettor2.TabIndex = 59
        Me.lbEt_vettor2.Text = "Vettore 2"
        Me.lbEt_vettor2.Tooltip = ""
        Me.lbEt_vettor2.UseMnemonic = False
        '
        'lbXx_coddest2
        '
        Me.lbXx_coddest2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_coddest2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_coddest2.Location = New System.Drawing.Point(149, 87)
        Me.lbXx_coddest2.Name = "lbXx_coddest2"
        Me.lbXx_coddest2.NTSDbField = ""
        Me.lbXx_coddest2.Size = New System.Drawing.Size(266, 20)
        Me.lbXx_coddest2.TabIndex = 58
        Me.lbXx_coddest2.Tooltip = ""
        Me.lbXx_coddest2.UseMnemonic = False
        '
        'edEt_coddest2
        '
        Me.edEt_coddest2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_coddest2.EditValue = "0"
        Me.edEt_coddest2.Location = New System.Drawing.Point(96, 87)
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
        Me.edEt_coddest2.Size = New System.Drawing.Size(52, 20)
        Me.edEt_coddest2.TabIndex = 57
        '
        'lbEt_coddest2
        '
        Me.lbEt_coddest2.AutoSize = True
        Me.lbEt_coddest2.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_coddest2.Location = New System.Drawing.Point(5, 90)
        Me.lbEt_coddest2.Name = "lbEt_coddest2"
        Me.lbEt_coddest2.NTSDbField = ""
    End Sub

End Class
