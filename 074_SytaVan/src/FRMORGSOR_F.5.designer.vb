Partial Class FRMORGSOR_F
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart2()

        Me.TabPage4.Text = "&4 - Note"
        Me.pnPage4.AllowDrop = True
        Me.pnPage4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPage4.Appearance.Options.UseBackColor = True
        Me.pnPage4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPage4.Controls.Add(Me.edEt_note)
        Me.pnPage4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPage4.Location = New System.Drawing.Point(0, 0)
        Me.pnPage4.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPage4.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPage4.Name = "pnPage4"
        Me.pnPage4.NTSActiveTrasparency = True
        Me.pnPage4.Size = New System.Drawing.Size(722, 384)
        Me.pnPage4.TabIndex = 0
        '
        'edEt_note
        '
        Me.edEt_note.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_note.Dock = System.Windows.Forms.DockStyle.Fill
        Me.edEt_note.Location = New System.Drawing.Point(0, 0)
        Me.edEt_note.Name = "edEt_note"
        Me.edEt_note.NTSDbField = ""
        Me.edEt_note.Properties.Appearance.BackColor = System.Drawing.Color.LightYellow
        Me.edEt_note.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_note.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_note.Size = New System.Drawing.Size(722, 384)
        Me.edEt_note.TabIndex = 1
        '
        'TabPage3
        '
        Me.TabPage3.AllowDrop = True
        Me.TabPage3.Controls.Add(Me.pnPage3)
        Me.TabPage3.Controls.Add(Me.pnPiedeSx)
        Me.TabPage3.Enable = True
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(722, 384)
        Me.TabPage3.Text = "&3 - Piede"
        '
        'pnPage3
        '
        Me.pnPage3.AllowDrop = True
        Me.pnPage3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPage3.Appearance.Options.UseBackColor = True
        Me.pnPage3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPage3.Controls.Add(Me.pnPiedeTotali)
        Me.pnPage3.Controls.Add(Me.pnPiedeTrasporto)
        Me.pnPage3.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPage3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPage3.Location = New System.Drawing.Point(152, 0)
        Me.pnPage3.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPage3.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPage3.Name = "pnPage3"
        Me.pnPage3.NTSActiveTrasparency = True
        Me.pnPage3.Size = New System.Drawing.Size(570, 384)
        Me.pnPage3.TabIndex = 86
        Me.pnPage3.Text = "SolnonexPanel1"
        '
        'pnPiedeTotali
        '
        Me.pnPiedeTotali.AllowDrop = True
        Me.pnPiedeTotali.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPiedeTotali.Appearance.Options.UseBackColor = True
        Me.pnPiedeTotali.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPiedeTotali.Controls.Add(Me.lbEur1)
        Me.pnPiedeTotali.Controls.Add(Me.lbValuta1)
        Me.pnPiedeTotali.Controls.Add(Me.lbRiga2)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_speaccv)
        Me.pnPiedeTotali.Controls.Add(Me.edTotalev)
        Me.pnPiedeTotali.Controls.Add(Me.lbRiga1)
        Me.pnPiedeTotali.Controls.Add(Me.edTotale)
        Me.pnPiedeTotali.Controls.Add(Me.lbTrasporto)
        Me.pnPiedeTotali.Controls.Add(Me.lbTotale)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_speacc)
        Me.pnPiedeTotali.Controls.Add(Me.edResiduo)
        Me.pnPiedeTotali.Controls.Add(Me.lbRimanenza)
        Me.pnPiedeTotali.Controls.Add(Me.lbImballo)
        Me.pnPiedeTotali.Controls.Add(Me.edResiduov)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_speimb)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_abbuono)
        Me.pnPiedeTotali.Controls.Add(Me.lbIncasso)
        Me.pnPiedeTotali.Controls.Add(Me.lbAbbuono)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_speinc)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_pagato)
        Me.pnPiedeTotali.Controls.Add(Me.lbBolli)
        Me.pnPiedeTotali.Controls.Add(Me.lbIncassato)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_bolli)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_abbuonov)
        Me.pnPiedeTotali.Controls.Add(Me.lbNetto)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_totomag)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_totmerce)
        Me.pnPiedeTotali.Controls.Add(Me.lbOmaggi)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_totmercev)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_totdoc)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_bolliv)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_pagatov)
        Me.pnPiedeTotali.Controls.Add(Me.lbValuta)
        Me.pnPiedeTotali.Controls.Add(Me.lbDocumento)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_speincv)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_totomagv)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_speimbv)
        Me.pnPiedeTotali.Controls.Add(Me.edEt_totdocv)
        Me.pnPiedeTotali.Controls.Add(Me.edTotIva)
        Me.pnPiedeTotali.Controls.Add(Me.lbImposta)
        Me.pnPiedeTotali.Controls.Add(Me.lbEur)
        Me.pnPiedeTotali.Controls.Add(Me.edTotImponib)
        Me.pnPiedeTotali.Controls.Add(Me.edTotIvav)
        Me.pnPiedeTotali.Controls.Add(Me.edTotImponibv)
        Me.pnPiedeTotali.Controls.Add(Me.lbImponibile)
        Me.pnPiedeTotali.Controls.Add(Me.lbSpese)
        Me.pnPiedeTotali.Controls.Add(Me.edTotSpese)
        Me.pnPiedeTotali.Controls.Add(Me.edTotSpesev)
        Me.pnPiedeTotali.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPiedeTotali.Location = New System.Drawing.Point(0, 175)
        Me.pnPiedeTotali.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPiedeTotali.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPiedeTotali.Name = "pnPiedeTotali"
        Me.pnPiedeTotali.NTSActiveTrasparency = True
        Me.pnPiedeTotali.Size = New System.Drawing.Size(570, 209)
        Me.pnPiedeTotali.TabIndex = 86
        Me.pnPiedeTotali.Text = "SolnonexPanel1"
        '
        'lbEur1
        '
        Me.lbEur1.AutoSize = True
        Me.lbEur1.BackColor = System.Drawing.Color.Transparent
        Me.lbEur1.Location = New System.Drawing.Point(428, 0)
        Me.lbEur1.Name = "lbEur1"
        Me.lbEur1.NTSDbField = ""
        Me.lbEur1.Size = New System.Drawing.Size(27, 13)
        Me.lbEur1.TabIndex = 105
        Me.lbEur1.Text = "EUR"
        Me.lbEur1.Tooltip = ""
        Me.lbEur1.UseMnemonic = False
        '
        'lbValuta1
        '
        Me.lbValuta1.AutoSize = True
        Me.lbValuta1.BackColor = System.Drawing.Color.Transparent
        Me.lbValuta1.Location = New System.Drawing.Point(344, 0)
        Me.lbValuta1.Name = "lbValuta1"
        Me.lbValuta1.NTSDbField = ""
        Me.lbValuta1.Size = New System.Drawing.Size(37, 13)
        Me.lbValuta1.TabIndex = 104
        Me.lbValuta1.Text = "Valuta"
        Me.lbValuta1.Tooltip = ""
        Me.lbValuta1.UseMnemonic = False
        '
        'lbRiga2
        '
        Me.lbRiga2.BackColor = System.Drawing.Color.Transparent
        Me.lbRiga2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbRiga2.Location = New System.Drawing.Point(328, 64)
        Me.lbRiga2.Name = "lbRiga2"
        Me.lbRiga2.NTSDbField = ""
        Me.lbRiga2.Size = New System.Drawing.Size(160, 1)
        Me.lbRiga2.TabIndex = 101
        Me.lbRiga2.Tooltip = ""
        Me.lbRiga2.UseMnemonic = False
        '
        'edEt_speaccv
        '
        Me.edEt_speaccv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speaccv.Location = New System.Drawing.Point(81, 16)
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
        'edTotalev
        '
        Me.edTotalev.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotalev.Enabled = False
        Me.edTotalev.Location = New System.Drawing.Point(328, 68)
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
        'lbRiga1
        '
        Me.lbRiga1.BackColor = System.Drawing.Color.Transparent
        Me.lbRiga1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbRiga1.Location = New System.Drawing.Point(81, 105)
        Me.lbRiga1.Name = "lbRiga1"
        Me.lbRiga1.NTSDbField = ""
        Me.lbRiga1.Size = New System.Drawing.Size(160, 1)
        Me.lbRiga1.TabIndex = 100
        Me.lbRiga1.Tooltip = ""
        Me.lbRiga1.UseMnemonic = False
        '
        'edTotale
        '
        Me.edTotale.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotale.Enabled = False
        Me.edTotale.Location = New System.Drawing.Point(410, 68)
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
        'lbTrasporto
        '
        Me.lbTrasporto.AutoSize = True
        Me.lbTrasporto.BackColor = System.Drawing.Color.Transparent
        Me.lbTrasporto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTrasporto.Location = New System.Drawing.Point(9, 19)
        Me.lbTrasporto.Name = "lbTrasporto"
        Me.lbTrasporto.NTSDbField = ""
        Me.lbTrasporto.Size = New System.Drawing.Size(52, 13)
        Me.lbTrasporto.TabIndex = 54
        Me.lbTrasporto.Text = "Trasporto"
        Me.lbTrasporto.Tooltip = ""
        Me.lbTrasporto.UseMnemonic = False
        '
        'lbTotale
        '
        Me.lbTotale.AutoSize = True
        Me.lbTotale.BackColor = System.Drawing.Color.Transparent
        Me.lbTotale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotale.Location = New System.Drawing.Point(256, 71)
        Me.lbTotale.Name = "lbTotale"
        Me.lbTotale.NTSDbField = ""
        Me.lbTotale.Size = New System.Drawing.Size(43, 13)
        Me.lbTotale.TabIndex = 95
        Me.lbTotale.Text = "Totale"
        Me.lbTotale.Tooltip = ""
        Me.lbTotale.UseMnemonic = False
        '
        'edEt_speacc
        '
        Me.edEt_speacc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speacc.Location = New System.Drawing.Point(163, 16)
        Me.edEt_speacc.Name = "edEt_speacc"
        Me.edEt_speacc.NTSDbField = ""
        Me.edEt_speacc.NTSFormat = "0"
        Me.edEt_speacc.NTSForzaVisZoom = False
        Me.edEt_speacc.NTSOldValue = ""
        Me.edEt_speacc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speacc.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speacc.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speacc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speacc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speacc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speacc.Properties.AutoHeight = False
        Me.edEt_speacc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speacc.Properties.MaxLength = 65536
        Me.edEt_speacc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speacc.Size = New System.Drawing.Size(77, 20)
        Me.edEt_speacc.TabIndex = 55
        '
        'edResiduo
        '
        Me.edResiduo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edResiduo.Enabled = False
        Me.edResiduo.Location = New System.Drawing.Point(410, 140)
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
        Me.lbRimanenza.Location = New System.Drawing.Point(256, 142)
        Me.lbRimanenza.Name = "lbRimanenza"
        Me.lbRimanenza.NTSDbField = ""
        Me.lbRimanenza.Size = New System.Drawing.Size(69, 13)
        Me.lbRimanenza.TabIndex = 92
        Me.lbRimanenza.Text = "Rimanenza"
        Me.lbRimanenza.Tooltip = ""
        Me.lbRimanenza.UseMnemonic = False
        '
        'lbImballo
        '
        Me.lbImballo.AutoSize = True
        Me.lbImballo.BackColor = System.Drawing.Color.Transparent
        Me.lbImballo.Location = New System.Drawing.Point(9, 41)
        Me.lbImballo.Name = "lbImballo"
        Me.lbImballo.NTSDbField = ""
        Me.lbImballo.Size = New System.Drawing.Size(41, 13)
        Me.lbImballo.TabIndex = 59
        Me.lbImballo.Text = "Imballo"
        Me.lbImballo.Tooltip = ""
        Me.lbImballo.UseMnemonic = False
        '
        'edResiduov
        '
        Me.edResiduov.Cursor = System.Windows.Forms.Cursors.Default
        Me.edResiduov.Enabled = False
        Me.edResiduov.Location = New System.Drawing.Point(328, 140)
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
        'edEt_speimb
        '
        Me.edEt_speimb.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speimb.Location = New System.Drawing.Point(163, 38)
        Me.edEt_speimb.Name = "edEt_speimb"
        Me.edEt_speimb.NTSDbField = ""
        Me.edEt_speimb.NTSFormat = "0"
        Me.edEt_speimb.NTSForzaVisZoom = False
        Me.edEt_speimb.NTSOldValue = ""
        Me.edEt_speimb.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speimb.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speimb.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speimb.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speimb.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speimb.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speimb.Properties.AutoHeight = False
        Me.edEt_speimb.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speimb.Properties.MaxLength = 65536
        Me.edEt_speimb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speimb.Size = New System.Drawing.Size(77, 20)
        Me.edEt_speimb.TabIndex = 60
        '
        'edEt_abbuono
        '
        Me.edEt_abbuono.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_abbuono.Location = New System.Drawing.Point(410, 115)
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
        'lbIncasso
        '
        Me.lbIncasso.AutoSize = True
        Me.lbIncasso.BackColor = System.Drawing.Color.Transparent
        Me.lbIncasso.Location = New System.Drawing.Point(9, 62)
        Me.lbIncasso.Name = "lbIncasso"
        Me.lbIncasso.NTSDbField = ""
        Me.lbIncasso.Size = New System.Drawing.Size(44, 13)
        Me.lbIncasso.TabIndex = 62
        Me.lbIncasso.Text = "Incasso"
        Me.lbIncasso.Tooltip = ""
        Me.lbIncasso.UseMnemonic = False
        '
        'lbAbbuono
        '
        Me.lbAbbuono.AutoSize = True
        Me.lbAbbuono.BackColor = System.Drawing.Color.Transparent
        Me.lbAbbuono.Location = New System.Drawing.Point(256, 118)
        Me.lbAbbuono.Name = "lbAbbuono"
        Me.lbAbbuono.NTSDbField = ""
        Me.lbAbbuono.Size = New System.Drawing.Size(50, 13)
        Me.lbAbbuono.TabIndex = 89
        Me.lbAbbuono.Text = "Abbuono"
        Me.lbAbbuono.Tooltip = ""
        Me.lbAbbuono.UseMnemonic = False
        '
        'edEt_speinc
        '
        Me.edEt_speinc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speinc.Enabled = False
        Me.edEt_speinc.Location = New System.Drawing.Point(163, 59)
        Me.edEt_speinc.Name = "edEt_speinc"
        Me.edEt_speinc.NTSDbField = ""
        Me.edEt_speinc.NTSFormat = "0"
        Me.edEt_speinc.NTSForzaVisZoom = False
        Me.edEt_speinc.NTSOldValue = ""
        Me.edEt_speinc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speinc.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speinc.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speinc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speinc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speinc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speinc.Properties.AutoHeight = False
        Me.edEt_speinc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speinc.Properties.MaxLength = 65536
        Me.edEt_speinc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speinc.Size = New System.Drawing.Size(77, 20)
        Me.edEt_speinc.TabIndex = 63
        '
        'edEt_pagato
        '
        Me.edEt_pagato.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_pagato.Location = New System.Drawing.Point(410, 92)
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
        'lbBolli
        '
        Me.lbBolli.AutoSize = True
        Me.lbBolli.BackColor = System.Drawing.Color.Transparent
        Me.lbBolli.Location = New System.Drawing.Point(10, 85)
        Me.lbBolli.Name = "lbBolli"
        Me.lbBolli.NTSDbField = ""
        Me.lbBolli.Size = New System.Drawing.Size(25, 13)
        Me.lbBolli.TabIndex = 65
        Me.lbBolli.Text = "Bolli"
        Me.lbBolli.Tooltip = ""
        Me.lbBolli.UseMnemonic = False
        '
        'lbIncassato
        '
        Me.lbIncassato.AutoSize = True
        Me.lbIncassato.BackColor = System.Drawing.Color.Transparent
        Me.lbIncassato.Location = New System.Drawing.Point(256, 95)
        Me.lbIncassato.Name = "lbIncassato"
        Me.lbIncassato.NTSDbField = ""
        Me.lbIncassato.Size = New System.Drawing.Size(54, 13)
        Me.lbIncassato.TabIndex = 86
        Me.lbIncassato.Text = "Incassato"
        Me.lbIncassato.Tooltip = ""
        Me.lbIncassato.UseMnemonic = False
        '
        'edEt_bolli
        '
        Me.edEt_bolli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_bolli.Enabled = False
        Me.edEt_bolli.Location = New System.Drawing.Point(163, 82)
        Me.edEt_bolli.Name = "edEt_bolli"
        Me.edEt_bolli.NTSDbField = ""
        Me.edEt_bolli.NTSFormat = "0"
        Me.edEt_bolli.NTSForzaVisZoom = False
        Me.edEt_bolli.NTSOldValue = ""
        Me.edEt_bolli.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_bolli.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_bolli.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_bolli.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_bolli.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_bolli.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_bolli.Properties.AutoHeight = False
        Me.edEt_bolli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_bolli.Properties.MaxLength = 65536
        Me.edEt_bolli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_bolli.Size = New System.Drawing.Size(77, 20)
        Me.edEt_bolli.TabIndex = 66
        '
        'edEt_abbuonov
        '
        Me.edEt_abbuonov.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_abbuonov.Location = New System.Drawing.Point(328, 115)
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
        'lbNetto
        '
        Me.lbNetto.AutoSize = True
        Me.lbNetto.BackColor = System.Drawing.Color.Transparent
        Me.lbNetto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNetto.Location = New System.Drawing.Point(9, 117)
        Me.lbNetto.Name = "lbNetto"
        Me.lbNetto.NTSDbField = ""
        Me.lbNetto.Size = New System.Drawing.Size(38, 13)
        Me.lbNetto.TabIndex = 68
        Me.lbNetto.Text = "Netto"
        Me.lbNetto.Tooltip = ""
        Me.lbNetto.UseMnemonic = False
        '
        'edEt_totomag
        '
        Me.edEt_totomag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totomag.Enabled = False
        Me.edEt_totomag.Location = New System.Drawing.Point(410, 41)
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
        'edEt_totmerce
        '
        Me.edEt_totmerce.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totmerce.Enabled = False
        Me.edEt_totmerce.Location = New System.Drawing.Point(163, 112)
        Me.edEt_totmerce.Name = "edEt_totmerce"
        Me.edEt_totmerce.NTSDbField = ""
        Me.edEt_totmerce.NTSFormat = "0"
        Me.edEt_totmerce.NTSForzaVisZoom = False
        Me.edEt_totmerce.NTSOldValue = ""
        Me.edEt_totmerce.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totmerce.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totmerce.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totmerce.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    End Sub

End Class
