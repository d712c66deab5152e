Partial Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL

    'Codice richiesto da Progettazione Windows Form
    Private Sub InitializeComponentPart20()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEBOLL))
        Me.lbEt_codchia.Size = New System.Drawing.Size(112, 20)
        Me.lbEt_codchia.Text = "ID chiamata"
        Me.lbEt_codchia.UseMnemonic = False
        Me.ckXx_przbol.Location = New System.Drawing.Point(4, 168)
        Me.ckXx_przbol.Name = "ckXx_przbol"
        Me.ckXx_przbol.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckXx_przbol.Properties.Appearance.Options.UseBackColor = True
        Me.ckXx_przbol.Properties.AutoHeight = False
        Me.ckXx_przbol.Properties.Caption = "Stampa prezzi in bolla"
        Me.ckXx_przbol.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckXx_przbol.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckXx_przbol.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.ckXx_przbol.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckXx_przbol.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
        Me.ckXx_przbol.Size = New System.Drawing.Size(216, 20)
        Me.lbEt_codattc.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codattc.Location = New System.Drawing.Point(4, 96)
        Me.lbEt_codattc.Name = "lbEt_codattc"
        Me.lbEt_codattc.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_codattc.Size = New System.Drawing.Size(112, 20)
        Me.lbEt_codattc.Text = "ID Attività eseguita"
        Me.lbEt_codattc.UseMnemonic = False
        Me.lbEt_vistato.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_vistato.Location = New System.Drawing.Point(4, 24)
        Me.lbEt_vistato.Name = "lbEt_vistato"
        Me.lbEt_vistato.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_vistato.Size = New System.Drawing.Size(112, 20)
        Me.lbEt_vistato.Text = "Vistato"
        Me.lbEt_vistato.UseMnemonic = False
        Me.cbEt_vistato.Location = New System.Drawing.Point(120, 24)
        Me.cbEt_vistato.Name = "cbEt_vistato"
        Me.cbEt_vistato.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbEt_vistato.Properties.Appearance.Options.UseBackColor = True
        Me.cbEt_vistato.Properties.AutoHeight = False
        Me.cbEt_vistato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEt_vistato.Properties.DropDownRows = 30
        Me.cbEt_vistato.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEt_vistato.Size = New System.Drawing.Size(100, 20)
        Me.edEt_rinnid.EditValue = "0"
        Me.edEt_rinnid.Enabled = False
        Me.edEt_rinnid.Location = New System.Drawing.Point(120, 144)
        Me.edEt_rinnid.Name = "edEt_rinnid"
        Me.edEt_rinnid.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_rinnid.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_rinnid.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_rinnid.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_rinnid.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_rinnid.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_rinnid.Properties.AutoHeight = False
        Me.edEt_rinnid.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_rinnid.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_rinnid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_rinnid.Size = New System.Drawing.Size(100, 20)
        Me.edEt_idpick.EditValue = "0"
        Me.edEt_idpick.Enabled = False
        Me.edEt_idpick.Location = New System.Drawing.Point(120, 48)
        Me.edEt_idpick.Name = "edEt_idpick"
        Me.edEt_idpick.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_idpick.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_idpick.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_idpick.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_idpick.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_idpick.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_idpick.Properties.AutoHeight = False
        Me.edEt_idpick.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_idpick.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_idpick.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_idpick.Size = New System.Drawing.Size(100, 20)
        Me.edEt_codchia.EditValue = "0"
        Me.edEt_codchia.Enabled = False
        Me.edEt_codchia.Location = New System.Drawing.Point(120, 72)
        Me.edEt_codchia.Name = "edEt_codchia"
        Me.edEt_codchia.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codchia.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codchia.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codchia.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codchia.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codchia.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codchia.Properties.AutoHeight = False
        Me.edEt_codchia.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_codchia.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_codchia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codchia.Size = New System.Drawing.Size(100, 20)
        Me.lbEt_numcontr.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_numcontr.Location = New System.Drawing.Point(4, 120)
        Me.lbEt_numcontr.Name = "lbEt_numcontr"
        Me.lbEt_numcontr.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_numcontr.Size = New System.Drawing.Size(112, 20)
        Me.lbEt_numcontr.Text = "Numero contratto"
        Me.lbEt_numcontr.UseMnemonic = False
        Me.lbEt_idpick.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_idpick.Location = New System.Drawing.Point(4, 48)
        Me.lbEt_idpick.Name = "lbEt_idpick"
        Me.lbEt_idpick.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_idpick.Size = New System.Drawing.Size(112, 20)
        Me.lbEt_idpick.Text = "ID pick"
        Me.lbEt_idpick.UseMnemonic = False
        Me.edEt_codattc.EditValue = "0"
        Me.edEt_codattc.Enabled = False
        Me.edEt_codattc.Location = New System.Drawing.Point(120, 96)
        Me.edEt_codattc.Name = "edEt_codattc"
        Me.edEt_codattc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codattc.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codattc.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codattc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codattc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codattc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codattc.Properties.AutoHeight = False
        Me.edEt_codattc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_codattc.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_codattc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codattc.Size = New System.Drawing.Size(100, 20)
        Me.lbEt_rinnid.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_rinnid.Location = New System.Drawing.Point(4, 144)
        Me.lbEt_rinnid.Name = "lbEt_rinnid"
        Me.lbEt_rinnid.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_rinnid.Size = New System.Drawing.Size(112, 20)
        Me.lbEt_rinnid.Text = "ID Rinnovo"
        Me.lbEt_rinnid.UseMnemonic = False
        Me.edEt_numcontr.EditValue = "0"
        Me.edEt_numcontr.Enabled = False
        Me.edEt_numcontr.Location = New System.Drawing.Point(120, 120)
        Me.edEt_numcontr.Name = "edEt_numcontr"
        Me.edEt_numcontr.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_numcontr.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_numcontr.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_numcontr.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_numcontr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_numcontr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_numcontr.Properties.AutoHeight = False
        Me.edEt_numcontr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_numcontr.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_numcontr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_numcontr.Size = New System.Drawing.Size(100, 20)
        Me.fmDocAcconto.AllowDrop = True
        Me.fmDocAcconto.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDocAcconto.Appearance.Options.UseBackColor = True
        Me.fmDocAcconto.Controls.Add(Me.edEt_accodiva4)
        Me.fmDocAcconto.Controls.Add(Me.lbEt_accodiva4)
        Me.fmDocAcconto.Controls.Add(Me.NtsLabel15)
        Me.fmDocAcconto.Controls.Add(Me.edEt_totaccevav4)
        Me.fmDocAcconto.Controls.Add(Me.edEt_totacceva4)
        Me.fmDocAcconto.Controls.Add(Me.NtsLabel16)
        Me.fmDocAcconto.Controls.Add(Me.ckEt_salacceva4)
        Me.fmDocAcconto.Controls.Add(Me.edEt_accodiva3)
        Me.fmDocAcconto.Controls.Add(Me.lbEt_accodiva3)
        Me.fmDocAcconto.Controls.Add(Me.NtsLabel12)
        Me.fmDocAcconto.Controls.Add(Me.edEt_totaccevav3)
        Me.fmDocAcconto.Controls.Add(Me.edEt_totacceva3)
        Me.fmDocAcconto.Controls.Add(Me.NtsLabel13)
        Me.fmDocAcconto.Controls.Add(Me.ckEt_salacceva3)
        Me.fmDocAcconto.Controls.Add(Me.edEt_accodiva2)
        Me.fmDocAcconto.Controls.Add(Me.lbEt_accodiva2)
        Me.fmDocAcconto.Controls.Add(Me.NtsLabel9)
        Me.fmDocAcconto.Controls.Add(Me.edEt_totaccevav2)
        Me.fmDocAcconto.Controls.Add(Me.edEt_totacceva2)
        Me.fmDocAcconto.Controls.Add(Me.NtsLabel10)
        Me.fmDocAcconto.Controls.Add(Me.ckEt_salacceva2)
        Me.fmDocAcconto.Controls.Add(Me.edEt_accodiva)
        Me.fmDocAcconto.Controls.Add(Me.lbEt_accodiva)
        Me.fmDocAcconto.Controls.Add(Me.lbEt_totaccevav)
        Me.fmDocAcconto.Controls.Add(Me.edEt_totaccevav)
        Me.fmDocAcconto.Controls.Add(Me.edEt_totacceva)
        Me.fmDocAcconto.Controls.Add(Me.lbEt_totacceva)
        Me.fmDocAcconto.Controls.Add(Me.ckEt_salacceva)
        Me.fmDocAcconto.Location = New System.Drawing.Point(4, 260)
        Me.fmDocAcconto.Margin = New System.Windows.Forms.Padding(4)
        Me.fmDocAcconto.Name = "fmDocAcconto"
        Me.fmDocAcconto.Size = New System.Drawing.Size(456, 248)
        Me.fmDocAcconto.Text = "EVASIONE DOCUMENTO DI ACCONTO"
        Me.fmDocAcconto.Tile = True
        Me.fmDocAcconto.TileIndex = 1
        Me.edEt_accodiva4.EditValue = "0"
        Me.edEt_accodiva4.Enabled = False
        Me.edEt_accodiva4.Location = New System.Drawing.Point(120, 168)
        Me.edEt_accodiva4.Name = "edEt_accodiva4"
        Me.edEt_accodiva4.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_accodiva4.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_accodiva4.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_accodiva4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_accodiva4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_accodiva4.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_accodiva4.Properties.AutoHeight = False
        Me.edEt_accodiva4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_accodiva4.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_accodiva4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_accodiva4.Size = New System.Drawing.Size(100, 20)
        Me.lbEt_accodiva4.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_accodiva4.Location = New System.Drawing.Point(4, 168)
        Me.lbEt_accodiva4.Name = "lbEt_accodiva4"
        Me.lbEt_accodiva4.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_accodiva4.Size = New System.Drawing.Size(112, 20)
        Me.lbEt_accodiva4.Text = "Cod. IVA 4"
        Me.lbEt_accodiva4.UseMnemonic = False
        Me.NtsLabel15.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel15.Location = New System.Drawing.Point(224, 192)
        Me.NtsLabel15.Name = "NtsLabel15"
        Me.NtsLabel15.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.NtsLabel15.Size = New System.Drawing.Size(124, 20)
        Me.NtsLabel15.Text = "Tot. consid. valuta"
        Me.NtsLabel15.UseMnemonic = False
        Me.edEt_totaccevav4.EditValue = "0"
        Me.edEt_totaccevav4.Enabled = False
        Me.edEt_totaccevav4.Location = New System.Drawing.Point(352, 192)
        Me.edEt_totaccevav4.Name = "edEt_totaccevav4"
        Me.edEt_totaccevav4.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totaccevav4.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totaccevav4.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totaccevav4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totaccevav4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totaccevav4.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totaccevav4.Properties.AutoHeight = False
        Me.edEt_totaccevav4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_totaccevav4.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_totaccevav4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totaccevav4.Size = New System.Drawing.Size(100, 20)
        Me.edEt_totacceva4.EditValue = "0"
        Me.edEt_totacceva4.Enabled = False
        Me.edEt_totacceva4.Location = New System.Drawing.Point(120, 192)
        Me.edEt_totacceva4.Name = "edEt_totacceva4"
        Me.edEt_totacceva4.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totacceva4.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totacceva4.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totacceva4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totacceva4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totacceva4.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totacceva4.Properties.AutoHeight = False
        Me.edEt_totacceva4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_totacceva4.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_totacceva4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totacceva4.Size = New System.Drawing.Size(100, 20)
        Me.NtsLabel16.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel16.Location = New System.Drawing.Point(4, 192)
        Me.NtsLabel16.Name = "NtsLabel16"
        Me.NtsLabel16.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.NtsLabel16.Size = New System.Drawing.Size(112, 20)
        Me.NtsLabel16.Text = "Tot. considerato"
        Me.NtsLabel16.UseMnemonic = False
        Me.ckEt_salacceva4.Enabled = False
        Me.ckEt_salacceva4.Location = New System.Drawing.Point(224, 168)
        Me.ckEt_salacceva4.Name = "ckEt_salacceva4"
        Me.ckEt_salacceva4.NTSBordeStyle = NTSCheckBox.NTSBorderStyle.None
        Me.ckEt_salacceva4.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_salacceva4.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_salacceva4.Properties.AutoHeight = False
        Me.ckEt_salacceva4.Properties.Caption = "Evaso"
        Me.ckEt_salacceva4.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckEt_salacceva4.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_salacceva4.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.ckEt_salacceva4.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_salacceva4.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
        Me.ckEt_salacceva4.Size = New System.Drawing.Size(72, 20)
        Me.edEt_accodiva3.EditValue = "0"
        Me.edEt_accodiva3.Enabled = False
        Me.edEt_accodiva3.Location = New System.Drawing.Point(120, 120)
        Me.edEt_accodiva3.Name = "edEt_accodiva3"
        Me.edEt_accodiva3.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_accodiva3.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_accodiva3.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_accodiva3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_accodiva3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_accodiva3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_accodiva3.Properties.AutoHeight = False
        Me.edEt_accodiva3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_accodiva3.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_accodiva3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_accodiva3.Size = New System.Drawing.Size(100, 20)
        Me.lbEt_accodiva3.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_accodiva3.Location = New System.Drawing.Point(4, 120)
        Me.lbEt_accodiva3.Name = "lbEt_accodiva3"
        Me.lbEt_accodiva3.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_accodiva3.Size = New System.Drawing.Size(112, 20)
        Me.lbEt_accodiva3.Text = "Cod. IVA 3"
        Me.lbEt_accodiva3.UseMnemonic = False
        Me.NtsLabel12.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel12.Location = New System.Drawing.Point(224, 144)
        Me.NtsLabel12.Name = "NtsLabel12"
        Me.NtsLabel12.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.NtsLabel12.Size = New System.Drawing.Size(124, 20)
        Me.NtsLabel12.Text = "Tot. consid. valuta"
        Me.NtsLabel12.UseMnemonic = False
        Me.edEt_totaccevav3.EditValue = "0"
        Me.edEt_totaccevav3.Enabled = False
        Me.edEt_totaccevav3.Location = New System.Drawing.Point(352, 144)
        Me.edEt_totaccevav3.Name = "edEt_totaccevav3"
        Me.edEt_totaccevav3.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totaccevav3.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totaccevav3.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totaccevav3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totaccevav3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totaccevav3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totaccevav3.Properties.AutoHeight = False
        Me.edEt_totaccevav3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_totaccevav3.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_totaccevav3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totaccevav3.Size = New System.Drawing.Size(100, 20)
        Me.edEt_totacceva3.EditValue = "0"
        Me.edEt_totacceva3.Enabled = False
        Me.edEt_totacceva3.Location = New System.Drawing.Point(120, 144)
        Me.edEt_totacceva3.Name = "edEt_totacceva3"
        Me.edEt_totacceva3.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totacceva3.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totacceva3.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totacceva3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totacceva3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totacceva3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totacceva3.Properties.AutoHeight = False
        Me.edEt_totacceva3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_totacceva3.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_totacceva3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totacceva3.Size = New System.Drawing.Size(100, 20)
        Me.NtsLabel13.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel13.Location = New System.Drawing.Point(4, 144)
        Me.NtsLabel13.Name = "NtsLabel13"
        Me.NtsLabel13.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.NtsLabel13.Size = New System.Drawing.Size(112, 20)
        Me.NtsLabel13.Text = "Tot. considerato"
        Me.NtsLabel13.UseMnemonic = False
        Me.ckEt_salacceva3.Enabled = False
        Me.ckEt_salacceva3.Location = New System.Drawing.Point(224, 120)
        Me.ckEt_salacceva3.Name = "ckEt_salacceva3"
        Me.ckEt_salacceva3.NTSBordeStyle = NTSCheckBox.NTSBorderStyle.None
        Me.ckEt_salacceva3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_salacceva3.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_salacceva3.Properties.AutoHeight = False
        Me.ckEt_salacceva3.Properties.Caption = "Evaso"
        Me.ckEt_salacceva3.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckEt_salacceva3.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_salacceva3.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.ckEt_salacceva3.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_salacceva3.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
        Me.ckEt_salacceva3.Size = New System.Drawing.Size(72, 20)
        Me.edEt_accodiva2.EditValue = "0"
        Me.edEt_accodiva2.Enabled = False
        Me.edEt_accodiva2.Location = New System.Drawing.Point(120, 72)
        Me.edEt_accodiva2.Name = "edEt_accodiva2"
        Me.edEt_accodiva2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_accodiva2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_accodiva2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_accodiva2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_accodiva2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_accodiva2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_accodiva2.Properties.AutoHeight = False
        Me.edEt_accodiva2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_accodiva2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_accodiva2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_accodiva2.Size = New System.Drawing.Size(100, 20)
        Me.lbEt_accodiva2.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_accodiva2.Location = New System.Drawing.Point(4, 72)
        Me.lbEt_accodiva2.Name = "lbEt_accodiva2"
        Me.lbEt_accodiva2.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_accodiva2.Size = New System.Drawing.Size(112, 20)
        Me.lbEt_accodiva2.Text = "Cod. IVA 2"
        Me.lbEt_accodiva2.UseMnemonic = False
        Me.NtsLabel9.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel9.Location = New System.Drawing.Point(224, 96)
        Me.NtsLabel9.Name = "NtsLabel9"
        Me.NtsLabel9.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.NtsLabel9.Size = New System.Drawing.Size(124, 20)
        Me.NtsLabel9.Text = "Tot. consid. valuta"
        Me.NtsLabel9.UseMnemonic = False
        Me.edEt_totaccevav2.EditValue = "0"
        Me.edEt_totaccevav2.Enabled = False
        Me.edEt_totaccevav2.Location = New System.Drawing.Point(352, 96)
        Me.edEt_totaccevav2.Name = "edEt_totaccevav2"
        Me.edEt_totaccevav2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totaccevav2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totaccevav2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totaccevav2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totaccevav2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totaccevav2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totaccevav2.Properties.AutoHeight = False
        Me.edEt_totaccevav2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_totaccevav2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_totaccevav2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totaccevav2.Size = New System.Drawing.Size(100, 20)
        Me.edEt_totacceva2.EditValue = "0"
        Me.edEt_totacceva2.Enabled = False
        Me.edEt_totacceva2.Location = New System.Drawing.Point(120, 96)
        Me.edEt_totacceva2.Name = "edEt_totacceva2"
        Me.edEt_totacceva2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totacceva2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totacceva2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totacceva2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totacceva2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totacceva2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totacceva2.Properties.AutoHeight = False
        Me.edEt_totacceva2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_totacceva2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_totacceva2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totacceva2.Size = New System.Drawing.Size(100, 20)
        Me.NtsLabel10.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel10.Location = New System.Drawing.Point(4, 96)
        Me.NtsLabel10.Name = "NtsLabel10"
        Me.NtsLabel10.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.NtsLabel10.Size = New System.Drawing.Size(112, 20)
        Me.NtsLabel10.Text = "Tot. considerato"
        Me.NtsLabel10.UseMnemonic = False
        Me.ckEt_salacceva2.Enabled = False
        Me.ckEt_salacceva2.Location = New System.Drawing.Point(224, 72)
        Me.ckEt_salacceva2.Name = "ckEt_salacceva2"
        Me.ckEt_salacceva2.NTSBordeStyle = NTSCheckBox.NTSBorderStyle.None
        Me.ckEt_salacceva2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_salacceva2.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_salacceva2.Properties.AutoHeight = False
        Me.ckEt_salacceva2.Properties.Caption = "Evaso"
        Me.ckEt_salacceva2.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckEt_salacceva2.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_salacceva2.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.ckEt_salacceva2.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_salacceva2.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
        Me.ckEt_salacceva2.Size = New System.Drawing.Size(72, 20)
        Me.edEt_accodiva.EditValue = "0"
        Me.edEt_accodiva.Enabled = False
        Me.edEt_accodiva.Location = New System.Drawing.Point(120, 24)
        Me.edEt_accodiva.Name = "edEt_accodiva"
        Me.edEt_accodiva.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_accodiva.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_accodiva.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_accodiva.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_accodiva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_accodiva.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_accodiva.Properties.AutoHeight = False
        Me.edEt_accodiva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_accodiva.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_accodiva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_accodiva.Size = New System.Drawing.Size(100, 20)
        Me.lbEt_accodiva.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_accodiva.Location = New System.Drawing.Point(4, 24)
        Me.lbEt_accodiva.Name = "lbEt_accodiva"
        Me.lbEt_accodiva.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_accodiva.Size = New System.Drawing.Size(112, 20)
        Me.lbEt_accodiva.Text = "Cod. IVA 1"
        Me.lbEt_accodiva.UseMnemonic = False
        Me.lbEt_totaccevav.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_totaccevav.Location = New System.Drawing.Point(224, 48)
        Me.lbEt_totaccevav.Name = "lbEt_totaccevav"
        Me.lbEt_totaccevav.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_totaccevav.Size = New System.Drawing.Size(124, 20)
        Me.lbEt_totaccevav.Text = "Tot. consid. valuta"
        Me.lbEt_totaccevav.UseMnemonic = False
        Me.edEt_totaccevav.EditValue = "0"
        Me.edEt_totaccevav.Enabled = False
        Me.edEt_totaccevav.Location = New System.Drawing.Point(352, 48)
        Me.edEt_totaccevav.Name = "edEt_totaccevav"
        Me.edEt_totaccevav.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totaccevav.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totaccevav.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totaccevav.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totaccevav.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totaccevav.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totaccevav.Properties.AutoHeight = False
        Me.edEt_totaccevav.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_totaccevav.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_totaccevav.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totaccevav.Size = New System.Drawing.Size(100, 20)
        Me.edEt_totacceva.EditValue = "0"
        Me.edEt_totacceva.Enabled = False
        Me.edEt_totacceva.Location = New System.Drawing.Point(120, 48)
        Me.edEt_totacceva.Name = "edEt_totacceva"
        Me.edEt_totacceva.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totacceva.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totacceva.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totacceva.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totacceva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totacceva.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totacceva.Properties.AutoHeight = False
        Me.edEt_totacceva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_totacceva.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_totacceva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totacceva.Size = New System.Drawing.Size(100, 20)
        Me.lbEt_totacceva.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_totacceva.Location = New System.Drawing.Point(4, 48)
        Me.lbEt_totacceva.Name = "lbEt_totacceva"
        Me.lbEt_totacceva.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_totacceva.Size = New System.Drawing.Size(112, 20)
        Me.lbEt_totacceva.Text = "Tot. considerato"
        Me.lbEt_totacceva.UseMnemonic = False
        Me.ckEt_salacceva.Enabled = False
    End Sub

End Class
