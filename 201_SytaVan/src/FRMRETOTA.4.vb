Partial Public Class FRMRETOTA
  Inherits SytaVan.FRM__CHIL

	
  Private Sub InitializeComponentPart7()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRETOTA))
    Me.lbEt_magaz2.AutoSize = True
    Me.lbEt_magaz2.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_magaz2.Location = New System.Drawing.Point(6, 190)
    Me.lbEt_magaz2.Name = "lbEt_magaz2"
    Me.lbEt_magaz2.NTSDbField = ""
    Me.lbEt_magaz2.Size = New System.Drawing.Size(66, 13)
    Me.lbEt_magaz2.TabIndex = 130
    Me.lbEt_magaz2.Text = "Magazzino 2"
    Me.lbEt_magaz2.Tooltip = ""
    Me.lbEt_magaz2.UseMnemonic = False
    Me.lbEt_controp.AutoSize = True
    Me.lbEt_controp.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_controp.Location = New System.Drawing.Point(6, 112)
    Me.lbEt_controp.Name = "lbEt_controp"
    Me.lbEt_controp.NTSDbField = ""
    Me.lbEt_controp.Size = New System.Drawing.Size(74, 13)
    Me.lbEt_controp.TabIndex = 129
    Me.lbEt_controp.Text = "Cod. controp."
    Me.lbEt_controp.Tooltip = ""
    Me.lbEt_controp.UseMnemonic = False
    Me.lbEt_causale.AutoSize = True
    Me.lbEt_causale.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_causale.Location = New System.Drawing.Point(6, 138)
    Me.lbEt_causale.Name = "lbEt_causale"
    Me.lbEt_causale.NTSDbField = ""
    Me.lbEt_causale.Size = New System.Drawing.Size(83, 13)
    Me.lbEt_causale.TabIndex = 128
    Me.lbEt_causale.Text = "Causale magaz."
    Me.lbEt_causale.Tooltip = ""
    Me.lbEt_causale.UseMnemonic = False
    Me.lbEt_magaz.AutoSize = True
    Me.lbEt_magaz.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_magaz.Location = New System.Drawing.Point(6, 164)
    Me.lbEt_magaz.Name = "lbEt_magaz"
    Me.lbEt_magaz.NTSDbField = ""
    Me.lbEt_magaz.Size = New System.Drawing.Size(66, 13)
    Me.lbEt_magaz.TabIndex = 127
    Me.lbEt_magaz.Text = "Magazzino 1"
    Me.lbEt_magaz.Tooltip = ""
    Me.lbEt_magaz.UseMnemonic = False
    Me.edEt_magaz2.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_magaz2.EditValue = "0"
    Me.edEt_magaz2.Location = New System.Drawing.Point(94, 185)
    Me.edEt_magaz2.Name = "edEt_magaz2"
    Me.edEt_magaz2.NTSDbField = ""
    Me.edEt_magaz2.NTSFormat = "0"
    Me.edEt_magaz2.NTSForzaVisZoom = False
    Me.edEt_magaz2.NTSOldValue = ""
    Me.edEt_magaz2.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_magaz2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_magaz2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_magaz2.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_magaz2.Properties.AutoHeight = False
    Me.edEt_magaz2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
    Me.edEt_magaz2.Properties.MaxLength = 65536
    Me.edEt_magaz2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_magaz2.Size = New System.Drawing.Size(66, 24)
    Me.edEt_magaz2.TabIndex = 126
    Me.edEt_listino.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_listino.EditValue = "0"
    Me.edEt_listino.Location = New System.Drawing.Point(94, 211)
    Me.edEt_listino.Name = "edEt_listino"
    Me.edEt_listino.NTSDbField = ""
    Me.edEt_listino.NTSFormat = "0"
    Me.edEt_listino.NTSForzaVisZoom = False
    Me.edEt_listino.NTSOldValue = ""
    Me.edEt_listino.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_listino.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_listino.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_listino.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_listino.Properties.AutoHeight = False
    Me.edEt_listino.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
    Me.edEt_listino.Properties.MaxLength = 65536
    Me.edEt_listino.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_listino.Size = New System.Drawing.Size(66, 24)
    Me.edEt_listino.TabIndex = 125
    Me.edEt_magaz.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_magaz.EditValue = "0"
    Me.edEt_magaz.Location = New System.Drawing.Point(94, 159)
    Me.edEt_magaz.Name = "edEt_magaz"
    Me.edEt_magaz.NTSDbField = ""
    Me.edEt_magaz.NTSFormat = "0"
    Me.edEt_magaz.NTSForzaVisZoom = False
    Me.edEt_magaz.NTSOldValue = ""
    Me.edEt_magaz.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_magaz.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_magaz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_magaz.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_magaz.Properties.AutoHeight = False
    Me.edEt_magaz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
    Me.edEt_magaz.Properties.MaxLength = 65536
    Me.edEt_magaz.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_magaz.Size = New System.Drawing.Size(66, 24)
    Me.edEt_magaz.TabIndex = 124
    Me.edEt_contfatt.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_contfatt.EditValue = "0"
    Me.edEt_contfatt.Location = New System.Drawing.Point(94, 237)
    Me.edEt_contfatt.Name = "edEt_contfatt"
    Me.edEt_contfatt.NTSDbField = ""
    Me.edEt_contfatt.NTSFormat = "0"
    Me.edEt_contfatt.NTSForzaVisZoom = False
    Me.edEt_contfatt.NTSOldValue = ""
    Me.edEt_contfatt.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_contfatt.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_contfatt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_contfatt.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_contfatt.Properties.AutoHeight = False
    Me.edEt_contfatt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
    Me.edEt_contfatt.Properties.MaxLength = 65536
    Me.edEt_contfatt.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_contfatt.Size = New System.Drawing.Size(92, 24)
    Me.edEt_contfatt.TabIndex = 123
    Me.edEt_causale.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_causale.EditValue = "0"
    Me.edEt_causale.Location = New System.Drawing.Point(94, 133)
    Me.edEt_causale.Name = "edEt_causale"
    Me.edEt_causale.NTSDbField = ""
    Me.edEt_causale.NTSFormat = "0"
    Me.edEt_causale.NTSForzaVisZoom = False
    Me.edEt_causale.NTSOldValue = ""
    Me.edEt_causale.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_causale.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_causale.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_causale.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_causale.Properties.AutoHeight = False
    Me.edEt_causale.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
    Me.edEt_causale.Properties.MaxLength = 65536
    Me.edEt_causale.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_causale.Size = New System.Drawing.Size(66, 24)
    Me.edEt_causale.TabIndex = 122
    Me.edEt_controp.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_controp.EditValue = "0"
    Me.edEt_controp.Location = New System.Drawing.Point(94, 107)
    Me.edEt_controp.Name = "edEt_controp"
    Me.edEt_controp.NTSDbField = ""
    Me.edEt_controp.NTSFormat = "0"
    Me.edEt_controp.NTSForzaVisZoom = False
    Me.edEt_controp.NTSOldValue = ""
    Me.edEt_controp.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_controp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_controp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_controp.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_controp.Properties.AutoHeight = False
    Me.edEt_controp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
    Me.edEt_controp.Properties.MaxLength = 65536
    Me.edEt_controp.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_controp.Size = New System.Drawing.Size(66, 24)
    Me.edEt_controp.TabIndex = 121
    Me.edEt_codese.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_codese.EditValue = "0"
    Me.edEt_codese.Location = New System.Drawing.Point(94, 81)
    Me.edEt_codese.Name = "edEt_codese"
    Me.edEt_codese.NTSDbField = ""
    Me.edEt_codese.NTSFormat = "0"
    Me.edEt_codese.NTSForzaVisZoom = False
    Me.edEt_codese.NTSOldValue = ""
    Me.edEt_codese.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_codese.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_codese.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_codese.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_codese.Properties.AutoHeight = False
    Me.edEt_codese.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
    Me.edEt_codese.Properties.MaxLength = 65536
    Me.edEt_codese.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_codese.Size = New System.Drawing.Size(66, 24)
    Me.edEt_codese.TabIndex = 120
    Me.edEt_codagen.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_codagen.EditValue = "0"
    Me.edEt_codagen.Location = New System.Drawing.Point(94, 55)
    Me.edEt_codagen.Name = "edEt_codagen"
    Me.edEt_codagen.NTSDbField = ""
    Me.edEt_codagen.NTSFormat = "0"
    Me.edEt_codagen.NTSForzaVisZoom = False
    Me.edEt_codagen.NTSOldValue = ""
    Me.edEt_codagen.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_codagen.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_codagen.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_codagen.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_codagen.Properties.AutoHeight = False
    Me.edEt_codagen.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
    Me.edEt_codagen.Properties.MaxLength = 65536
    Me.edEt_codagen.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_codagen.Size = New System.Drawing.Size(66, 24)
    Me.edEt_codagen.TabIndex = 119
    Me.cmdCastelletti.Appearance.Options.UseTextOptions = True
    Me.cmdCastelletti.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.cmdCastelletti.ImagePath = ""
    Me.cmdCastelletti.ImageText = ""
    Me.cmdCastelletti.Location = New System.Drawing.Point(443, 247)
    Me.cmdCastelletti.Name = "cmdCastelletti"
    Me.cmdCastelletti.NTSContextMenu = Nothing
    Me.cmdCastelletti.Size = New System.Drawing.Size(93, 48)
    Me.cmdCastelletti.TabIndex = 117
    Me.cmdCastelletti.Text = "Castelletti"
    Me.cmdScadenze.Appearance.Options.UseTextOptions = True
    Me.cmdScadenze.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.cmdScadenze.ImagePath = ""
    Me.cmdScadenze.ImageText = ""
    Me.cmdScadenze.Location = New System.Drawing.Point(629, 247)
    Me.cmdScadenze.Name = "cmdScadenze"
    Me.cmdScadenze.NTSContextMenu = Nothing
    Me.cmdScadenze.Size = New System.Drawing.Size(93, 48)
    Me.cmdScadenze.TabIndex = 118
    Me.cmdScadenze.Text = "Modifica scadenze"
    Me.tpTrasporto.AllowDrop = True
    Me.tpTrasporto.Controls.Add(Me.Panel2)
    Me.tpTrasporto.Controls.Add(Me.pnTrasporto)
    Me.tpTrasporto.Enable = True
    Me.tpTrasporto.Name = "tpTrasporto"
    Me.tpTrasporto.Size = New System.Drawing.Size(725, 417)
    Me.tpTrasporto.Text = "Trasporto"
    Me.Panel2.AllowDrop = True
    Me.Panel2.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.Panel2.Appearance.Options.UseBackColor = True
    Me.Panel2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.Panel2.Controls.Add(Me.cmdEsciTraspo)
    Me.Panel2.Location = New System.Drawing.Point(620, 342)
    Me.Panel2.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
    Me.Panel2.LookAndFeel.UseDefaultLookAndFeel = False
    Me.Panel2.Name = "Panel2"
    Me.Panel2.NTSActiveTrasparency = True
    Me.Panel2.Size = New System.Drawing.Size(492, 72)
    Me.Panel2.TabIndex = 121
    Me.cmdEsciTraspo.Appearance.Options.UseTextOptions = True
    Me.cmdEsciTraspo.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
    Me.cmdEsciTraspo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
    Me.cmdEsciTraspo.Image = CType(resources.GetObject("cmdEsciTraspo.Image"), System.Drawing.Image)
    Me.cmdEsciTraspo.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
    Me.cmdEsciTraspo.ImagePath = ""
    Me.cmdEsciTraspo.ImageText = "Indietro"
    Me.cmdEsciTraspo.Location = New System.Drawing.Point(3, 3)
    Me.cmdEsciTraspo.Name = "cmdEsciTraspo"
    Me.cmdEsciTraspo.NTSContextMenu = Nothing
    Me.cmdEsciTraspo.Size = New System.Drawing.Size(100, 66)
    Me.cmdEsciTraspo.TabIndex = 152
    Me.cmdEsciTraspo.Text = "Indietro"
    Me.pnTrasporto.AllowDrop = True
    Me.pnTrasporto.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnTrasporto.Appearance.Options.UseBackColor = True
    Me.pnTrasporto.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnTrasporto.Controls.Add(Me.cmdSchedaTrasporto)
    Me.pnTrasporto.Controls.Add(Me.edEt_codaspe)
    Me.pnTrasporto.Controls.Add(Me.lbXx_totquant)
    Me.pnTrasporto.Controls.Add(Me.edEt_oriniz)
    Me.pnTrasporto.Controls.Add(Me.edEt_pesonetto)
    Me.pnTrasporto.Controls.Add(Me.lbEt_oriniz)
    Me.pnTrasporto.Controls.Add(Me.lbPesoNettoLordo)
    Me.pnTrasporto.Controls.Add(Me.edEt_peso)
    Me.pnTrasporto.Controls.Add(Me.edEt_totcoll)
    Me.pnTrasporto.Controls.Add(Me.lbEt_dtiniz)
    Me.pnTrasporto.Controls.Add(Me.lbEt_totcoll)
    Me.pnTrasporto.Controls.Add(Me.ckSovraccollo)
    Me.pnTrasporto.Controls.Add(Me.ckPrzBoll)
    Me.pnTrasporto.Controls.Add(Me.fmIntrastat)
    Me.pnTrasporto.Controls.Add(Me.fmStato)
    Me.pnTrasporto.Controls.Add(Me.fmAltriDati)
    Me.pnTrasporto.Controls.Add(Me.ckXx_przbol)
    Me.pnTrasporto.Controls.Add(Me.lbEt_acuradi)
    Me.pnTrasporto.Controls.Add(Me.lbEt_datcons)
    Me.pnTrasporto.Controls.Add(Me.cbEt_acuradi)
    Me.pnTrasporto.Controls.Add(Me.lbEt_vettor)
    Me.pnTrasporto.Controls.Add(Me.edEt_aspetto)
    Me.pnTrasporto.Controls.Add(Me.edEt_dtiniz)
    Me.pnTrasporto.Controls.Add(Me.edEt_datcons)
    Me.pnTrasporto.Controls.Add(Me.lbTc_aspetto)
    Me.pnTrasporto.Controls.Add(Me.edEt_vettor)
    Me.pnTrasporto.Controls.Add(Me.edEt_riferim)
    Me.pnTrasporto.Controls.Add(Me.lbXx_vettor)
    Me.pnTrasporto.Controls.Add(Me.lbEt_riferim)
    Me.pnTrasporto.Controls.Add(Me.fmSpese)
    Me.pnTrasporto.Controls.Add(Me.lbEt_porto)
    Me.pnTrasporto.Controls.Add(Me.lbXx_porto)
    Me.pnTrasporto.Controls.Add(Me.edEt_porto)
    Me.pnTrasporto.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnTrasporto.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnTrasporto.Location = New System.Drawing.Point(0, 0)
    Me.pnTrasporto.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
    Me.pnTrasporto.LookAndFeel.UseDefaultLookAndFeel = False
    Me.pnTrasporto.Name = "pnTrasporto"
    Me.pnTrasporto.NTSActiveTrasparency = True
    Me.pnTrasporto.Size = New System.Drawing.Size(725, 417)
    Me.pnTrasporto.TabIndex = 142
    Me.pnTrasporto.Text = "NtsPanel2"
    Me.cmdSchedaTrasporto.Appearance.Options.UseTextOptions = True
    Me.cmdSchedaTrasporto.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.cmdSchedaTrasporto.ImagePath = ""
    Me.cmdSchedaTrasporto.ImageText = ""
    Me.cmdSchedaTrasporto.Location = New System.Drawing.Point(627, 225)
    Me.cmdSchedaTrasporto.Name = "cmdSchedaTrasporto"
    Me.cmdSchedaTrasporto.NTSContextMenu = Nothing
    Me.cmdSchedaTrasporto.Size = New System.Drawing.Size(93, 48)
    Me.cmdSchedaTrasporto.TabIndex = 154
    Me.cmdSchedaTrasporto.Text = "Scheda Trasporto"
    Me.edEt_codaspe.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_codaspe.EditValue = "0"
    Me.edEt_codaspe.Location = New System.Drawing.Point(94, 87)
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
    Me.edEt_codaspe.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
    Me.edEt_codaspe.Properties.MaxLength = 65536
    Me.edEt_codaspe.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_codaspe.Size = New System.Drawing.Size(50, 24)
    Me.edEt_codaspe.TabIndex = 153
    Me.lbXx_totquant.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_totquant.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbXx_totquant.Location = New System.Drawing.Point(149, 168)
    Me.lbXx_totquant.Name = "lbXx_totquant"
    Me.lbXx_totquant.NTSDbField = ""
    Me.lbXx_totquant.Size = New System.Drawing.Size(50, 24)
    Me.lbXx_totquant.TabIndex = 152
    Me.lbXx_totquant.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lbXx_totquant.Tooltip = ""
    Me.lbXx_totquant.UseMnemonic = False
    Me.edEt_oriniz.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_oriniz.EditValue = "0"
    Me.edEt_oriniz.Location = New System.Drawing.Point(208, 195)
    Me.edEt_oriniz.Name = "edEt_oriniz"
    Me.edEt_oriniz.NTSDbField = ""
    Me.edEt_oriniz.NTSFormat = "0"
    Me.edEt_oriniz.NTSForzaVisZoom = False
    Me.edEt_oriniz.NTSOldValue = ""
    Me.edEt_oriniz.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_oriniz.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_oriniz.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_oriniz.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_oriniz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_oriniz.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_oriniz.Properties.AutoHeight = False
    Me.edEt_oriniz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
    Me.edEt_oriniz.Properties.MaxLength = 65536
    Me.edEt_oriniz.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_oriniz.Size = New System.Drawing.Size(60, 24)
    Me.edEt_oriniz.TabIndex = 151
    Me.edEt_pesonetto.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_pesonetto.EditValue = "0"
    Me.edEt_pesonetto.Location = New System.Drawing.Point(314, 168)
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
    Me.edEt_pesonetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
    Me.edEt_pesonetto.Properties.MaxLength = 65536
    Me.edEt_pesonetto.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_pesonetto.Size = New System.Drawing.Size(60, 24)
    Me.edEt_pesonetto.TabIndex = 151
    Me.lbEt_oriniz.AutoSize = True
    Me.lbEt_oriniz.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_oriniz.Location = New System.Drawing.Point(179, 200)
    Me.lbEt_oriniz.Name = "lbEt_oriniz"
    Me.lbEt_oriniz.NTSDbField = ""
    Me.lbEt_oriniz.Size = New System.Drawing.Size(25, 13)
    Me.lbEt_oriniz.TabIndex = 150
    Me.lbEt_oriniz.Text = "Ora"
    Me.lbEt_oriniz.Tooltip = ""
    Me.lbEt_oriniz.UseMnemonic = False
    Me.lbPesoNettoLordo.AutoSize = True
    Me.lbPesoNettoLordo.BackColor = System.Drawing.Color.Transparent
    Me.lbPesoNettoLordo.Location = New System.Drawing.Point(222, 174)
    Me.lbPesoNettoLordo.Name = "lbPesoNettoLordo"
    Me.lbPesoNettoLordo.NTSDbField = ""
    Me.lbPesoNettoLordo.Size = New System.Drawing.Size(87, 13)
    Me.lbPesoNettoLordo.TabIndex = 150
    Me.lbPesoNettoLordo.Text = "Peso netto/lordo"
    Me.lbPesoNettoLordo.Tooltip = ""
    Me.lbPesoNettoLordo.UseMnemonic = False
    Me.edEt_peso.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_peso.EditValue = "0"
    Me.edEt_peso.Location = New System.Drawing.Point(377, 168)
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
    Me.edEt_peso.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
    Me.edEt_peso.Properties.MaxLength = 65536
    Me.edEt_peso.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_peso.Size = New System.Drawing.Size(60, 24)
    Me.edEt_peso.TabIndex = 149
    Me.edEt_totcoll.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_totcoll.EditValue = "0"
    Me.edEt_totcoll.Location = New System.Drawing.Point(94, 168)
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
    Me.edEt_totcoll.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
    Me.edEt_totcoll.Properties.MaxLength = 65536
    Me.edEt_totcoll.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_totcoll.Size = New System.Drawing.Size(52, 24)
    Me.edEt_totcoll.TabIndex = 148
    Me.lbEt_dtiniz.AutoSize = True
    Me.lbEt_dtiniz.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_dtiniz.Location = New System.Drawing.Point(6, 200)
    Me.lbEt_dtiniz.Name = "lbEt_dtiniz"
    Me.lbEt_dtiniz.NTSDbField = ""
    Me.lbEt_dtiniz.Size = New System.Drawing.Size(88, 13)
    Me.lbEt_dtiniz.TabIndex = 147
    Me.lbEt_dtiniz.Text = "Data inizio trasp."
    Me.lbEt_dtiniz.Tooltip = ""
    Me.lbEt_dtiniz.UseMnemonic = False
    Me.lbEt_totcoll.AutoSize = True
    Me.lbEt_totcoll.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_totcoll.Location = New System.Drawing.Point(5, 173)
    Me.lbEt_totcoll.Name = "lbEt_totcoll"
    Me.lbEt_totcoll.NTSDbField = ""
    Me.lbEt_totcoll.Size = New System.Drawing.Size(77, 13)
    Me.lbEt_totcoll.TabIndex = 147
    Me.lbEt_totcoll.Text = "Totale colli\qta"
    Me.lbEt_totcoll.Tooltip = ""
    Me.lbEt_totcoll.UseMnemonic = False
    Me.ckSovraccollo.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckSovraccollo.Location = New System.Drawing.Point(179, 5)
    Me.ckSovraccollo.Name = "ckSovraccollo"
    Me.ckSovraccollo.NTSCheckValue = "S"
    Me.ckSovraccollo.NTSUnCheckValue = "N"
    Me.ckSovraccollo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckSovraccollo.Properties.Appearance.Options.UseBackColor = True
    Me.ckSovraccollo.Properties.AutoHeight = False
    Me.ckSovraccollo.Properties.Caption = "Stampa etichette sovraccollo"
    Me.ckSovraccollo.Size = New System.Drawing.Size(166, 24)
    Me.ckSovraccollo.TabIndex = 146
    Me.ckPrzBoll.Cursor = System.Windows.Forms.Cursors.Hand
    Me.ckPrzBoll.Location = New System.Drawing.Point(708, 279)
    Me.ckPrzBoll.Name = "ckPrzBoll"
    Me.ckPrzBoll.NTSCheckValue = "S"
    Me.ckPrzBoll.NTSUnCheckValue = "N"
    Me.ckPrzBoll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckPrzBoll.Properties.Appearance.Options.UseBackColor = True
    Me.ckPrzBoll.Properties.AutoHeight = False
    Me.ckPrzBoll.Properties.Caption = "Stampa prezzi nella bolla"
    Me.ckPrzBoll.Size = New System.Drawing.Size(10, 24)
    Me.ckPrzBoll.TabIndex = 145
    Me.ckPrzBoll.Visible = False
    Me.fmIntrastat.AllowDrop = True
    Me.fmIntrastat.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmIntrastat.Appearance.Options.UseBackColor = True
    Me.fmIntrastat.Controls.Add(Me.lbEt_sez3rif)
    Me.fmIntrastat.Controls.Add(Me.lbEt_protrif)
    Me.fmIntrastat.Controls.Add(Me.lbEt_sezdogrif)
    Me.fmIntrastat.Controls.Add(Me.edEt_sez3rif)
    Me.fmIntrastat.Controls.Add(Me.edEt_protrif)
    Me.fmIntrastat.Controls.Add(Me.edEt_sezdogrif)
    Me.fmIntrastat.Controls.Add(Me.edEt_codport)
    Me.fmIntrastat.Controls.Add(Me.lbXx_codrsta)
    Me.fmIntrastat.Controls.Add(Me.edEt_codrsta)
    Me.fmIntrastat.Controls.Add(Me.lbEt_codrsta)
    Me.fmIntrastat.Controls.Add(Me.lbXx_codport)
    Me.fmIntrastat.Controls.Add(Me.lbEt_codport)
    Me.fmIntrastat.Controls.Add(Me.lbXx_codntra)
    Me.fmIntrastat.Controls.Add(Me.edEt_codntra)
    Me.fmIntrastat.Controls.Add(Me.lbEt_codntra)
    Me.fmIntrastat.Cursor = System.Windows.Forms.Cursors.Default
    Me.fmIntrastat.Location = New System.Drawing.Point(444, 5)
    Me.fmIntrastat.Name = "fmIntrastat"
    Me.fmIntrastat.Size = New System.Drawing.Size(277, 106)
    Me.fmIntrastat.TabIndex = 144
    Me.fmIntrastat.Text = "Intrastat"
    Me.lbEt_sez3rif.AutoSize = True
    Me.lbEt_sez3rif.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_sez3rif.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbEt_sez3rif.Location = New System.Drawing.Point(23, 287)
    Me.lbEt_sez3rif.Name = "lbEt_sez3rif"
    Me.lbEt_sez3rif.NTSDbField = ""
    Me.lbEt_sez3rif.Size = New System.Drawing.Size(109, 13)
    Me.lbEt_sez3rif.TabIndex = 131
    Me.lbEt_sez3rif.Text = "Progr. sez. 3 rettifica"
    Me.lbEt_sez3rif.Tooltip = ""
    Me.lbEt_sez3rif.UseMnemonic = False
    Me.lbEt_protrif.AutoSize = True
    Me.lbEt_protrif.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_protrif.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbEt_protrif.Location = New System.Drawing.Point(23, 264)
    Me.lbEt_protrif.Name = "lbEt_protrif"
    Me.lbEt_protrif.NTSDbField = ""
    Me.lbEt_protrif.Size = New System.Drawing.Size(120, 13)
    Me.lbEt_protrif.TabIndex = 130
    Me.lbEt_protrif.Text = "Prot. dichiaraz. rettifica"
    Me.lbEt_protrif.Tooltip = ""
    Me.lbEt_protrif.UseMnemonic = False
    Me.lbEt_sezdogrif.AutoSize = True
    Me.lbEt_sezdogrif.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_sezdogrif.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbEt_sezdogrif.Location = New System.Drawing.Point(23, 241)
    Me.lbEt_sezdogrif.Name = "lbEt_sezdogrif"
    Me.lbEt_sezdogrif.NTSDbField = ""
    Me.lbEt_sezdogrif.Size = New System.Drawing.Size(115, 13)
    Me.lbEt_sezdogrif.TabIndex = 129
    Me.lbEt_sezdogrif.Text = "Sez. doganale rettifica"
    Me.lbEt_sezdogrif.Tooltip = ""
    Me.lbEt_sezdogrif.UseMnemonic = False
    Me.edEt_sez3rif.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_sez3rif.EditValue = "0"
    Me.edEt_sez3rif.Location = New System.Drawing.Point(152, 283)
    Me.edEt_sez3rif.Name = "edEt_sez3rif"
    Me.edEt_sez3rif.NTSDbField = ""
    Me.edEt_sez3rif.NTSFormat = "0"
    Me.edEt_sez3rif.NTSForzaVisZoom = False
    Me.edEt_sez3rif.NTSOldValue = ""
    Me.edEt_sez3rif.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_sez3rif.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_sez3rif.Properties.Appearance.Options.UseTextOptions = True
  End Sub
 End Class 
