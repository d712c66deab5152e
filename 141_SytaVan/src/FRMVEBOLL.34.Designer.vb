Partial Class FRMVEBOLL
  Inherits SytaVan.FRM__CHIL

  Private Sub InitializeComponentPart22()
    '
    'edTm_di2numero
    '
    CType(Me.edTm_di2numero.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
    Me.edTm_di2numero.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_di2numero.Size = New System.Drawing.Size(96, 20)
    '
    'lbTm_di2anno
    '
    Me.lbTm_di2anno.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_di2anno.Location = New System.Drawing.Point(4, 144)
    Me.lbTm_di2anno.Name = "lbTm_di2anno"
    Me.lbTm_di2anno.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrayGrooveThin
    Me.lbTm_di2anno.Size = New System.Drawing.Size(116, 20)
    Me.lbTm_di2anno.Text = "Anno"
    Me.lbTm_di2anno.UseMnemonic = False
    '
    'lbSecondaDichint
    '
    Me.lbSecondaDichint.BackColor = System.Drawing.Color.Transparent
    Me.lbSecondaDichint.Location = New System.Drawing.Point(4, 120)
    Me.lbSecondaDichint.Name = "lbSecondaDichint"
    Me.lbSecondaDichint.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrayGrooveThin
    Me.lbSecondaDichint.Size = New System.Drawing.Size(216, 20)
    Me.lbSecondaDichint.Text = "SECONDA DICHIARAZIONE"
    Me.lbSecondaDichint.UseMnemonic = False
    '
    'edTm_diimporto
    '
    Me.edTm_diimporto.EditValue = "0"
    Me.edTm_diimporto.Enabled = False
    Me.edTm_diimporto.Location = New System.Drawing.Point(124, 72)
    Me.edTm_diimporto.Name = "edTm_diimporto"
    Me.edTm_diimporto.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edTm_diimporto.Properties.Appearance.Options.UseBackColor = True
    Me.edTm_diimporto.Properties.Appearance.Options.UseTextOptions = True
    Me.edTm_diimporto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edTm_diimporto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edTm_diimporto.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_diimporto.Properties.AutoHeight = False
    Me.edTm_diimporto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    CType(Me.edTm_diimporto.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
    Me.edTm_diimporto.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_diimporto.Size = New System.Drawing.Size(96, 20)
    '
    'lbTm_diimporto
    '
    Me.lbTm_diimporto.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_diimporto.Location = New System.Drawing.Point(4, 72)
    Me.lbTm_diimporto.Name = "lbTm_diimporto"
    Me.lbTm_diimporto.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrayGrooveThin
    Me.lbTm_diimporto.Size = New System.Drawing.Size(116, 20)
    Me.lbTm_diimporto.Text = "Importo"
    Me.lbTm_diimporto.UseMnemonic = False
    '
    'lbTm_dinumero
    '
    Me.lbTm_dinumero.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_dinumero.Location = New System.Drawing.Point(4, 48)
    Me.lbTm_dinumero.Name = "lbTm_dinumero"
    Me.lbTm_dinumero.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrayGrooveThin
    Me.lbTm_dinumero.Size = New System.Drawing.Size(116, 20)
    Me.lbTm_dinumero.Text = "Numero"
    Me.lbTm_dinumero.UseMnemonic = False
    '
    'edTm_dianno
    '
    Me.edTm_dianno.AllowDrop = True
    Me.edTm_dianno.EditValue = "2008"
    Me.edTm_dianno.Enabled = False
    Me.edTm_dianno.Location = New System.Drawing.Point(124, 24)
    Me.edTm_dianno.Name = "edTm_dianno"
    Me.edTm_dianno.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edTm_dianno.Properties.Appearance.Options.UseBackColor = True
    Me.edTm_dianno.Properties.Appearance.Options.UseTextOptions = True
    Me.edTm_dianno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edTm_dianno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edTm_dianno.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_dianno.Properties.AutoHeight = False
    Me.edTm_dianno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edTm_dianno.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_dianno.Size = New System.Drawing.Size(96, 20)
    '
    'edTm_dinumero
    '
    Me.edTm_dinumero.EditValue = "0"
    Me.edTm_dinumero.Enabled = False
    Me.edTm_dinumero.Location = New System.Drawing.Point(124, 48)
    Me.edTm_dinumero.Name = "edTm_dinumero"
    Me.edTm_dinumero.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edTm_dinumero.Properties.Appearance.Options.UseBackColor = True
    Me.edTm_dinumero.Properties.Appearance.Options.UseTextOptions = True
    Me.edTm_dinumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edTm_dinumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edTm_dinumero.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_dinumero.Properties.AutoHeight = False
    Me.edTm_dinumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    CType(Me.edTm_dinumero.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
    Me.edTm_dinumero.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_dinumero.Size = New System.Drawing.Size(96, 20)
    '
    'lbTm_dianno
    '
    Me.lbTm_dianno.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_dianno.Location = New System.Drawing.Point(4, 24)
    Me.lbTm_dianno.Name = "lbTm_dianno"
    Me.lbTm_dianno.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrayGrooveThin
    Me.lbTm_dianno.Size = New System.Drawing.Size(116, 20)
    Me.lbTm_dianno.Text = "Anno"
    Me.lbTm_dianno.UseMnemonic = False
    '
    'pnVarie3
    '
    Me.pnVarie3.AllowDrop = True
    Me.pnVarie3.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnVarie3.Appearance.Options.UseBackColor = True
    Me.pnVarie3.Controls.Add(Me.cbEt_intrarettif)
    Me.pnVarie3.Controls.Add(Me.cbEt_intra)
    Me.pnVarie3.Controls.Add(Me.lbEt_intrarettif)
    Me.pnVarie3.Controls.Add(Me.lbEt_codntra)
    Me.pnVarie3.Controls.Add(Me.edEt_meserif)
    Me.pnVarie3.Controls.Add(Me.edEt_codntra)
    Me.pnVarie3.Controls.Add(Me.edEt_trimrif)
    Me.pnVarie3.Controls.Add(Me.lbXx_codntra)
    Me.pnVarie3.Controls.Add(Me.edEt_annorif)
    Me.pnVarie3.Controls.Add(Me.lbEt_codport)
    Me.pnVarie3.Controls.Add(Me.lbEt_annorif)
    Me.pnVarie3.Controls.Add(Me.lbXx_codport)
    Me.pnVarie3.Controls.Add(Me.edEt_paepag)
    Me.pnVarie3.Controls.Add(Me.lbEt_codrsta)
    Me.pnVarie3.Controls.Add(Me.lbEt_paepag)
    Me.pnVarie3.Controls.Add(Me.edEt_codrsta)
    Me.pnVarie3.Controls.Add(Me.edEt_codmodi)
    Me.pnVarie3.Controls.Add(Me.lbXx_codrsta)
    Me.pnVarie3.Controls.Add(Me.edEt_coderog)
    Me.pnVarie3.Controls.Add(Me.edEt_codport)
    Me.pnVarie3.Controls.Add(Me.lbXx_codmodi)
    Me.pnVarie3.Controls.Add(Me.lbEt_intra)
    Me.pnVarie3.Controls.Add(Me.lbEt_codmodi)
    Me.pnVarie3.Controls.Add(Me.lbEt_coderog)
    Me.pnVarie3.Controls.Add(Me.lbXx_coderog)
    Me.pnVarie3.Location = New System.Drawing.Point(4, 1028)
    Me.pnVarie3.Margin = New System.Windows.Forms.Padding(4)
    Me.pnVarie3.Name = "pnVarie3"
    Me.pnVarie3.Size = New System.Drawing.Size(456, 248)
    Me.pnVarie3.Text = "INTRASTAT"
    Me.pnVarie3.Tile = True
    Me.pnVarie3.TileIndex = 7
    '
    'cbEt_intrarettif
    '
    Me.cbEt_intrarettif.Location = New System.Drawing.Point(172, 192)
    Me.cbEt_intrarettif.Name = "cbEt_intrarettif"
    Me.cbEt_intrarettif.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.cbEt_intrarettif.Properties.Appearance.Options.UseBackColor = True
    Me.cbEt_intrarettif.Properties.AutoHeight = False
    Me.cbEt_intrarettif.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.cbEt_intrarettif.Properties.DropDownRows = 30
    Me.cbEt_intrarettif.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
    Me.cbEt_intrarettif.Size = New System.Drawing.Size(280, 20)
    '
    'cbEt_intra
    '
    Me.cbEt_intra.Location = New System.Drawing.Point(172, 24)
    Me.cbEt_intra.Name = "cbEt_intra"
    Me.cbEt_intra.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.cbEt_intra.Properties.Appearance.Options.UseBackColor = True
    Me.cbEt_intra.Properties.AutoHeight = False
    Me.cbEt_intra.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.cbEt_intra.Properties.DropDownRows = 30
    Me.cbEt_intra.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
    Me.cbEt_intra.Size = New System.Drawing.Size(280, 20)
    '
    'lbEt_intrarettif
    '
    Me.lbEt_intrarettif.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_intrarettif.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbEt_intrarettif.Location = New System.Drawing.Point(4, 192)
    Me.lbEt_intrarettif.Name = "lbEt_intrarettif"
    Me.lbEt_intrarettif.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrayGrooveThin
    Me.lbEt_intrarettif.Size = New System.Drawing.Size(164, 20)
    Me.lbEt_intrarettif.Text = "Movim. di rettifica"
    Me.lbEt_intrarettif.UseMnemonic = False
    '
    'lbEt_codntra
    '
    Me.lbEt_codntra.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_codntra.Location = New System.Drawing.Point(4, 48)
    Me.lbEt_codntra.Name = "lbEt_codntra"
    Me.lbEt_codntra.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrayGrooveThin
    Me.lbEt_codntra.Size = New System.Drawing.Size(164, 20)
    Me.lbEt_codntra.Text = "Natura transazione"
    Me.lbEt_codntra.UseMnemonic = False
    '
    'edEt_meserif
    '
    Me.edEt_meserif.EditValue = "0"
    Me.edEt_meserif.Location = New System.Drawing.Point(356, 216)
    Me.edEt_meserif.Name = "edEt_meserif"
    Me.edEt_meserif.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_meserif.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_meserif.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_meserif.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_meserif.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_meserif.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_meserif.Properties.AutoHeight = False
    Me.edEt_meserif.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    CType(Me.edEt_meserif.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
    Me.edEt_meserif.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_meserif.Size = New System.Drawing.Size(96, 20)
    '
    'edEt_codntra
    '
    Me.edEt_codntra.EditValue = "0"
    Me.edEt_codntra.Location = New System.Drawing.Point(172, 48)
    Me.edEt_codntra.Name = "edEt_codntra"
    Me.edEt_codntra.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_codntra.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_codntra.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_codntra.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_codntra.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_codntra.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_codntra.Properties.AutoHeight = False
    Me.edEt_codntra.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    CType(Me.edEt_codntra.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
    Me.edEt_codntra.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_codntra.Size = New System.Drawing.Size(88, 20)
    '
    'edEt_trimrif
    '
    Me.edEt_trimrif.EditValue = "0"
    Me.edEt_trimrif.Location = New System.Drawing.Point(264, 216)
    Me.edEt_trimrif.Name = "edEt_trimrif"
    Me.edEt_trimrif.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_trimrif.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_trimrif.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_trimrif.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_trimrif.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_trimrif.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_trimrif.Properties.AutoHeight = False
    Me.edEt_trimrif.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    CType(Me.edEt_trimrif.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
    Me.edEt_trimrif.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_trimrif.Size = New System.Drawing.Size(88, 20)
    '
    'lbXx_codntra
    '
    Me.lbXx_codntra.AutoEllipsis = True
    Me.lbXx_codntra.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_codntra.Location = New System.Drawing.Point(264, 48)
    Me.lbXx_codntra.Name = "lbXx_codntra"
    Me.lbXx_codntra.NTSBordeStyle = NTSLabel.NTSBorderStyle.BlueGrooveThin
    Me.lbXx_codntra.Size = New System.Drawing.Size(188, 20)
    Me.lbXx_codntra.UseMnemonic = False
    '
    'edEt_annorif
    '
    Me.edEt_annorif.EditValue = "0"
    Me.edEt_annorif.Location = New System.Drawing.Point(172, 216)
    Me.edEt_annorif.Name = "edEt_annorif"
    Me.edEt_annorif.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_annorif.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_annorif.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_annorif.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_annorif.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_annorif.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_annorif.Properties.AutoHeight = False
    Me.edEt_annorif.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    CType(Me.edEt_annorif.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
    Me.edEt_annorif.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_annorif.Size = New System.Drawing.Size(88, 20)
    '
    'lbEt_codport
    '
    Me.lbEt_codport.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_codport.Location = New System.Drawing.Point(4, 72)
    Me.lbEt_codport.Name = "lbEt_codport"
    Me.lbEt_codport.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrayGrooveThin
    Me.lbEt_codport.Size = New System.Drawing.Size(164, 20)
    Me.lbEt_codport.Text = "Trasporto"
    Me.lbEt_codport.UseMnemonic = False
    '
    'lbEt_annorif
    '
    Me.lbEt_annorif.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_annorif.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbEt_annorif.Location = New System.Drawing.Point(4, 216)
    Me.lbEt_annorif.Name = "lbEt_annorif"
    Me.lbEt_annorif.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrayGrooveThin
    Me.lbEt_annorif.Size = New System.Drawing.Size(164, 20)
    Me.lbEt_annorif.Text = "Anno/trimestre/mese rettifica"
    Me.lbEt_annorif.UseMnemonic = False
    '
    'lbXx_codport
    '
    Me.lbXx_codport.AutoEllipsis = True
    Me.lbXx_codport.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_codport.Location = New System.Drawing.Point(264, 72)
    Me.lbXx_codport.Name = "lbXx_codport"
    Me.lbXx_codport.NTSBordeStyle = NTSLabel.NTSBorderStyle.BlueGrooveThin
    Me.lbXx_codport.Size = New System.Drawing.Size(188, 20)
    Me.lbXx_codport.UseMnemonic = False
    '
    'edEt_paepag
    '
    Me.edEt_paepag.EditValue = " "
    Me.edEt_paepag.Location = New System.Drawing.Point(172, 168)
    Me.edEt_paepag.Name = "edEt_paepag"
    Me.edEt_paepag.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_paepag.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_paepag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_paepag.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_paepag.Properties.AutoHeight = False
    Me.edEt_paepag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    CType(Me.edEt_paepag.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
    Me.edEt_paepag.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_paepag.Size = New System.Drawing.Size(88, 20)
    '
    'lbEt_codrsta
    '
    Me.lbEt_codrsta.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_codrsta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbEt_codrsta.Location = New System.Drawing.Point(4, 96)
    Me.lbEt_codrsta.Name = "lbEt_codrsta"
    Me.lbEt_codrsta.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrayGrooveThin
    Me.lbEt_codrsta.Size = New System.Drawing.Size(164, 20)
    Me.lbEt_codrsta.Text = "Regime statistico"
    Me.lbEt_codrsta.UseMnemonic = False
    '
    'lbEt_paepag
    '
    Me.lbEt_paepag.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_paepag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbEt_paepag.Location = New System.Drawing.Point(4, 168)
    Me.lbEt_paepag.Name = "lbEt_paepag"
    Me.lbEt_paepag.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrayGrooveThin
    Me.lbEt_paepag.Size = New System.Drawing.Size(164, 20)
    Me.lbEt_paepag.Text = "Paese pagamento"
    Me.lbEt_paepag.UseMnemonic = False
    '
    'edEt_codrsta
    '
    Me.edEt_codrsta.EditValue = "0"
    Me.edEt_codrsta.Location = New System.Drawing.Point(172, 96)
    Me.edEt_codrsta.Name = "edEt_codrsta"
    Me.edEt_codrsta.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_codrsta.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_codrsta.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_codrsta.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_codrsta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_codrsta.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_codrsta.Properties.AutoHeight = False
    Me.edEt_codrsta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    CType(Me.edEt_codrsta.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
    Me.edEt_codrsta.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_codrsta.Size = New System.Drawing.Size(88, 20)
    '
    'edEt_codmodi
    '
    Me.edEt_codmodi.EditValue = " "
    Me.edEt_codmodi.Location = New System.Drawing.Point(172, 144)
    Me.edEt_codmodi.Name = "edEt_codmodi"
    Me.edEt_codmodi.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_codmodi.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_codmodi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_codmodi.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_codmodi.Properties.AutoHeight = False
    Me.edEt_codmodi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    CType(Me.edEt_codmodi.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
    Me.edEt_codmodi.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_codmodi.Size = New System.Drawing.Size(88, 20)
    '
    'lbXx_codrsta
    '
    Me.lbXx_codrsta.AutoEllipsis = True
    Me.lbXx_codrsta.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_codrsta.Location = New System.Drawing.Point(264, 96)
    Me.lbXx_codrsta.Name = "lbXx_codrsta"
    Me.lbXx_codrsta.NTSBordeStyle = NTSLabel.NTSBorderStyle.BlueGrooveThin
    Me.lbXx_codrsta.Size = New System.Drawing.Size(188, 20)
    Me.lbXx_codrsta.UseMnemonic = False
    '
    'edEt_coderog
    '
    Me.edEt_coderog.EditValue = " "
    Me.edEt_coderog.Location = New System.Drawing.Point(172, 120)
    Me.edEt_coderog.Name = "edEt_coderog"
    Me.edEt_coderog.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_coderog.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_coderog.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_coderog.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_coderog.Properties.AutoHeight = False
    Me.edEt_coderog.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    CType(Me.edEt_coderog.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
    Me.edEt_coderog.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_coderog.Size = New System.Drawing.Size(88, 20)
    '
    'edEt_codport
    '
    Me.edEt_codport.EditValue = " "
    Me.edEt_codport.Location = New System.Drawing.Point(172, 72)
    Me.edEt_codport.Name = "edEt_codport"
    Me.edEt_codport.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_codport.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_codport.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_codport.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_codport.Properties.AutoHeight = False
    Me.edEt_codport.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    CType(Me.edEt_codport.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
    Me.edEt_codport.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_codport.Size = New System.Drawing.Size(88, 20)
    '
    'lbXx_codmodi
    '
    Me.lbXx_codmodi.AutoEllipsis = True
    Me.lbXx_codmodi.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_codmodi.Location = New System.Drawing.Point(264, 144)
    Me.lbXx_codmodi.Name = "lbXx_codmodi"
    Me.lbXx_codmodi.NTSBordeStyle = NTSLabel.NTSBorderStyle.BlueGrooveThin
    Me.lbXx_codmodi.Size = New System.Drawing.Size(188, 20)
    Me.lbXx_codmodi.UseMnemonic = False
    '
    'lbEt_intra
    '
    Me.lbEt_intra.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_intra.Location = New System.Drawing.Point(4, 24)
    Me.lbEt_intra.Name = "lbEt_intra"
    Me.lbEt_intra.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrayGrooveThin
    Me.lbEt_intra.Size = New System.Drawing.Size(164, 20)
    Me.lbEt_intra.Text = "Tipo movimento"
    Me.lbEt_intra.UseMnemonic = False
    '
    'lbEt_codmodi
    '
    Me.lbEt_codmodi.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_codmodi.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbEt_codmodi.Location = New System.Drawing.Point(4, 144)
    Me.lbEt_codmodi.Name = "lbEt_codmodi"
    Me.lbEt_codmodi.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrayGrooveThin
    Me.lbEt_codmodi.Size = New System.Drawing.Size(164, 20)
    Me.lbEt_codmodi.Text = "Modalità incasso"
    Me.lbEt_codmodi.UseMnemonic = False
    '
    'lbEt_coderog
    '
    Me.lbEt_coderog.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_coderog.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbEt_coderog.Location = New System.Drawing.Point(4, 120)
    Me.lbEt_coderog.Name = "lbEt_coderog"
    Me.lbEt_coderog.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrayGrooveThin
    Me.lbEt_coderog.Size = New System.Drawing.Size(164, 20)
    Me.lbEt_coderog.Text = "Modalità erogazione"
    Me.lbEt_coderog.UseMnemonic = False
    '
    'lbXx_coderog
    '
    Me.lbXx_coderog.AutoEllipsis = True
    Me.lbXx_coderog.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_coderog.Location = New System.Drawing.Point(264, 120)
    Me.lbXx_coderog.Name = "lbXx_coderog"
    Me.lbXx_coderog.NTSBordeStyle = NTSLabel.NTSBorderStyle.BlueGrooveThin
    Me.lbXx_coderog.Size = New System.Drawing.Size(188, 20)
    Me.lbXx_coderog.UseMnemonic = False
    '
    'fmGPV
    '
    Me.fmGPV.AllowDrop = True
    Me.fmGPV.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmGPV.Appearance.Options.UseBackColor = True
    Me.fmGPV.Controls.Add(Me.lbTm_regcasmatr)
    Me.fmGPV.Controls.Add(Me.edTm_azzsco)
    Me.fmGPV.Controls.Add(Me.edTm_regcasmatr)
    Me.fmGPV.Controls.Add(Me.lbTm_azzsco)
    Me.fmGPV.Controls.Add(Me.edTm_codrepc)
    Me.fmGPV.Controls.Add(Me.edTm_numsco)
    Me.fmGPV.Controls.Add(Me.edTm_orasco)
    Me.fmGPV.Controls.Add(Me.edTm_orpromoGPV)
    Me.fmGPV.Controls.Add(Me.edTm_progchiu)
    Me.fmGPV.Controls.Add(Me.edTm_codstab)
    Me.fmGPV.Controls.Add(Me.edTm_codtesGPV)
    Me.fmGPV.Controls.Add(Me.edTm_datpromoGPV)
    Me.fmGPV.Controls.Add(Me.edTm_datsco)
    Me.fmGPV.Controls.Add(Me.lbXx_codstab)
    Me.fmGPV.Controls.Add(Me.lbXx_codrepc)
    Me.fmGPV.Controls.Add(Me.lbXx_codtesGPV)
    Me.fmGPV.Controls.Add(Me.ckTm_scostp)
    Me.fmGPV.Controls.Add(Me.lbTm_progchiu)
    Me.fmGPV.Controls.Add(Me.lbTm_orpromo)
    Me.fmGPV.Controls.Add(Me.lbTm_datpromo)
    Me.fmGPV.Controls.Add(Me.lbTm_codstab)
    Me.fmGPV.Controls.Add(Me.lbTm_codrepc)
    Me.fmGPV.Controls.Add(Me.lbTm_numsco)
    Me.fmGPV.Controls.Add(Me.lbTm_orasco)
    Me.fmGPV.Controls.Add(Me.lbTm_codtes)
    Me.fmGPV.Location = New System.Drawing.Point(4, 1284)
    Me.fmGPV.Margin = New System.Windows.Forms.Padding(4)
    Me.fmGPV.Name = "fmGPV"
    Me.fmGPV.Size = New System.Drawing.Size(456, 248)
    Me.fmGPV.Text = "INFORMAZIONI GPV"
    Me.fmGPV.Tile = True
    Me.fmGPV.TileIndex = 8
    Me.fmGPV.Visible = False
    '
    'lbTm_regcasmatr
    '
    Me.lbTm_regcasmatr.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_regcasmatr.Location = New System.Drawing.Point(48, 120)
    Me.lbTm_regcasmatr.Name = "lbTm_regcasmatr"
    Me.lbTm_regcasmatr.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrayGrooveThin
    Me.lbTm_regcasmatr.Size = New System.Drawing.Size(120, 20)
    Me.lbTm_regcasmatr.Text = "Matricola"
    Me.lbTm_regcasmatr.UseMnemonic = False
    '
    'edTm_azzsco
    '
    Me.edTm_azzsco.EditValue = "0"
    Me.edTm_azzsco.Enabled = False
    Me.edTm_azzsco.Location = New System.Drawing.Point(172, 72)
    Me.edTm_azzsco.Name = "edTm_azzsco"
    Me.edTm_azzsco.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edTm_azzsco.Properties.Appearance.Options.UseBackColor = True
    Me.edTm_azzsco.Properties.Appearance.Options.UseTextOptions = True
    Me.edTm_azzsco.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edTm_azzsco.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edTm_azzsco.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_azzsco.Properties.AutoHeight = False
    Me.edTm_azzsco.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edTm_azzsco.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_azzsco.Size = New System.Drawing.Size(88, 20)
    '
    'edTm_regcasmatr
    '
    Me.edTm_regcasmatr.EditValue = " "
    Me.edTm_regcasmatr.Enabled = False
    Me.edTm_regcasmatr.Location = New System.Drawing.Point(172, 120)
    Me.edTm_regcasmatr.Name = "edTm_regcasmatr"
    Me.edTm_regcasmatr.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edTm_regcasmatr.Properties.Appearance.Options.UseBackColor = True
    Me.edTm_regcasmatr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edTm_regcasmatr.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_regcasmatr.Properties.AutoHeight = False
    Me.edTm_regcasmatr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    CType(Me.edTm_regcasmatr.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
    Me.edTm_regcasmatr.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_regcasmatr.Size = New System.Drawing.Size(280, 20)
    '
    'lbTm_azzsco
    '
    Me.lbTm_azzsco.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_azzsco.Location = New System.Drawing.Point(48, 72)
    Me.lbTm_azzsco.Name = "lbTm_azzsco"
    Me.lbTm_azzsco.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.GrayGrooveThin
    Me.lbTm_azzsco.Size = New System.Drawing.Size(120, 20)
    Me.lbTm_azzsco.Text = "Azzeramento"
    Me.lbTm_azzsco.UseMnemonic = False
    '
    'edTm_codrepc
    '
    Me.edTm_codrepc.EditValue = ""
    Me.edTm_codrepc.Enabled = False
    Me.edTm_codrepc.Location = New System.Drawing.Point(172, 144)
    Me.edTm_codrepc.Name = "edTm_codrepc"
    Me.edTm_codrepc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edTm_codrepc.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_codrepc.Properties.AutoHeight = False
    Me.edTm_codrepc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    CType(Me.edTm_codrepc.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
    Me.edTm_codrepc.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_codrepc.Size = New System.Drawing.Size(88, 20)
    '
    'edTm_numsco
    '
    Me.edTm_numsco.EditValue = ""
    Me.edTm_numsco.Enabled = False
    Me.edTm_numsco.Location = New System.Drawing.Point(172, 96)
    Me.edTm_numsco.Name = "edTm_numsco"
    Me.edTm_numsco.Properties.Appearance.Options.UseTextOptions = True
    Me.edTm_numsco.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edTm_numsco.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edTm_numsco.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_numsco.Properties.AutoHeight = False
    Me.edTm_numsco.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    CType(Me.edTm_numsco.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
    Me.edTm_numsco.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_numsco.Size = New System.Drawing.Size(88, 20)
    '
    'edTm_orasco
    '
    Me.edTm_orasco.EditValue = ""
    Me.edTm_orasco.Enabled = False
    Me.edTm_orasco.Location = New System.Drawing.Point(304, 48)
    Me.edTm_orasco.Name = "edTm_orasco"
    Me.edTm_orasco.Properties.Appearance.Options.UseTextOptions = True
    Me.edTm_orasco.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edTm_orasco.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edTm_orasco.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_orasco.Properties.AutoHeight = False
    Me.edTm_orasco.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    CType(Me.edTm_orasco.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
    Me.edTm_orasco.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_orasco.Size = New System.Drawing.Size(48, 20)
    '
    'edTm_orpromoGPV
    '
    Me.edTm_orpromoGPV.EditValue = ""
    Me.edTm_orpromoGPV.Enabled = False
    Me.edTm_orpromoGPV.Location = New System.Drawing.Point(304, 192)
    Me.edTm_orpromoGPV.Name = "edTm_orpromoGPV"
    Me.edTm_orpromoGPV.Properties.Appearance.Options.UseTextOptions = True
    Me.edTm_orpromoGPV.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edTm_orpromoGPV.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edTm_orpromoGPV.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_orpromoGPV.Properties.AutoHeight = False
    Me.edTm_orpromoGPV.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    CType(Me.edTm_orpromoGPV.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
    Me.edTm_orpromoGPV.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_orpromoGPV.Size = New System.Drawing.Size(48, 20)
    '
    'edTm_progchiu
    '
    Me.edTm_progchiu.EditValue = ""
    Me.edTm_progchiu.Enabled = False
    Me.edTm_progchiu.Location = New System.Drawing.Point(172, 216)
    Me.edTm_progchiu.Name = "edTm_progchiu"
    Me.edTm_progchiu.Properties.Appearance.Options.UseTextOptions = True
    Me.edTm_progchiu.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edTm_progchiu.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
  End Sub

End Class
