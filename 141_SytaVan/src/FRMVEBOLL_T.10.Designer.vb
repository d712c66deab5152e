Partial Class FRMVEBOLL_T
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart3()

        '
        'edEt_totcoll.Properties
        '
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
        Me.edEt_coddest2.EditValue = "0"
        Me.edEt_coddest2.Location = New System.Drawing.Point(97, 74)
        Me.edEt_coddest2.Name = "edEt_coddest2"
        Me.edEt_coddest2.NTSDbField = ""
        Me.edEt_coddest2.NTSFormat = "0"
        Me.edEt_coddest2.NTSForzaVisZoom = False
        Me.edEt_coddest2.NTSOldValue = ""
        '
        'edEt_coddest2.Properties
        '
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
        'lbEt_totcoll
        '
        Me.lbEt_totcoll.AutoSize = True
        Me.lbEt_totcoll.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_totcoll.Location = New System.Drawing.Point(6, 143)
        Me.lbEt_totcoll.Name = "lbEt_totcoll"
        Me.lbEt_totcoll.NTSDbField = ""
        Me.lbEt_totcoll.Size = New System.Drawing.Size(77, 13)
        Me.lbEt_totcoll.TabIndex = 67
        Me.lbEt_totcoll.Text = "Totale colli\qta"
        Me.lbEt_totcoll.Tooltip = ""
        Me.lbEt_totcoll.UseMnemonic = False
        '
        'lbXx_coddest2
        '
        Me.lbXx_coddest2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_coddest2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_coddest2.Location = New System.Drawing.Point(150, 74)
        Me.lbXx_coddest2.Name = "lbXx_coddest2"
        Me.lbXx_coddest2.NTSDbField = ""
        Me.lbXx_coddest2.Size = New System.Drawing.Size(262, 20)
        Me.lbXx_coddest2.TabIndex = 58
        Me.lbXx_coddest2.Tooltip = ""
        Me.lbXx_coddest2.UseMnemonic = False
        '
        'lbXx_porto
        '
        Me.lbXx_porto.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_porto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_porto.Location = New System.Drawing.Point(150, 119)
        Me.lbXx_porto.Name = "lbXx_porto"
        Me.lbXx_porto.NTSDbField = ""
        Me.lbXx_porto.Size = New System.Drawing.Size(262, 20)
        Me.lbXx_porto.TabIndex = 66
        Me.lbXx_porto.Tooltip = ""
        Me.lbXx_porto.UseMnemonic = False
        '
        'lbEt_vettor2
        '
        Me.lbEt_vettor2.AutoSize = True
        Me.lbEt_vettor2.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_vettor2.Location = New System.Drawing.Point(6, 100)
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
        Me.edEt_porto.EditValue = ""
        Me.edEt_porto.Location = New System.Drawing.Point(97, 119)
        Me.edEt_porto.Name = "edEt_porto"
        Me.edEt_porto.NTSDbField = ""
        Me.edEt_porto.NTSForzaVisZoom = False
        Me.edEt_porto.NTSOldValue = ""
        '
        'edEt_porto.Properties
        '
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
        Me.edEt_vettor2.EditValue = "0"
        Me.edEt_vettor2.Location = New System.Drawing.Point(97, 97)
        Me.edEt_vettor2.Name = "edEt_vettor2"
        Me.edEt_vettor2.NTSDbField = ""
        Me.edEt_vettor2.NTSFormat = "0"
        Me.edEt_vettor2.NTSForzaVisZoom = False
        Me.edEt_vettor2.NTSOldValue = ""
        '
        'edEt_vettor2.Properties
        '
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
        Me.lbEt_porto.Location = New System.Drawing.Point(6, 122)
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
        Me.lbXx_vettor2.Location = New System.Drawing.Point(150, 97)
        Me.lbXx_vettor2.Name = "lbXx_vettor2"
        Me.lbXx_vettor2.NTSDbField = ""
        Me.lbXx_vettor2.Size = New System.Drawing.Size(262, 20)
        Me.lbXx_vettor2.TabIndex = 61
        Me.lbXx_vettor2.Tooltip = ""
        Me.lbXx_vettor2.UseMnemonic = False
        '
        'cbEt_acuradi
        '
        Me.cbEt_acuradi.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEt_acuradi.DataSource = Nothing
        Me.cbEt_acuradi.DisplayMember = ""
        Me.cbEt_acuradi.Location = New System.Drawing.Point(97, 50)
        Me.cbEt_acuradi.Name = "cbEt_acuradi"
        Me.cbEt_acuradi.NTSDbField = ""
        '
        'cbEt_acuradi.Properties
        '
        Me.cbEt_acuradi.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbEt_acuradi.Properties.Appearance.Options.UseBackColor = True
        Me.cbEt_acuradi.Properties.AutoHeight = False
        Me.cbEt_acuradi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEt_acuradi.Properties.DropDownRows = 30
        Me.cbEt_acuradi.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEt_acuradi.SelectedValue = ""
        Me.cbEt_acuradi.Size = New System.Drawing.Size(315, 20)
        Me.cbEt_acuradi.TabIndex = 63
        Me.cbEt_acuradi.ValueMember = ""
        '
        'pnPiedeAltro
        '
        Me.pnPiedeAltro.AllowDrop = True
        Me.pnPiedeAltro.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPiedeAltro.Appearance.Options.UseBackColor = True
        Me.pnPiedeAltro.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPiedeAltro.Controls.Add(Me.fmProvvigioni)
        Me.pnPiedeAltro.Controls.Add(Me.fmPartita)
        Me.pnPiedeAltro.Controls.Add(Me.fmTco)
        Me.pnPiedeAltro.Controls.Add(Me.pnCmd)
        Me.pnPiedeAltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPiedeAltro.Location = New System.Drawing.Point(0, 393)
        Me.pnPiedeAltro.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPiedeAltro.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPiedeAltro.Name = "pnPiedeAltro"
        Me.pnPiedeAltro.NTSActiveTrasparency = True
        Me.pnPiedeAltro.Size = New System.Drawing.Size(567, 189)
        Me.pnPiedeAltro.TabIndex = 133
        Me.pnPiedeAltro.Text = "NtsPanel3"
        '
        'fmProvvigioni
        '
        Me.fmProvvigioni.AllowDrop = True
        Me.fmProvvigioni.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmProvvigioni.Appearance.Options.UseBackColor = True
        Me.fmProvvigioni.Controls.Add(Me.ckEt_flprov)
        Me.fmProvvigioni.Controls.Add(Me.lbXx_codagen2)
        Me.fmProvvigioni.Controls.Add(Me.edEt_codagen2)
        Me.fmProvvigioni.Controls.Add(Me.lbEt_codagen2)
        Me.fmProvvigioni.Controls.Add(Me.edEt_totprov2)
        Me.fmProvvigioni.Controls.Add(Me.edEt_totprov)
        Me.fmProvvigioni.Controls.Add(Me.lbEt_totprov)
        Me.fmProvvigioni.Controls.Add(Me.edEt_impprov)
        Me.fmProvvigioni.Controls.Add(Me.lbEt_impprov)
        Me.fmProvvigioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmProvvigioni.Location = New System.Drawing.Point(6, 3)
        Me.fmProvvigioni.Name = "fmProvvigioni"
        Me.fmProvvigioni.Size = New System.Drawing.Size(469, 72)
        Me.fmProvvigioni.TabIndex = 3
        '
        'ckEt_flprov
        '
        Me.ckEt_flprov.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flprov.Location = New System.Drawing.Point(3, 0)
        Me.ckEt_flprov.Name = "ckEt_flprov"
        Me.ckEt_flprov.NTSCheckValue = "S"
        Me.ckEt_flprov.NTSUnCheckValue = "N"
        '
        'ckEt_flprov.Properties
        '
        Me.ckEt_flprov.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flprov.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flprov.Properties.AutoHeight = False
        Me.ckEt_flprov.Properties.Caption = "Provvigioni estratte"
        Me.ckEt_flprov.Size = New System.Drawing.Size(115, 19)
        Me.ckEt_flprov.TabIndex = 94
        '
        'lbXx_codagen2
        '
        Me.lbXx_codagen2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codagen2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codagen2.Location = New System.Drawing.Point(149, 44)
        Me.lbXx_codagen2.Name = "lbXx_codagen2"
        Me.lbXx_codagen2.NTSDbField = ""
        Me.lbXx_codagen2.Size = New System.Drawing.Size(229, 20)
        Me.lbXx_codagen2.TabIndex = 60
        Me.lbXx_codagen2.Tooltip = ""
        Me.lbXx_codagen2.UseMnemonic = False
        '
        'edEt_codagen2
        '
        Me.edEt_codagen2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codagen2.EditValue = "0"
        Me.edEt_codagen2.Location = New System.Drawing.Point(66, 44)
        Me.edEt_codagen2.Name = "edEt_codagen2"
        Me.edEt_codagen2.NTSDbField = ""
        Me.edEt_codagen2.NTSFormat = "0"
        Me.edEt_codagen2.NTSForzaVisZoom = False
        Me.edEt_codagen2.NTSOldValue = ""
        '
        'edEt_codagen2.Properties
        '
        Me.edEt_codagen2.Properties.Appearance.BackColor = System.Drawing.Color.White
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
        Me.edEt_totprov2.Location = New System.Drawing.Point(384, 44)
        Me.edEt_totprov2.Name = "edEt_totprov2"
        Me.edEt_totprov2.NTSDbField = ""
        Me.edEt_totprov2.NTSFormat = "0"
        Me.edEt_totprov2.NTSForzaVisZoom = False
        Me.edEt_totprov2.NTSOldValue = ""
        '
        'edEt_totprov2.Properties
        '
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
        Me.edEt_totprov.Location = New System.Drawing.Point(384, 22)
        Me.edEt_totprov.Name = "edEt_totprov"
        Me.edEt_totprov.NTSDbField = ""
        Me.edEt_totprov.NTSFormat = "0"
        Me.edEt_totprov.NTSForzaVisZoom = False
        Me.edEt_totprov.NTSOldValue = ""
        '
        'edEt_totprov.Properties
        '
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
        Me.lbEt_totprov.Location = New System.Drawing.Point(301, 25)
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
        '
        'edEt_impprov.Properties
        '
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
        Me.fmPartita.Location = New System.Drawing.Point(6, 78)
        Me.fmPartita.Name = "fmPartita"
        Me.fmPartita.Size = New System.Drawing.Size(160, 108)
        Me.fmPartita.TabIndex = 2
        Me.fmPartita.Text = "Partita doc. ricevuto"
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
        '
        'edEt_datpar.Properties
        '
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
        '
        'edEt_numpar.Properties
        '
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
        '
        'edEt_alfpar.Properties
        '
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
        '
        'edEt_annpar.Properties
        '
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
        'fmTco
        '
        Me.fmTco.AllowDrop = True
        Me.fmTco.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTco.Appearance.Options.UseBackColor = True
        Me.fmTco.Controls.Add(Me.lbXx_codstag)
        Me.fmTco.Controls.Add(Me.lbEt_codstag)
        Me.fmTco.Controls.Add(Me.edEt_annotco)
        Me.fmTco.Controls.Add(Me.edEt_codstag)
        Me.fmTco.Controls.Add(Me.lbEt_annotco)
        Me.fmTco.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTco.Location = New System.Drawing.Point(167, 78)
        Me.fmTco.Name = "fmTco"
        Me.fmTco.Size = New System.Drawing.Size(308, 50)
        Me.fmTco.TabIndex = 80
        Me.fmTco.Text = "Taglie e colori"
        '
        'lbXx_codstag
        '
        Me.lbXx_codstag.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_codstag.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codstag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codstag.Location = New System.Drawing.Point(209, 21)
        Me.lbXx_codstag.Name = "lbXx_codstag"
        Me.lbXx_codstag.NTSDbField = ""
        Me.lbXx_codstag.Size = New System.Drawing.Size(91, 20)
        Me.lbXx_codstag.TabIndex = 83
        Me.lbXx_codstag.Tooltip = ""
        Me.lbXx_codstag.UseMnemonic = False
        '
        'lbEt_codstag
        '
        Me.lbEt_codstag.AutoSize = True
        Me.lbEt_codstag.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codstag.Location = New System.Drawing.Point(115, 25)
        Me.lbEt_codstag.Name = "lbEt_codstag"
        Me.lbEt_codstag.NTSDbField = ""
        Me.lbEt_codstag.Size = New System.Drawing.Size(49, 13)
        Me.lbEt_codstag.TabIndex = 79
        Me.lbEt_codstag.Text = "Stagione"
        Me.lbEt_codstag.Tooltip = ""
        Me.lbEt_codstag.UseMnemonic = False
        '
        'edEt_annotco
        '
        Me.edEt_annotco.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_annotco.EditValue = "0"
        Me.edEt_annotco.Location = New System.Drawing.Point(57, 21)
        Me.edEt_annotco.Name = "edEt_annotco"
        Me.edEt_annotco.NTSDbField = ""
        Me.edEt_annotco.NTSFormat = "0"
        Me.edEt_annotco.NTSForzaVisZoom = False
        Me.edEt_annotco.NTSOldValue = ""
        '
        'edEt_annotco.Properties
        '
        Me.edEt_annotco.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_annotco.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_annotco.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_annotco.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_annotco.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_annotco.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_annotco.Properties.AutoHeight = False
        Me.edEt_annotco.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_annotco.Properties.MaxLength = 65536
        Me.edEt_annotco.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_annotco.Size = New System.Drawing.Size(53, 20)
        Me.edEt_annotco.TabIndex = 76
        '
        'edEt_codstag
        '
        Me.edEt_codstag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codstag.EditValue = "0"
        Me.edEt_codstag.Location = New System.Drawing.Point(165, 21)
        Me.edEt_codstag.Name = "edEt_codstag"
        Me.edEt_codstag.NTSDbField = ""
        Me.edEt_codstag.NTSFormat = "0"
        Me.edEt_codstag.NTSForzaVisZoom = False
        Me.edEt_codstag.NTSOldValue = ""
        '
        'edEt_codstag.Properties
        '
        Me.edEt_codstag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codstag.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codstag.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codstag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codstag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codstag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codstag.Properties.AutoHeight = False
        Me.edEt_codstag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codstag.Properties.MaxLength = 65536
        Me.edEt_codstag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codstag.Size = New System.Drawing.Size(42, 20)
        Me.edEt_codstag.TabIndex = 77
        '
        'lbEt_annotco
        '
        Me.lbEt_annotco.AutoSize = True
        Me.lbEt_annotco.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_annotco.Location = New System.Drawing.Point(5, 24)
        Me.lbEt_annotco.Name = "lbEt_annotco"
        Me.lbEt_annotco.NTSDbField = ""
        Me.lbEt_annotco.Size = New System.Drawing.Size(32, 13)
        Me.lbEt_annotco.TabIndex = 78
        Me.lbEt_annotco.Text = "Anno"

    End Sub
End Class
