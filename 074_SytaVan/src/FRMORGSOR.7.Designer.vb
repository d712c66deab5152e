Partial Class FRMORGSOR
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart4()
        '
        'lbEt_coddest2
        '
        Me.lbEt_coddest2.Size = New System.Drawing.Size(88, 13)
        Me.lbEt_coddest2.TabIndex = 56
        Me.lbEt_coddest2.Text = "Destin. diversa 2"
        Me.lbEt_coddest2.Tooltip = ""
        Me.lbEt_coddest2.UseMnemonic = False
        '
        'edEt_codaspe
        '
        Me.edEt_codaspe.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codaspe.EditValue = "0"
        Me.edEt_codaspe.Location = New System.Drawing.Point(96, 41)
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
        'lbEt_codaspe
        '
        Me.lbEt_codaspe.AutoSize = True
        Me.lbEt_codaspe.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codaspe.Location = New System.Drawing.Point(5, 44)
        Me.lbEt_codaspe.Name = "lbEt_codaspe"
        Me.lbEt_codaspe.NTSDbField = ""
        Me.lbEt_codaspe.Size = New System.Drawing.Size(85, 13)
        Me.lbEt_codaspe.TabIndex = 53
        Me.lbEt_codaspe.Text = "Aspetto dei beni"
        Me.lbEt_codaspe.Tooltip = ""
        Me.lbEt_codaspe.UseMnemonic = False
        '
        'lbXx_caustra
        '
        Me.lbXx_caustra.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_caustra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_caustra.Location = New System.Drawing.Point(149, 19)
        Me.lbXx_caustra.Name = "lbXx_caustra"
        Me.lbXx_caustra.NTSDbField = ""
        Me.lbXx_caustra.Size = New System.Drawing.Size(266, 20)
        Me.lbXx_caustra.TabIndex = 52
        Me.lbXx_caustra.Tooltip = ""
        Me.lbXx_caustra.UseMnemonic = False
        '
        'edEt_caustra
        '
        Me.edEt_caustra.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_caustra.EditValue = "0"
        Me.edEt_caustra.Location = New System.Drawing.Point(96, 19)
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
        'lbEt_caustra
        '
        Me.lbEt_caustra.AutoSize = True
        Me.lbEt_caustra.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_caustra.Location = New System.Drawing.Point(5, 22)
        Me.lbEt_caustra.Name = "lbEt_caustra"
        Me.lbEt_caustra.NTSDbField = ""
        Me.lbEt_caustra.Size = New System.Drawing.Size(45, 13)
        Me.lbEt_caustra.TabIndex = 50
        Me.lbEt_caustra.Text = "Causale"
        Me.lbEt_caustra.Tooltip = ""
        Me.lbEt_caustra.UseMnemonic = False
        '
        'fmSpese
        '
        Me.fmSpese.AllowDrop = True
        Me.fmSpese.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmSpese.Appearance.Options.UseBackColor = True
        Me.fmSpese.Controls.Add(Me.lbRiga2)
        Me.fmSpese.Controls.Add(Me.lbRiga1)
        Me.fmSpese.Controls.Add(Me.edTotalev)
        Me.fmSpese.Controls.Add(Me.edTotale)
        Me.fmSpese.Controls.Add(Me.lbTotale)
        Me.fmSpese.Controls.Add(Me.edResiduo)
        Me.fmSpese.Controls.Add(Me.lbRimanenza)
        Me.fmSpese.Controls.Add(Me.edResiduov)
        Me.fmSpese.Controls.Add(Me.edEt_abbuono)
        Me.fmSpese.Controls.Add(Me.lbAbbuono)
        Me.fmSpese.Controls.Add(Me.edEt_pagato)
        Me.fmSpese.Controls.Add(Me.lbIncassato)
        Me.fmSpese.Controls.Add(Me.edEt_abbuonov)
        Me.fmSpese.Controls.Add(Me.edEt_totomag)
        Me.fmSpese.Controls.Add(Me.lbOmaggi)
        Me.fmSpese.Controls.Add(Me.lbValuta)
        Me.fmSpese.Controls.Add(Me.edEt_speaccv)
        Me.fmSpese.Controls.Add(Me.edEt_totdoc)
        Me.fmSpese.Controls.Add(Me.edEt_pagatov)
        Me.fmSpese.Controls.Add(Me.lbDocumento)
        Me.fmSpese.Controls.Add(Me.edEt_speimbv)
        Me.fmSpese.Controls.Add(Me.edTotIva)
        Me.fmSpese.Controls.Add(Me.edEt_speincv)
        Me.fmSpese.Controls.Add(Me.lbImposta)
        Me.fmSpese.Controls.Add(Me.edEt_bolliv)
        Me.fmSpese.Controls.Add(Me.edTotImponib)
        Me.fmSpese.Controls.Add(Me.edEt_totomagv)
        Me.fmSpese.Controls.Add(Me.lbImponibile)
        Me.fmSpese.Controls.Add(Me.edEt_totmercev)
        Me.fmSpese.Controls.Add(Me.edTotSpese)
        Me.fmSpese.Controls.Add(Me.edTotSpesev)
        Me.fmSpese.Controls.Add(Me.lbSpese)
        Me.fmSpese.Controls.Add(Me.edTotImponibv)
        Me.fmSpese.Controls.Add(Me.edEt_totmerce)
        Me.fmSpese.Controls.Add(Me.edEt_totdocv)
        Me.fmSpese.Controls.Add(Me.lbNetto)
        Me.fmSpese.Controls.Add(Me.edTotIvav)
        Me.fmSpese.Controls.Add(Me.edEt_bolli)
        Me.fmSpese.Controls.Add(Me.lbBolli)
        Me.fmSpese.Controls.Add(Me.edEt_speinc)
        Me.fmSpese.Controls.Add(Me.lbIncasso)
        Me.fmSpese.Controls.Add(Me.edEt_speimb)
        Me.fmSpese.Controls.Add(Me.lbImballo)
        Me.fmSpese.Controls.Add(Me.lbEur)
        Me.fmSpese.Controls.Add(Me.edEt_speacc)
        Me.fmSpese.Controls.Add(Me.lbTrasporto)
        Me.fmSpese.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmSpese.Location = New System.Drawing.Point(481, 4)
        Me.fmSpese.Name = "fmSpese"
        Me.fmSpese.Size = New System.Drawing.Size(251, 357)
        Me.fmSpese.TabIndex = 0
        Me.fmSpese.Text = "Spese / totali"
        '
        'lbRiga2
        '
        Me.lbRiga2.BackColor = System.Drawing.Color.Transparent
        Me.lbRiga2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbRiga2.Location = New System.Drawing.Point(77, 258)
        Me.lbRiga2.Name = "lbRiga2"
        Me.lbRiga2.NTSDbField = ""
        Me.lbRiga2.Size = New System.Drawing.Size(160, 1)
        Me.lbRiga2.TabIndex = 101
        Me.lbRiga2.Tooltip = ""
        Me.lbRiga2.UseMnemonic = False
        '
        'lbRiga1
        '
        Me.lbRiga1.BackColor = System.Drawing.Color.Transparent
        Me.lbRiga1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbRiga1.Location = New System.Drawing.Point(77, 121)
        Me.lbRiga1.Name = "lbRiga1"
        Me.lbRiga1.NTSDbField = ""
        Me.lbRiga1.Size = New System.Drawing.Size(160, 1)
        Me.lbRiga1.TabIndex = 100
        Me.lbRiga1.Tooltip = ""
        Me.lbRiga1.UseMnemonic = False
        '
        'edTotalev
        '
        Me.edTotalev.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotalev.EditValue = "0"
        Me.edTotalev.Enabled = False
        Me.edTotalev.Location = New System.Drawing.Point(77, 262)
        Me.edTotalev.Name = "edTotalev"
        Me.edTotalev.NTSDbField = ""
        Me.edTotalev.NTSFormat = "0"
        Me.edTotalev.NTSForzaVisZoom = False
        Me.edTotalev.NTSOldValue = ""
        Me.edTotalev.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotalev.Properties.Appearance.Options.UseBackColor = True
        Me.edTotalev.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotalev.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotalev.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotalev.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotalev.Properties.AutoHeight = False
        Me.edTotalev.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotalev.Properties.MaxLength = 65536
        Me.edTotalev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotalev.Size = New System.Drawing.Size(77, 20)
        Me.edTotalev.TabIndex = 97
        '
        'edTotale
        '
        Me.edTotale.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotale.EditValue = "0"
        Me.edTotale.Enabled = False
        Me.edTotale.Location = New System.Drawing.Point(159, 262)
        Me.edTotale.Name = "edTotale"
        Me.edTotale.NTSDbField = ""
        Me.edTotale.NTSFormat = "0"
        Me.edTotale.NTSForzaVisZoom = False
        Me.edTotale.NTSOldValue = ""
        Me.edTotale.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotale.Properties.Appearance.Options.UseBackColor = True
        Me.edTotale.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotale.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotale.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotale.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotale.Properties.AutoHeight = False
        Me.edTotale.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotale.Properties.MaxLength = 65536
        Me.edTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotale.Size = New System.Drawing.Size(77, 20)
        Me.edTotale.TabIndex = 96
        '
        'lbTotale
        '
        Me.lbTotale.AutoSize = True
        Me.lbTotale.BackColor = System.Drawing.Color.Transparent
        Me.lbTotale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotale.Location = New System.Drawing.Point(5, 265)
        Me.lbTotale.Name = "lbTotale"
        Me.lbTotale.NTSDbField = ""
        Me.lbTotale.Size = New System.Drawing.Size(43, 13)
        Me.lbTotale.TabIndex = 95
        Me.lbTotale.Text = "Totale"
        Me.lbTotale.Tooltip = ""
        Me.lbTotale.UseMnemonic = False
        '
        'edResiduo
        '
        Me.edResiduo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edResiduo.EditValue = "0"
        Me.edResiduo.Enabled = False
        Me.edResiduo.Location = New System.Drawing.Point(159, 328)
        Me.edResiduo.Name = "edResiduo"
        Me.edResiduo.NTSDbField = ""
        Me.edResiduo.NTSFormat = "0"
        Me.edResiduo.NTSForzaVisZoom = False
        Me.edResiduo.NTSOldValue = ""
        Me.edResiduo.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edResiduo.Properties.Appearance.Options.UseBackColor = True
        Me.edResiduo.Properties.Appearance.Options.UseTextOptions = True
        Me.edResiduo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edResiduo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edResiduo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edResiduo.Properties.AutoHeight = False
        Me.edResiduo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edResiduo.Properties.MaxLength = 65536
        Me.edResiduo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edResiduo.Size = New System.Drawing.Size(77, 20)
        Me.edResiduo.TabIndex = 93
        '
        'lbRimanenza
        '
        Me.lbRimanenza.AutoSize = True
        Me.lbRimanenza.BackColor = System.Drawing.Color.Transparent
        Me.lbRimanenza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRimanenza.Location = New System.Drawing.Point(5, 331)
        Me.lbRimanenza.Name = "lbRimanenza"
        Me.lbRimanenza.NTSDbField = ""
        Me.lbRimanenza.Size = New System.Drawing.Size(69, 13)
        Me.lbRimanenza.TabIndex = 92
        Me.lbRimanenza.Text = "Rimanenza"
        Me.lbRimanenza.Tooltip = ""
        Me.lbRimanenza.UseMnemonic = False
        '
        'edResiduov
        '
        Me.edResiduov.Cursor = System.Windows.Forms.Cursors.Default
        Me.edResiduov.EditValue = "0"
        Me.edResiduov.Enabled = False
        Me.edResiduov.Location = New System.Drawing.Point(77, 328)
        Me.edResiduov.Name = "edResiduov"
        Me.edResiduov.NTSDbField = ""
        Me.edResiduov.NTSFormat = "0"
        Me.edResiduov.NTSForzaVisZoom = False
        Me.edResiduov.NTSOldValue = ""
        Me.edResiduov.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edResiduov.Properties.Appearance.Options.UseBackColor = True
        Me.edResiduov.Properties.Appearance.Options.UseTextOptions = True
        Me.edResiduov.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edResiduov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edResiduov.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edResiduov.Properties.AutoHeight = False
        Me.edResiduov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edResiduov.Properties.MaxLength = 65536
        Me.edResiduov.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edResiduov.Size = New System.Drawing.Size(77, 20)
        Me.edResiduov.TabIndex = 94
        '
        'edEt_abbuono
        '
        Me.edEt_abbuono.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_abbuono.EditValue = "0"
        Me.edEt_abbuono.Location = New System.Drawing.Point(159, 306)
        Me.edEt_abbuono.Name = "edEt_abbuono"
        Me.edEt_abbuono.NTSDbField = ""
        Me.edEt_abbuono.NTSFormat = "0"
        Me.edEt_abbuono.NTSForzaVisZoom = False
        Me.edEt_abbuono.NTSOldValue = ""
        Me.edEt_abbuono.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_abbuono.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_abbuono.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_abbuono.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_abbuono.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_abbuono.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_abbuono.Properties.AutoHeight = False
        Me.edEt_abbuono.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_abbuono.Properties.MaxLength = 65536
        Me.edEt_abbuono.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_abbuono.Size = New System.Drawing.Size(77, 20)
        Me.edEt_abbuono.TabIndex = 90
        '
        'lbAbbuono
        '
        Me.lbAbbuono.AutoSize = True
        Me.lbAbbuono.BackColor = System.Drawing.Color.Transparent
        Me.lbAbbuono.Location = New System.Drawing.Point(5, 309)
        Me.lbAbbuono.Name = "lbAbbuono"
        Me.lbAbbuono.NTSDbField = ""
        Me.lbAbbuono.Size = New System.Drawing.Size(50, 13)
        Me.lbAbbuono.TabIndex = 89
        Me.lbAbbuono.Text = "Abbuono"
        Me.lbAbbuono.Tooltip = ""
        Me.lbAbbuono.UseMnemonic = False
        '
        'edEt_pagato
        '
        Me.edEt_pagato.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_pagato.EditValue = "0"
        Me.edEt_pagato.Location = New System.Drawing.Point(159, 284)
        Me.edEt_pagato.Name = "edEt_pagato"
        Me.edEt_pagato.NTSDbField = ""
        Me.edEt_pagato.NTSFormat = "0"
        Me.edEt_pagato.NTSForzaVisZoom = False
        Me.edEt_pagato.NTSOldValue = ""
        Me.edEt_pagato.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_pagato.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_pagato.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_pagato.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_pagato.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_pagato.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_pagato.Properties.AutoHeight = False
        Me.edEt_pagato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_pagato.Properties.MaxLength = 65536
        Me.edEt_pagato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_pagato.Size = New System.Drawing.Size(77, 20)
        Me.edEt_pagato.TabIndex = 87
        '
        'lbIncassato
        '
        Me.lbIncassato.AutoSize = True
        Me.lbIncassato.BackColor = System.Drawing.Color.Transparent
        Me.lbIncassato.Location = New System.Drawing.Point(5, 287)
        Me.lbIncassato.Name = "lbIncassato"
        Me.lbIncassato.NTSDbField = ""
        Me.lbIncassato.Size = New System.Drawing.Size(54, 13)
        Me.lbIncassato.TabIndex = 86
        Me.lbIncassato.Text = "Incassato"
        Me.lbIncassato.Tooltip = ""
        Me.lbIncassato.UseMnemonic = False
        '
        'edEt_abbuonov
        '
        Me.edEt_abbuonov.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_abbuonov.EditValue = "0"
        Me.edEt_abbuonov.Location = New System.Drawing.Point(77, 306)
        Me.edEt_abbuonov.Name = "edEt_abbuonov"
        Me.edEt_abbuonov.NTSDbField = ""
        Me.edEt_abbuonov.NTSFormat = "0"
        Me.edEt_abbuonov.NTSForzaVisZoom = False
        Me.edEt_abbuonov.NTSOldValue = ""
        Me.edEt_abbuonov.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_abbuonov.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_abbuonov.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_abbuonov.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_abbuonov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_abbuonov.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_abbuonov.Properties.AutoHeight = False
        Me.edEt_abbuonov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_abbuonov.Properties.MaxLength = 65536
        Me.edEt_abbuonov.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_abbuonov.Size = New System.Drawing.Size(77, 20)
        Me.edEt_abbuonov.TabIndex = 91
        '
        'edEt_totomag
        '
        Me.edEt_totomag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totomag.EditValue = "0"
        Me.edEt_totomag.Enabled = False
        Me.edEt_totomag.Location = New System.Drawing.Point(159, 234)
        Me.edEt_totomag.Name = "edEt_totomag"
        Me.edEt_totomag.NTSDbField = ""
        Me.edEt_totomag.NTSFormat = "0"
        Me.edEt_totomag.NTSForzaVisZoom = False
        Me.edEt_totomag.NTSOldValue = ""
        Me.edEt_totomag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totomag.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totomag.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totomag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totomag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totomag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totomag.Properties.AutoHeight = False
        Me.edEt_totomag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totomag.Properties.MaxLength = 65536
        Me.edEt_totomag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totomag.Size = New System.Drawing.Size(77, 20)
        Me.edEt_totomag.TabIndex = 84
        '
        'lbOmaggi
        '
        Me.lbOmaggi.AutoSize = True
        Me.lbOmaggi.BackColor = System.Drawing.Color.Transparent
        Me.lbOmaggi.Location = New System.Drawing.Point(5, 238)
        Me.lbOmaggi.Name = "lbOmaggi"
        Me.lbOmaggi.NTSDbField = ""
        Me.lbOmaggi.Size = New System.Drawing.Size(43, 13)
        Me.lbOmaggi.TabIndex = 83
        Me.lbOmaggi.Text = "Omaggi"
        Me.lbOmaggi.Tooltip = ""
        Me.lbOmaggi.UseMnemonic = False
        '
        'lbValuta
        '
        Me.lbValuta.AutoSize = True
        Me.lbValuta.BackColor = System.Drawing.Color.Transparent
        Me.lbValuta.Location = New System.Drawing.Point(101, 19)
        Me.lbValuta.Name = "lbValuta"
        Me.lbValuta.NTSDbField = ""
        Me.lbValuta.Size = New System.Drawing.Size(37, 13)
        Me.lbValuta.TabIndex = 57
        Me.lbValuta.Text = "Valuta"
        Me.lbValuta.Tooltip = ""
        Me.lbValuta.UseMnemonic = False
        '
        'edEt_speaccv
        '
        Me.edEt_speaccv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speaccv.EditValue = "0"
        Me.edEt_speaccv.Location = New System.Drawing.Point(77, 32)
        Me.edEt_speaccv.Name = "edEt_speaccv"
        Me.edEt_speaccv.NTSDbField = ""
        Me.edEt_speaccv.NTSFormat = "0"
        Me.edEt_speaccv.NTSForzaVisZoom = False
        Me.edEt_speaccv.NTSOldValue = ""
        Me.edEt_speaccv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speaccv.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speaccv.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speaccv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speaccv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speaccv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speaccv.Properties.AutoHeight = False
        Me.edEt_speaccv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speaccv.Properties.MaxLength = 65536
        Me.edEt_speaccv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speaccv.Size = New System.Drawing.Size(77, 20)
        Me.edEt_speaccv.TabIndex = 58
        '
        'edEt_totdoc
        '
        Me.edEt_totdoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totdoc.EditValue = "0"
        Me.edEt_totdoc.Enabled = False
        Me.edEt_totdoc.Location = New System.Drawing.Point(159, 213)
        Me.edEt_totdoc.Name = "edEt_totdoc"
        Me.edEt_totdoc.NTSDbField = ""
        Me.edEt_totdoc.NTSFormat = "0"
        Me.edEt_totdoc.NTSForzaVisZoom = False
        Me.edEt_totdoc.NTSOldValue = ""
        Me.edEt_totdoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totdoc.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totdoc.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totdoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totdoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totdoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totdoc.Properties.AutoHeight = False
        Me.edEt_totdoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totdoc.Properties.MaxLength = 65536
        Me.edEt_totdoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totdoc.Size = New System.Drawing.Size(77, 20)
        Me.edEt_totdoc.TabIndex = 81
        '
        'edEt_pagatov
        '
        Me.edEt_pagatov.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_pagatov.EditValue = "0"
        Me.edEt_pagatov.Location = New System.Drawing.Point(77, 284)
        Me.edEt_pagatov.Name = "edEt_pagatov"
        Me.edEt_pagatov.NTSDbField = ""
        Me.edEt_pagatov.NTSFormat = "0"
        Me.edEt_pagatov.NTSForzaVisZoom = False
        Me.edEt_pagatov.NTSOldValue = ""
        Me.edEt_pagatov.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_pagatov.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_pagatov.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_pagatov.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_pagatov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_pagatov.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_pagatov.Properties.AutoHeight = False
        Me.edEt_pagatov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_pagatov.Properties.MaxLength = 65536
        Me.edEt_pagatov.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_pagatov.Size = New System.Drawing.Size(77, 20)
        Me.edEt_pagatov.TabIndex = 88
        '
        'lbDocumento
        '
        Me.lbDocumento.AutoSize = True
        Me.lbDocumento.BackColor = System.Drawing.Color.Transparent
        Me.lbDocumento.Location = New System.Drawing.Point(6, 216)
        Me.lbDocumento.Name = "lbDocumento"
        Me.lbDocumento.NTSDbField = ""
        Me.lbDocumento.Size = New System.Drawing.Size(61, 13)
        Me.lbDocumento.TabIndex = 80
        Me.lbDocumento.Text = "Documento"
        Me.lbDocumento.Tooltip = ""
        Me.lbDocumento.UseMnemonic = False
        '
        'edEt_speimbv
        '
        Me.edEt_speimbv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speimbv.EditValue = "0"
        Me.edEt_speimbv.Location = New System.Drawing.Point(77, 54)
        Me.edEt_speimbv.Name = "edEt_speimbv"
        Me.edEt_speimbv.NTSDbField = ""
        Me.edEt_speimbv.NTSFormat = "0"
        Me.edEt_speimbv.NTSForzaVisZoom = False
        Me.edEt_speimbv.NTSOldValue = ""
        Me.edEt_speimbv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speimbv.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speimbv.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speimbv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speimbv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speimbv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speimbv.Properties.AutoHeight = False
        Me.edEt_speimbv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speimbv.Properties.MaxLength = 65536
        Me.edEt_speimbv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speimbv.Size = New System.Drawing.Size(77, 20)
        Me.edEt_speimbv.TabIndex = 61
        '
        'edTotIva
        '
        Me.edTotIva.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotIva.EditValue = "0"
        Me.edTotIva.Enabled = False
        Me.edTotIva.Location = New System.Drawing.Point(159, 191)
        Me.edTotIva.Name = "edTotIva"
        Me.edTotIva.NTSDbField = ""
        Me.edTotIva.NTSFormat = "0"
        Me.edTotIva.NTSForzaVisZoom = False
        Me.edTotIva.NTSOldValue = ""
        Me.edTotIva.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotIva.Properties.Appearance.Options.UseBackColor = True
        Me.edTotIva.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotIva.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotIva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotIva.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotIva.Properties.AutoHeight = False
        Me.edTotIva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotIva.Properties.MaxLength = 65536
        Me.edTotIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotIva.Size = New System.Drawing.Size(77, 20)
        Me.edTotIva.TabIndex = 78
        '
        'edEt_speincv
        '
        Me.edEt_speincv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speincv.EditValue = "0"
        Me.edEt_speincv.Enabled = False
        Me.edEt_speincv.Location = New System.Drawing.Point(77, 76)
        Me.edEt_speincv.Name = "edEt_speincv"
        Me.edEt_speincv.NTSDbField = ""
        Me.edEt_speincv.NTSFormat = "0"
        Me.edEt_speincv.NTSForzaVisZoom = False
        Me.edEt_speincv.NTSOldValue = ""
        Me.edEt_speincv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speincv.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speincv.Properties.Appearance.Options.UseTextOptions = True
    End Sub
End Class
