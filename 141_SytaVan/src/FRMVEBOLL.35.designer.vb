Partial Class FRMVEBOLL
  Inherits SytaVan.FRM__CHIL

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  Private Sub InitializeComponentPart23()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEBOLL))
    Me.edTm_progchiu.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_progchiu.Properties.AutoHeight = False
    Me.edTm_progchiu.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edTm_progchiu.Properties.MaxLength = 65536
    Me.edTm_progchiu.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_progchiu.Size = New System.Drawing.Size(88, 20)
    Me.edTm_codstab.EditValue = ""
    Me.edTm_codstab.Enabled = False
    Me.edTm_codstab.Location = New System.Drawing.Point(172, 168)
    Me.edTm_codstab.Name = "edTm_codstab"
    Me.edTm_codstab.Properties.Appearance.Options.UseTextOptions = True
    Me.edTm_codstab.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edTm_codstab.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edTm_codstab.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_codstab.Properties.AutoHeight = False
    Me.edTm_codstab.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edTm_codstab.Properties.MaxLength = 65536
    Me.edTm_codstab.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_codstab.Size = New System.Drawing.Size(88, 20)
    Me.edTm_codtesGPV.EditValue = ""
    Me.edTm_codtesGPV.Enabled = False
    Me.edTm_codtesGPV.Location = New System.Drawing.Point(172, 24)
    Me.edTm_codtesGPV.Name = "edTm_codtesGPV"
    Me.edTm_codtesGPV.Properties.Appearance.Options.UseTextOptions = True
    Me.edTm_codtesGPV.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edTm_codtesGPV.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edTm_codtesGPV.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_codtesGPV.Properties.AutoHeight = False
    Me.edTm_codtesGPV.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edTm_codtesGPV.Properties.MaxLength = 65536
    Me.edTm_codtesGPV.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_codtesGPV.Size = New System.Drawing.Size(88, 20)
    Me.edTm_datpromoGPV.EditValue = ""
    Me.edTm_datpromoGPV.Enabled = False
    Me.edTm_datpromoGPV.Location = New System.Drawing.Point(172, 192)
    Me.edTm_datpromoGPV.Name = "edTm_datpromoGPV"
    Me.edTm_datpromoGPV.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edTm_datpromoGPV.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_datpromoGPV.Properties.AutoHeight = False
    Me.edTm_datpromoGPV.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edTm_datpromoGPV.Properties.MaxLength = 65536
    Me.edTm_datpromoGPV.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_datpromoGPV.Size = New System.Drawing.Size(88, 20)
    Me.edTm_datsco.EditValue = ""
    Me.edTm_datsco.Enabled = False
    Me.edTm_datsco.Location = New System.Drawing.Point(172, 48)
    Me.edTm_datsco.Name = "edTm_datsco"
    Me.edTm_datsco.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edTm_datsco.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_datsco.Properties.AutoHeight = False
    Me.edTm_datsco.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edTm_datsco.Properties.MaxLength = 65536
    Me.edTm_datsco.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_datsco.Size = New System.Drawing.Size(88, 20)
    Me.lbXx_codstab.AutoEllipsis = True
    Me.lbXx_codstab.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_codstab.Location = New System.Drawing.Point(264, 168)
    Me.lbXx_codstab.Name = "lbXx_codstab"
    Me.lbXx_codstab.NTSBordeStyle = NTSLabel.NTSBorderStyle.Carved
    Me.lbXx_codstab.Size = New System.Drawing.Size(188, 20)
    Me.lbXx_codstab.UseMnemonic = False
    Me.lbXx_codrepc.AutoEllipsis = True
    Me.lbXx_codrepc.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_codrepc.Location = New System.Drawing.Point(264, 144)
    Me.lbXx_codrepc.Name = "lbXx_codrepc"
    Me.lbXx_codrepc.NTSBordeStyle = NTSLabel.NTSBorderStyle.Carved
    Me.lbXx_codrepc.Size = New System.Drawing.Size(188, 20)
    Me.lbXx_codrepc.UseMnemonic = False
    Me.lbXx_codtesGPV.AutoEllipsis = True
    Me.lbXx_codtesGPV.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_codtesGPV.Location = New System.Drawing.Point(264, 24)
    Me.lbXx_codtesGPV.Name = "lbXx_codtesGPV"
    Me.lbXx_codtesGPV.NTSBordeStyle = NTSLabel.NTSBorderStyle.Carved
    Me.lbXx_codtesGPV.Size = New System.Drawing.Size(188, 20)
    Me.lbXx_codtesGPV.UseMnemonic = False
    Me.ckTm_scostp.Enabled = False
    Me.ckTm_scostp.Location = New System.Drawing.Point(4, 48)
    Me.ckTm_scostp.Name = "ckTm_scostp"
    Me.ckTm_scostp.NTSBordeStyle = NTSCheckBox.NTSBorderStyle.All
    Me.ckTm_scostp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckTm_scostp.Properties.Appearance.Options.UseBackColor = True
    Me.ckTm_scostp.Properties.Appearance.Options.UseTextOptions = True
    Me.ckTm_scostp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
    Me.ckTm_scostp.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
    Me.ckTm_scostp.Properties.AutoHeight = False
    Me.ckTm_scostp.Properties.Caption = "Scontrino stampato il"
    Me.ckTm_scostp.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
    Me.ckTm_scostp.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckTm_scostp.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
    Me.ckTm_scostp.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckTm_scostp.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
    Me.ckTm_scostp.Size = New System.Drawing.Size(164, 20)
    Me.lbTm_progchiu.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_progchiu.Location = New System.Drawing.Point(4, 216)
    Me.lbTm_progchiu.Name = "lbTm_progchiu"
    Me.lbTm_progchiu.NTSBordeStyle = NTSLabel.NTSBorderStyle.All
    Me.lbTm_progchiu.Size = New System.Drawing.Size(164, 20)
    Me.lbTm_progchiu.Text = "Progressivo chiusura"
    Me.lbTm_progchiu.UseMnemonic = False
    Me.lbTm_orpromo.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_orpromo.Location = New System.Drawing.Point(264, 192)
    Me.lbTm_orpromo.Name = "lbTm_orpromo"
    Me.lbTm_orpromo.NTSBordeStyle = NTSLabel.NTSBorderStyle.All
    Me.lbTm_orpromo.Size = New System.Drawing.Size(36, 20)
    Me.lbTm_orpromo.Text = "ora"
    Me.lbTm_orpromo.UseMnemonic = False
    Me.lbTm_datpromo.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_datpromo.Location = New System.Drawing.Point(4, 192)
    Me.lbTm_datpromo.Name = "lbTm_datpromo"
    Me.lbTm_datpromo.NTSBordeStyle = NTSLabel.NTSBorderStyle.All
    Me.lbTm_datpromo.Size = New System.Drawing.Size(164, 20)
    Me.lbTm_datpromo.Text = "Data promozioni"
    Me.lbTm_datpromo.UseMnemonic = False
    Me.lbTm_codstab.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_codstab.Location = New System.Drawing.Point(4, 168)
    Me.lbTm_codstab.Name = "lbTm_codstab"
    Me.lbTm_codstab.NTSBordeStyle = NTSLabel.NTSBorderStyle.All
    Me.lbTm_codstab.Size = New System.Drawing.Size(164, 20)
    Me.lbTm_codstab.Text = "Negozio"
    Me.lbTm_codstab.UseMnemonic = False
    Me.lbTm_codrepc.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_codrepc.Location = New System.Drawing.Point(4, 144)
    Me.lbTm_codrepc.Name = "lbTm_codrepc"
    Me.lbTm_codrepc.NTSBordeStyle = NTSLabel.NTSBorderStyle.All
    Me.lbTm_codrepc.Size = New System.Drawing.Size(164, 20)
    Me.lbTm_codrepc.Text = "Punto cassa"
    Me.lbTm_codrepc.UseMnemonic = False
    Me.lbTm_numsco.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_numsco.Location = New System.Drawing.Point(48, 96)
    Me.lbTm_numsco.Name = "lbTm_numsco"
    Me.lbTm_numsco.NTSBordeStyle = NTSLabel.NTSBorderStyle.All
    Me.lbTm_numsco.Size = New System.Drawing.Size(120, 20)
    Me.lbTm_numsco.Text = "Numero"
    Me.lbTm_numsco.UseMnemonic = False
    Me.lbTm_orasco.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_orasco.Location = New System.Drawing.Point(264, 48)
    Me.lbTm_orasco.Name = "lbTm_orasco"
    Me.lbTm_orasco.NTSBordeStyle = NTSLabel.NTSBorderStyle.All
    Me.lbTm_orasco.Size = New System.Drawing.Size(36, 20)
    Me.lbTm_orasco.Text = "ora"
    Me.lbTm_orasco.UseMnemonic = False
    Me.lbTm_codtes.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_codtes.Location = New System.Drawing.Point(4, 24)
    Me.lbTm_codtes.Name = "lbTm_codtes"
    Me.lbTm_codtes.NTSBordeStyle = NTSLabel.NTSBorderStyle.All
    Me.lbTm_codtes.Size = New System.Drawing.Size(164, 20)
    Me.lbTm_codtes.Text = "Tessera"
    Me.lbTm_codtes.UseMnemonic = False
    Me.fmRifFattProforma.AllowDrop = True
    Me.fmRifFattProforma.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmRifFattProforma.Appearance.Options.UseBackColor = True
    Me.fmRifFattProforma.Controls.Add(Me.lbEt_proserie)
    Me.fmRifFattProforma.Controls.Add(Me.cbEt_protipo)
    Me.fmRifFattProforma.Controls.Add(Me.lbEt_protipo)
    Me.fmRifFattProforma.Controls.Add(Me.lbEt_pronum)
    Me.fmRifFattProforma.Controls.Add(Me.edEt_proanno)
    Me.fmRifFattProforma.Controls.Add(Me.edEt_proserie)
    Me.fmRifFattProforma.Controls.Add(Me.edEt_pronum)
    Me.fmRifFattProforma.Controls.Add(Me.lbEt_proanno)
    Me.fmRifFattProforma.Location = New System.Drawing.Point(4, 1540)
    Me.fmRifFattProforma.Margin = New System.Windows.Forms.Padding(4)
    Me.fmRifFattProforma.Name = "fmRifFattProforma"
    Me.fmRifFattProforma.Size = New System.Drawing.Size(224, 120)
    Me.fmRifFattProforma.Text = "RIFERIMENTI FATTURA PROFORMA"
    Me.fmRifFattProforma.Tile = True
    Me.fmRifFattProforma.TileIndex = 9
    Me.lbEt_proserie.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_proserie.Location = New System.Drawing.Point(4, 72)
    Me.lbEt_proserie.Name = "lbEt_proserie"
    Me.lbEt_proserie.NTSBordeStyle = NTSLabel.NTSBorderStyle.All
    Me.lbEt_proserie.Size = New System.Drawing.Size(48, 20)
    Me.lbEt_proserie.Text = "Serie"
    Me.lbEt_proserie.UseMnemonic = False
    Me.cbEt_protipo.Enabled = False
    Me.cbEt_protipo.Location = New System.Drawing.Point(56, 24)
    Me.cbEt_protipo.Name = "cbEt_protipo"
    Me.cbEt_protipo.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.cbEt_protipo.Properties.Appearance.Options.UseBackColor = True
    Me.cbEt_protipo.Properties.AutoHeight = False
    CType(Me.cbEt_protipo.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.cbEt_protipo.Properties.DropDownRows = 30
    CType(Me.cbEt_protipo.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
    Me.cbEt_protipo.Size = New System.Drawing.Size(164, 20)
    Me.lbEt_protipo.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_protipo.Location = New System.Drawing.Point(4, 24)
    Me.lbEt_protipo.Name = "lbEt_protipo"
    Me.lbEt_protipo.NTSBordeStyle = NTSLabel.NTSBorderStyle.All
    Me.lbEt_protipo.Size = New System.Drawing.Size(48, 20)
    Me.lbEt_protipo.Text = "Tipo"
    Me.lbEt_protipo.UseMnemonic = False
    Me.lbEt_pronum.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_pronum.Location = New System.Drawing.Point(4, 96)
    Me.lbEt_pronum.Name = "lbEt_pronum"
    Me.lbEt_pronum.NTSBordeStyle = NTSLabel.NTSBorderStyle.All
    Me.lbEt_pronum.Size = New System.Drawing.Size(48, 20)
    Me.lbEt_pronum.Text = "Numero"
    Me.lbEt_pronum.UseMnemonic = False
    Me.edEt_proanno.EditValue = "0"
    Me.edEt_proanno.Enabled = False
    Me.edEt_proanno.Location = New System.Drawing.Point(56, 48)
    Me.edEt_proanno.Name = "edEt_proanno"
    Me.edEt_proanno.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_proanno.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_proanno.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_proanno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_proanno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_proanno.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_proanno.Properties.AutoHeight = False
    Me.edEt_proanno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_proanno.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_proanno.Size = New System.Drawing.Size(88, 20)
    Me.edEt_proserie.EditValue = " "
    Me.edEt_proserie.Enabled = False
    Me.edEt_proserie.Location = New System.Drawing.Point(56, 72)
    Me.edEt_proserie.Name = "edEt_proserie"
    Me.edEt_proserie.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_proserie.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_proserie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_proserie.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_proserie.Properties.AutoHeight = False
    Me.edEt_proserie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_proserie.Properties.MaxLength = 65536
    Me.edEt_proserie.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_proserie.Size = New System.Drawing.Size(88, 20)
    Me.edEt_pronum.EditValue = "0"
    Me.edEt_pronum.Enabled = False
    Me.edEt_pronum.Location = New System.Drawing.Point(56, 96)
    Me.edEt_pronum.Name = "edEt_pronum"
    Me.edEt_pronum.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_pronum.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_pronum.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_pronum.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_pronum.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_pronum.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_pronum.Properties.AutoHeight = False
    Me.edEt_pronum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_pronum.Properties.MaxLength = 65536
    Me.edEt_pronum.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_pronum.Size = New System.Drawing.Size(88, 20)
    Me.lbEt_proanno.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_proanno.Location = New System.Drawing.Point(4, 48)
    Me.lbEt_proanno.Name = "lbEt_proanno"
    Me.lbEt_proanno.NTSBordeStyle = NTSLabel.NTSBorderStyle.All
    Me.lbEt_proanno.Size = New System.Drawing.Size(48, 20)
    Me.lbEt_proanno.Text = "Anno"
    Me.lbEt_proanno.UseMnemonic = False
    Me.fmScontrino.AllowDrop = True
    Me.fmScontrino.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmScontrino.Appearance.Options.UseBackColor = True
    Me.fmScontrino.Controls.Add(Me.edTm_orascoX)
    Me.fmScontrino.Controls.Add(Me.edTm_datscoX)
    Me.fmScontrino.Controls.Add(Me.lbTm_orascoX)
    Me.fmScontrino.Controls.Add(Me.lbTm_regcasmatrX)
    Me.fmScontrino.Controls.Add(Me.lbTm_datscoX)
    Me.fmScontrino.Controls.Add(Me.lbTm_numscoX)
    Me.fmScontrino.Controls.Add(Me.edTm_azzscoX)
    Me.fmScontrino.Controls.Add(Me.edTm_regcasmatrX)
    Me.fmScontrino.Controls.Add(Me.edTm_numscoX)
    Me.fmScontrino.Controls.Add(Me.lbTm_azzscoX)
    Me.fmScontrino.Location = New System.Drawing.Point(4, 1668)
    Me.fmScontrino.Margin = New System.Windows.Forms.Padding(4)
    Me.fmScontrino.Name = "fmScontrino"
    Me.fmScontrino.Size = New System.Drawing.Size(456, 120)
    Me.fmScontrino.Text = "SCONTRINO STAMPATO"
    Me.fmScontrino.Tile = True
    Me.fmScontrino.TileIndex = 10
    Me.edTm_orascoX.EditValue = ""
    Me.edTm_orascoX.Location = New System.Drawing.Point(300, 24)
    Me.edTm_orascoX.Name = "edTm_orascoX"
    Me.edTm_orascoX.Properties.Appearance.Options.UseTextOptions = True
    Me.edTm_orascoX.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edTm_orascoX.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edTm_orascoX.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_orascoX.Properties.AutoHeight = False
    Me.edTm_orascoX.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edTm_orascoX.Properties.MaxLength = 65536
    Me.edTm_orascoX.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_orascoX.Size = New System.Drawing.Size(52, 20)
    Me.edTm_datscoX.EditValue = ""
    Me.edTm_datscoX.Location = New System.Drawing.Point(172, 24)
    Me.edTm_datscoX.Name = "edTm_datscoX"
    Me.edTm_datscoX.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edTm_datscoX.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_datscoX.Properties.AutoHeight = False
    Me.edTm_datscoX.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edTm_datscoX.Properties.MaxLength = 65536
    Me.edTm_datscoX.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_datscoX.Size = New System.Drawing.Size(88, 20)
    Me.lbTm_orascoX.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_orascoX.Location = New System.Drawing.Point(264, 24)
    Me.lbTm_orascoX.Name = "lbTm_orascoX"
    Me.lbTm_orascoX.NTSBordeStyle = NTSLabel.NTSBorderStyle.All
    Me.lbTm_orascoX.Size = New System.Drawing.Size(32, 20)
    Me.lbTm_orascoX.Text = "ora"
    Me.lbTm_orascoX.UseMnemonic = False
    Me.lbTm_regcasmatrX.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_regcasmatrX.Location = New System.Drawing.Point(4, 96)
    Me.lbTm_regcasmatrX.Name = "lbTm_regcasmatrX"
    Me.lbTm_regcasmatrX.NTSBordeStyle = NTSLabel.NTSBorderStyle.All
    Me.lbTm_regcasmatrX.Size = New System.Drawing.Size(164, 20)
    Me.lbTm_regcasmatrX.Text = "Matricola"
    Me.lbTm_regcasmatrX.UseMnemonic = False
    Me.lbTm_datscoX.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_datscoX.Location = New System.Drawing.Point(4, 24)
    Me.lbTm_datscoX.Name = "lbTm_datscoX"
    Me.lbTm_datscoX.NTSBordeStyle = NTSLabel.NTSBorderStyle.All
    Me.lbTm_datscoX.Size = New System.Drawing.Size(164, 20)
    Me.lbTm_datscoX.Text = "Data"
    Me.lbTm_datscoX.UseMnemonic = False
    Me.lbTm_numscoX.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_numscoX.Location = New System.Drawing.Point(4, 72)
    Me.lbTm_numscoX.Name = "lbTm_numscoX"
    Me.lbTm_numscoX.NTSBordeStyle = NTSLabel.NTSBorderStyle.All
    Me.lbTm_numscoX.Size = New System.Drawing.Size(164, 20)
    Me.lbTm_numscoX.Text = "Numero"
    Me.lbTm_numscoX.UseMnemonic = False
    Me.edTm_azzscoX.EditValue = "0"
    Me.edTm_azzscoX.Location = New System.Drawing.Point(172, 48)
    Me.edTm_azzscoX.Name = "edTm_azzscoX"
    Me.edTm_azzscoX.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edTm_azzscoX.Properties.Appearance.Options.UseBackColor = True
    Me.edTm_azzscoX.Properties.Appearance.Options.UseTextOptions = True
    Me.edTm_azzscoX.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edTm_azzscoX.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edTm_azzscoX.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_azzscoX.Properties.AutoHeight = False
    Me.edTm_azzscoX.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edTm_azzscoX.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_azzscoX.Size = New System.Drawing.Size(88, 20)
    Me.edTm_regcasmatrX.EditValue = " "
    Me.edTm_regcasmatrX.Location = New System.Drawing.Point(172, 96)
    Me.edTm_regcasmatrX.Name = "edTm_regcasmatrX"
    Me.edTm_regcasmatrX.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edTm_regcasmatrX.Properties.Appearance.Options.UseBackColor = True
    Me.edTm_regcasmatrX.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edTm_regcasmatrX.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_regcasmatrX.Properties.AutoHeight = False
    Me.edTm_regcasmatrX.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edTm_regcasmatrX.Properties.MaxLength = 65536
    Me.edTm_regcasmatrX.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_regcasmatrX.Size = New System.Drawing.Size(280, 20)
    Me.edTm_numscoX.EditValue = "0"
    Me.edTm_numscoX.Location = New System.Drawing.Point(172, 72)
    Me.edTm_numscoX.Name = "edTm_numscoX"
    Me.edTm_numscoX.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edTm_numscoX.Properties.Appearance.Options.UseBackColor = True
    Me.edTm_numscoX.Properties.Appearance.Options.UseTextOptions = True
    Me.edTm_numscoX.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edTm_numscoX.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edTm_numscoX.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edTm_numscoX.Properties.AutoHeight = False
    Me.edTm_numscoX.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edTm_numscoX.Properties.MaxLength = 65536
    Me.edTm_numscoX.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTm_numscoX.Size = New System.Drawing.Size(88, 20)
    Me.lbTm_azzscoX.BackColor = System.Drawing.Color.Transparent
    Me.lbTm_azzscoX.Location = New System.Drawing.Point(4, 48)
    Me.lbTm_azzscoX.Name = "lbTm_azzscoX"
    Me.lbTm_azzscoX.NTSBordeStyle = NTSLabel.NTSBorderStyle.All
    Me.lbTm_azzscoX.Size = New System.Drawing.Size(164, 20)
    Me.lbTm_azzscoX.Text = "Azzeramento"
    Me.lbTm_azzscoX.UseMnemonic = False
    Me.TabPage5.AllowDrop = True
    Me.TabPage5.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
    Me.TabPage5.Appearance.Header.Options.UseFont = True
    Me.TabPage5.Controls.Add(Me.pnNote)
    Me.TabPage5.Enable = True
    Me.TabPage5.Name = "TabPage5"
    Me.TabPage5.Size = New System.Drawing.Size(598, 364)
    Me.TabPage5.Text = "&5 - Note"
    Me.pnNote.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnNote.Appearance.Options.UseBackColor = True
    Me.pnNote.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnNote.Controls.Add(Me.fmNote)
    Me.pnNote.Controls.Add(Me.fmNoteFattura)
    Me.pnNote.Controls.Add(Me.fmNoteConsegna)
    Me.pnNote.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnNote.Location = New System.Drawing.Point(0, 0)
    Me.pnNote.Name = "pnNote"
    Me.pnNote.Size = New System.Drawing.Size(598, 364)
    Me.fmNote.AllowDrop = True
    Me.fmNote.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmNote.Appearance.Options.UseBackColor = True
    Me.fmNote.Controls.Add(Me.edEt_note)
    Me.fmNote.Dock = System.Windows.Forms.DockStyle.Fill
    Me.fmNote.Location = New System.Drawing.Point(0, 144)
    Me.fmNote.Name = "fmNote"
    Me.fmNote.Size = New System.Drawing.Size(598, 220)
    Me.fmNote.Text = "NOTE PIEDE"
    Me.edEt_note.Dock = System.Windows.Forms.DockStyle.Fill
    Me.edEt_note.Location = New System.Drawing.Point(2, 23)
    Me.edEt_note.Name = "edEt_note"
    Me.edEt_note.Properties.Appearance.BackColor = System.Drawing.Color.LightYellow
    Me.edEt_note.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_note.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_note.Size = New System.Drawing.Size(594, 195)
    Me.edEt_note.TabIndex = 2
    Me.fmNoteFattura.AllowDrop = True
    Me.fmNoteFattura.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmNoteFattura.Appearance.Options.UseBackColor = True
    Me.fmNoteFattura.Controls.Add(Me.edTestoNotFat)
    Me.fmNoteFattura.Controls.Add(Me.pnNoteFattura)
    Me.fmNoteFattura.Dock = System.Windows.Forms.DockStyle.Top
    Me.fmNoteFattura.Location = New System.Drawing.Point(0, 72)
    Me.fmNoteFattura.Name = "fmNoteFattura"
    Me.fmNoteFattura.Size = New System.Drawing.Size(598, 72)
    Me.fmNoteFattura.Text = "NOTE FATTURA"
    Me.edTestoNotFat.Dock = System.Windows.Forms.DockStyle.Fill
    Me.edTestoNotFat.EditValue = ""
    Me.edTestoNotFat.Location = New System.Drawing.Point(2, 23)
    Me.edTestoNotFat.Name = "edTestoNotFat"
    Me.edTestoNotFat.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTestoNotFat.Size = New System.Drawing.Size(494, 47)
    Me.edTestoNotFat.TabIndex = 122
    Me.pnNoteFattura.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnNoteFattura.Controls.Add(Me.cmdZoomNoteFat)
    Me.pnNoteFattura.Dock = System.Windows.Forms.DockStyle.Right
    Me.pnNoteFattura.Location = New System.Drawing.Point(496, 23)
    Me.pnNoteFattura.Name = "pnNoteFattura"
    Me.pnNoteFattura.Size = New System.Drawing.Size(100, 47)
    Me.cmdZoomNoteFat.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdZoomNoteFat.Location = New System.Drawing.Point(4, 3)
    Me.cmdZoomNoteFat.Name = "cmdZoomNoteFat"
    Me.cmdZoomNoteFat.Size = New System.Drawing.Size(92, 26)
    Me.cmdZoomNoteFat.Text = "Gestione"
    Me.fmNoteConsegna.AllowDrop = True
    Me.fmNoteConsegna.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmNoteConsegna.Appearance.Options.UseBackColor = True
    Me.fmNoteConsegna.Controls.Add(Me.edTestoNotCons)
    Me.fmNoteConsegna.Controls.Add(Me.pnNoteConsegna)
    Me.fmNoteConsegna.Dock = System.Windows.Forms.DockStyle.Top
    Me.fmNoteConsegna.Location = New System.Drawing.Point(0, 0)
    Me.fmNoteConsegna.Name = "fmNoteConsegna"
    Me.fmNoteConsegna.Size = New System.Drawing.Size(598, 72)
    Me.fmNoteConsegna.Text = "NOTE CONSEGNA"
    Me.edTestoNotCons.Dock = System.Windows.Forms.DockStyle.Fill
    Me.edTestoNotCons.EditValue = ""
    Me.edTestoNotCons.Location = New System.Drawing.Point(2, 23)
    Me.edTestoNotCons.Name = "edTestoNotCons"
    Me.edTestoNotCons.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edTestoNotCons.Size = New System.Drawing.Size(494, 47)
    Me.edTestoNotCons.TabIndex = 121
    Me.pnNoteConsegna.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnNoteConsegna.Controls.Add(Me.cmdZoomNoteCons)
    Me.pnNoteConsegna.Dock = System.Windows.Forms.DockStyle.Right
    Me.pnNoteConsegna.Location = New System.Drawing.Point(496, 23)
    Me.pnNoteConsegna.Name = "pnNoteConsegna"
    Me.pnNoteConsegna.Size = New System.Drawing.Size(100, 47)
    Me.cmdZoomNoteCons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdZoomNoteCons.Location = New System.Drawing.Point(4, 3)
    Me.cmdZoomNoteCons.Name = "cmdZoomNoteCons"
    Me.cmdZoomNoteCons.Size = New System.Drawing.Size(92, 26)
    Me.cmdZoomNoteCons.Text = "Gestione"
    Me.tpContratti.AllowDrop = True
    Me.tpContratti.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
    Me.tpContratti.Appearance.Header.Options.UseFont = True
    Me.tpContratti.Controls.Add(Me.flContratti)
    Me.tpContratti.Enable = True
    Me.tpContratti.Name = "tpContratti"
    Me.tpContratti.Size = New System.Drawing.Size(598, 364)
    Me.tpContratti.Text = "&6 - Contratti"
    Me.flContratti.AllowDrop = True
    Me.flContratti.AutoScroll = True
    Me.flContratti.Controls.Add(Me.fmContratti)
    Me.flContratti.Controls.Add(Me.fmPromozioni)
    Me.flContratti.Dock = System.Windows.Forms.DockStyle.Fill
    Me.flContratti.Location = New System.Drawing.Point(0, 0)
    Me.flContratti.Name = "flContratti"
    Me.flContratti.Size = New System.Drawing.Size(598, 364)
    Me.flContratti.TabIndex = 0
    Me.fmContratti.AllowDrop = True
    Me.fmContratti.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmContratti.Appearance.Options.UseBackColor = True
    Me.fmContratti.Controls.Add(Me.pnContrattiCmd)
    Me.fmContratti.Controls.Add(Me.lbEt_datpromo)
    Me.fmContratti.Controls.Add(Me.edTm_datpromo)
    Me.fmContratti.Controls.Add(Me.edTm_codtes)
    Me.fmContratti.Controls.Add(Me.lbEt_orprom)
    Me.fmContratti.Controls.Add(Me.lbEt_codtes)
    Me.fmContratti.Controls.Add(Me.edTm_orpromo)
    Me.fmContratti.Controls.Add(Me.cmdCaricaContratti)
    Me.fmContratti.Controls.Add(Me.lbEt_codtes2)
    Me.fmContratti.Controls.Add(Me.lbEt_codtes3)
    Me.fmContratti.Controls.Add(Me.lbEt_codtes4)
    Me.fmContratti.Controls.Add(Me.lbEt_codtes5)
    Me.fmContratti.Controls.Add(Me.lbEt_codtes6)
    Me.fmContratti.Controls.Add(Me.edTm_codtes2)
    Me.fmContratti.Controls.Add(Me.edTm_codtes3)
    Me.fmContratti.Controls.Add(Me.edTm_codtes4)
    Me.fmContratti.Controls.Add(Me.edTm_codtes5)
    Me.fmContratti.Controls.Add(Me.lbXx_codtes6)
    Me.fmContratti.Controls.Add(Me.edTm_codtes6)
    Me.fmContratti.Controls.Add(Me.lbXx_codtes5)
    Me.fmContratti.Controls.Add(Me.lbXx_codtes)
    Me.fmContratti.Controls.Add(Me.lbXx_codtes4)
    Me.fmContratti.Controls.Add(Me.lbXx_codtes2)
    Me.fmContratti.Controls.Add(Me.lbXx_codtes3)
    Me.fmContratti.Location = New System.Drawing.Point(4, 4)
    Me.fmContratti.Name = "fmContratti"
    Me.fmContratti.Size = New System.Drawing.Size(456, 248)
    Me.fmContratti.Text = "CONTRATTI APPLICATI AL DOCUMENTO"
    Me.pnContrattiCmd.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnContrattiCmd.Controls.Add(Me.cmdCancContratto1)
    Me.pnContrattiCmd.Controls.Add(Me.cmdCancContratto2)
    Me.pnContrattiCmd.Controls.Add(Me.cmdCancContratto3)
    Me.pnContrattiCmd.Controls.Add(Me.cmdCancContratto4)
    Me.pnContrattiCmd.Controls.Add(Me.cmdCancContratto5)
    Me.pnContrattiCmd.Controls.Add(Me.cmdCancContratto6)
    Me.pnContrattiCmd.FreeLayout = True
    Me.pnContrattiCmd.Location = New System.Drawing.Point(411, 48)
    Me.pnContrattiCmd.Name = "pnContrattiCmd"
    Me.pnContrattiCmd.Size = New System.Drawing.Size(40, 140)
    Me.cmdCancContratto1.ImageOptions.Image = CType(resources.GetObject("cmdCancContratto1.ImageOptions.Image"), System.Drawing.Image)
    Me.cmdCancContratto1.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
    Me.cmdCancContratto1.Location = New System.Drawing.Point(0, 0)
    Me.cmdCancContratto1.Name = "cmdCancContratto1"
    Me.cmdCancContratto1.Size = New System.Drawing.Size(40, 20)
    Me.cmdCancContratto2.ImageOptions.Image = CType(resources.GetObject("cmdCancContratto2.ImageOptions.Image"), System.Drawing.Image)
    Me.cmdCancContratto2.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
    Me.cmdCancContratto2.Location = New System.Drawing.Point(0, 24)
    Me.cmdCancContratto2.Name = "cmdCancContratto2"
    Me.cmdCancContratto2.Size = New System.Drawing.Size(40, 20)
    Me.cmdCancContratto3.ImageOptions.Image = CType(resources.GetObject("cmdCancContratto3.ImageOptions.Image"), System.Drawing.Image)
    Me.cmdCancContratto3.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
    Me.cmdCancContratto3.Location = New System.Drawing.Point(0, 48)
    Me.cmdCancContratto3.Name = "cmdCancContratto3"
    Me.cmdCancContratto3.Size = New System.Drawing.Size(40, 20)
    Me.cmdCancContratto4.ImageOptions.Image = CType(resources.GetObject("cmdCancContratto4.ImageOptions.Image"), System.Drawing.Image)
    Me.cmdCancContratto4.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
    Me.cmdCancContratto4.Location = New System.Drawing.Point(0, 72)
    Me.cmdCancContratto4.Name = "cmdCancContratto4"
    Me.cmdCancContratto4.Size = New System.Drawing.Size(40, 20)
    Me.cmdCancContratto5.ImageOptions.Image = CType(resources.GetObject("cmdCancContratto5.ImageOptions.Image"), System.Drawing.Image)
    Me.cmdCancContratto5.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
    Me.cmdCancContratto5.Location = New System.Drawing.Point(0, 96)
    Me.cmdCancContratto5.Name = "cmdCancContratto5"
    Me.cmdCancContratto5.Size = New System.Drawing.Size(40, 20)
  End Sub

End Class
