Partial Class FRMORGSOR_T
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart2()
        'Anno Documento
        Me.edAnnoDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnnoDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnnoDoc.Properties.AutoHeight = False
        Me.edAnnoDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnnoDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnnoDoc.Size = New System.Drawing.Size(54, 20)
        Me.edAnnoDoc.TabIndex = 42
        'Tipo Documento
        Me.cbTipoDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipoDoc.DataSource = Nothing
        Me.cbTipoDoc.DisplayMember = ""
        Me.cbTipoDoc.Location = New System.Drawing.Point(214, 6)
        Me.cbTipoDoc.Name = "cbTipoDoc"
        Me.cbTipoDoc.NTSDbField = ""
        Me.cbTipoDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTipoDoc.Properties.Appearance.Options.UseBackColor = True
        Me.cbTipoDoc.Properties.AutoHeight = False
        Me.cbTipoDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipoDoc.Properties.DropDownRows = 30
        Me.cbTipoDoc.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbTipoDoc.SelectedValue = ""
        Me.cbTipoDoc.Size = New System.Drawing.Size(191, 20)
        Me.cbTipoDoc.TabIndex = 0
        Me.cbTipoDoc.ValueMember = ""
        'Data
        Me.lbet_datdoc.AutoSize = True
        Me.lbet_datdoc.BackColor = System.Drawing.Color.Transparent
        Me.lbet_datdoc.Location = New System.Drawing.Point(5, 8)
        Me.lbet_datdoc.Name = "lbet_datdoc"
        Me.lbet_datdoc.NTSDbField = ""
        Me.lbet_datdoc.Size = New System.Drawing.Size(30, 13)
        Me.lbet_datdoc.TabIndex = 5
        Me.lbet_datdoc.Text = "Data"
        Me.lbet_datdoc.Tooltip = ""
        Me.lbet_datdoc.UseMnemonic = False
        'Destinaz
        Me.lbXx_coddest.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_coddest.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_coddest.Location = New System.Drawing.Point(149, 57)
        Me.lbXx_coddest.Name = "lbXx_coddest"
        Me.lbXx_coddest.NTSDbField = ""
        Me.lbXx_coddest.Size = New System.Drawing.Size(403, 22)
        Me.lbXx_coddest.TabIndex = 47
        Me.lbXx_coddest.Tooltip = ""
        Me.lbXx_coddest.UseMnemonic = False
        Me.edet_datdoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edet_datdoc.EditValue = "01/01/2008"
        Me.edet_datdoc.Location = New System.Drawing.Point(58, 5)
        Me.edet_datdoc.Name = "edet_datdoc"
        Me.edet_datdoc.NTSDbField = ""
        Me.edet_datdoc.NTSForzaVisZoom = False
        Me.edet_datdoc.NTSOldValue = ""
        Me.edet_datdoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edet_datdoc.Properties.Appearance.Options.UseBackColor = True
        Me.edet_datdoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edet_datdoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edet_datdoc.Properties.AutoHeight = False
        Me.edet_datdoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edet_datdoc.Properties.MaxLength = 65536
        Me.edet_datdoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edet_datdoc.Size = New System.Drawing.Size(90, 20)
        Me.edet_datdoc.TabIndex = 6
        'Destinazione
        Me.lbEt_coddest.AutoSize = True
        Me.lbEt_coddest.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_coddest.Location = New System.Drawing.Point(5, 60)
        Me.lbEt_coddest.Name = "lbEt_coddest"
        Me.lbEt_coddest.NTSDbField = ""
        Me.lbEt_coddest.Size = New System.Drawing.Size(52, 13)
        Me.lbEt_coddest.TabIndex = 46
        Me.lbEt_coddest.Text = "Destinaz."
        Me.lbEt_coddest.Tooltip = ""
        Me.lbEt_coddest.UseMnemonic = False
        'Cliente
        Me.lbXx_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_conto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_conto.Location = New System.Drawing.Point(149, 5)
        Me.lbXx_conto.Name = "lbXx_conto"
        Me.lbXx_conto.NTSDbField = ""
        Me.lbXx_conto.Size = New System.Drawing.Size(403, 46)
        Me.lbXx_conto.TabIndex = 7
        Me.lbXx_conto.Tooltip = ""
        Me.lbXx_conto.UseMnemonic = False
        Me.edEt_coddest.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_coddest.EditValue = "0"
        Me.edEt_coddest.Location = New System.Drawing.Point(96, 57)
        Me.edEt_coddest.Name = "edEt_coddest"
        Me.edEt_coddest.NTSDbField = ""
        Me.edEt_coddest.NTSFormat = "0"
        Me.edEt_coddest.NTSForzaVisZoom = False
        Me.edEt_coddest.NTSOldValue = ""
        Me.edEt_coddest.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_coddest.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_coddest.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_coddest.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_coddest.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_coddest.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_coddest.Properties.AutoHeight = False
        Me.edEt_coddest.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_coddest.Properties.MaxLength = 65536
        Me.edEt_coddest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_coddest.Size = New System.Drawing.Size(52, 20)
        Me.edEt_coddest.TabIndex = 45
        'Cliente  --- CODICE
        Me.lbEt_conto.AutoSize = True
        Me.lbEt_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_conto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_conto.Location = New System.Drawing.Point(5, 34)
        Me.lbEt_conto.Name = "lbEt_conto"
        Me.lbEt_conto.NTSDbField = ""
        Me.lbEt_conto.Size = New System.Drawing.Size(57, 13)
        Me.lbEt_conto.TabIndex = 43
        Me.lbEt_conto.Text = "Cli./Forn."
        Me.lbEt_conto.Tooltip = ""
        Me.lbEt_conto.UseMnemonic = False
        Me.edEt_conto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_conto.EditValue = "0"
        Me.edEt_conto.Location = New System.Drawing.Point(58, 31)
        Me.edEt_conto.Name = "edEt_conto"
        Me.edEt_conto.NTSDbField = ""
        Me.edEt_conto.NTSFormat = "0"
        Me.edEt_conto.NTSForzaVisZoom = False
        Me.edEt_conto.NTSOldValue = ""
        Me.edEt_conto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_conto.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_conto.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_conto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_conto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_conto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_conto.Properties.AutoHeight = False
        Me.edEt_conto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_conto.Properties.MaxLength = 65536
        Me.edEt_conto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_conto.Size = New System.Drawing.Size(90, 20)
        Me.edEt_conto.TabIndex = 44
        'TabPage4 Note
        Me.TabPage4.AllowDrop = True
        Me.TabPage4.Controls.Add(Me.pnPage4)
        Me.TabPage4.Enable = True
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(722, 384)
        Me.TabPage4.Text = "&4 - Note"
        'TabPage4 - pnPage4:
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
        'TabPage4 - edEt_note:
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
        'Pagina 3
        Me.TabPage3.AllowDrop = True
        Me.TabPage3.Controls.Add(Me.pnPage3)
        Me.TabPage3.Controls.Add(Me.pnPiedeSx)
        Me.TabPage3.Enable = True
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(722, 384)
        Me.TabPage3.Text = "&3 - Piede"
        'pnPage3:
        Me.pnPage3.AllowDrop = True
        Me.pnPage3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPage3.Appearance.Options.UseBackColor = True
        Me.pnPage3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPage3.Controls.Add(Me.pnPiedeTotali)
        Me.pnPage3.Controls.Add(Me.pnPiedeAltro)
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
        Me.pnPage3.Text = "NtsPanel1"
        'pnPiedeTotali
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
        Me.pnPiedeTotali.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnPiedeTotali.Location = New System.Drawing.Point(0, 0)
        Me.pnPiedeTotali.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPiedeTotali.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPiedeTotali.Name = "pnPiedeTotali"
        Me.pnPiedeTotali.NTSActiveTrasparency = True
        Me.pnPiedeTotali.Size = New System.Drawing.Size(570, 212)
        Me.pnPiedeTotali.TabIndex = 86
        Me.pnPiedeTotali.Text = "NtsPanel1"
        'Euro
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
        'Valuta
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
        'riga
        Me.lbRiga2.BackColor = System.Drawing.Color.Transparent
        Me.lbRiga2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbRiga2.Location = New System.Drawing.Point(328, 64)
        Me.lbRiga2.Name = "lbRiga2"
        Me.lbRiga2.NTSDbField = ""
        Me.lbRiga2.Size = New System.Drawing.Size(160, 1)
        Me.lbRiga2.TabIndex = 101
        Me.lbRiga2.Tooltip = ""
        Me.lbRiga2.UseMnemonic = False
        'Spese di Accessori   VALUTA
        Me.edEt_speaccv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speaccv.EditValue = "0"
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
        'TOTALE
        Me.edTotalev.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotalev.EditValue = "0"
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
        'riga
        Me.lbRiga1.BackColor = System.Drawing.Color.Transparent
        Me.lbRiga1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbRiga1.Location = New System.Drawing.Point(81, 105)
        Me.lbRiga1.Name = "lbRiga1"
        Me.lbRiga1.NTSDbField = ""
        Me.lbRiga1.Size = New System.Drawing.Size(160, 1)
        Me.lbRiga1.TabIndex = 100
        Me.lbRiga1.Tooltip = ""
        Me.lbRiga1.UseMnemonic = False
        'TOTALE
        Me.edTotale.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edTotale.EditValue = "0"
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
        'Trasporto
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
        'Totale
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
        'Spese di Accessori
        Me.edEt_speacc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speacc.EditValue = "0"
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
        'Residuo
        Me.edResiduo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edResiduo.EditValue = "0"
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
        'Rim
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
        'Imballo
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
        'Residuo
        Me.edResiduov.Cursor = System.Windows.Forms.Cursors.Default
        Me.edResiduov.EditValue = "0"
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
        'Spese di Imballo
        Me.edEt_speimb.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speimb.EditValue = "0"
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
        'Abbuono
        Me.edEt_abbuono.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_abbuono.EditValue = "0"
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
        'Incasso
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
        'Abbuono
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
        'Spese Incasso
        Me.edEt_speinc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speinc.EditValue = "0"
        Me.edEt_speinc.Enabled = False
        Me.edEt_speinc.Location = New System.Drawing.Point(163, 59)
        Me.edEt_speinc.Name = "edEt_speinc"
        Me.edEt_speinc.NTSDbField = ""
        Me.edEt_speinc.NTSFormat = "0"
        Me.edEt_speinc.NTSForzaVisZoom = False
        Me.edEt_speinc.NTSOldValue = ""
        Me.edEt_speinc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speinc.Properties.Appearance.Options.UseBackColor = True
    End Sub

End Class
