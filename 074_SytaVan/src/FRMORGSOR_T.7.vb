Partial Class FRMORGSOR_T
    Inherits FRM__CHIL

    'N.B.: La procedura seguente è richiesta da Progettazione Windows Form
    'Può essere modificata utilizzando Progettazione Windows Form.  Se si effettuano
    'modifiche dal codice dell'editor, è probabile che la procedura venga modificata.
    Private Sub InitializeComponentPart4()
        '
        'edTotSpese
        '
        Me.edTotSpese.Properties.AutoHeight = False
        Me.edTotSpese.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTotSpese.Properties.MaxLength = 65536
        Me.edTotSpese.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotSpese.Size = New System.Drawing.Size(77, 20)
        Me.edTotSpese.TabIndex = 72
        '
        'edTotSpesev
        '
        Me.edTotSpesev.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotSpesev.EditValue = "0"
        Me.edTotSpesev.Enabled = False
        Me.edTotSpesev.Location = New System.Drawing.Point(81, 136)
        Me.edTotSpesev.Name = "edTotSpesev"
        Me.edTotSpesev.NTSDbField = ""
        Me.edTotSpesev.NTSFormat = "0"
        Me.edTotSpesev.NTSForzaVisZoom = False
        Me.edTotSpesev.NTSOldValue = ""
        Me.edTotSpesev.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotSpesev.Properties.Appearance.Options.UseBackColor = True
        Me.edTotSpesev.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotSpesev.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotSpesev.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotSpesev.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotSpesev.Properties.AutoHeight = False
        Me.edTotSpesev.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edTotSpesev.Properties.MaxLength = 65536
        Me.edTotSpesev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotSpesev.Size = New System.Drawing.Size(77, 20)
        Me.edTotSpesev.TabIndex = 73
        '
        'pnPiedeAltro
        '
        Me.pnPiedeAltro.AllowDrop = True
        Me.pnPiedeAltro.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPiedeAltro.Appearance.Options.UseBackColor = True
        Me.pnPiedeAltro.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPiedeAltro.Controls.Add(Me.fmPartita)
        Me.pnPiedeAltro.Controls.Add(Me.lbEt_codchia)
        Me.pnPiedeAltro.Controls.Add(Me.fmTco)
        Me.pnPiedeAltro.Controls.Add(Me.fmProvvigioni)
        Me.pnPiedeAltro.Controls.Add(Me.lbEt_codchiaLabel)
        Me.pnPiedeAltro.Controls.Add(Me.lbXx_codcfam)
        Me.pnPiedeAltro.Controls.Add(Me.lbEt_codattpLabel)
        Me.pnPiedeAltro.Controls.Add(Me.lbEt_codattp)
        Me.pnPiedeAltro.Controls.Add(Me.lbEt_codcfam)
        Me.pnPiedeAltro.Controls.Add(Me.edEt_codcfam)
        Me.pnPiedeAltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPiedeAltro.Location = New System.Drawing.Point(0, 399)
        Me.pnPiedeAltro.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPiedeAltro.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPiedeAltro.Name = "pnPiedeAltro"
        Me.pnPiedeAltro.NTSActiveTrasparency = True
        Me.pnPiedeAltro.Size = New System.Drawing.Size(567, 185)
        Me.pnPiedeAltro.TabIndex = 88
        Me.pnPiedeAltro.Text = "NtsPanel3"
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
        Me.fmPartita.Location = New System.Drawing.Point(3, 75)
        Me.fmPartita.Name = "fmPartita"
        Me.fmPartita.Size = New System.Drawing.Size(160, 101)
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
        Me.edEt_datpar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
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
        Me.edEt_numpar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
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
        Me.edEt_alfpar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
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
        Me.edEt_annpar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_annpar.Properties.MaxLength = 65536
        Me.edEt_annpar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_annpar.Size = New System.Drawing.Size(42, 20)
        Me.edEt_annpar.TabIndex = 43
        '
        'lbEt_codchia
        '
        Me.lbEt_codchia.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codchia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbEt_codchia.Location = New System.Drawing.Point(375, 77)
        Me.lbEt_codchia.Name = "lbEt_codchia"
        Me.lbEt_codchia.NTSDbField = ""
        Me.lbEt_codchia.Size = New System.Drawing.Size(91, 20)
        Me.lbEt_codchia.TabIndex = 85
        Me.lbEt_codchia.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbEt_codchia.Tooltip = ""
        Me.lbEt_codchia.UseMnemonic = False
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
        Me.fmTco.Location = New System.Drawing.Point(166, 104)
        Me.fmTco.Name = "fmTco"
        Me.fmTco.Size = New System.Drawing.Size(308, 47)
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
        Me.edEt_annotco.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_annotco.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_annotco.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_annotco.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_annotco.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_annotco.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_annotco.Properties.AutoHeight = False
        Me.edEt_annotco.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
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
        Me.edEt_codstag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codstag.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codstag.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codstag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codstag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codstag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codstag.Properties.AutoHeight = False
        Me.edEt_codstag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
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
        Me.lbEt_annotco.Tooltip = ""
        Me.lbEt_annotco.UseMnemonic = False
        '
        'fmProvvigioni
        '
        Me.fmProvvigioni.AllowDrop = True
        Me.fmProvvigioni.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmProvvigioni.Appearance.Options.UseBackColor = True
        Me.fmProvvigioni.Controls.Add(Me.lbXx_codagen2)
        Me.fmProvvigioni.Controls.Add(Me.edEt_codagen2)
        Me.fmProvvigioni.Controls.Add(Me.lbEt_codagen2)
        Me.fmProvvigioni.Controls.Add(Me.edEt_totprov2)
        Me.fmProvvigioni.Controls.Add(Me.edEt_totprov)
        Me.fmProvvigioni.Controls.Add(Me.lbEt_totprov)
        Me.fmProvvigioni.Controls.Add(Me.edEt_impprov)
        Me.fmProvvigioni.Controls.Add(Me.lbEt_impprov)
        Me.fmProvvigioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmProvvigioni.Location = New System.Drawing.Point(3, 3)
        Me.fmProvvigioni.Name = "fmProvvigioni"
        Me.fmProvvigioni.Size = New System.Drawing.Size(419, 68)
        Me.fmProvvigioni.TabIndex = 3
        Me.fmProvvigioni.Text = "Provvigioni"
        '
        'lbXx_codagen2
        '
        Me.lbXx_codagen2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codagen2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codagen2.Location = New System.Drawing.Point(149, 44)
        Me.lbXx_codagen2.Name = "lbXx_codagen2"
        Me.lbXx_codagen2.NTSDbField = ""
        Me.lbXx_codagen2.Size = New System.Drawing.Size(182, 20)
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
        Me.edEt_codagen2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codagen2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codagen2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codagen2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codagen2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codagen2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codagen2.Properties.AutoHeight = False
        Me.edEt_codagen2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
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
        Me.edEt_totprov2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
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
        Me.edEt_totprov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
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
        Me.edEt_impprov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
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
        'lbEt_codchiaLabel
        '
        Me.lbEt_codchiaLabel.AutoSize = True
        Me.lbEt_codchiaLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codchiaLabel.Location = New System.Drawing.Point(317, 80)
        Me.lbEt_codchiaLabel.Name = "lbEt_codchiaLabel"
        Me.lbEt_codchiaLabel.NTSDbField = ""
        Me.lbEt_codchiaLabel.Size = New System.Drawing.Size(52, 13)
        Me.lbEt_codchiaLabel.TabIndex = 81
        Me.lbEt_codchiaLabel.Text = "Chiamata"
        Me.lbEt_codchiaLabel.Tooltip = ""
        Me.lbEt_codchiaLabel.UseMnemonic = False
        '
        'lbXx_codcfam
        '
        Me.lbXx_codcfam.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcfam.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcfam.Location = New System.Drawing.Point(283, 156)
        Me.lbXx_codcfam.Name = "lbXx_codcfam"
        Me.lbXx_codcfam.NTSDbField = ""
        Me.lbXx_codcfam.Size = New System.Drawing.Size(184, 20)
        Me.lbXx_codcfam.TabIndex = 82
        Me.lbXx_codcfam.Tooltip = ""
        Me.lbXx_codcfam.UseMnemonic = False
        '
        'lbEt_codattpLabel
        '
        Me.lbEt_codattpLabel.AutoSize = True
        Me.lbEt_codattpLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codattpLabel.Location = New System.Drawing.Point(166, 80)
        Me.lbEt_codattpLabel.Name = "lbEt_codattpLabel"
        Me.lbEt_codattpLabel.NTSDbField = ""
        Me.lbEt_codattpLabel.Size = New System.Drawing.Size(69, 13)
        Me.lbEt_codattpLabel.TabIndex = 82
        Me.lbEt_codattpLabel.Text = "Attivit. prev."
        Me.lbEt_codattpLabel.Tooltip = ""
        Me.lbEt_codattpLabel.UseMnemonic = False
        '
        'lbEt_codattp
        '
        Me.lbEt_codattp.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codattp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbEt_codattp.Location = New System.Drawing.Point(240, 77)
        Me.lbEt_codattp.Name = "lbEt_codattp"
        Me.lbEt_codattp.NTSDbField = ""
        Me.lbEt_codattp.Size = New System.Drawing.Size(70, 20)
        Me.lbEt_codattp.TabIndex = 84
        Me.lbEt_codattp.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbEt_codattp.Tooltip = ""
        Me.lbEt_codattp.UseMnemonic = False
        '
        'lbEt_codcfam
        '
        Me.lbEt_codcfam.AutoSize = True
        Me.lbEt_codcfam.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codcfam.Location = New System.Drawing.Point(166, 159)
        Me.lbEt_codcfam.Name = "lbEt_codcfam"
        Me.lbEt_codcfam.NTSDbField = ""
        Me.lbEt_codcfam.Size = New System.Drawing.Size(45, 13)
        Me.lbEt_codcfam.TabIndex = 80
        Me.lbEt_codcfam.Text = "Famiglia"
        Me.lbEt_codcfam.Tooltip = ""
        Me.lbEt_codcfam.UseMnemonic = False
        '
        'edEt_codcfam
        '
        Me.edEt_codcfam.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codcfam.EditValue = " "
        Me.edEt_codcfam.Location = New System.Drawing.Point(223, 156)
        Me.edEt_codcfam.Name = "edEt_codcfam"
        Me.edEt_codcfam.NTSDbField = ""
        Me.edEt_codcfam.NTSForzaVisZoom = False
        Me.edEt_codcfam.NTSOldValue = " "
        Me.edEt_codcfam.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codcfam.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codcfam.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codcfam.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codcfam.Properties.AutoHeight = False
        Me.edEt_codcfam.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_codcfam.Properties.MaxLength = 65536
        Me.edEt_codcfam.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codcfam.Size = New System.Drawing.Size(53, 20)
        Me.edEt_codcfam.TabIndex = 81
        '
        'pnPiedeTrasporto
        '
        Me.pnPiedeTrasporto.AllowDrop = True
        Me.pnPiedeTrasporto.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPiedeTrasporto.Appearance.Options.UseBackColor = True
        Me.pnPiedeTrasporto.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPiedeTrasporto.Controls.Add(Me.lbXx_totquant)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_caustra)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_acuradi)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_caustra)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_aspetto)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbXx_caustra)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_pesonetto)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_codaspe)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbPesoNettoLordo)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_codaspe)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_peso)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_coddest2)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_totcoll)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_coddest2)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_totcoll)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbXx_coddest2)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbXx_porto)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_vettor2)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_porto)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_vettor2)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_porto)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbXx_vettor2)
        Me.pnPiedeTrasporto.Controls.Add(Me.cbEt_acuradi)
        Me.pnPiedeTrasporto.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPiedeTrasporto.Location = New System.Drawing.Point(0, 215)
        Me.pnPiedeTrasporto.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPiedeTrasporto.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPiedeTrasporto.Name = "pnPiedeTrasporto"
        Me.pnPiedeTrasporto.NTSActiveTrasparency = True
        Me.pnPiedeTrasporto.Size = New System.Drawing.Size(570, 178)
        Me.pnPiedeTrasporto.TabIndex = 87
        Me.pnPiedeTrasporto.Text = "NtsPanel2"
        '
        'lbXx_totquant
        '
        Me.lbXx_totquant.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_totquant.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_totquant.Location = New System.Drawing.Point(155, 137)
        Me.lbXx_totquant.Name = "lbXx_totquant"
        Me.lbXx_totquant.NTSDbField = ""
        Me.lbXx_totquant.Size = New System.Drawing.Size(57, 19)
        Me.lbXx_totquant.TabIndex = 74
    End Sub

End Class
