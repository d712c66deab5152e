Imports BEORGSOR
Partial Class FRMORGSOR_T
	Inherits FRM__CHIL
	Private Sub InitializeComponentPart12()
		Me.fmPa.Controls.Add(Me.lbEt_cup)
		Me.fmPa.Cursor = System.Windows.Forms.Cursors.Default
		Me.fmPa.Location = New System.Drawing.Point(6, 99)
		Me.fmPa.Name = "fmPa"
		Me.fmPa.Size = New System.Drawing.Size(279, 90)
		Me.fmPa.TabIndex = 90
		Me.fmPa.Text = "Pubblica amministrazione"
		'
		'edEt_riferimpa
		'
		Me.edEt_riferimpa.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_riferimpa.EditValue = ""
		Me.edEt_riferimpa.Location = New System.Drawing.Point(111, 66)
		Me.edEt_riferimpa.Name = "edEt_riferimpa"
		Me.edEt_riferimpa.NTSDbField = ""
		Me.edEt_riferimpa.NTSForzaVisZoom = False
		Me.edEt_riferimpa.NTSOldValue = ""
		Me.edEt_riferimpa.Properties.Appearance.BackColor = System.Drawing.Color.White
		Me.edEt_riferimpa.Properties.Appearance.Options.UseBackColor = True
		Me.edEt_riferimpa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_riferimpa.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_riferimpa.Properties.AutoHeight = False
		Me.edEt_riferimpa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		Me.edEt_riferimpa.Properties.MaxLength = 65536
		Me.edEt_riferimpa.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_riferimpa.Size = New System.Drawing.Size(159, 20)
		Me.edEt_riferimpa.TabIndex = 52
		'
		'lbEt_riferimpa
		'
		Me.lbEt_riferimpa.AutoSize = True
		Me.lbEt_riferimpa.BackColor = System.Drawing.Color.Transparent
		Me.lbEt_riferimpa.Location = New System.Drawing.Point(7, 69)
		Me.lbEt_riferimpa.Name = "lbEt_riferimpa"
		Me.lbEt_riferimpa.NTSDbField = ""
		Me.lbEt_riferimpa.Size = New System.Drawing.Size(95, 13)
		Me.lbEt_riferimpa.TabIndex = 51
		Me.lbEt_riferimpa.Text = "Riferimento ordine"
		Me.lbEt_riferimpa.Tooltip = ""
		Me.lbEt_riferimpa.UseMnemonic = False
		'
		'edEt_cig
		'
		Me.edEt_cig.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_cig.EditValue = ""
		Me.edEt_cig.Location = New System.Drawing.Point(111, 44)
		Me.edEt_cig.Name = "edEt_cig"
		Me.edEt_cig.NTSDbField = ""
		Me.edEt_cig.NTSForzaVisZoom = False
		Me.edEt_cig.NTSOldValue = ""
		Me.edEt_cig.Properties.Appearance.BackColor = System.Drawing.Color.White
		Me.edEt_cig.Properties.Appearance.Options.UseBackColor = True
		Me.edEt_cig.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_cig.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_cig.Properties.AutoHeight = False
		Me.edEt_cig.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		Me.edEt_cig.Properties.MaxLength = 65536
		Me.edEt_cig.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_cig.Size = New System.Drawing.Size(159, 20)
		Me.edEt_cig.TabIndex = 50
		'
		'edEt_cup
		'
		Me.edEt_cup.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_cup.EditValue = ""
		Me.edEt_cup.Location = New System.Drawing.Point(111, 22)
		Me.edEt_cup.Name = "edEt_cup"
		Me.edEt_cup.NTSDbField = ""
		Me.edEt_cup.NTSForzaVisZoom = False
		Me.edEt_cup.NTSOldValue = ""
		Me.edEt_cup.Properties.Appearance.BackColor = System.Drawing.Color.White
		Me.edEt_cup.Properties.Appearance.Options.UseBackColor = True
		Me.edEt_cup.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_cup.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_cup.Properties.AutoHeight = False
		Me.edEt_cup.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		Me.edEt_cup.Properties.MaxLength = 65536
		Me.edEt_cup.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_cup.Size = New System.Drawing.Size(159, 20)
		Me.edEt_cup.TabIndex = 49
		'
		'lbEt_cig
		'
		Me.lbEt_cig.BackColor = System.Drawing.Color.Transparent
		Me.lbEt_cig.Location = New System.Drawing.Point(7, 47)
		Me.lbEt_cig.Name = "lbEt_cig"
		Me.lbEt_cig.NTSDbField = ""
		Me.lbEt_cig.Size = New System.Drawing.Size(43, 13)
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
		Me.lbEt_cup.Size = New System.Drawing.Size(47, 13)
		Me.lbEt_cup.TabIndex = 5
		Me.lbEt_cup.Text = "Cup"
		Me.lbEt_cup.Tooltip = ""
		Me.lbEt_cup.UseMnemonic = False
		'
		'edEt_valuta
		'
		Me.edEt_valuta.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_valuta.EditValue = "0"
		Me.edEt_valuta.Location = New System.Drawing.Point(95, 6)
		Me.edEt_valuta.Name = "edEt_valuta"
		Me.edEt_valuta.NTSDbField = ""
		Me.edEt_valuta.NTSFormat = "0"
		Me.edEt_valuta.NTSForzaVisZoom = False
		Me.edEt_valuta.NTSOldValue = ""
		Me.edEt_valuta.Properties.Appearance.BackColor = System.Drawing.Color.White
		Me.edEt_valuta.Properties.Appearance.Options.UseBackColor = True
		Me.edEt_valuta.Properties.Appearance.Options.UseTextOptions = True
		Me.edEt_valuta.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		Me.edEt_valuta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_valuta.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_valuta.Properties.AutoHeight = False
		Me.edEt_valuta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		Me.edEt_valuta.Properties.MaxLength = 65536
		Me.edEt_valuta.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_valuta.Size = New System.Drawing.Size(53, 20)
		Me.edEt_valuta.TabIndex = 54
		'
		'edEt_cambio
		'
		Me.edEt_cambio.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_cambio.EditValue = "0"
		Me.edEt_cambio.Location = New System.Drawing.Point(269, 6)
		Me.edEt_cambio.Name = "edEt_cambio"
		Me.edEt_cambio.NTSDbField = ""
		Me.edEt_cambio.NTSFormat = "0"
		Me.edEt_cambio.NTSForzaVisZoom = False
		Me.edEt_cambio.NTSOldValue = ""
		Me.edEt_cambio.Properties.Appearance.BackColor = System.Drawing.Color.White
		Me.edEt_cambio.Properties.Appearance.Options.UseBackColor = True
		Me.edEt_cambio.Properties.Appearance.Options.UseTextOptions = True
		Me.edEt_cambio.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		Me.edEt_cambio.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_cambio.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_cambio.Properties.AutoHeight = False
		Me.edEt_cambio.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		Me.edEt_cambio.Properties.MaxLength = 65536
		Me.edEt_cambio.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_cambio.Size = New System.Drawing.Size(94, 20)
		Me.edEt_cambio.TabIndex = 57
		'
		'lbXx_valuta
		'
		Me.lbXx_valuta.BackColor = System.Drawing.Color.Transparent
		Me.lbXx_valuta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbXx_valuta.Location = New System.Drawing.Point(149, 6)
		Me.lbXx_valuta.Name = "lbXx_valuta"
		Me.lbXx_valuta.NTSDbField = ""
		Me.lbXx_valuta.Size = New System.Drawing.Size(112, 20)
		Me.lbXx_valuta.TabIndex = 55
		Me.lbXx_valuta.Tooltip = ""
		Me.lbXx_valuta.UseMnemonic = False
		'
		'lbEt_valuta
		'
		Me.lbEt_valuta.AutoSize = True
		Me.lbEt_valuta.BackColor = System.Drawing.Color.Transparent
		Me.lbEt_valuta.Location = New System.Drawing.Point(3, 9)
		Me.lbEt_valuta.Name = "lbEt_valuta"
		Me.lbEt_valuta.NTSDbField = ""
		Me.lbEt_valuta.Size = New System.Drawing.Size(74, 13)
		Me.lbEt_valuta.TabIndex = 53
		Me.lbEt_valuta.Text = "Valuta/cambio"
		Me.lbEt_valuta.Tooltip = ""
		Me.lbEt_valuta.UseMnemonic = False
		'
		'lbXx_vettor
		'
		Me.lbXx_vettor.BackColor = System.Drawing.Color.Transparent
		Me.lbXx_vettor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbXx_vettor.Location = New System.Drawing.Point(149, 30)
		Me.lbXx_vettor.Name = "lbXx_vettor"
		Me.lbXx_vettor.NTSDbField = ""
		Me.lbXx_vettor.Size = New System.Drawing.Size(212, 20)
		Me.lbXx_vettor.TabIndex = 67
		Me.lbXx_vettor.Tooltip = ""
		Me.lbXx_vettor.UseMnemonic = False
		'
		'lbXx_contfatt
		'
		Me.lbXx_contfatt.BackColor = System.Drawing.Color.Transparent
		Me.lbXx_contfatt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbXx_contfatt.Location = New System.Drawing.Point(181, 77)
		Me.lbXx_contfatt.Name = "lbXx_contfatt"
		Me.lbXx_contfatt.NTSDbField = ""
		Me.lbXx_contfatt.Size = New System.Drawing.Size(371, 20)
		Me.lbXx_contfatt.TabIndex = 89
		Me.lbXx_contfatt.Tooltip = ""
		Me.lbXx_contfatt.UseMnemonic = False
		'
		'lbEt_vettor
		'
		Me.lbEt_vettor.AutoSize = True
		Me.lbEt_vettor.BackColor = System.Drawing.Color.Transparent
		Me.lbEt_vettor.Location = New System.Drawing.Point(3, 33)
		Me.lbEt_vettor.Name = "lbEt_vettor"
		Me.lbEt_vettor.NTSDbField = ""
		Me.lbEt_vettor.Size = New System.Drawing.Size(43, 13)
		Me.lbEt_vettor.TabIndex = 55
		Me.lbEt_vettor.Text = "Vettore"
		Me.lbEt_vettor.Tooltip = ""
		Me.lbEt_vettor.UseMnemonic = False
		'
		'edEt_contfatt
		'
		Me.edEt_contfatt.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_contfatt.EditValue = "0"
		Me.edEt_contfatt.Location = New System.Drawing.Point(95, 77)
		Me.edEt_contfatt.Name = "edEt_contfatt"
		Me.edEt_contfatt.NTSDbField = ""
		Me.edEt_contfatt.NTSFormat = "0"
		Me.edEt_contfatt.NTSForzaVisZoom = False
		Me.edEt_contfatt.NTSOldValue = ""
		Me.edEt_contfatt.Properties.Appearance.BackColor = System.Drawing.Color.White
		Me.edEt_contfatt.Properties.Appearance.Options.UseBackColor = True
		Me.edEt_contfatt.Properties.Appearance.Options.UseTextOptions = True
		Me.edEt_contfatt.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		Me.edEt_contfatt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_contfatt.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_contfatt.Properties.AutoHeight = False
		Me.edEt_contfatt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		Me.edEt_contfatt.Properties.MaxLength = 65536
		Me.edEt_contfatt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_contfatt.Size = New System.Drawing.Size(80, 20)
		Me.edEt_contfatt.TabIndex = 88
		'
		'lbEt_contfatt
		'
		Me.lbEt_contfatt.AutoSize = True
		Me.lbEt_contfatt.BackColor = System.Drawing.Color.Transparent
		Me.lbEt_contfatt.Location = New System.Drawing.Point(3, 80)
		Me.lbEt_contfatt.Name = "lbEt_contfatt"
		Me.lbEt_contfatt.NTSDbField = ""
		Me.lbEt_contfatt.Size = New System.Drawing.Size(82, 13)
		Me.lbEt_contfatt.TabIndex = 87
		Me.lbEt_contfatt.Text = "Conto fatturaz."
		Me.lbEt_contfatt.Tooltip = ""
		Me.lbEt_contfatt.UseMnemonic = False
		'
		'edEt_vettor
		'
		Me.edEt_vettor.Cursor = System.Windows.Forms.Cursors.Hand
		Me.edEt_vettor.EditValue = "0"
		Me.edEt_vettor.Location = New System.Drawing.Point(95, 30)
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
		Me.edEt_vettor.TabIndex = 66
		'
		'lbXx_controp
		'
		Me.lbXx_controp.BackColor = System.Drawing.Color.Transparent
		Me.lbXx_controp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbXx_controp.Location = New System.Drawing.Point(412, 53)
		Me.lbXx_controp.Name = "lbXx_controp"
		Me.lbXx_controp.NTSDbField = ""
		Me.lbXx_controp.Size = New System.Drawing.Size(140, 20)
		Me.lbXx_controp.TabIndex = 85
		Me.lbXx_controp.Tooltip = ""
		Me.lbXx_controp.UseMnemonic = False
		'
		'lbXx_codese
		'
		Me.lbXx_codese.BackColor = System.Drawing.Color.Transparent
		Me.lbXx_codese.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbXx_codese.Location = New System.Drawing.Point(149, 53)
		Me.lbXx_codese.Name = "lbXx_codese"
		Me.lbXx_codese.NTSDbField = ""
		Me.lbXx_codese.Size = New System.Drawing.Size(114, 20)
		Me.lbXx_codese.TabIndex = 54
		Me.lbXx_codese.Tooltip = ""
		Me.lbXx_codese.UseMnemonic = False
		'
		'lbEt_controp
		'
		Me.lbEt_controp.AutoSize = True
		Me.lbEt_controp.BackColor = System.Drawing.Color.Transparent
		Me.lbEt_controp.Location = New System.Drawing.Point(269, 56)
		Me.lbEt_controp.Name = "lbEt_controp"
		Me.lbEt_controp.NTSDbField = ""
		Me.lbEt_controp.Size = New System.Drawing.Size(76, 13)
		Me.lbEt_controp.TabIndex = 84
		Me.lbEt_controp.Text = "Cod. Controp."
		Me.lbEt_controp.Tooltip = ""
		Me.lbEt_controp.UseMnemonic = False
		'
		'lbEt_codese
		'
		Me.lbEt_codese.AutoSize = True
		Me.lbEt_codese.BackColor = System.Drawing.Color.Transparent
		Me.lbEt_codese.Location = New System.Drawing.Point(3, 56)
		Me.lbEt_codese.Name = "lbEt_codese"
		Me.lbEt_codese.NTSDbField = ""
		Me.lbEt_codese.Size = New System.Drawing.Size(81, 13)
		Me.lbEt_codese.TabIndex = 3
		Me.lbEt_codese.Text = "Cod. Esenzione"
		Me.lbEt_codese.Tooltip = ""
		Me.lbEt_codese.UseMnemonic = False
		'
		'edEt_controp
		'
		Me.edEt_controp.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_controp.EditValue = "0"
		Me.edEt_controp.Location = New System.Drawing.Point(358, 53)
		Me.edEt_controp.Name = "edEt_controp"
		Me.edEt_controp.NTSDbField = ""
		Me.edEt_controp.NTSFormat = "0"
		Me.edEt_controp.NTSForzaVisZoom = False
		Me.edEt_controp.NTSOldValue = ""
		Me.edEt_controp.Properties.Appearance.BackColor = System.Drawing.Color.White
		Me.edEt_controp.Properties.Appearance.Options.UseBackColor = True
		Me.edEt_controp.Properties.Appearance.Options.UseTextOptions = True
		Me.edEt_controp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		Me.edEt_controp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_controp.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_controp.Properties.AutoHeight = False
		Me.edEt_controp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		Me.edEt_controp.Properties.MaxLength = 65536
		Me.edEt_controp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_controp.Size = New System.Drawing.Size(51, 20)
		Me.edEt_controp.TabIndex = 83
		'
		'edEt_codese
		'
		Me.edEt_codese.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_codese.EditValue = "0"
		Me.edEt_codese.Location = New System.Drawing.Point(95, 53)
		Me.edEt_codese.Name = "edEt_codese"
		Me.edEt_codese.NTSDbField = ""
		Me.edEt_codese.NTSFormat = "0"
		Me.edEt_codese.NTSForzaVisZoom = False
		Me.edEt_codese.NTSOldValue = ""
		Me.edEt_codese.Properties.Appearance.BackColor = System.Drawing.Color.White
		Me.edEt_codese.Properties.Appearance.Options.UseBackColor = True
		Me.edEt_codese.Properties.Appearance.Options.UseTextOptions = True
		Me.edEt_codese.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		Me.edEt_codese.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_codese.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_codese.Properties.AutoHeight = False
		Me.edEt_codese.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		Me.edEt_codese.Properties.MaxLength = 65536
		Me.edEt_codese.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_codese.Size = New System.Drawing.Size(52, 20)
		Me.edEt_codese.TabIndex = 52
		'
		'pnDatiTesta1
		'
		Me.pnDatiTesta1.AllowDrop = True
		Me.pnDatiTesta1.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.pnDatiTesta1.Appearance.Options.UseBackColor = True
		Me.pnDatiTesta1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.pnDatiTesta1.Controls.Add(Me.lbXx_organig)
		Me.pnDatiTesta1.Controls.Add(Me.edEt_organig)
		Me.pnDatiTesta1.Controls.Add(Me.lbReferente)
		Me.pnDatiTesta1.Controls.Add(Me.lbet_datdoc)
		Me.pnDatiTesta1.Controls.Add(Me.lbXx_coddest)
		Me.pnDatiTesta1.Controls.Add(Me.ckEt_sospeso)
		Me.pnDatiTesta1.Controls.Add(Me.edet_datdoc)
		Me.pnDatiTesta1.Controls.Add(Me.edEt_conto)
		Me.pnDatiTesta1.Controls.Add(Me.ckEt_confermato)
		Me.pnDatiTesta1.Controls.Add(Me.ckEt_flevas)
		Me.pnDatiTesta1.Controls.Add(Me.lbEt_coddest)
		Me.pnDatiTesta1.Controls.Add(Me.lbEt_conto)
		Me.pnDatiTesta1.Controls.Add(Me.lbXx_conto)
		Me.pnDatiTesta1.Controls.Add(Me.edEt_coddest)
		Me.pnDatiTesta1.Controls.Add(Me.lbXx_tipobf)
		Me.pnDatiTesta1.Controls.Add(Me.ckEt_flstam)
		Me.pnDatiTesta1.Controls.Add(Me.lbEt_tipobf)
		Me.pnDatiTesta1.Controls.Add(Me.edEt_tipobf)
		Me.pnDatiTesta1.Controls.Add(Me.cbEt_blocco)
		Me.pnDatiTesta1.Controls.Add(Me.edEt_riferim)
		Me.pnDatiTesta1.Controls.Add(Me.lbEt_riferim)
		Me.pnDatiTesta1.Controls.Add(Me.lbXx_codagen)
		Me.pnDatiTesta1.Controls.Add(Me.lbEt_codagen)
		Me.pnDatiTesta1.Controls.Add(Me.edEt_codagen)
		Me.pnDatiTesta1.Cursor = System.Windows.Forms.Cursors.Default
		Me.pnDatiTesta1.Location = New System.Drawing.Point(0, 0)
		Me.pnDatiTesta1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
		Me.pnDatiTesta1.LookAndFeel.UseDefaultLookAndFeel = False
		Me.pnDatiTesta1.Name = "pnDatiTesta1"
		Me.pnDatiTesta1.NTSActiveTrasparency = True
		Me.pnDatiTesta1.Size = New System.Drawing.Size(569, 178)
		Me.pnDatiTesta1.TabIndex = 68
		'
		'lbXx_organig
		'
		Me.lbXx_organig.BackColor = System.Drawing.Color.Transparent
		Me.lbXx_organig.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbXx_organig.Location = New System.Drawing.Point(371, 105)
		Me.lbXx_organig.Name = "lbXx_organig"
		Me.lbXx_organig.NTSDbField = ""
		Me.lbXx_organig.Size = New System.Drawing.Size(82, 20)
		Me.lbXx_organig.TabIndex = 95
		Me.lbXx_organig.Tooltip = ""
		Me.lbXx_organig.UseMnemonic = False
		'
		'edEt_organig
		'
		Me.edEt_organig.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_organig.EditValue = "0"
		Me.edEt_organig.Location = New System.Drawing.Point(318, 105)
		Me.edEt_organig.Name = "edEt_organig"
		Me.edEt_organig.NTSDbField = ""
		Me.edEt_organig.NTSFormat = "0"
		Me.edEt_organig.NTSForzaVisZoom = False
		Me.edEt_organig.NTSOldValue = ""
		Me.edEt_organig.Properties.Appearance.BackColor = System.Drawing.Color.White
		Me.edEt_organig.Properties.Appearance.Options.UseBackColor = True
		Me.edEt_organig.Properties.Appearance.Options.UseTextOptions = True
		Me.edEt_organig.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		Me.edEt_organig.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_organig.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_organig.Properties.AutoHeight = False
		Me.edEt_organig.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		Me.edEt_organig.Properties.MaxLength = 65536
		Me.edEt_organig.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_organig.Size = New System.Drawing.Size(52, 20)
		Me.edEt_organig.TabIndex = 94
		'
		'lbReferente
		'
		Me.lbReferente.AutoSize = True
		Me.lbReferente.BackColor = System.Drawing.Color.Transparent
		Me.lbReferente.Location = New System.Drawing.Point(264, 108)
		Me.lbReferente.Name = "lbReferente"
		Me.lbReferente.NTSDbField = ""
		Me.lbReferente.Size = New System.Drawing.Size(56, 13)
		Me.lbReferente.TabIndex = 93
		Me.lbReferente.Text = "Referente"
		Me.lbReferente.Tooltip = ""
		Me.lbReferente.UseMnemonic = False
		'
		'ckEt_sospeso
		'
		Me.ckEt_sospeso.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckEt_sospeso.Location = New System.Drawing.Point(459, 108)
		Me.ckEt_sospeso.Name = "ckEt_sospeso"
		Me.ckEt_sospeso.NTSCheckValue = "S"
		Me.ckEt_sospeso.NTSUnCheckValue = "N"
		Me.ckEt_sospeso.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.ckEt_sospeso.Properties.Appearance.Options.UseBackColor = True
		Me.ckEt_sospeso.Properties.AutoHeight = False
		Me.ckEt_sospeso.Properties.Caption = "S&ospeso"
		Me.ckEt_sospeso.Size = New System.Drawing.Size(84, 19)
		Me.ckEt_sospeso.TabIndex = 8
		'
		'ckEt_confermato
		'
		Me.ckEt_confermato.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckEt_confermato.Location = New System.Drawing.Point(459, 83)
		Me.ckEt_confermato.Name = "ckEt_confermato"
		Me.ckEt_confermato.NTSCheckValue = "S"
		Me.ckEt_confermato.NTSUnCheckValue = "N"
		Me.ckEt_confermato.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.ckEt_confermato.Properties.Appearance.Options.UseBackColor = True
		Me.ckEt_confermato.Properties.AutoHeight = False
		Me.ckEt_confermato.Properties.Caption = "Conf&ermato"
		Me.ckEt_confermato.Size = New System.Drawing.Size(104, 19)
		Me.ckEt_confermato.TabIndex = 4
		'
		'ckEt_flevas
		'
		Me.ckEt_flevas.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckEt_flevas.Location = New System.Drawing.Point(459, 155)
		Me.ckEt_flevas.Name = "ckEt_flevas"
		Me.ckEt_flevas.NTSCheckValue = "S"
		Me.ckEt_flevas.NTSUnCheckValue = "N"
		Me.ckEt_flevas.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.ckEt_flevas.Properties.Appearance.Options.UseBackColor = True
		Me.ckEt_flevas.Properties.AutoHeight = False
		Me.ckEt_flevas.Properties.Caption = "Evaso"
		Me.ckEt_flevas.Size = New System.Drawing.Size(68, 19)
		Me.ckEt_flevas.TabIndex = 5
		'
		'lbXx_tipobf
		'
		Me.lbXx_tipobf.BackColor = System.Drawing.Color.Transparent
		Me.lbXx_tipobf.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbXx_tipobf.Location = New System.Drawing.Point(149, 81)
		Me.lbXx_tipobf.Name = "lbXx_tipobf"
		Me.lbXx_tipobf.NTSDbField = ""
		Me.lbXx_tipobf.Size = New System.Drawing.Size(304, 20)
		Me.lbXx_tipobf.TabIndex = 49
		Me.lbXx_tipobf.Tooltip = ""
		Me.lbXx_tipobf.UseMnemonic = False
		'
		'ckEt_flstam
		'
		Me.ckEt_flstam.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckEt_flstam.Location = New System.Drawing.Point(459, 131)
		Me.ckEt_flstam.Name = "ckEt_flstam"
		Me.ckEt_flstam.NTSCheckValue = "S"
		Me.ckEt_flstam.NTSUnCheckValue = "N"
		Me.ckEt_flstam.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.ckEt_flstam.Properties.Appearance.Options.UseBackColor = True
		Me.ckEt_flstam.Properties.AutoHeight = False
		Me.ckEt_flstam.Properties.Caption = "Stampato"
		Me.ckEt_flstam.Size = New System.Drawing.Size(84, 19)
		Me.ckEt_flstam.TabIndex = 82
		'
		'lbEt_tipobf
		'
		Me.lbEt_tipobf.AutoSize = True
		Me.lbEt_tipobf.BackColor = System.Drawing.Color.Transparent
		Me.lbEt_tipobf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbEt_tipobf.Location = New System.Drawing.Point(3, 84)
		Me.lbEt_tipobf.Name = "lbEt_tipobf"
		Me.lbEt_tipobf.NTSDbField = ""
		Me.lbEt_tipobf.Size = New System.Drawing.Size(91, 13)
		Me.lbEt_tipobf.TabIndex = 0
		Me.lbEt_tipobf.Text = "Tipo bolla/fatt."
		Me.lbEt_tipobf.Tooltip = ""
		Me.lbEt_tipobf.UseMnemonic = False
		'
		'edEt_tipobf
		'
		Me.edEt_tipobf.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_tipobf.EditValue = "0"
		Me.edEt_tipobf.Location = New System.Drawing.Point(96, 81)
		Me.edEt_tipobf.Name = "edEt_tipobf"
		Me.edEt_tipobf.NTSDbField = ""
		Me.edEt_tipobf.NTSFormat = "0"
		Me.edEt_tipobf.NTSForzaVisZoom = False
		Me.edEt_tipobf.NTSOldValue = ""
		Me.edEt_tipobf.Properties.Appearance.BackColor = System.Drawing.Color.White
		Me.edEt_tipobf.Properties.Appearance.Options.UseBackColor = True
		Me.edEt_tipobf.Properties.Appearance.Options.UseTextOptions = True
		Me.edEt_tipobf.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
		Me.edEt_tipobf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_tipobf.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_tipobf.Properties.AutoHeight = False
		Me.edEt_tipobf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		Me.edEt_tipobf.Properties.MaxLength = 65536
		Me.edEt_tipobf.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_tipobf.Size = New System.Drawing.Size(52, 20)
		Me.edEt_tipobf.TabIndex = 47
		'
		'cbEt_blocco
		'
		Me.cbEt_blocco.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbEt_blocco.DataSource = Nothing
		Me.cbEt_blocco.DisplayMember = ""
		Me.cbEt_blocco.Location = New System.Drawing.Point(96, 129)
		Me.cbEt_blocco.Name = "cbEt_blocco"
		Me.cbEt_blocco.NTSDbField = ""
		Me.cbEt_blocco.Properties.Appearance.BackColor = System.Drawing.Color.White
		Me.cbEt_blocco.Properties.Appearance.Options.UseBackColor = True
		Me.cbEt_blocco.Properties.AutoHeight = False
		Me.cbEt_blocco.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
		Me.cbEt_blocco.Properties.DropDownRows = 30
		Me.cbEt_blocco.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
		Me.cbEt_blocco.SelectedValue = ""
		Me.cbEt_blocco.Size = New System.Drawing.Size(136, 20)
		Me.cbEt_blocco.TabIndex = 68
		Me.cbEt_blocco.ValueMember = ""
		'
		'edEt_riferim
		'
		Me.edEt_riferim.Cursor = System.Windows.Forms.Cursors.Default
		Me.edEt_riferim.EditValue = ""
		Me.edEt_riferim.Location = New System.Drawing.Point(96, 105)
		Me.edEt_riferim.Name = "edEt_riferim"
		Me.edEt_riferim.NTSDbField = ""
		Me.edEt_riferim.NTSForzaVisZoom = False
		Me.edEt_riferim.NTSOldValue = ""
		Me.edEt_riferim.Properties.Appearance.BackColor = System.Drawing.Color.White
		Me.edEt_riferim.Properties.Appearance.Options.UseBackColor = True
		Me.edEt_riferim.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
		Me.edEt_riferim.Properties.AppearanceDisabled.Options.UseForeColor = True
		Me.edEt_riferim.Properties.AutoHeight = False
		Me.edEt_riferim.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
		Me.edEt_riferim.Properties.MaxLength = 65536
		Me.edEt_riferim.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.edEt_riferim.Size = New System.Drawing.Size(167, 20)
		Me.edEt_riferim.TabIndex = 57
		'
		'lbEt_riferim
		'
		Me.lbEt_riferim.AutoSize = True
		Me.lbEt_riferim.BackColor = System.Drawing.Color.Transparent
		Me.lbEt_riferim.Location = New System.Drawing.Point(5, 108)
		Me.lbEt_riferim.Name = "lbEt_riferim"
		Me.lbEt_riferim.NTSDbField = ""
		Me.lbEt_riferim.Size = New System.Drawing.Size(58, 13)
		Me.lbEt_riferim.TabIndex = 4
		Me.lbEt_riferim.Text = "Riferimenti"
		Me.lbEt_riferim.Tooltip = ""
		Me.lbEt_riferim.UseMnemonic = False
		'
		'lbXx_codagen
		'
		Me.lbXx_codagen.BackColor = System.Drawing.Color.Transparent
		Me.lbXx_codagen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbXx_codagen.Location = New System.Drawing.Point(149, 155)
		Me.lbXx_codagen.Name = "lbXx_codagen"
		Me.lbXx_codagen.NTSDbField = ""
		Me.lbXx_codagen.Size = New System.Drawing.Size(304, 20)
		Me.lbXx_codagen.TabIndex = 50
		Me.lbXx_codagen.Tooltip = ""
		Me.lbXx_codagen.UseMnemonic = False
		'
		'lbEt_codagen
		'
		Me.lbEt_codagen.AutoSize = True
		Me.lbEt_codagen.BackColor = System.Drawing.Color.Transparent
		Me.lbEt_codagen.Location = New System.Drawing.Point(5, 158)
		Me.lbEt_codagen.Name = "lbEt_codagen"
		Me.lbEt_codagen.NTSDbField = ""
		Me.lbEt_codagen.Size = New System.Drawing.Size(68, 13)
		Me.lbEt_codagen.TabIndex = 1
		Me.lbEt_codagen.Text = "Cod. Agente"
		Me.lbEt_codagen.Tooltip = ""
		Me.lbEt_codagen.UseMnemonic = False
	End Sub
End Class
