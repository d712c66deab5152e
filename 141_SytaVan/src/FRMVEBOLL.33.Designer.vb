Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.

    Private Sub InitializeComponentPart21()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEBOLL))
        Me.ckEt_salacceva.Location = New System.Drawing.Point(224, 24)
        Me.ckEt_salacceva.Name = "ckEt_salacceva"
        Me.ckEt_salacceva.NTSBordeStyle = NTSCheckBox.NTSBorderStyle.RecIncassato
        CType(Me.ckEt_salacceva.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.Transparent
        CType(Me.ckEt_salacceva.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.ckEt_salacceva.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.ckEt_salacceva.Properties.Caption = "Evaso"
        Me.ckEt_salacceva.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckEt_salacceva.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_salacceva.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.ckEt_salacceva.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_salacceva.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
        Me.ckEt_salacceva.Size = New System.Drawing.Size(72, 20)
        Me.fmFatturato.AllowDrop = True
        Me.fmFatturato.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmFatturato.Appearance.Options.UseBackColor = True
        Me.fmFatturato.Controls.Add(Me.NtsLabel3)
        Me.fmFatturato.Controls.Add(Me.NtsLabel2)
        Me.fmFatturato.Controls.Add(Me.edEt_datfat)
        Me.fmFatturato.Controls.Add(Me.edEt_annfat)
        Me.fmFatturato.Controls.Add(Me.edEt_alffat)
        Me.fmFatturato.Controls.Add(Me.edEt_numfat)
        Me.fmFatturato.Controls.Add(Me.NtsLabel1)
        Me.fmFatturato.Controls.Add(Me.ckEt_flfatt)
        Me.fmFatturato.Location = New System.Drawing.Point(4, 516)
        Me.fmFatturato.Margin = New System.Windows.Forms.Padding(4)
        Me.fmFatturato.Name = "fmFatturato"
        Me.fmFatturato.Size = New System.Drawing.Size(224, 120)
        Me.fmFatturato.Tile = True
        Me.fmFatturato.TileIndex = 2
        Me.NtsLabel3.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel3.Location = New System.Drawing.Point(4, 72)
        Me.NtsLabel3.Name = "NtsLabel3"
        Me.NtsLabel3.NTSBordeStyle = NTSLabel.NTSBorderStyle.RecIncassato
        Me.NtsLabel3.Size = New System.Drawing.Size(112, 20)
        Me.NtsLabel3.Text = "Data"
        Me.NtsLabel3.UseMnemonic = False
        Me.NtsLabel2.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel2.Location = New System.Drawing.Point(4, 48)
        Me.NtsLabel2.Name = "NtsLabel2"
        Me.NtsLabel2.NTSBordeStyle = NTSLabel.NTSBorderStyle.RecIncassato
        Me.NtsLabel2.Size = New System.Drawing.Size(112, 20)
        Me.NtsLabel2.Text = "Numero"
        Me.NtsLabel2.UseMnemonic = False
        Me.edEt_datfat.EditValue = "01/01/2008"
        Me.edEt_datfat.Enabled = False
        Me.edEt_datfat.Location = New System.Drawing.Point(120, 72)
        Me.edEt_datfat.Name = "edEt_datfat"
        CType(Me.edEt_datfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_datfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_datfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_datfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_datfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_datfat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_datfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_datfat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datfat.Size = New System.Drawing.Size(100, 20)
        Me.edEt_annfat.EditValue = "2008"
        Me.edEt_annfat.Enabled = False
        Me.edEt_annfat.Location = New System.Drawing.Point(120, 24)
        Me.edEt_annfat.Name = "edEt_annfat"
        CType(Me.edEt_annfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_annfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_annfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_annfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_annfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_annfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_annfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_annfat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_annfat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_annfat.Size = New System.Drawing.Size(48, 20)
        Me.edEt_alffat.EditValue = " "
        Me.edEt_alffat.Enabled = False
        Me.edEt_alffat.Location = New System.Drawing.Point(172, 24)
        Me.edEt_alffat.Name = "edEt_alffat"
        CType(Me.edEt_alffat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_alffat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_alffat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_alffat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_alffat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_alffat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_alffat.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_alffat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_alffat.Size = New System.Drawing.Size(48, 20)
        Me.edEt_numfat.EditValue = "0"
        Me.edEt_numfat.Enabled = False
        Me.edEt_numfat.Location = New System.Drawing.Point(120, 48)
        Me.edEt_numfat.Name = "edEt_numfat"
        CType(Me.edEt_numfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_numfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_numfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_numfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_numfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_numfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_numfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_numfat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_numfat.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_numfat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_numfat.Size = New System.Drawing.Size(100, 20)
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Location = New System.Drawing.Point(4, 24)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.NTSBordeStyle = NTSLabel.NTSBorderStyle.RecIncassato
        Me.NtsLabel1.Size = New System.Drawing.Size(112, 20)
        Me.NtsLabel1.Text = "Anno / serie"
        Me.NtsLabel1.UseMnemonic = False
        Me.ckEt_flfatt.Enabled = False
        Me.ckEt_flfatt.Location = New System.Drawing.Point(4, 0)
        Me.ckEt_flfatt.Name = "ckEt_flfatt"
        CType(Me.ckEt_flfatt.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.Transparent
        CType(Me.ckEt_flfatt.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.ckEt_flfatt.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.ckEt_flfatt.Properties.Caption = "Documento fatturato"
        Me.ckEt_flfatt.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckEt_flfatt.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_flfatt.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.ckEt_flfatt.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_flfatt.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
        Me.ckEt_flfatt.Size = New System.Drawing.Size(216, 20)
        Me.fmContabilizzato.AllowDrop = True
        Me.fmContabilizzato.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmContabilizzato.Appearance.Options.UseBackColor = True
        Me.fmContabilizzato.Controls.Add(Me.edEt_alfpro)
        Me.fmContabilizzato.Controls.Add(Me.edEt_nregiva)
        Me.fmContabilizzato.Controls.Add(Me.lbet_nregiva)
        Me.fmContabilizzato.Controls.Add(Me.edEt_numprot)
        Me.fmContabilizzato.Controls.Add(Me.lbEt_datregef)
        Me.fmContabilizzato.Controls.Add(Me.lbEt_numregef)
        Me.fmContabilizzato.Controls.Add(Me.edEt_datregef)
        Me.fmContabilizzato.Controls.Add(Me.edEt_numregef)
        Me.fmContabilizzato.Controls.Add(Me.ckEt_flcont)
        Me.fmContabilizzato.Location = New System.Drawing.Point(236, 516)
        Me.fmContabilizzato.Margin = New System.Windows.Forms.Padding(4)
        Me.fmContabilizzato.Name = "fmContabilizzato"
        Me.fmContabilizzato.Size = New System.Drawing.Size(224, 120)
        Me.fmContabilizzato.Tile = True
        Me.fmContabilizzato.TileIndex = 3
        Me.edEt_alfpro.EditValue = " "
        Me.edEt_alfpro.Enabled = False
        Me.edEt_alfpro.Location = New System.Drawing.Point(148, 72)
        Me.edEt_alfpro.Name = "edEt_alfpro"
        CType(Me.edEt_alfpro.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_alfpro.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_alfpro.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_alfpro.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_alfpro.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_alfpro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_alfpro.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_alfpro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_alfpro.Size = New System.Drawing.Size(28, 20)
        Me.edEt_nregiva.EditValue = "0"
        Me.edEt_nregiva.Enabled = False
        Me.edEt_nregiva.Location = New System.Drawing.Point(120, 72)
        Me.edEt_nregiva.Name = "edEt_nregiva"
        CType(Me.edEt_nregiva.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_nregiva.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_nregiva.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_nregiva.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_nregiva.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_nregiva.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_nregiva.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_nregiva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_nregiva.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_nregiva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_nregiva.Size = New System.Drawing.Size(24, 20)
        Me.lbet_nregiva.BackColor = System.Drawing.Color.Transparent
        Me.lbet_nregiva.Location = New System.Drawing.Point(4, 72)
        Me.lbet_nregiva.Name = "lbet_nregiva"
        Me.lbet_nregiva.NTSBordeStyle = NTSLabel.NTSBorderStyle.RecIncassato
        Me.lbet_nregiva.Size = New System.Drawing.Size(112, 20)
        Me.lbet_nregiva.Text = "Reg. IVA/Ser./Prot"
        Me.lbet_nregiva.UseMnemonic = False
        Me.edEt_numprot.EditValue = "0"
        Me.edEt_numprot.Enabled = False
        Me.edEt_numprot.Location = New System.Drawing.Point(180, 72)
        Me.edEt_numprot.Name = "edEt_numprot"
        CType(Me.edEt_numprot.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_numprot.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_numprot.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_numprot.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_numprot.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_numprot.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_numprot.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_numprot.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_numprot.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_numprot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_numprot.Size = New System.Drawing.Size(40, 20)
        Me.lbEt_datregef.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_datregef.Location = New System.Drawing.Point(4, 24)
        Me.lbEt_datregef.Name = "lbEt_datregef"
        Me.lbEt_datregef.NTSBordeStyle = NTSLabel.NTSBorderStyle.RecIncassato
        Me.lbEt_datregef.Size = New System.Drawing.Size(112, 20)
        Me.lbEt_datregef.Text = "Data"
        Me.lbEt_datregef.UseMnemonic = False
        Me.lbEt_numregef.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_numregef.Location = New System.Drawing.Point(4, 48)
        Me.lbEt_numregef.Name = "lbEt_numregef"
        Me.lbEt_numregef.NTSBordeStyle = NTSLabel.NTSBorderStyle.RecIncassato
        Me.lbEt_numregef.Size = New System.Drawing.Size(112, 20)
        Me.lbEt_numregef.Text = "Numero"
        Me.lbEt_numregef.UseMnemonic = False
        Me.edEt_datregef.EditValue = "01/01/2008"
        Me.edEt_datregef.Enabled = False
        Me.edEt_datregef.Location = New System.Drawing.Point(120, 24)
        Me.edEt_datregef.Name = "edEt_datregef"
        CType(Me.edEt_datregef.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_datregef.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_datregef.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_datregef.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_datregef.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_datregef.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_datregef.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_datregef.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datregef.Size = New System.Drawing.Size(100, 20)
        Me.edEt_numregef.EditValue = "0"
        Me.edEt_numregef.Enabled = False
        Me.edEt_numregef.Location = New System.Drawing.Point(120, 48)
        Me.edEt_numregef.Name = "edEt_numregef"
        CType(Me.edEt_numregef.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_numregef.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_numregef.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_numregef.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_numregef.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_numregef.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_numregef.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_numregef.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_numregef.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_numregef.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_numregef.Size = New System.Drawing.Size(100, 20)
        Me.ckEt_flcont.Enabled = False
        Me.ckEt_flcont.Location = New System.Drawing.Point(4, 0)
        Me.ckEt_flcont.Name = "ckEt_flcont"
        CType(Me.ckEt_flcont.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.Transparent
        CType(Me.ckEt_flcont.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.ckEt_flcont.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.ckEt_flcont.Properties.Caption = "Documento contabilizzato"
        Me.ckEt_flcont.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckEt_flcont.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_flcont.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.ckEt_flcont.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_flcont.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
        Me.ckEt_flcont.Size = New System.Drawing.Size(216, 20)
        Me.fmDocRiemesso.AllowDrop = True
        Me.fmDocRiemesso.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDocRiemesso.Appearance.Options.UseBackColor = True
        Me.fmDocRiemesso.Controls.Add(Me.lbEt_totriemrfv)
        Me.fmDocRiemesso.Controls.Add(Me.edEt_totriemrfv)
        Me.fmDocRiemesso.Controls.Add(Me.edEt_totriemrf)
        Me.fmDocRiemesso.Controls.Add(Me.lbEt_totriemrf)
        Me.fmDocRiemesso.Controls.Add(Me.ckEt_salriemrf)
        Me.fmDocRiemesso.Location = New System.Drawing.Point(4, 644)
        Me.fmDocRiemesso.Margin = New System.Windows.Forms.Padding(4)
        Me.fmDocRiemesso.Name = "fmDocRiemesso"
        Me.fmDocRiemesso.Size = New System.Drawing.Size(224, 120)
        Me.fmDocRiemesso.Tile = True
        Me.fmDocRiemesso.TileIndex = 4
        Me.lbEt_totriemrfv.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_totriemrfv.Location = New System.Drawing.Point(4, 48)
        Me.lbEt_totriemrfv.Name = "lbEt_totriemrfv"
        Me.lbEt_totriemrfv.NTSBordeStyle = NTSLabel.NTSBorderStyle.RecIncassato
        Me.lbEt_totriemrfv.Size = New System.Drawing.Size(116, 20)
        Me.lbEt_totriemrfv.Text = "Tot. riemesso valuta"
        Me.lbEt_totriemrfv.UseMnemonic = False
        Me.edEt_totriemrfv.EditValue = "0"
        Me.edEt_totriemrfv.Enabled = False
        Me.edEt_totriemrfv.Location = New System.Drawing.Point(124, 48)
        Me.edEt_totriemrfv.Name = "edEt_totriemrfv"
        CType(Me.edEt_totriemrfv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_totriemrfv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_totriemrfv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_totriemrfv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_totriemrfv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_totriemrfv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_totriemrfv.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_totriemrfv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_totriemrfv.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_totriemrfv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totriemrfv.Size = New System.Drawing.Size(96, 20)
        Me.edEt_totriemrf.EditValue = "0"
        Me.edEt_totriemrf.Enabled = False
        Me.edEt_totriemrf.Location = New System.Drawing.Point(124, 24)
        Me.edEt_totriemrf.Name = "edEt_totriemrf"
        CType(Me.edEt_totriemrf.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_totriemrf.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_totriemrf.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_totriemrf.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_totriemrf.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_totriemrf.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_totriemrf.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_totriemrf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_totriemrf.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_totriemrf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totriemrf.Size = New System.Drawing.Size(96, 20)
        Me.lbEt_totriemrf.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_totriemrf.Location = New System.Drawing.Point(4, 24)
        Me.lbEt_totriemrf.Name = "lbEt_totriemrf"
        Me.lbEt_totriemrf.NTSBordeStyle = NTSLabel.NTSBorderStyle.RecIncassato
        Me.lbEt_totriemrf.Size = New System.Drawing.Size(116, 20)
        Me.lbEt_totriemrf.Text = "Tot. riemesso"
        Me.lbEt_totriemrf.UseMnemonic = False
        Me.ckEt_salriemrf.Enabled = False
        Me.ckEt_salriemrf.Location = New System.Drawing.Point(4, 0)
        Me.ckEt_salriemrf.Name = "ckEt_salriemrf"
        CType(Me.ckEt_salriemrf.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.Transparent
        CType(Me.ckEt_salriemrf.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.ckEt_salriemrf.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.ckEt_salriemrf.Properties.Caption = "Docum. completamente riemesso"
        Me.ckEt_salriemrf.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckEt_salriemrf.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_salriemrf.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.ckEt_salriemrf.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_salriemrf.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
        Me.ckEt_salriemrf.Size = New System.Drawing.Size(216, 20)
        Me.fmInizioTrasporto.AllowDrop = True
        Me.fmInizioTrasporto.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmInizioTrasporto.Appearance.Options.UseBackColor = True
        Me.fmInizioTrasporto.Controls.Add(Me.cbEt_statussped)
        Me.fmInizioTrasporto.Controls.Add(Me.lbEt_statussped)
        Me.fmInizioTrasporto.Controls.Add(Me.edEt_codviag)
        Me.fmInizioTrasporto.Controls.Add(Me.lbEt_codviag)
        Me.fmInizioTrasporto.Controls.Add(Me.edEt_oriniz)
        Me.fmInizioTrasporto.Controls.Add(Me.edEt_dtiniz)
        Me.fmInizioTrasporto.Controls.Add(Me.lbEt_oriniz)
        Me.fmInizioTrasporto.Controls.Add(Me.lbEt_dtiniz)
        Me.fmInizioTrasporto.Location = New System.Drawing.Point(236, 644)
        Me.fmInizioTrasporto.Margin = New System.Windows.Forms.Padding(4)
        Me.fmInizioTrasporto.Name = "fmInizioTrasporto"
        Me.fmInizioTrasporto.Size = New System.Drawing.Size(224, 120)
        Me.fmInizioTrasporto.Text = "INIZIO TRASPORTO"
        Me.fmInizioTrasporto.Tile = True
        Me.fmInizioTrasporto.TileIndex = 5
        Me.cbEt_statussped.Enabled = False
        Me.cbEt_statussped.Location = New System.Drawing.Point(120, 96)
        Me.cbEt_statussped.Name = "cbEt_statussped"
        CType(Me.cbEt_statussped.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.cbEt_statussped.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.cbEt_statussped.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        CType(Me.cbEt_statussped.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEt_statussped.Properties.DropDownRows = 30
        CType(Me.cbEt_statussped.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbEt_statussped.Size = New System.Drawing.Size(100, 20)
        Me.lbEt_statussped.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_statussped.Location = New System.Drawing.Point(4, 96)
        Me.lbEt_statussped.Name = "lbEt_statussped"
        Me.lbEt_statussped.NTSBordeStyle = NTSLabel.NTSBorderStyle.RecIncassato
        Me.lbEt_statussped.Size = New System.Drawing.Size(112, 20)
        Me.lbEt_statussped.Text = "Status spedizione"
        Me.lbEt_statussped.UseMnemonic = False
        Me.edEt_codviag.EditValue = "0"
        Me.edEt_codviag.Enabled = False
        Me.edEt_codviag.Location = New System.Drawing.Point(120, 72)
        Me.edEt_codviag.Name = "edEt_codviag"
        CType(Me.edEt_codviag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_codviag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_codviag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_codviag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_codviag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_codviag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_codviag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_codviag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_codviag.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_codviag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codviag.Size = New System.Drawing.Size(100, 20)
        Me.lbEt_codviag.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codviag.Location = New System.Drawing.Point(4, 72)
        Me.lbEt_codviag.Name = "lbEt_codviag"
        Me.lbEt_codviag.NTSBordeStyle = NTSLabel.NTSBorderStyle.RecIncassato
        Me.lbEt_codviag.Size = New System.Drawing.Size(112, 20)
        Me.lbEt_codviag.Text = "Cod. spedizione"
        Me.lbEt_codviag.UseMnemonic = False
        Me.edEt_oriniz.EditValue = "0"
        Me.edEt_oriniz.Location = New System.Drawing.Point(120, 48)
        Me.edEt_oriniz.Name = "edEt_oriniz"
        CType(Me.edEt_oriniz.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_oriniz.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_oriniz.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_oriniz.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_oriniz.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_oriniz.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_oriniz.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_oriniz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_oriniz.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_oriniz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_oriniz.Size = New System.Drawing.Size(100, 20)
        Me.edEt_dtiniz.EditValue = "01/01/2008"
        Me.edEt_dtiniz.Location = New System.Drawing.Point(120, 24)
        Me.edEt_dtiniz.Name = "edEt_dtiniz"
        CType(Me.edEt_dtiniz.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_dtiniz.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_dtiniz.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_dtiniz.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_dtiniz.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_dtiniz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_dtiniz.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_dtiniz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_dtiniz.Size = New System.Drawing.Size(100, 20)
        Me.lbEt_oriniz.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_oriniz.Location = New System.Drawing.Point(4, 48)
        Me.lbEt_oriniz.Name = "lbEt_oriniz"
        Me.lbEt_oriniz.NTSBordeStyle = NTSLabel.NTSBorderStyle.RecIncassato
        Me.lbEt_oriniz.Size = New System.Drawing.Size(112, 20)
        Me.lbEt_oriniz.Text = "Ora"
        Me.lbEt_oriniz.UseMnemonic = False
        Me.lbEt_dtiniz.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_dtiniz.Location = New System.Drawing.Point(4, 24)
        Me.lbEt_dtiniz.Name = "lbEt_dtiniz"
        Me.lbEt_dtiniz.NTSBordeStyle = NTSLabel.NTSBorderStyle.RecIncassato
        Me.lbEt_dtiniz.Size = New System.Drawing.Size(112, 20)
        Me.lbEt_dtiniz.Text = "Data"
        Me.lbEt_dtiniz.UseMnemonic = False
        Me.fmDichiarazioni.AllowDrop = True
        Me.fmDichiarazioni.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDichiarazioni.Appearance.Options.UseBackColor = True
        Me.fmDichiarazioni.Controls.Add(Me.edTm_di2importo)
        Me.fmDichiarazioni.Controls.Add(Me.lbTm_di2importo)
        Me.fmDichiarazioni.Controls.Add(Me.lbTm_di2numero)
        Me.fmDichiarazioni.Controls.Add(Me.edTm_di2anno)
        Me.fmDichiarazioni.Controls.Add(Me.edTm_di2numero)
        Me.fmDichiarazioni.Controls.Add(Me.lbTm_di2anno)
        Me.fmDichiarazioni.Controls.Add(Me.lbSecondaDichint)
        Me.fmDichiarazioni.Controls.Add(Me.edTm_diimporto)
        Me.fmDichiarazioni.Controls.Add(Me.lbTm_diimporto)
        Me.fmDichiarazioni.Controls.Add(Me.lbTm_dinumero)
        Me.fmDichiarazioni.Controls.Add(Me.edTm_dianno)
        Me.fmDichiarazioni.Controls.Add(Me.edTm_dinumero)
        Me.fmDichiarazioni.Controls.Add(Me.lbTm_dianno)
        Me.fmDichiarazioni.Location = New System.Drawing.Point(4, 772)
        Me.fmDichiarazioni.Margin = New System.Windows.Forms.Padding(4)
        Me.fmDichiarazioni.Name = "fmDichiarazioni"
        Me.fmDichiarazioni.Size = New System.Drawing.Size(224, 248)
        Me.fmDichiarazioni.Text = "DICHIARAZIONI D'INTENTO"
        Me.fmDichiarazioni.Tile = True
        Me.fmDichiarazioni.TileIndex = 6
        Me.edTm_di2importo.EditValue = "0"
        Me.edTm_di2importo.Enabled = False
        Me.edTm_di2importo.Location = New System.Drawing.Point(124, 192)
        Me.edTm_di2importo.Name = "edTm_di2importo"
        CType(Me.edTm_di2importo.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edTm_di2importo.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edTm_di2importo.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edTm_di2importo.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edTm_di2importo.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edTm_di2importo.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edTm_di2importo.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edTm_di2importo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_di2importo.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edTm_di2importo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_di2importo.Size = New System.Drawing.Size(96, 20)
        Me.lbTm_di2importo.BackColor = System.Drawing.Color.Transparent
        Me.lbTm_di2importo.Location = New System.Drawing.Point(4, 192)
        Me.lbTm_di2importo.Name = "lbTm_di2importo"
        Me.lbTm_di2importo.NTSBordeStyle = NTSLabel.NTSBorderStyle.RecIncassato
        Me.lbTm_di2importo.Size = New System.Drawing.Size(116, 20)
        Me.lbTm_di2importo.Text = "Importo"
        Me.lbTm_di2importo.UseMnemonic = False
        Me.lbTm_di2numero.BackColor = System.Drawing.Color.Transparent
        Me.lbTm_di2numero.Location = New System.Drawing.Point(4, 168)
        Me.lbTm_di2numero.Name = "lbTm_di2numero"
        Me.lbTm_di2numero.NTSBordeStyle = NTSLabel.NTSBorderStyle.RecIncassato
        Me.lbTm_di2numero.Size = New System.Drawing.Size(116, 20)
        Me.lbTm_di2numero.Text = "Numero"
        Me.lbTm_di2numero.UseMnemonic = False
        Me.edTm_di2anno.AllowDrop = True
        Me.edTm_di2anno.EditValue = "2008"
        Me.edTm_di2anno.Enabled = False
        Me.edTm_di2anno.Location = New System.Drawing.Point(124, 144)
        Me.edTm_di2anno.Name = "edTm_di2anno"
        CType(Me.edTm_di2anno.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edTm_di2anno.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edTm_di2anno.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edTm_di2anno.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edTm_di2anno.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edTm_di2anno.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edTm_di2anno.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edTm_di2anno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_di2anno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_di2anno.Size = New System.Drawing.Size(96, 20)
        Me.edTm_di2numero.EditValue = "0"
        Me.edTm_di2numero.Enabled = False
        Me.edTm_di2numero.Location = New System.Drawing.Point(124, 168)
        Me.edTm_di2numero.Name = "edTm_di2numero"
        CType(Me.edTm_di2numero.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edTm_di2numero.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edTm_di2numero.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edTm_di2numero.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edTm_di2numero.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edTm_di2numero.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edTm_di2numero.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edTm_di2numero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    End Sub

End Class
