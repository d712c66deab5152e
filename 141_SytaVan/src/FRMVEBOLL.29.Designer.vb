Partial Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart17()

      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEBOLL))
      Me.edEt_codaspe.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_codaspe.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_codaspe.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
      Me.edEt_codaspe.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_codaspe.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_codaspe.Properties.AutoHeight = False
      Me.edEt_codaspe.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_codaspe.Properties.MaxLength = 65536
      Me.edEt_codaspe.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_codaspe.Size = New System.Drawing.Size(84, 20)
      Me.edEt_peso.EditValue = "0"
      Me.edEt_peso.Location = New System.Drawing.Point(204, 192)
      Me.edEt_peso.Name = "edEt_peso"
      Me.edEt_peso.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_peso.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_peso.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_peso.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
      Me.edEt_peso.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_peso.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_peso.Properties.AutoHeight = False
      Me.edEt_peso.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_peso.Properties.MaxLength = 65536
      Me.edEt_peso.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_peso.Size = New System.Drawing.Size(84, 20)
      Me.lbEt_coddest2.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_coddest2.Location = New System.Drawing.Point(4, 96)
      Me.lbEt_coddest2.Name = "lbEt_coddest2"
      Me.lbEt_coddest2.NTSBordeStyle = NTSLabel.NTSBorderStyle.LineiSottoOrizzontali
      Me.lbEt_coddest2.Size = New System.Drawing.Size(108, 20)
      Me.lbEt_coddest2.Text = "Destin. diversa 2"
      Me.lbEt_coddest2.UseMnemonic = False
      Me.edEt_totcoll.EditValue = "0"
      Me.edEt_totcoll.Location = New System.Drawing.Point(116, 168)
      Me.edEt_totcoll.Name = "edEt_totcoll"
      Me.edEt_totcoll.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_totcoll.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_totcoll.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_totcoll.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
      Me.edEt_totcoll.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_totcoll.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_totcoll.Properties.AutoHeight = False
      Me.edEt_totcoll.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_totcoll.Properties.MaxLength = 65536
      Me.edEt_totcoll.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_totcoll.Size = New System.Drawing.Size(84, 20)
      Me.edEt_coddest2.EditValue = "0"
      Me.edEt_coddest2.Location = New System.Drawing.Point(116, 96)
      Me.edEt_coddest2.Name = "edEt_coddest2"
      Me.edEt_coddest2.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_coddest2.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_coddest2.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_coddest2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
      Me.edEt_coddest2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_coddest2.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_coddest2.Properties.AutoHeight = False
      Me.edEt_coddest2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_coddest2.Properties.MaxLength = 65536
      Me.edEt_coddest2.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_coddest2.Size = New System.Drawing.Size(84, 20)
      Me.lbEt_totcoll.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_totcoll.Location = New System.Drawing.Point(4, 168)
      Me.lbEt_totcoll.Name = "lbEt_totcoll"
      Me.lbEt_totcoll.NTSBordeStyle = NTSLabel.NTSBorderStyle.LineiSottoOrizzontali
      Me.lbEt_totcoll.Size = New System.Drawing.Size(108, 20)
      Me.lbEt_totcoll.Text = "Totale colli / qtà"
      Me.lbEt_totcoll.UseMnemonic = False
      Me.lbXx_coddest2.AutoEllipsis = True
      Me.lbXx_coddest2.BackColor = System.Drawing.Color.Transparent
      Me.lbXx_coddest2.Location = New System.Drawing.Point(204, 96)
      Me.lbXx_coddest2.Name = "lbXx_coddest2"
      Me.lbXx_coddest2.NTSBordeStyle = NTSLabel.NTSBorderStyle.LineaSottoOrizzontale
      Me.lbXx_coddest2.Size = New System.Drawing.Size(248, 20)
      Me.lbXx_coddest2.UseMnemonic = False
      Me.lbXx_porto.AutoEllipsis = True
      Me.lbXx_porto.BackColor = System.Drawing.Color.Transparent
      Me.lbXx_porto.Location = New System.Drawing.Point(204, 144)
      Me.lbXx_porto.Name = "lbXx_porto"
      Me.lbXx_porto.NTSBordeStyle = NTSLabel.NTSBorderStyle.LineaSottoOrizzontale
      Me.lbXx_porto.Size = New System.Drawing.Size(248, 20)
      Me.lbXx_porto.UseMnemonic = False
      Me.lbEt_vettor2.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_vettor2.Location = New System.Drawing.Point(4, 120)
      Me.lbEt_vettor2.Name = "lbEt_vettor2"
      Me.lbEt_vettor2.NTSBordeStyle = NTSLabel.NTSBorderStyle.LineiSottoOrizzontali
      Me.lbEt_vettor2.Size = New System.Drawing.Size(108, 20)
      Me.lbEt_vettor2.Text = "Vettore 2"
      Me.lbEt_vettor2.UseMnemonic = False
      Me.edEt_porto.EditValue = ""
      Me.edEt_porto.Location = New System.Drawing.Point(116, 144)
      Me.edEt_porto.Name = "edEt_porto"
      Me.edEt_porto.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_porto.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_porto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_porto.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_porto.Properties.AutoHeight = False
      Me.edEt_porto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_porto.Properties.MaxLength = 65536
      Me.edEt_porto.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_porto.Size = New System.Drawing.Size(84, 20)
      Me.edEt_vettor2.EditValue = "0"
      Me.edEt_vettor2.Location = New System.Drawing.Point(116, 120)
      Me.edEt_vettor2.Name = "edEt_vettor2"
      Me.edEt_vettor2.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_vettor2.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_vettor2.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_vettor2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
      Me.edEt_vettor2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_vettor2.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_vettor2.Properties.AutoHeight = False
      Me.edEt_vettor2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_vettor2.Properties.MaxLength = 65536
      Me.edEt_vettor2.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_vettor2.Size = New System.Drawing.Size(84, 20)
      Me.lbEt_porto.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_porto.Location = New System.Drawing.Point(4, 144)
      Me.lbEt_porto.Name = "lbEt_porto"
      Me.lbEt_porto.NTSBordeStyle = NTSLabel.NTSBorderStyle.LineiSottoOrizzontali
      Me.lbEt_porto.Size = New System.Drawing.Size(108, 20)
      Me.lbEt_porto.Text = "Porto"
      Me.lbEt_porto.UseMnemonic = False
      Me.lbXx_vettor2.AutoEllipsis = True
      Me.lbXx_vettor2.BackColor = System.Drawing.Color.Transparent
      Me.lbXx_vettor2.Location = New System.Drawing.Point(204, 120)
      Me.lbXx_vettor2.Name = "lbXx_vettor2"
      Me.lbXx_vettor2.NTSBordeStyle = NTSLabel.NTSBorderStyle.LineaSottoOrizzontale
      Me.lbXx_vettor2.Size = New System.Drawing.Size(248, 20)
      Me.lbXx_vettor2.UseMnemonic = False
      Me.cbEt_acuradi.Location = New System.Drawing.Point(116, 72)
      Me.cbEt_acuradi.Name = "cbEt_acuradi"
      Me.cbEt_acuradi.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.cbEt_acuradi.Properties.Appearance.Options.UseBackColor = True
      Me.cbEt_acuradi.Properties.AutoHeight = False
      Me.cbEt_acuradi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
      Me.cbEt_acuradi.Properties.DropDownRows = 30
      Me.cbEt_acuradi.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
      Me.cbEt_acuradi.Size = New System.Drawing.Size(336, 20)
      Me.fmProvvigioni.AllowDrop = True
      Me.fmProvvigioni.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.fmProvvigioni.Appearance.Options.UseBackColor = True
      Me.fmProvvigioni.Controls.Add(Me.lbEt_codagen5)
      Me.fmProvvigioni.Controls.Add(Me.lbEt_codagen4)
      Me.fmProvvigioni.Controls.Add(Me.edEt_totprov5)
      Me.fmProvvigioni.Controls.Add(Me.edEt_totprov4)
      Me.fmProvvigioni.Controls.Add(Me.lbXx_codagen5)
      Me.fmProvvigioni.Controls.Add(Me.lbXx_codagen4)
      Me.fmProvvigioni.Controls.Add(Me.edEt_codagen)
      Me.fmProvvigioni.Controls.Add(Me.edEt_codagen2)
      Me.fmProvvigioni.Controls.Add(Me.edEt_codagen3)
      Me.fmProvvigioni.Controls.Add(Me.edEt_codagen5)
      Me.fmProvvigioni.Controls.Add(Me.edEt_codagen4)
      Me.fmProvvigioni.Controls.Add(Me.lbXx_codagen)
      Me.fmProvvigioni.Controls.Add(Me.lbEt_codagen)
      Me.fmProvvigioni.Controls.Add(Me.edEt_totprov)
      Me.fmProvvigioni.Controls.Add(Me.lbEt_totprov)
      Me.fmProvvigioni.Controls.Add(Me.lbXx_codagen2)
      Me.fmProvvigioni.Controls.Add(Me.lbEt_codagen2)
      Me.fmProvvigioni.Controls.Add(Me.edEt_totprov2)
      Me.fmProvvigioni.Controls.Add(Me.lbXx_codagen3)
      Me.fmProvvigioni.Controls.Add(Me.lbEt_codagen3)
      Me.fmProvvigioni.Controls.Add(Me.edEt_totprov3)
      Me.fmProvvigioni.Controls.Add(Me.ckEt_flprov)
      Me.fmProvvigioni.Controls.Add(Me.edEt_impprov)
      Me.fmProvvigioni.Controls.Add(Me.lbEt_impprov)
      Me.fmProvvigioni.Location = New System.Drawing.Point(4, 932)
      Me.fmProvvigioni.Margin = New System.Windows.Forms.Padding(4)
      Me.fmProvvigioni.Name = "fmProvvigioni"
      Me.fmProvvigioni.Size = New System.Drawing.Size(456, 376)
      Me.fmProvvigioni.Text = "AGENTI E PROVVIGIONI"
      Me.fmProvvigioni.Tile = True
      Me.fmProvvigioni.TileIndex = 2
      Me.lbEt_codagen5.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_codagen5.Location = New System.Drawing.Point(4, 168)
      Me.lbEt_codagen5.Name = "lbEt_codagen5"
      Me.lbEt_codagen5.NTSBordeStyle = NTSLabel.NTSBorderStyle.LineiSottoOrizzontali
      Me.lbEt_codagen5.Size = New System.Drawing.Size(100, 20)
      Me.lbEt_codagen5.Text = "Agente 5"
      Me.lbEt_codagen5.UseMnemonic = False
      Me.lbEt_codagen4.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_codagen4.Location = New System.Drawing.Point(4, 144)
      Me.lbEt_codagen4.Name = "lbEt_codagen4"
      Me.lbEt_codagen4.NTSBordeStyle = NTSLabel.NTSBorderStyle.LineiSottoOrizzontali
      Me.lbEt_codagen4.Size = New System.Drawing.Size(100, 20)
      Me.lbEt_codagen4.Text = "Agente 4"
      Me.lbEt_codagen4.UseMnemonic = False
      Me.edEt_totprov5.EditValue = "0"
      Me.edEt_totprov5.Enabled = False
      Me.edEt_totprov5.Location = New System.Drawing.Point(352, 168)
      Me.edEt_totprov5.Name = "edEt_totprov5"
      Me.edEt_totprov5.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_totprov5.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_totprov5.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_totprov5.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
      Me.edEt_totprov5.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_totprov5.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_totprov5.Properties.AutoHeight = False
      Me.edEt_totprov5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_totprov5.Properties.MaxLength = 65536
      Me.edEt_totprov5.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_totprov5.Size = New System.Drawing.Size(100, 20)
      Me.edEt_totprov4.EditValue = "0"
      Me.edEt_totprov4.Enabled = False
      Me.edEt_totprov4.Location = New System.Drawing.Point(352, 144)
      Me.edEt_totprov4.Name = "edEt_totprov4"
      Me.edEt_totprov4.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_totprov4.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_totprov4.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_totprov4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
      Me.edEt_totprov4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_totprov4.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_totprov4.Properties.AutoHeight = False
      Me.edEt_totprov4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_totprov4.Properties.MaxLength = 65536
      Me.edEt_totprov4.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_totprov4.Size = New System.Drawing.Size(100, 20)
      Me.lbXx_codagen5.AutoEllipsis = True
      Me.lbXx_codagen5.BackColor = System.Drawing.Color.Transparent
      Me.lbXx_codagen5.Location = New System.Drawing.Point(192, 168)
      Me.lbXx_codagen5.Name = "lbXx_codagen5"
      Me.lbXx_codagen5.NTSBordeStyle = NTSLabel.NTSBorderStyle.LineaSottoOrizzontale
      Me.lbXx_codagen5.Size = New System.Drawing.Size(156, 20)
      Me.lbXx_codagen5.UseMnemonic = False
      Me.lbXx_codagen4.AutoEllipsis = True
      Me.lbXx_codagen4.BackColor = System.Drawing.Color.Transparent
      Me.lbXx_codagen4.Location = New System.Drawing.Point(192, 144)
      Me.lbXx_codagen4.Name = "lbXx_codagen4"
      Me.lbXx_codagen4.NTSBordeStyle = NTSLabel.NTSBorderStyle.LineaSottoOrizzontale
      Me.lbXx_codagen4.Size = New System.Drawing.Size(156, 20)
      Me.lbXx_codagen4.UseMnemonic = False
      Me.edEt_codagen.EditValue = "0"
      Me.edEt_codagen.Location = New System.Drawing.Point(108, 72)
      Me.edEt_codagen.Name = "edEt_codagen"
      Me.edEt_codagen.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_codagen.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_codagen.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_codagen.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
      Me.edEt_codagen.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_codagen.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_codagen.Properties.AutoHeight = False
      Me.edEt_codagen.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_codagen.Properties.MaxLength = 65536
      Me.edEt_codagen.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_codagen.Size = New System.Drawing.Size(80, 20)
      Me.edEt_codagen2.EditValue = "0"
      Me.edEt_codagen2.Location = New System.Drawing.Point(108, 96)
      Me.edEt_codagen2.Name = "edEt_codagen2"
      Me.edEt_codagen2.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_codagen2.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_codagen2.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_codagen2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
      Me.edEt_codagen2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_codagen2.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_codagen2.Properties.AutoHeight = False
      Me.edEt_codagen2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_codagen2.Properties.MaxLength = 65536
      Me.edEt_codagen2.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_codagen2.Size = New System.Drawing.Size(80, 20)
      Me.edEt_codagen3.EditValue = "0"
      Me.edEt_codagen3.Location = New System.Drawing.Point(108, 120)
      Me.edEt_codagen3.Name = "edEt_codagen3"
      Me.edEt_codagen3.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_codagen3.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_codagen3.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_codagen3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
      Me.edEt_codagen3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_codagen3.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_codagen3.Properties.AutoHeight = False
      Me.edEt_codagen3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_codagen3.Properties.MaxLength = 65536
      Me.edEt_codagen3.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_codagen3.Size = New System.Drawing.Size(80, 20)
      Me.edEt_codagen5.EditValue = "0"
      Me.edEt_codagen5.Location = New System.Drawing.Point(108, 168)
      Me.edEt_codagen5.Name = "edEt_codagen5"
      Me.edEt_codagen5.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_codagen5.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_codagen5.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_codagen5.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
      Me.edEt_codagen5.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_codagen5.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_codagen5.Properties.AutoHeight = False
      Me.edEt_codagen5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_codagen5.Properties.MaxLength = 65536
      Me.edEt_codagen5.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_codagen5.Size = New System.Drawing.Size(80, 20)
      Me.edEt_codagen4.EditValue = "0"
      Me.edEt_codagen4.Location = New System.Drawing.Point(108, 144)
      Me.edEt_codagen4.Name = "edEt_codagen4"
      Me.edEt_codagen4.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_codagen4.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_codagen4.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_codagen4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
      Me.edEt_codagen4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_codagen4.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_codagen4.Properties.AutoHeight = False
      Me.edEt_codagen4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_codagen4.Properties.MaxLength = 65536
      Me.edEt_codagen4.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_codagen4.Size = New System.Drawing.Size(80, 20)
      Me.lbXx_codagen.AutoEllipsis = True
      Me.lbXx_codagen.BackColor = System.Drawing.Color.Transparent
      Me.lbXx_codagen.Location = New System.Drawing.Point(192, 72)
      Me.lbXx_codagen.Name = "lbXx_codagen"
      Me.lbXx_codagen.NTSBordeStyle = NTSLabel.NTSBorderStyle.LineaSottoOrizzontale
      Me.lbXx_codagen.Size = New System.Drawing.Size(156, 20)
      Me.lbXx_codagen.UseMnemonic = False
      Me.lbEt_codagen.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_codagen.Location = New System.Drawing.Point(4, 72)
      Me.lbEt_codagen.Name = "lbEt_codagen"
      Me.lbEt_codagen.NTSBordeStyle = NTSLabel.NTSBorderStyle.LineiSottoOrizzontali
      Me.lbEt_codagen.Size = New System.Drawing.Size(100, 20)
      Me.lbEt_codagen.Text = "Agente 1"
      Me.lbEt_codagen.UseMnemonic = False
      Me.edEt_totprov.EditValue = "0"
      Me.edEt_totprov.Enabled = False
      Me.edEt_totprov.Location = New System.Drawing.Point(352, 72)
      Me.edEt_totprov.Name = "edEt_totprov"
      Me.edEt_totprov.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_totprov.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_totprov.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_totprov.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
      Me.edEt_totprov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_totprov.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_totprov.Properties.AutoHeight = False
      Me.edEt_totprov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_totprov.Properties.MaxLength = 65536
      Me.edEt_totprov.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_totprov.Size = New System.Drawing.Size(100, 20)
      Me.lbEt_totprov.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_totprov.Location = New System.Drawing.Point(352, 48)
      Me.lbEt_totprov.Name = "lbEt_totprov"
      Me.lbEt_totprov.Size = New System.Drawing.Size(100, 20)
      Me.lbEt_totprov.Text = "Provvigioni"
      Me.lbEt_totprov.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.lbEt_totprov.UseMnemonic = False
      Me.lbXx_codagen2.AutoEllipsis = True
      Me.lbXx_codagen2.BackColor = System.Drawing.Color.Transparent
      Me.lbXx_codagen2.Location = New System.Drawing.Point(192, 96)
      Me.lbXx_codagen2.Name = "lbXx_codagen2"
      Me.lbXx_codagen2.NTSBordeStyle = NTSLabel.NTSBorderStyle.LineaSottoOrizzontale
      Me.lbXx_codagen2.Size = New System.Drawing.Size(156, 20)
      Me.lbXx_codagen2.UseMnemonic = False
      Me.lbEt_codagen2.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_codagen2.Location = New System.Drawing.Point(4, 96)
      Me.lbEt_codagen2.Name = "lbEt_codagen2"
      Me.lbEt_codagen2.NTSBordeStyle = NTSLabel.NTSBorderStyle.LineiSottoOrizzontali
      Me.lbEt_codagen2.Size = New System.Drawing.Size(100, 20)
      Me.lbEt_codagen2.Text = "Agente 2"
      Me.lbEt_codagen2.UseMnemonic = False
      Me.edEt_totprov2.EditValue = "0"
      Me.edEt_totprov2.Enabled = False
      Me.edEt_totprov2.Location = New System.Drawing.Point(352, 96)
      Me.edEt_totprov2.Name = "edEt_totprov2"
      Me.edEt_totprov2.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_totprov2.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_totprov2.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_totprov2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
      Me.edEt_totprov2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_totprov2.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_totprov2.Properties.AutoHeight = False
      Me.edEt_totprov2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_totprov2.Properties.MaxLength = 65536
      Me.edEt_totprov2.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_totprov2.Size = New System.Drawing.Size(100, 20)
      Me.lbXx_codagen3.AutoEllipsis = True
      Me.lbXx_codagen3.BackColor = System.Drawing.Color.Transparent
      Me.lbXx_codagen3.Location = New System.Drawing.Point(192, 120)
      Me.lbXx_codagen3.Name = "lbXx_codagen3"
      Me.lbXx_codagen3.NTSBordeStyle = NTSLabel.NTSBorderStyle.LineaSottoOrizzontale
      Me.lbXx_codagen3.Size = New System.Drawing.Size(156, 20)
      Me.lbXx_codagen3.UseMnemonic = False
      Me.lbEt_codagen3.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_codagen3.Location = New System.Drawing.Point(4, 120)
      Me.lbEt_codagen3.Name = "lbEt_codagen3"
      Me.lbEt_codagen3.NTSBordeStyle = NTSLabel.NTSBorderStyle.LineiSottoOrizzontali
      Me.lbEt_codagen3.Size = New System.Drawing.Size(100, 20)
      Me.lbEt_codagen3.Text = "Agente 3"
      Me.lbEt_codagen3.UseMnemonic = False
      Me.edEt_totprov3.EditValue = "0"
      Me.edEt_totprov3.Enabled = False
      Me.edEt_totprov3.Location = New System.Drawing.Point(352, 120)
      Me.edEt_totprov3.Name = "edEt_totprov3"
      Me.edEt_totprov3.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_totprov3.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_totprov3.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_totprov3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
      Me.edEt_totprov3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_totprov3.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_totprov3.Properties.AutoHeight = False
      Me.edEt_totprov3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_totprov3.Properties.MaxLength = 65536
      Me.edEt_totprov3.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_totprov3.Size = New System.Drawing.Size(100, 20)
      Me.ckEt_flprov.Location = New System.Drawing.Point(4, 48)
      Me.ckEt_flprov.Name = "ckEt_flprov"
      Me.ckEt_flprov.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.ckEt_flprov.Properties.Appearance.Options.UseBackColor = True
      Me.ckEt_flprov.Properties.AutoHeight = False
      Me.ckEt_flprov.Properties.Caption = "Provvigioni estratte"
      Me.ckEt_flprov.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
      Me.ckEt_flprov.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_flprov.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
      Me.ckEt_flprov.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_flprov.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
      Me.ckEt_flprov.Size = New System.Drawing.Size(184, 20)
      Me.edEt_impprov.EditValue = "0"
      Me.edEt_impprov.Enabled = False
      Me.edEt_impprov.Location = New System.Drawing.Point(352, 24)
      Me.edEt_impprov.Name = "edEt_impprov"
      Me.edEt_impprov.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.edEt_impprov.Properties.Appearance.Options.UseBackColor = True
      Me.edEt_impprov.Properties.Appearance.Options.UseTextOptions = True
      Me.edEt_impprov.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
      Me.edEt_impprov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edEt_impprov.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edEt_impprov.Properties.AutoHeight = False
      Me.edEt_impprov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edEt_impprov.Properties.MaxLength = 65536
      Me.edEt_impprov.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edEt_impprov.Size = New System.Drawing.Size(100, 20)
      Me.lbEt_impprov.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_impprov.Location = New System.Drawing.Point(4, 24)
      Me.lbEt_impprov.Name = "lbEt_impprov"
      Me.lbEt_impprov.NTSBordeStyle = NTSLabel.NTSBorderStyle.LineiSottoOrizzontali
      Me.lbEt_impprov.Size = New System.Drawing.Size(344, 20)
      Me.lbEt_impprov.Text = "Imponibile"
      Me.lbEt_impprov.UseMnemonic = False
      Me.fmProvvigioni2.AllowDrop = True
      Me.fmProvvigioni2.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.fmProvvigioni2.Appearance.Options.UseBackColor = True
      Me.fmProvvigioni2.Controls.Add(Me.ckEt_flprov2)
      Me.fmProvvigioni2.Controls.Add(Me.lbEt_totprov2)
      Me.fmProvvigioni2.Controls.Add(Me.edEt_impprov2)
      Me.fmProvvigioni2.Controls.Add(Me.lbEt_impprov2)
      Me.fmProvvigioni2.Controls.Add(Me.edEt_totprov10)
      Me.fmProvvigioni2.Controls.Add(Me.lbEt_codagen6)
      Me.fmProvvigioni2.Controls.Add(Me.edEt_totprov9)
      Me.fmProvvigioni2.Controls.Add(Me.edEt_codagen6)
      Me.fmProvvigioni2.Controls.Add(Me.edEt_totprov8)
      Me.fmProvvigioni2.Controls.Add(Me.lbXx_codagen6)
      Me.fmProvvigioni2.Controls.Add(Me.edEt_totprov6)
      Me.fmProvvigioni2.Controls.Add(Me.lbEt_codagen7)
      Me.fmProvvigioni2.Controls.Add(Me.edEt_totprov7)
      Me.fmProvvigioni2.Controls.Add(Me.edEt_codagen7)
      Me.fmProvvigioni2.Controls.Add(Me.lbEt_codagen10)
      Me.fmProvvigioni2.Controls.Add(Me.lbXx_codagen7)
      Me.fmProvvigioni2.Controls.Add(Me.lbEt_codagen9)
      Me.fmProvvigioni2.Controls.Add(Me.lbEt_codagen8)
      Me.fmProvvigioni2.Controls.Add(Me.lbXx_codagen10)
      Me.fmProvvigioni2.Controls.Add(Me.edEt_codagen8)
      Me.fmProvvigioni2.Controls.Add(Me.lbXx_codagen9)
      Me.fmProvvigioni2.Controls.Add(Me.lbXx_codagen8)
      Me.fmProvvigioni2.Controls.Add(Me.edEt_codagen10)
      Me.fmProvvigioni2.Controls.Add(Me.edEt_codagen9)
      Me.fmProvvigioni2.Location = New System.Drawing.Point(4, 1316)
      Me.fmProvvigioni2.Margin = New System.Windows.Forms.Padding(4)
      Me.fmProvvigioni2.Name = "fmProvvigioni2"
      Me.fmProvvigioni2.Size = New System.Drawing.Size(456, 376)
      Me.fmProvvigioni2.Text = "AGENTI E PROVVIGIONI 2"
      Me.fmProvvigioni2.Tile = True
      Me.fmProvvigioni2.TileIndex = 3
      Me.ckEt_flprov2.Location = New System.Drawing.Point(4, 48)
      Me.ckEt_flprov2.Name = "ckEt_flprov2"
      Me.ckEt_flprov2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.ckEt_flprov2.Properties.Appearance.Options.UseBackColor = True
      Me.ckEt_flprov2.Properties.AutoHeight = False
      Me.ckEt_flprov2.Properties.Caption = "Provvigioni estratte"
      Me.ckEt_flprov2.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
      Me.ckEt_flprov2.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_flprov2.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
      Me.ckEt_flprov2.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_flprov2.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
      Me.ckEt_flprov2.Size = New System.Drawing.Size(184, 20)
      Me.lbEt_totprov2.BackColor = System.Drawing.Color.Transparent
      Me.lbEt_totprov2.Location = New System.Drawing.Point(352, 48)
      Me.lbEt_totprov2.Name = "lbEt_totprov2"
      Me.lbEt_totprov2.Size = New System.Drawing.Size(100, 20)
      Me.lbEt_totprov2.Text = "Provvigioni"
      Me.lbEt_totprov2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.lbEt_totprov2.UseMnemonic = False
      Me.edEt_impprov2.EditValue = "0"
      Me.edEt_impprov2.Enabled = False
      Me.edEt_impprov2.Location = New System.Drawing.Point(352, 24)
      Me.edEt_impprov2.Name = "edEt_impprov2"
      Me.edEt_impprov2.Properties.Appearance.BackColor = System.Drawing.Color.White
    End Sub

  End Class
