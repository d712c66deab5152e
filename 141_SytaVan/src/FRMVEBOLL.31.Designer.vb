Imports SytaVan.CLDEvent
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_STATIC
Partial Class FRMVEBOLL
  Inherits FRM__CHIL

  'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
  'Può essere modificata in Progettazione Windows Form.  
  'Non modificarla nell'editor del codice.
  Private Sub InitializeComponentPart19()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEBOLL))
    Me.edEt_codcfam.EditValue = " "
    Me.edEt_codcfam.Location = New System.Drawing.Point(116, 24)
    Me.edEt_codcfam.Name = "edEt_codcfam"
    Me.edEt_codcfam.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_codcfam.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_codcfam.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_codcfam.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_codcfam.Properties.AutoHeight = False
    Me.edEt_codcfam.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_codcfam.Properties.MaxLength = 65536
    Me.edEt_codcfam.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_codcfam.Size = New System.Drawing.Size(104, 20)
    '
    'fmRitenute
    '
    Me.fmRitenute.AllowDrop = True
    Me.fmRitenute.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmRitenute.Appearance.Options.UseBackColor = True
    Me.fmRitenute.Controls.Add(Me.edEt_cdp)
    Me.fmRitenute.Controls.Add(Me.lbEt_cdp)
    Me.fmRitenute.Controls.Add(Me.edEt_basecdp)
    Me.fmRitenute.Controls.Add(Me.lbEt_basecdp)
    Me.fmRitenute.Controls.Add(Me.edEt_percdp)
    Me.fmRitenute.Controls.Add(Me.lbEt_percdp)
    Me.fmRitenute.Controls.Add(Me.lobNotaRit)
    Me.fmRitenute.Controls.Add(Me.lbEt_baserit)
    Me.fmRitenute.Controls.Add(Me.lbEt_compens)
    Me.fmRitenute.Controls.Add(Me.edEt_compens)
    Me.fmRitenute.Controls.Add(Me.edEt_baserit)
    Me.fmRitenute.Controls.Add(Me.lbEt_perenas)
    Me.fmRitenute.Controls.Add(Me.edEt_perenas)
    Me.fmRitenute.Controls.Add(Me.lbEt_percomp)
    Me.fmRitenute.Controls.Add(Me.edEt_percomp)
    Me.fmRitenute.Controls.Add(Me.lbEt_perrite)
    Me.fmRitenute.Controls.Add(Me.edEt_perrite)
    Me.fmRitenute.Controls.Add(Me.edEt_annoc)
    Me.fmRitenute.Controls.Add(Me.lbEt_annoc)
    Me.fmRitenute.Controls.Add(Me.edEt_codrtac)
    Me.fmRitenute.Controls.Add(Me.lbXx_codrtac)
    Me.fmRitenute.Controls.Add(Me.lbEt_codrtac)
    Me.fmRitenute.Location = New System.Drawing.Point(4, 2340)
    Me.fmRitenute.Margin = New System.Windows.Forms.Padding(4)
    Me.fmRitenute.Name = "fmRitenute"
    Me.fmRitenute.Size = New System.Drawing.Size(456, 456)
    Me.fmRitenute.Text = "RITENUTA"
    Me.fmRitenute.Tile = True
    Me.fmRitenute.TileIndex = 7
    '
    'edEt_cdp
    '
    Me.edEt_cdp.EditValue = "0"
    Me.edEt_cdp.Enabled = False
    Me.edEt_cdp.Location = New System.Drawing.Point(144, 240)
    Me.edEt_cdp.Name = "edEt_cdp"
    Me.edEt_cdp.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_cdp.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_cdp.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_cdp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_cdp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_cdp.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_cdp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_cdp.Properties.MaxLength = 65536
    Me.edEt_cdp.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_cdp.Size = New System.Drawing.Size(72, 20)
    '
    'lbEt_cdp
    '
    Me.lbEt_cdp.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_cdp.Location = New System.Drawing.Point(4, 240)
    Me.lbEt_cdp.Name = "lbEt_cdp"
    Me.lbEt_cdp.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
    Me.lbEt_cdp.Size = New System.Drawing.Size(136, 20)
    Me.lbEt_cdp.Text = "Cassa di previdenza"
    Me.lbEt_cdp.UseMnemonic = False
    '
    'edEt_basecdp
    '
    Me.edEt_basecdp.Enabled = False
    Me.edEt_basecdp.Location = New System.Drawing.Point(144, 216)
    Me.edEt_basecdp.Name = "edEt_basecdp"
    Me.edEt_basecdp.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_basecdp.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_basecdp.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_basecdp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_basecdp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_basecdp.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_basecdp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_basecdp.Properties.MaxLength = 65536
    Me.edEt_basecdp.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_basecdp.Size = New System.Drawing.Size(72, 20)
    '
    'lbEt_basecdp
    '
    Me.lbEt_basecdp.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_basecdp.Location = New System.Drawing.Point(4, 216)
    Me.lbEt_basecdp.Name = "lbEt_basecdp"
    Me.lbEt_basecdp.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
    Me.lbEt_basecdp.Size = New System.Drawing.Size(136, 20)
    Me.lbEt_basecdp.Text = "Imponibile CDP"
    Me.lbEt_basecdp.UseMnemonic = False
    '
    'edEt_percdp
    '
    Me.edEt_percdp.Location = New System.Drawing.Point(144, 144)
    Me.edEt_percdp.Name = "edEt_percdp"
    Me.edEt_percdp.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_percdp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_percdp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_percdp.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_percdp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_percdp.Properties.MaxLength = 65536
    Me.edEt_percdp.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_percdp.Size = New System.Drawing.Size(72, 20)
    '
    'lbEt_percdp
    '
    Me.lbEt_percdp.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_percdp.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.lbEt_percdp.Location = New System.Drawing.Point(4, 144)
    Me.lbEt_percdp.Name = "lbEt_percdp"
    Me.lbEt_percdp.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
    Me.lbEt_percdp.Size = New System.Drawing.Size(136, 20)
    Me.lbEt_percdp.Text = "% Cassa di previdenza"
    Me.lbEt_percdp.UseMnemonic = False
    '
    'lobNotaRit
    '
    Me.lobNotaRit.BackColor = System.Drawing.Color.Transparent
    Me.lobNotaRit.Location = New System.Drawing.Point(220, 168)
    Me.lobNotaRit.Name = "lobNotaRit"
    Me.lobNotaRit.Size = New System.Drawing.Size(232, 44)
    Me.lobNotaRit.Text = "NB: nei DDT Ricevuti la ritenuta può venir compilata solo per resi da clienti per " &
    "Note accred. diff. emesse"
    Me.lobNotaRit.UseMnemonic = False
    '
    'lbEt_baserit
    '
    Me.lbEt_baserit.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_baserit.Location = New System.Drawing.Point(4, 192)
    Me.lbEt_baserit.Name = "lbEt_baserit"
    Me.lbEt_baserit.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
    Me.lbEt_baserit.Size = New System.Drawing.Size(136, 20)
    Me.lbEt_baserit.Text = "Imponibile ritenuta"
    Me.lbEt_baserit.UseMnemonic = False
    '
    'lbEt_compens
    '
    Me.lbEt_compens.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_compens.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.lbEt_compens.Location = New System.Drawing.Point(4, 168)
    Me.lbEt_compens.Name = "lbEt_compens"
    Me.lbEt_compens.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
    Me.lbEt_compens.Size = New System.Drawing.Size(136, 20)
    Me.lbEt_compens.Text = "Compenso totale"
    Me.lbEt_compens.UseMnemonic = False
    '
    'edEt_compens
    '
    Me.edEt_compens.Enabled = False
    Me.edEt_compens.Location = New System.Drawing.Point(144, 168)
    Me.edEt_compens.Name = "edEt_compens"
    Me.edEt_compens.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_compens.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_compens.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_compens.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_compens.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_compens.Properties.MaxLength = 65536
    Me.edEt_compens.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_compens.Size = New System.Drawing.Size(72, 20)
    '
    'edEt_baserit
    '
    Me.edEt_baserit.Enabled = False
    Me.edEt_baserit.Location = New System.Drawing.Point(144, 192)
    Me.edEt_baserit.Name = "edEt_baserit"
    Me.edEt_baserit.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_baserit.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_baserit.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_baserit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_baserit.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_baserit.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_baserit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_baserit.Properties.MaxLength = 65536
    Me.edEt_baserit.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_baserit.Size = New System.Drawing.Size(72, 20)
    '
    'lbEt_perenas
    '
    Me.lbEt_perenas.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_perenas.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.lbEt_perenas.Location = New System.Drawing.Point(4, 120)
    Me.lbEt_perenas.Name = "lbEt_perenas"
    Me.lbEt_perenas.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
    Me.lbEt_perenas.Size = New System.Drawing.Size(136, 20)
    Me.lbEt_perenas.Text = "% Enasarco/altri pr."
    Me.lbEt_perenas.UseMnemonic = False
    '
    'edEt_perenas
    '
    Me.edEt_perenas.Location = New System.Drawing.Point(144, 120)
    Me.edEt_perenas.Name = "edEt_perenas"
    Me.edEt_perenas.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_perenas.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_perenas.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_perenas.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_perenas.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_perenas.Properties.MaxLength = 65536
    Me.edEt_perenas.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_perenas.Size = New System.Drawing.Size(72, 20)
    '
    'lbEt_percomp
    '
    Me.lbEt_percomp.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_percomp.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.lbEt_percomp.Location = New System.Drawing.Point(4, 72)
    Me.lbEt_percomp.Name = "lbEt_percomp"
    Me.lbEt_percomp.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
    Me.lbEt_percomp.Size = New System.Drawing.Size(136, 20)
    Me.lbEt_percomp.Text = "% compenso"
    Me.lbEt_percomp.UseMnemonic = False
    '
    'edEt_percomp
    '
    Me.edEt_percomp.Location = New System.Drawing.Point(144, 72)
    Me.edEt_percomp.Name = "edEt_percomp"
    Me.edEt_percomp.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_percomp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_percomp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_percomp.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_percomp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_percomp.Properties.MaxLength = 65536
    Me.edEt_percomp.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_percomp.Size = New System.Drawing.Size(72, 20)
    '
    'lbEt_perrite
    '
    Me.lbEt_perrite.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_perrite.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.lbEt_perrite.Location = New System.Drawing.Point(4, 96)
    Me.lbEt_perrite.Name = "lbEt_perrite"
    Me.lbEt_perrite.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
    Me.lbEt_perrite.Size = New System.Drawing.Size(136, 20)
    Me.lbEt_perrite.Text = "% ritenuta"
    Me.lbEt_perrite.UseMnemonic = False
    '
    'edEt_perrite
    '
    Me.edEt_perrite.Location = New System.Drawing.Point(144, 96)
    Me.edEt_perrite.Name = "edEt_perrite"
    Me.edEt_perrite.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_perrite.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_perrite.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_perrite.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_perrite.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_perrite.Properties.MaxLength = 65536
    Me.edEt_perrite.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_perrite.Size = New System.Drawing.Size(72, 20)
    '
    'edEt_annoc
    '
    Me.edEt_annoc.Location = New System.Drawing.Point(144, 48)
    Me.edEt_annoc.Name = "edEt_annoc"
    Me.edEt_annoc.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_annoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_annoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_annoc.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_annoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_annoc.Properties.MaxLength = 65536
    Me.edEt_annoc.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_annoc.Size = New System.Drawing.Size(72, 20)
    '
    'lbEt_annoc
    '
    Me.lbEt_annoc.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_annoc.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.lbEt_annoc.Location = New System.Drawing.Point(4, 48)
    Me.lbEt_annoc.Name = "lbEt_annoc"
    Me.lbEt_annoc.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
    Me.lbEt_annoc.Size = New System.Drawing.Size(136, 20)
    Me.lbEt_annoc.Text = "Anno compet. certificaz."
    Me.lbEt_annoc.UseMnemonic = False
    '
    'edEt_codrtac
    '
    Me.edEt_codrtac.Location = New System.Drawing.Point(144, 24)
    Me.edEt_codrtac.Name = "edEt_codrtac"
    Me.edEt_codrtac.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_codrtac.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_codrtac.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_codrtac.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_codrtac.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_codrtac.Properties.MaxLength = 65536
    Me.edEt_codrtac.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_codrtac.Size = New System.Drawing.Size(72, 20)
    '
    'lbXx_codrtac
    '
    Me.lbXx_codrtac.AutoEllipsis = True
    Me.lbXx_codrtac.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_codrtac.Location = New System.Drawing.Point(220, 24)
    Me.lbXx_codrtac.Name = "lbXx_codrtac"
    Me.lbXx_codrtac.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.FlatVisible
    Me.lbXx_codrtac.Size = New System.Drawing.Size(232, 20)
    Me.lbXx_codrtac.UseMnemonic = False
    '
    'lbEt_codrtac
    '
    Me.lbEt_codrtac.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_codrtac.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.lbEt_codrtac.Location = New System.Drawing.Point(4, 24)
    Me.lbEt_codrtac.Name = "lbEt_codrtac"
    Me.lbEt_codrtac.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
    Me.lbEt_codrtac.Size = New System.Drawing.Size(136, 20)
    Me.lbEt_codrtac.Text = "Tipo ass. riten. acconto"
    Me.lbEt_codrtac.UseMnemonic = False
    '
    'fmOSS
    '
    Me.fmOSS.AllowDrop = True
    Me.fmOSS.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmOSS.Appearance.Options.UseBackColor = True
    Me.fmOSS.Controls.Add(Me.edEt_aliqest)
    Me.fmOSS.Controls.Add(Me.lbEt_aliqest)
    Me.fmOSS.Location = New System.Drawing.Point(4, 2804)
    Me.fmOSS.Margin = New System.Windows.Forms.Padding(4)
    Me.fmOSS.Name = "fmOSS"
    Me.fmOSS.Size = New System.Drawing.Size(224, 248)
    Me.fmOSS.Text = "DATI OSS/IOSS"
    Me.fmOSS.Tile = True
    Me.fmOSS.TileIndex = 8
    '
    'edEt_aliqest
    '
    Me.edEt_aliqest.Location = New System.Drawing.Point(144, 24)
    Me.edEt_aliqest.Name = "edEt_aliqest"
    Me.edEt_aliqest.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_aliqest.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_aliqest.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_aliqest.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_aliqest.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_aliqest.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_aliqest.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_aliqest.Properties.MaxLength = 65536
    Me.edEt_aliqest.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_aliqest.Size = New System.Drawing.Size(72, 20)
    '
    'lbEt_aliqest
    '
    Me.lbEt_aliqest.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_aliqest.Location = New System.Drawing.Point(4, 24)
    Me.lbEt_aliqest.Name = "lbEt_aliqest"
    Me.lbEt_aliqest.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
    Me.lbEt_aliqest.Size = New System.Drawing.Size(136, 20)
    Me.lbEt_aliqest.Text = "Aliquota estera ordin."
    Me.lbEt_aliqest.UseMnemonic = False
    '
    'fmIcy
    '
    Me.fmIcy.AllowDrop = True
    Me.fmIcy.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmIcy.Appearance.Options.UseBackColor = True
    Me.fmIcy.Controls.Add(Me.edXx_iytipo)
    Me.fmIcy.Controls.Add(Me.edEt_iycodditt)
    Me.fmIcy.Controls.Add(Me.cbEt_iystato)
    Me.fmIcy.Controls.Add(Me.edEt_iyanno)
    Me.fmIcy.Controls.Add(Me.edEt_iyserie)
    Me.fmIcy.Controls.Add(Me.edEt_iynumero)
    Me.fmIcy.Controls.Add(Me.lbEt_iyserie)
    Me.fmIcy.Controls.Add(Me.lbEt_iynumero)
    Me.fmIcy.Controls.Add(Me.lbEt_iyanno)
    Me.fmIcy.Controls.Add(Me.lbEt_iystato)
    Me.fmIcy.Controls.Add(Me.lbEt_iytipo)
    Me.fmIcy.Controls.Add(Me.lbEt_iycodditt)
    Me.fmIcy.Location = New System.Drawing.Point(4, 3060)
    Me.fmIcy.Margin = New System.Windows.Forms.Padding(4)
    Me.fmIcy.Name = "fmIcy"
    Me.fmIcy.Size = New System.Drawing.Size(456, 376)
    Me.fmIcy.Text = "INTERCOMPANY"
    Me.fmIcy.Tile = True
    Me.fmIcy.TileIndex = 9
    '
    'edXx_iytipo
    '
    Me.edXx_iytipo.EditValue = " "
    Me.edXx_iytipo.Enabled = False
    Me.edXx_iytipo.Location = New System.Drawing.Point(240, 72)
    Me.edXx_iytipo.Name = "edXx_iytipo"
    Me.edXx_iytipo.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edXx_iytipo.Properties.Appearance.Options.UseBackColor = True
    Me.edXx_iytipo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edXx_iytipo.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edXx_iytipo.Properties.AutoHeight = False
    Me.edXx_iytipo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edXx_iytipo.Properties.MaxLength = 65536
    Me.edXx_iytipo.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edXx_iytipo.Size = New System.Drawing.Size(164, 20)
    '
    'edEt_iycodditt
    '
    Me.edEt_iycodditt.EditValue = " "
    Me.edEt_iycodditt.Enabled = False
    Me.edEt_iycodditt.Location = New System.Drawing.Point(240, 48)
    Me.edEt_iycodditt.Name = "edEt_iycodditt"
    Me.edEt_iycodditt.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_iycodditt.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_iycodditt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_iycodditt.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_iycodditt.Properties.AutoHeight = False
    Me.edEt_iycodditt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_iycodditt.Properties.MaxLength = 65536
    Me.edEt_iycodditt.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_iycodditt.Size = New System.Drawing.Size(164, 20)
    '
    'cbEt_iystato
    '
    Me.cbEt_iystato.Location = New System.Drawing.Point(240, 24)
    Me.cbEt_iystato.Name = "cbEt_iystato"
    Me.cbEt_iystato.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.cbEt_iystato.Properties.Appearance.Options.UseBackColor = True
    Me.cbEt_iystato.Properties.AutoHeight = False
    Me.cbEt_iystato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.cbEt_iystato.Properties.DropDownRows = 30
    Me.cbEt_iystato.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
    Me.cbEt_iystato.Size = New System.Drawing.Size(164, 20)
    '
    'edEt_iyanno
    '
    Me.edEt_iyanno.EditValue = "0"
    Me.edEt_iyanno.Enabled = False
    Me.edEt_iyanno.Location = New System.Drawing.Point(240, 96)
    Me.edEt_iyanno.Name = "edEt_iyanno"
    Me.edEt_iyanno.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_iyanno.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_iyanno.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_iyanno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_iyanno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_iyanno.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_iyanno.Properties.AutoHeight = False
    Me.edEt_iyanno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_iyanno.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_iyanno.Size = New System.Drawing.Size(44, 20)
    '
    'edEt_iyserie
    '
    Me.edEt_iyserie.EditValue = " "
    Me.edEt_iyserie.Enabled = False
    Me.edEt_iyserie.Location = New System.Drawing.Point(240, 120)
    Me.edEt_iyserie.Name = "edEt_iyserie"
    Me.edEt_iyserie.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_iyserie.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_iyserie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_iyserie.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_iyserie.Properties.AutoHeight = False
    Me.edEt_iyserie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_iyserie.Properties.MaxLength = 65536
    Me.edEt_iyserie.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_iyserie.Size = New System.Drawing.Size(44, 20)
    '
    'edEt_iynumero
    '
    Me.edEt_iynumero.EditValue = "0"
    Me.edEt_iynumero.Enabled = False
    Me.edEt_iynumero.Location = New System.Drawing.Point(240, 144)
    Me.edEt_iynumero.Name = "edEt_iynumero"
    Me.edEt_iynumero.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_iynumero.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_iynumero.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_iynumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_iynumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_iynumero.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_iynumero.Properties.AutoHeight = False
    Me.edEt_iynumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_iynumero.Properties.MaxLength = 65536
    Me.edEt_iynumero.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_iynumero.Size = New System.Drawing.Size(88, 20)
    '
    'lbEt_iyserie
    '
    Me.lbEt_iyserie.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_iyserie.Location = New System.Drawing.Point(4, 120)
    Me.lbEt_iyserie.Name = "lbEt_iyserie"
    Me.lbEt_iyserie.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
    Me.lbEt_iyserie.Size = New System.Drawing.Size(232, 20)
    Me.lbEt_iyserie.Text = "Serie documento di origine/destinazione"
    Me.lbEt_iyserie.UseMnemonic = False
    '
    'lbEt_iynumero
    '
    Me.lbEt_iynumero.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_iynumero.Location = New System.Drawing.Point(4, 144)
    Me.lbEt_iynumero.Name = "lbEt_iynumero"
    Me.lbEt_iynumero.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
    Me.lbEt_iynumero.Size = New System.Drawing.Size(232, 20)
    Me.lbEt_iynumero.Text = "Numero documento di origine/destinazione"
    Me.lbEt_iynumero.UseMnemonic = False
    '
    'lbEt_iyanno
    '
    Me.lbEt_iyanno.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_iyanno.Location = New System.Drawing.Point(4, 96)
    Me.lbEt_iyanno.Name = "lbEt_iyanno"
    Me.lbEt_iyanno.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
    Me.lbEt_iyanno.Size = New System.Drawing.Size(232, 20)
    Me.lbEt_iyanno.Text = "Anno documento di origine/destinazione"
    Me.lbEt_iyanno.UseMnemonic = False
    '
    'lbEt_iystato
    '
    Me.lbEt_iystato.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_iystato.Location = New System.Drawing.Point(4, 24)
    Me.lbEt_iystato.Margin = New System.Windows.Forms.Padding(2)
    Me.lbEt_iystato.Name = "lbEt_iystato"
    Me.lbEt_iystato.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
    Me.lbEt_iystato.Size = New System.Drawing.Size(232, 20)
    Me.lbEt_iystato.Text = "Status documento"
    Me.lbEt_iystato.UseMnemonic = False
    '
    'lbEt_iytipo
    '
    Me.lbEt_iytipo.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_iytipo.Location = New System.Drawing.Point(4, 72)
    Me.lbEt_iytipo.Margin = New System.Windows.Forms.Padding(2)
    Me.lbEt_iytipo.Name = "lbEt_iytipo"
    Me.lbEt_iytipo.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
    Me.lbEt_iytipo.Size = New System.Drawing.Size(232, 20)
    Me.lbEt_iytipo.Text = "Tipo documento di origine/destinazione"
    Me.lbEt_iytipo.UseMnemonic = False
    '
    'lbEt_iycodditt
    '
    Me.lbEt_iycodditt.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_iycodditt.Location = New System.Drawing.Point(4, 48)
    Me.lbEt_iycodditt.Margin = New System.Windows.Forms.Padding(2)
    Me.lbEt_iycodditt.Name = "lbEt_iycodditt"
    Me.lbEt_iycodditt.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
    Me.lbEt_iycodditt.Size = New System.Drawing.Size(232, 20)
    Me.lbEt_iycodditt.Text = "Ditta di origine/destinazione"
    Me.lbEt_iycodditt.UseMnemonic = False
    '
    'TabPage4
    '
    Me.TabPage4.AllowDrop = True
    Me.TabPage4.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
    Me.TabPage4.Appearance.Header.Options.UseFont = True
    Me.TabPage4.Controls.Add(Me.flVarie)
    Me.TabPage4.Enable = True
    Me.TabPage4.Name = "TabPage4"
    Me.TabPage4.Size = New System.Drawing.Size(598, 364)
    Me.TabPage4.Text = "&4- Varie"
    '
    'flVarie
    '
    Me.flVarie.AllowDrop = True
    Me.flVarie.AutoScroll = True
    Me.flVarie.Controls.Add(Me.pnVarie1)
    Me.flVarie.Controls.Add(Me.fmDocAcconto)
    Me.flVarie.Controls.Add(Me.fmFatturato)
    Me.flVarie.Controls.Add(Me.fmContabilizzato)
    Me.flVarie.Controls.Add(Me.fmDocRiemesso)
    Me.flVarie.Controls.Add(Me.fmInizioTrasporto)
    Me.flVarie.Controls.Add(Me.fmDichiarazioni)
    Me.flVarie.Controls.Add(Me.pnVarie3)
    Me.flVarie.Controls.Add(Me.fmGPV)
    Me.flVarie.Controls.Add(Me.fmRifFattProforma)
    Me.flVarie.Controls.Add(Me.fmScontrino)
    Me.flVarie.Dock = System.Windows.Forms.DockStyle.Fill
    Me.flVarie.Location = New System.Drawing.Point(0, 0)
    Me.flVarie.Name = "flVarie"
    Me.flVarie.Size = New System.Drawing.Size(598, 364)
    Me.flVarie.TabIndex = 133
    '
    'pnVarie1
    '
    Me.pnVarie1.AllowDrop = True
    Me.pnVarie1.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnVarie1.Appearance.Options.UseBackColor = True
    Me.pnVarie1.Controls.Add(Me.ckEt_flusaacc)
    Me.pnVarie1.Controls.Add(Me.ckEt_flelvuo)
    Me.pnVarie1.Controls.Add(Me.ckEt_fleleff)
    Me.pnVarie1.Controls.Add(Me.lbEt_codchia)
    Me.pnVarie1.Controls.Add(Me.ckXx_przbol)
    Me.pnVarie1.Controls.Add(Me.lbEt_codattc)
    Me.pnVarie1.Controls.Add(Me.lbEt_vistato)
    Me.pnVarie1.Controls.Add(Me.cbEt_vistato)
    Me.pnVarie1.Controls.Add(Me.edEt_rinnid)
    Me.pnVarie1.Controls.Add(Me.edEt_idpick)
    Me.pnVarie1.Controls.Add(Me.edEt_codchia)
    Me.pnVarie1.Controls.Add(Me.lbEt_numcontr)
    Me.pnVarie1.Controls.Add(Me.lbEt_idpick)
    Me.pnVarie1.Controls.Add(Me.edEt_codattc)
    Me.pnVarie1.Controls.Add(Me.lbEt_rinnid)
    Me.pnVarie1.Controls.Add(Me.edEt_numcontr)
    Me.pnVarie1.Location = New System.Drawing.Point(4, 4)
    Me.pnVarie1.Margin = New System.Windows.Forms.Padding(4)
    Me.pnVarie1.Name = "pnVarie1"
    Me.pnVarie1.Size = New System.Drawing.Size(456, 248)
    Me.pnVarie1.Text = "VARIE"
    Me.pnVarie1.Tile = True
    Me.pnVarie1.TileIndex = 0
    '
    'ckEt_flusaacc
    '
    Me.ckEt_flusaacc.Location = New System.Drawing.Point(224, 168)
    Me.ckEt_flusaacc.Name = "ckEt_flusaacc"
    Me.ckEt_flusaacc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckEt_flusaacc.Properties.Appearance.Options.UseBackColor = True
    Me.ckEt_flusaacc.Properties.AutoHeight = False
    Me.ckEt_flusaacc.Properties.Caption = "Privilegia materiale accantonato"
    Me.ckEt_flusaacc.Properties.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
    Me.ckEt_flusaacc.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_flusaacc.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
    Me.ckEt_flusaacc.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_flusaacc.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
    Me.ckEt_flusaacc.Size = New System.Drawing.Size(216, 20)
    '
    'ckEt_flelvuo
    '
    Me.ckEt_flelvuo.Enabled = False
    Me.ckEt_flelvuo.Location = New System.Drawing.Point(4, 216)
    Me.ckEt_flelvuo.Name = "ckEt_flelvuo"
    Me.ckEt_flelvuo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckEt_flelvuo.Properties.Appearance.Options.UseBackColor = True
    Me.ckEt_flelvuo.Properties.AutoHeight = False
    Me.ckEt_flelvuo.Properties.Caption = "Generato storno stanziamento"
    Me.ckEt_flelvuo.Properties.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
    Me.ckEt_flelvuo.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_flelvuo.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
    Me.ckEt_flelvuo.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_flelvuo.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
    Me.ckEt_flelvuo.Size = New System.Drawing.Size(216, 20)
    '
    'ckEt_fleleff
    '
    Me.ckEt_fleleff.Enabled = False
    Me.ckEt_fleleff.Location = New System.Drawing.Point(4, 192)
    Me.ckEt_fleleff.Name = "ckEt_fleleff"
    Me.ckEt_fleleff.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckEt_fleleff.Properties.Appearance.Options.UseBackColor = True
    Me.ckEt_fleleff.Properties.AutoHeight = False
    Me.ckEt_fleleff.Properties.Caption = "Generata registr. stanziamento"
    Me.ckEt_fleleff.Properties.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
    Me.ckEt_fleleff.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_fleleff.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
    Me.ckEt_fleleff.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_fleleff.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
    Me.ckEt_fleleff.Size = New System.Drawing.Size(216, 20)
    '
    'lbEt_codchia
    '
    Me.lbEt_codchia.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_codchia.Location = New System.Drawing.Point(4, 72)
    Me.lbEt_codchia.Name = "lbEt_codchia"
    Me.lbEt_codchia.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
  End Sub
End Class
