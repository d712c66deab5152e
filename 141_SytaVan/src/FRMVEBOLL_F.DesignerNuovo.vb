Partial Class FRMVEBOLL_F
  Inherits SytaVan.FRM__CHIL

  'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
  'Può essere modificata in Progettazione Windows Form.  
  'Non modificarla nell'editor del codice.
  Private Sub InitializeComponentPart3()
    '
    'edEt_dtiniz
    '
    Me.edEt_dtiniz.NTSOldValue = ""
    Me.edEt_dtiniz.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_dtiniz.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_dtiniz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_dtiniz.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_dtiniz.Properties.AutoHeight = False
    Me.edEt_dtiniz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_dtiniz.Properties.MaxLength = 65536
    Me.edEt_dtiniz.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_dtiniz.Size = New System.Drawing.Size(80, 20)
    Me.edEt_dtiniz.TabIndex = 90
    '
    'lbEt_oriniz
    '
    Me.lbEt_oriniz.AutoSize = True
    Me.lbEt_oriniz.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_oriniz.Location = New System.Drawing.Point(9, 48)
    Me.lbEt_oriniz.Name = "lbEt_oriniz"
    Me.lbEt_oriniz.NTSDbField = ""
    Me.lbEt_oriniz.Size = New System.Drawing.Size(25, 13)
    Me.lbEt_oriniz.TabIndex = 89
    Me.lbEt_oriniz.Text = "Ora"
    Me.lbEt_oriniz.Tooltip = ""
    Me.lbEt_oriniz.UseMnemonic = False
    '
    'lbEt_dtiniz
    '
    Me.lbEt_dtiniz.AutoSize = True
    Me.lbEt_dtiniz.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_dtiniz.Location = New System.Drawing.Point(7, 25)
    Me.lbEt_dtiniz.Name = "lbEt_dtiniz"
    Me.lbEt_dtiniz.NTSDbField = ""
    Me.lbEt_dtiniz.Size = New System.Drawing.Size(52, 13)
    Me.lbEt_dtiniz.TabIndex = 88
    Me.lbEt_dtiniz.Text = "Data/Ora"
    Me.lbEt_dtiniz.Tooltip = ""
    Me.lbEt_dtiniz.UseMnemonic = False
    '
    'lbEt_codcfam
    '
    Me.lbEt_codcfam.AutoSize = True
    Me.lbEt_codcfam.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_codcfam.Location = New System.Drawing.Point(11, 146)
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
    Me.edEt_codcfam.Location = New System.Drawing.Point(133, 143)
    Me.edEt_codcfam.Name = "edEt_codcfam"
    Me.edEt_codcfam.NTSDbField = ""
    Me.edEt_codcfam.NTSForzaVisZoom = False
    Me.edEt_codcfam.NTSOldValue = " "
    Me.edEt_codcfam.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_codcfam.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_codcfam.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_codcfam.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_codcfam.Properties.AutoHeight = False
    Me.edEt_codcfam.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_codcfam.Properties.MaxLength = 65536
    Me.edEt_codcfam.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_codcfam.Size = New System.Drawing.Size(52, 20)
    Me.edEt_codcfam.TabIndex = 81
    '
    'edEt_caustra
    '
    Me.edEt_caustra.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_caustra.EditValue = "0"
    Me.edEt_caustra.Location = New System.Drawing.Point(133, 3)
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
    Me.lbEt_acuradi.Location = New System.Drawing.Point(11, 46)
    Me.lbEt_acuradi.Name = "lbEt_acuradi"
    Me.lbEt_acuradi.NTSDbField = ""
    Me.lbEt_acuradi.Size = New System.Drawing.Size(104, 13)
    Me.lbEt_acuradi.TabIndex = 73
    Me.lbEt_acuradi.Text = "Trasporto a cura del"
    Me.lbEt_acuradi.Tooltip = ""
    Me.lbEt_acuradi.UseMnemonic = False
    '
    'lbEt_caustra
    '
    Me.lbEt_caustra.AutoSize = True
    Me.lbEt_caustra.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_caustra.Location = New System.Drawing.Point(13, 6)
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
    Me.edEt_aspetto.EditValue = ""
    Me.edEt_aspetto.Location = New System.Drawing.Point(187, 23)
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
    Me.edEt_aspetto.Size = New System.Drawing.Size(263, 20)
    Me.edEt_aspetto.TabIndex = 72
    '
    'lbXx_caustra
    '
    Me.lbXx_caustra.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_caustra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbXx_caustra.Location = New System.Drawing.Point(186, 3)
    Me.lbXx_caustra.Name = "lbXx_caustra"
    Me.lbXx_caustra.NTSDbField = ""
    Me.lbXx_caustra.Size = New System.Drawing.Size(264, 20)
    Me.lbXx_caustra.TabIndex = 52
    Me.lbXx_caustra.Tooltip = ""
    Me.lbXx_caustra.UseMnemonic = False
    '
    'lbEt_codaspe
    '
    Me.lbEt_codaspe.AutoSize = True
    Me.lbEt_codaspe.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_codaspe.Location = New System.Drawing.Point(11, 26)
    Me.lbEt_codaspe.Name = "lbEt_codaspe"
    Me.lbEt_codaspe.NTSDbField = ""
    Me.lbEt_codaspe.Size = New System.Drawing.Size(85, 13)
    Me.lbEt_codaspe.TabIndex = 53
    Me.lbEt_codaspe.Text = "Aspetto dei beni"
    Me.lbEt_codaspe.Tooltip = ""
    Me.lbEt_codaspe.UseMnemonic = False
    '
    'edEt_codaspe
    '
    Me.edEt_codaspe.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_codaspe.EditValue = "0"
    Me.edEt_codaspe.Location = New System.Drawing.Point(133, 23)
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
    'lbEt_coddest2
    '
    Me.lbEt_coddest2.AutoSize = True
    Me.lbEt_coddest2.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_coddest2.Location = New System.Drawing.Point(11, 66)
    Me.lbEt_coddest2.Name = "lbEt_coddest2"
    Me.lbEt_coddest2.NTSDbField = ""
    Me.lbEt_coddest2.Size = New System.Drawing.Size(115, 13)
    Me.lbEt_coddest2.TabIndex = 56
    Me.lbEt_coddest2.Text = "Destinazione diversa 2"
    Me.lbEt_coddest2.Tooltip = ""
    Me.lbEt_coddest2.UseMnemonic = False
    '
    'edEt_coddest2
    '
    Me.edEt_coddest2.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_coddest2.EditValue = "0"
    Me.edEt_coddest2.Location = New System.Drawing.Point(133, 63)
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
    'lbXx_coddest2
    '
    Me.lbXx_coddest2.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_coddest2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbXx_coddest2.Location = New System.Drawing.Point(186, 63)
    Me.lbXx_coddest2.Name = "lbXx_coddest2"
    Me.lbXx_coddest2.NTSDbField = ""
    Me.lbXx_coddest2.Size = New System.Drawing.Size(319, 20)
    Me.lbXx_coddest2.TabIndex = 58
    Me.lbXx_coddest2.Tooltip = ""
    Me.lbXx_coddest2.UseMnemonic = False
    '
    'lbXx_porto
    '
    Me.lbXx_porto.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_porto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbXx_porto.Location = New System.Drawing.Point(186, 123)
    Me.lbXx_porto.Name = "lbXx_porto"
    Me.lbXx_porto.NTSDbField = ""
    Me.lbXx_porto.Size = New System.Drawing.Size(319, 20)
    Me.lbXx_porto.TabIndex = 66
    Me.lbXx_porto.Tooltip = ""
    Me.lbXx_porto.UseMnemonic = False
    '
    'lbEt_vettor2
    '
    Me.lbEt_vettor2.AutoSize = True
    Me.lbEt_vettor2.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_vettor2.Location = New System.Drawing.Point(11, 106)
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
    Me.edEt_porto.Location = New System.Drawing.Point(133, 123)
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
    Me.edEt_vettor2.EditValue = "0"
    Me.edEt_vettor2.Location = New System.Drawing.Point(133, 103)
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
    Me.lbEt_porto.Location = New System.Drawing.Point(11, 126)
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
    Me.lbXx_vettor2.Location = New System.Drawing.Point(186, 103)
    Me.lbXx_vettor2.Name = "lbXx_vettor2"
    Me.lbXx_vettor2.NTSDbField = ""
    Me.lbXx_vettor2.Size = New System.Drawing.Size(318, 20)
    Me.lbXx_vettor2.TabIndex = 61
    Me.lbXx_vettor2.Tooltip = ""
    Me.lbXx_vettor2.UseMnemonic = False
    '
    'cbEt_acuradi
    '
    Me.cbEt_acuradi.Cursor = System.Windows.Forms.Cursors.Default
    Me.cbEt_acuradi.DataSource = Nothing
    Me.cbEt_acuradi.DisplayMember = ""
    Me.cbEt_acuradi.Location = New System.Drawing.Point(133, 43)
    Me.cbEt_acuradi.Name = "cbEt_acuradi"
    Me.cbEt_acuradi.NTSDbField = ""
    Me.cbEt_acuradi.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.cbEt_acuradi.Properties.Appearance.Options.UseBackColor = True
    Me.cbEt_acuradi.Properties.AutoHeight = False
    Me.cbEt_acuradi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.cbEt_acuradi.Properties.DropDownRows = 30
    Me.cbEt_acuradi.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
    Me.cbEt_acuradi.SelectedValue = ""
    Me.cbEt_acuradi.Size = New System.Drawing.Size(213, 20)
    Me.cbEt_acuradi.TabIndex = 63
    Me.cbEt_acuradi.ValueMember = ""
    '
    'pnPiedeTotali
    '
    Me.pnPiedeTotali.AllowDrop = True
    Me.pnPiedeTotali.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnPiedeTotali.Appearance.Options.UseBackColor = True
    Me.pnPiedeTotali.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnPiedeTotali.Controls.Add(Me.lbPesoLordo)
    Me.pnPiedeTotali.Controls.Add(Me.lbEur1)
    Me.pnPiedeTotali.Controls.Add(Me.lbValuta1)
    Me.pnPiedeTotali.Controls.Add(Me.ckEt_flscdb)
    Me.pnPiedeTotali.Controls.Add(Me.lbResto)
    Me.pnPiedeTotali.Controls.Add(Me.lbValuta)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_resto)
    Me.pnPiedeTotali.Controls.Add(Me.lbTrasporto)
    Me.pnPiedeTotali.Controls.Add(Me.lbEt_pagato2)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_speacc)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_pagato2)
    Me.pnPiedeTotali.Controls.Add(Me.lbEur)
    Me.pnPiedeTotali.Controls.Add(Me.lbImballo)
    Me.pnPiedeTotali.Controls.Add(Me.lbRiga2)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_speimb)
    Me.pnPiedeTotali.Controls.Add(Me.edTotalev)
    Me.pnPiedeTotali.Controls.Add(Me.lbXx_totquant)
    Me.pnPiedeTotali.Controls.Add(Me.lbRiga1)
    Me.pnPiedeTotali.Controls.Add(Me.edTotale)
    Me.pnPiedeTotali.Controls.Add(Me.lbIncasso)
    Me.pnPiedeTotali.Controls.Add(Me.lbTotale)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_speinc)
    Me.pnPiedeTotali.Controls.Add(Me.edResiduo)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_pesonetto)
    Me.pnPiedeTotali.Controls.Add(Me.lbBolli)
    Me.pnPiedeTotali.Controls.Add(Me.lbRimanenza)
    Me.pnPiedeTotali.Controls.Add(Me.lbPesoNetto)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_bolli)
    Me.pnPiedeTotali.Controls.Add(Me.edResiduov)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_peso)
    Me.pnPiedeTotali.Controls.Add(Me.edTotIvav)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_abbuono)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_totcoll)
    Me.pnPiedeTotali.Controls.Add(Me.lbNetto)
    Me.pnPiedeTotali.Controls.Add(Me.lbEt_totcoll)
    Me.pnPiedeTotali.Controls.Add(Me.lbAbbuono)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_totmerce)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_pagato)
    Me.pnPiedeTotali.Controls.Add(Me.edTotImponibv)
    Me.pnPiedeTotali.Controls.Add(Me.lbIncassato)
    Me.pnPiedeTotali.Controls.Add(Me.lbSpese)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_abbuonov)
    Me.pnPiedeTotali.Controls.Add(Me.edTotSpesev)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_totomag)
    Me.pnPiedeTotali.Controls.Add(Me.edTotSpese)
    Me.pnPiedeTotali.Controls.Add(Me.lbOmaggi)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_totmercev)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_totdoc)
    Me.pnPiedeTotali.Controls.Add(Me.lbImponibile)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_pagatov)
    Me.pnPiedeTotali.Controls.Add(Me.edTotImponib)
    Me.pnPiedeTotali.Controls.Add(Me.lbDocumento)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_bolliv)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_totomagv)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_speaccv)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_totdocv)
    Me.pnPiedeTotali.Controls.Add(Me.lbImposta)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_speincv)
    Me.pnPiedeTotali.Controls.Add(Me.edTotIva)
    Me.pnPiedeTotali.Controls.Add(Me.edEt_speimbv)
    Me.pnPiedeTotali.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnPiedeTotali.Location = New System.Drawing.Point(0, 0)
    Me.pnPiedeTotali.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
    Me.pnPiedeTotali.LookAndFeel.UseDefaultLookAndFeel = False
    Me.pnPiedeTotali.Name = "pnPiedeTotali"
    Me.pnPiedeTotali.NTSActiveTrasparency = True
    Me.pnPiedeTotali.Size = New System.Drawing.Size(567, 269)
    Me.pnPiedeTotali.TabIndex = 131
    Me.pnPiedeTotali.Text = "NtsPanel1"
    '
    'lbPesoLordo
    '
    Me.lbPesoLordo.AutoSize = True
    Me.lbPesoLordo.BackColor = System.Drawing.Color.Transparent
    Me.lbPesoLordo.Location = New System.Drawing.Point(6, 246)
    Me.lbPesoLordo.Name = "lbPesoLordo"
    Me.lbPesoLordo.NTSDbField = ""
    Me.lbPesoLordo.Size = New System.Drawing.Size(57, 13)
    Me.lbPesoLordo.TabIndex = 109
    Me.lbPesoLordo.Text = "Peso lordo"
    Me.lbPesoLordo.Tooltip = ""
    Me.lbPesoLordo.UseMnemonic = False
    '
    'lbEur1
    '
    Me.lbEur1.AutoSize = True
    Me.lbEur1.BackColor = System.Drawing.Color.Transparent
    Me.lbEur1.Location = New System.Drawing.Point(448, 7)
    Me.lbEur1.Name = "lbEur1"
    Me.lbEur1.NTSDbField = ""
    Me.lbEur1.Size = New System.Drawing.Size(27, 13)
    Me.lbEur1.TabIndex = 108
    Me.lbEur1.Text = "EUR"
    Me.lbEur1.Tooltip = ""
    Me.lbEur1.UseMnemonic = False
    '
    'lbValuta1
    '
    Me.lbValuta1.AutoSize = True
    Me.lbValuta1.BackColor = System.Drawing.Color.Transparent
    Me.lbValuta1.Location = New System.Drawing.Point(359, 7)
    Me.lbValuta1.Name = "lbValuta1"
    Me.lbValuta1.NTSDbField = ""
    Me.lbValuta1.Size = New System.Drawing.Size(37, 13)
    Me.lbValuta1.TabIndex = 107
    Me.lbValuta1.Text = "Valuta"
    Me.lbValuta1.Tooltip = ""
    Me.lbValuta1.UseMnemonic = False
    '
    'ckEt_flscdb
    '
    Me.ckEt_flscdb.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckEt_flscdb.Enabled = False
    Me.ckEt_flscdb.Location = New System.Drawing.Point(340, 240)
    Me.ckEt_flscdb.Name = "ckEt_flscdb"
    Me.ckEt_flscdb.NTSCheckValue = "S"
    Me.ckEt_flscdb.NTSUnCheckValue = "N"
    Me.ckEt_flscdb.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckEt_flscdb.Properties.Appearance.Options.UseBackColor = True
    Me.ckEt_flscdb.Properties.AutoHeight = False
    Me.ckEt_flscdb.Properties.Caption = "Sblocca castelletti"
    Me.ckEt_flscdb.Size = New System.Drawing.Size(133, 19)
    Me.ckEt_flscdb.TabIndex = 102
    '
    'lbResto
    '
    Me.lbResto.AutoSize = True
    Me.lbResto.BackColor = System.Drawing.Color.Transparent
    Me.lbResto.Location = New System.Drawing.Point(268, 130)
    Me.lbResto.Name = "lbResto"
    Me.lbResto.NTSDbField = ""
    Me.lbResto.Size = New System.Drawing.Size(35, 13)
    Me.lbResto.TabIndex = 106
    Me.lbResto.Text = "Resto"
    Me.lbResto.Tooltip = ""
    Me.lbResto.UseMnemonic = False
    '
    'lbValuta
    '
    Me.lbValuta.AutoSize = True
    Me.lbValuta.BackColor = System.Drawing.Color.Transparent
    Me.lbValuta.Location = New System.Drawing.Point(102, 7)
    Me.lbValuta.Name = "lbValuta"
    Me.lbValuta.NTSDbField = ""
    Me.lbValuta.Size = New System.Drawing.Size(37, 13)
    Me.lbValuta.TabIndex = 57
    Me.lbValuta.Text = "Valuta"
    Me.lbValuta.Tooltip = ""
    Me.lbValuta.UseMnemonic = False
    '
    'edEt_resto
    '
    Me.edEt_resto.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_resto.EditValue = "0"
    Me.edEt_resto.Enabled = False
    Me.edEt_resto.Location = New System.Drawing.Point(422, 127)
    Me.edEt_resto.Name = "edEt_resto"
    Me.edEt_resto.NTSDbField = ""
    Me.edEt_resto.NTSFormat = "0"
    Me.edEt_resto.NTSForzaVisZoom = False
    Me.edEt_resto.NTSOldValue = ""
    Me.edEt_resto.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_resto.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_resto.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_resto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_resto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_resto.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_resto.Properties.AutoHeight = False
    Me.edEt_resto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_resto.Properties.MaxLength = 65536
    Me.edEt_resto.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_resto.Size = New System.Drawing.Size(77, 20)
    Me.edEt_resto.TabIndex = 105
    '
    'lbTrasporto
    '
    Me.lbTrasporto.AutoSize = True
    Me.lbTrasporto.BackColor = System.Drawing.Color.Transparent
    Me.lbTrasporto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbTrasporto.Location = New System.Drawing.Point(6, 23)
    Me.lbTrasporto.Name = "lbTrasporto"
    Me.lbTrasporto.NTSDbField = ""
    Me.lbTrasporto.Size = New System.Drawing.Size(52, 13)
    Me.lbTrasporto.TabIndex = 54
    Me.lbTrasporto.Text = "Trasporto"
    Me.lbTrasporto.Tooltip = ""
    Me.lbTrasporto.UseMnemonic = False
    '
    'lbEt_pagato2
    '
    Me.lbEt_pagato2.AutoSize = True
    Me.lbEt_pagato2.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_pagato2.Location = New System.Drawing.Point(268, 110)
    Me.lbEt_pagato2.Name = "lbEt_pagato2"
    Me.lbEt_pagato2.NTSDbField = ""
    Me.lbEt_pagato2.Size = New System.Drawing.Size(68, 13)
    Me.lbEt_pagato2.TabIndex = 104
    Me.lbEt_pagato2.Text = "Inc. contanti"
    Me.lbEt_pagato2.Tooltip = ""
    Me.lbEt_pagato2.UseMnemonic = False
    '
    'edEt_speacc
    '
    Me.edEt_speacc.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_speacc.EditValue = "0"
    Me.edEt_speacc.Location = New System.Drawing.Point(160, 20)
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
    'edEt_pagato2
    '
    Me.edEt_pagato2.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_pagato2.EditValue = "0"
    Me.edEt_pagato2.Enabled = False
    Me.edEt_pagato2.Location = New System.Drawing.Point(422, 107)
    Me.edEt_pagato2.Name = "edEt_pagato2"
    Me.edEt_pagato2.NTSDbField = ""
    Me.edEt_pagato2.NTSFormat = "0"
    Me.edEt_pagato2.NTSForzaVisZoom = False
    Me.edEt_pagato2.NTSOldValue = ""
    Me.edEt_pagato2.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_pagato2.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_pagato2.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_pagato2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_pagato2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_pagato2.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_pagato2.Properties.AutoHeight = False
    Me.edEt_pagato2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_pagato2.Properties.MaxLength = 65536
    Me.edEt_pagato2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_pagato2.Size = New System.Drawing.Size(77, 20)
    Me.edEt_pagato2.TabIndex = 103
    '
    'lbEur
    '
    Me.lbEur.AutoSize = True
    Me.lbEur.BackColor = System.Drawing.Color.Transparent
    Me.lbEur.Location = New System.Drawing.Point(186, 7)
    Me.lbEur.Name = "lbEur"
    Me.lbEur.NTSDbField = ""
    Me.lbEur.Size = New System.Drawing.Size(27, 13)
    Me.lbEur.TabIndex = 56
    Me.lbEur.Text = "EUR"
    Me.lbEur.Tooltip = ""
    Me.lbEur.UseMnemonic = False
    '
    'lbImballo
    '
    Me.lbImballo.AutoSize = True
    Me.lbImballo.BackColor = System.Drawing.Color.Transparent
    Me.lbImballo.Location = New System.Drawing.Point(6, 43)
    Me.lbImballo.Name = "lbImballo"
    Me.lbImballo.NTSDbField = ""
    Me.lbImballo.Size = New System.Drawing.Size(41, 13)
    Me.lbImballo.TabIndex = 59
    Me.lbImballo.Text = "Imballo"
    Me.lbImballo.Tooltip = ""
    Me.lbImballo.UseMnemonic = False
    '
    'lbRiga2
    '
    Me.lbRiga2.BackColor = System.Drawing.Color.Transparent
    Me.lbRiga2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lbRiga2.Location = New System.Drawing.Point(340, 63)
    Me.lbRiga2.Name = "lbRiga2"
    Me.lbRiga2.NTSDbField = ""
    Me.lbRiga2.Size = New System.Drawing.Size(160, 1)
    Me.lbRiga2.TabIndex = 101
    Me.lbRiga2.Tooltip = ""
    Me.lbRiga2.UseMnemonic = False
    '
    'edEt_speimb
    '
    Me.edEt_speimb.Cursor = System.Windows.Forms.Cursors.Default
    Me.edEt_speimb.EditValue = "0"
  End Sub

End Class
