Partial Class FRMVEBOLL
  Inherits FRM__CHIL

  'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
  'Può essere modificata in Progettazione Windows Form.  
  'Non modificarla nell'editor del codice.
  Private Sub InitializeComponentPart12()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEBOLL))
    Me.edFormulacol2.Name = "edFormulacol2"
    Me.edFormulacol2.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edFormulacol2.Properties.Appearance.Options.UseBackColor = True
    Me.edFormulacol2.Properties.Appearance.Options.UseTextOptions = True
    Me.edFormulacol2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edFormulacol2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edFormulacol2.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edFormulacol2.Properties.AutoHeight = False
    Me.edFormulacol2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edFormulacol2.Properties.MaxLength = 65536
    Me.edFormulacol2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edFormulacol2.Size = New System.Drawing.Size(108, 20)
    '
    'lbNomecol1
    '
    Me.lbNomecol1.BackColor = System.Drawing.Color.Transparent
    Me.lbNomecol1.Location = New System.Drawing.Point(4, 240)
    Me.lbNomecol1.Name = "lbNomecol1"
    Me.lbNomecol1.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle
    Me.lbNomecol1.Size = New System.Drawing.Size(72, 20)
    Me.lbNomecol1.Text = "C.calc.1"
    Me.lbNomecol1.UseMnemonic = False
    '
    'edFormulacol1
    '
    Me.edFormulacol1.EditValue = "0"
    Me.edFormulacol1.Enabled = False
    Me.edFormulacol1.Location = New System.Drawing.Point(80, 240)
    Me.edFormulacol1.Name = "edFormulacol1"
    Me.edFormulacol1.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edFormulacol1.Properties.Appearance.Options.UseBackColor = True
    Me.edFormulacol1.Properties.Appearance.Options.UseTextOptions = True
    Me.edFormulacol1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edFormulacol1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edFormulacol1.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edFormulacol1.Properties.AutoHeight = False
    Me.edFormulacol1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edFormulacol1.Properties.MaxLength = 65536
    Me.edFormulacol1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edFormulacol1.Size = New System.Drawing.Size(108, 20)
    '
    'lbInarr
    '
    Me.lbInarr.BackColor = System.Drawing.Color.Transparent
    Me.lbInarr.Location = New System.Drawing.Point(4, 216)
    Me.lbInarr.Name = "lbInarr"
    Me.lbInarr.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle
    Me.lbInarr.Size = New System.Drawing.Size(72, 20)
    Me.lbInarr.Text = "In arrivo"
    Me.lbInarr.UseMnemonic = False
    '
    'edInarr
    '
    Me.edInarr.EditValue = "0"
    Me.edInarr.Enabled = False
    Me.edInarr.Location = New System.Drawing.Point(80, 216)
    Me.edInarr.Name = "edInarr"
    Me.edInarr.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edInarr.Properties.Appearance.Options.UseBackColor = True
    Me.edInarr.Properties.Appearance.Options.UseTextOptions = True
    Me.edInarr.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edInarr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edInarr.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edInarr.Properties.AutoHeight = False
    Me.edInarr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edInarr.Properties.MaxLength = 65536
    Me.edInarr.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edInarr.Size = New System.Drawing.Size(108, 20)
    '
    'lbEsistenza
    '
    Me.lbEsistenza.BackColor = System.Drawing.Color.Transparent
    Me.lbEsistenza.Location = New System.Drawing.Point(4, 192)
    Me.lbEsistenza.Name = "lbEsistenza"
    Me.lbEsistenza.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle
    Me.lbEsistenza.Size = New System.Drawing.Size(72, 20)
    Me.lbEsistenza.Text = "Esistenza"
    Me.lbEsistenza.UseMnemonic = False
    '
    'edEsistenza
    '
    Me.edEsistenza.EditValue = "0"
    Me.edEsistenza.Enabled = False
    Me.edEsistenza.Location = New System.Drawing.Point(80, 192)
    Me.edEsistenza.Name = "edEsistenza"
    Me.edEsistenza.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEsistenza.Properties.Appearance.Options.UseBackColor = True
    Me.edEsistenza.Properties.Appearance.Options.UseTextOptions = True
    Me.edEsistenza.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEsistenza.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEsistenza.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEsistenza.Properties.AutoHeight = False
    Me.edEsistenza.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEsistenza.Properties.MaxLength = 65536
    Me.edEsistenza.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEsistenza.Size = New System.Drawing.Size(108, 20)
    '
    'lbPreList
    '
    Me.lbPreList.BackColor = System.Drawing.Color.Transparent
    Me.lbPreList.Location = New System.Drawing.Point(4, 24)
    Me.lbPreList.Name = "lbPreList"
    Me.lbPreList.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle
    Me.lbPreList.Size = New System.Drawing.Size(72, 20)
    Me.lbPreList.Text = "Listino"
    Me.lbPreList.UseMnemonic = False
    '
    'NtsLabel7
    '
    Me.NtsLabel7.BackColor = System.Drawing.Color.Transparent
    Me.NtsLabel7.Location = New System.Drawing.Point(4, 168)
    Me.NtsLabel7.Name = "NtsLabel7"
    Me.NtsLabel7.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle
    Me.NtsLabel7.Size = New System.Drawing.Size(72, 20)
    Me.NtsLabel7.Text = "Ordinato"
    Me.NtsLabel7.UseMnemonic = False
    '
    'lbDispon
    '
    Me.lbDispon.BackColor = System.Drawing.Color.Transparent
    Me.lbDispon.Location = New System.Drawing.Point(4, 96)
    Me.lbDispon.Name = "lbDispon"
    Me.lbDispon.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle
    Me.lbDispon.Size = New System.Drawing.Size(72, 20)
    Me.lbDispon.Text = "Disponib."
    Me.lbDispon.UseMnemonic = False
    '
    'NtsLabel5
    '
    Me.NtsLabel5.BackColor = System.Drawing.Color.Transparent
    Me.NtsLabel5.Location = New System.Drawing.Point(4, 120)
    Me.NtsLabel5.Name = "NtsLabel5"
    Me.NtsLabel5.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle
    Me.NtsLabel5.Size = New System.Drawing.Size(72, 20)
    Me.NtsLabel5.Text = "Disp. netta"
    Me.NtsLabel5.UseMnemonic = False
    '
    'edDispon
    '
    Me.edDispon.EditValue = "0"
    Me.edDispon.Enabled = False
    Me.edDispon.Location = New System.Drawing.Point(80, 96)
    Me.edDispon.Name = "edDispon"
    Me.edDispon.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edDispon.Properties.Appearance.Options.UseBackColor = True
    Me.edDispon.Properties.Appearance.Options.UseTextOptions = True
    Me.edDispon.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edDispon.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edDispon.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edDispon.Properties.AutoHeight = False
    Me.edDispon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edDispon.Properties.MaxLength = 65536
    Me.edDispon.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edDispon.Size = New System.Drawing.Size(108, 20)
    '
    'NtsLabel4
    '
    Me.NtsLabel4.BackColor = System.Drawing.Color.Transparent
    Me.NtsLabel4.Location = New System.Drawing.Point(4, 48)
    Me.NtsLabel4.Name = "NtsLabel4"
    Me.NtsLabel4.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle
    Me.NtsLabel4.Size = New System.Drawing.Size(72, 20)
    Me.NtsLabel4.Text = "Ult. Costo"
    Me.NtsLabel4.UseMnemonic = False
    '
    'edDispNetta
    '
    Me.edDispNetta.EditValue = "0"
    Me.edDispNetta.Enabled = False
    Me.edDispNetta.Location = New System.Drawing.Point(80, 120)
    Me.edDispNetta.Name = "edDispNetta"
    Me.edDispNetta.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edDispNetta.Properties.Appearance.Options.UseBackColor = True
    Me.edDispNetta.Properties.Appearance.Options.UseTextOptions = True
    Me.edDispNetta.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edDispNetta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edDispNetta.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edDispNetta.Properties.AutoHeight = False
    Me.edDispNetta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edDispNetta.Properties.MaxLength = 65536
    Me.edDispNetta.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edDispNetta.Size = New System.Drawing.Size(108, 20)
    '
    'lbOrdinImpegn
    '
    Me.lbOrdinImpegn.BackColor = System.Drawing.Color.Transparent
    Me.lbOrdinImpegn.Location = New System.Drawing.Point(4, 144)
    Me.lbOrdinImpegn.Name = "lbOrdinImpegn"
    Me.lbOrdinImpegn.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle
    Me.lbOrdinImpegn.Size = New System.Drawing.Size(72, 20)
    Me.lbOrdinImpegn.Text = "Impegnato"
    Me.lbOrdinImpegn.UseMnemonic = False
    '
    'edPreList
    '
    Me.edPreList.EditValue = "0"
    Me.edPreList.Enabled = False
    Me.edPreList.Location = New System.Drawing.Point(80, 24)
    Me.edPreList.Name = "edPreList"
    Me.edPreList.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edPreList.Properties.Appearance.Options.UseBackColor = True
    Me.edPreList.Properties.Appearance.Options.UseTextOptions = True
    Me.edPreList.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edPreList.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edPreList.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edPreList.Properties.AutoHeight = False
    Me.edPreList.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edPreList.Properties.MaxLength = 65536
    Me.edPreList.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edPreList.Size = New System.Drawing.Size(108, 20)
    '
    'edOrdinato
    '
    Me.edOrdinato.EditValue = "0"
    Me.edOrdinato.Enabled = False
    Me.edOrdinato.Location = New System.Drawing.Point(80, 168)
    Me.edOrdinato.Name = "edOrdinato"
    Me.edOrdinato.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edOrdinato.Properties.Appearance.Options.UseBackColor = True
    Me.edOrdinato.Properties.Appearance.Options.UseTextOptions = True
    Me.edOrdinato.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edOrdinato.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edOrdinato.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edOrdinato.Properties.AutoHeight = False
    Me.edOrdinato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edOrdinato.Properties.MaxLength = 65536
    Me.edOrdinato.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edOrdinato.Size = New System.Drawing.Size(108, 20)
    '
    'edUltCost
    '
    Me.edUltCost.EditValue = "0"
    Me.edUltCost.Enabled = False
    Me.edUltCost.Location = New System.Drawing.Point(80, 48)
    Me.edUltCost.Name = "edUltCost"
    Me.edUltCost.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edUltCost.Properties.Appearance.Options.UseBackColor = True
    Me.edUltCost.Properties.Appearance.Options.UseTextOptions = True
    Me.edUltCost.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edUltCost.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edUltCost.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edUltCost.Properties.AutoHeight = False
    Me.edUltCost.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edUltCost.Properties.MaxLength = 65536
    Me.edUltCost.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edUltCost.Size = New System.Drawing.Size(108, 20)
    '
    'edImpegnato
    '
    Me.edImpegnato.EditValue = "0"
    Me.edImpegnato.Enabled = False
    Me.edImpegnato.Location = New System.Drawing.Point(80, 144)
    Me.edImpegnato.Name = "edImpegnato"
    Me.edImpegnato.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edImpegnato.Properties.Appearance.Options.UseBackColor = True
    Me.edImpegnato.Properties.Appearance.Options.UseTextOptions = True
    Me.edImpegnato.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edImpegnato.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edImpegnato.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edImpegnato.Properties.AutoHeight = False
    Me.edImpegnato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edImpegnato.Properties.MaxLength = 65536
    Me.edImpegnato.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edImpegnato.Size = New System.Drawing.Size(108, 20)
    '
    'edSconto
    '
    Me.edSconto.EditValue = "0"
    Me.edSconto.Enabled = False
    Me.edSconto.Location = New System.Drawing.Point(80, 72)
    Me.edSconto.Name = "edSconto"
    Me.edSconto.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edSconto.Properties.Appearance.Options.UseBackColor = True
    Me.edSconto.Properties.Appearance.Options.UseTextOptions = True
    Me.edSconto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edSconto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edSconto.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edSconto.Properties.AutoHeight = False
    Me.edSconto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edSconto.Properties.MaxLength = 65536
    Me.edSconto.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edSconto.Size = New System.Drawing.Size(108, 20)
    '
    'lbSconto
    '
    Me.lbSconto.BackColor = System.Drawing.Color.Transparent
    Me.lbSconto.Location = New System.Drawing.Point(4, 72)
    Me.lbSconto.Name = "lbSconto"
    Me.lbSconto.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle
    Me.lbSconto.Size = New System.Drawing.Size(72, 20)
    Me.lbSconto.Text = "Sc.Effettivo"
    Me.lbSconto.UseMnemonic = False
    '
    'TabPage1
    '
    Me.TabPage1.AllowDrop = True
    Me.TabPage1.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
    Me.TabPage1.Appearance.Header.Options.UseFont = True
    Me.TabPage1.Controls.Add(Me.flBoll)
    Me.TabPage1.Enable = True
    Me.TabPage1.Name = "TabPage1"
    Me.TabPage1.Size = New System.Drawing.Size(598, 364)
    Me.TabPage1.Text = "&1 - Testata"
    '
    'flBoll
    '
    Me.flBoll.AllowDrop = True
    Me.flBoll.AutoScroll = True
    Me.flBoll.Controls.Add(Me.fmDatiTesta1)
    Me.flBoll.Controls.Add(Me.fmStato)
    Me.flBoll.Controls.Add(Me.fmMagazzino)
    Me.flBoll.Controls.Add(Me.fmDatiTesta2)
    Me.flBoll.Controls.Add(Me.fmRiferimcg)
    Me.flBoll.Controls.Add(Me.fmCa)
    Me.flBoll.Controls.Add(Me.fmPa)
    Me.flBoll.Controls.Add(Me.fmBanca)
    Me.flBoll.Dock = System.Windows.Forms.DockStyle.Fill
    Me.flBoll.Location = New System.Drawing.Point(0, 0)
    Me.flBoll.Name = "flBoll"
    Me.flBoll.Size = New System.Drawing.Size(598, 364)
    Me.flBoll.TabIndex = 130
    '
    'fmDatiTesta1
    '
    Me.fmDatiTesta1.AllowDrop = True
    Me.fmDatiTesta1.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmDatiTesta1.Appearance.Options.UseBackColor = True
    Me.fmDatiTesta1.Controls.Add(Me.lbXx_contodest)
    Me.fmDatiTesta1.Controls.Add(Me.edEt_contodest)
    Me.fmDatiTesta1.Controls.Add(Me.lbEt_contodest)
    Me.fmDatiTesta1.Controls.Add(Me.lbXx_coddest)
    Me.fmDatiTesta1.Controls.Add(Me.lbEt_coddest)
    Me.fmDatiTesta1.Controls.Add(Me.edEt_coddest)
    Me.fmDatiTesta1.Controls.Add(Me.lbXx_tipobf)
    Me.fmDatiTesta1.Controls.Add(Me.lbEt_tipobf)
    Me.fmDatiTesta1.Controls.Add(Me.edEt_tipobf)
    Me.fmDatiTesta1.Controls.Add(Me.edEt_riferim)
    Me.fmDatiTesta1.Controls.Add(Me.lbEt_riferim)
    Me.fmDatiTesta1.Location = New System.Drawing.Point(4, 4)
    Me.fmDatiTesta1.Margin = New System.Windows.Forms.Padding(4)
    Me.fmDatiTesta1.Name = "fmDatiTesta1"
    Me.fmDatiTesta1.Size = New System.Drawing.Size(456, 248)
    Me.fmDatiTesta1.Text = "DATI PRINCIPALI"
    Me.fmDatiTesta1.Tile = True
    Me.fmDatiTesta1.TileIndex = 0
    '
    'lbXx_contodest
    '
    Me.lbXx_contodest.AutoEllipsis = True
    Me.lbXx_contodest.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_contodest.Location = New System.Drawing.Point(216, 24)
    Me.lbXx_contodest.Name = "lbXx_contodest"
    Me.lbXx_contodest.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle_With_Shadow
    Me.lbXx_contodest.Size = New System.Drawing.Size(236, 20)
    Me.lbXx_contodest.UseMnemonic = False
    '
    'edEt_contodest
    '
    Me.edEt_contodest.EditValue = "0"
    Me.edEt_contodest.Location = New System.Drawing.Point(128, 24)
    Me.edEt_contodest.Name = "edEt_contodest"
    Me.edEt_contodest.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_contodest.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_contodest.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_contodest.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_contodest.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_contodest.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_contodest.Properties.AutoHeight = False
    Me.edEt_contodest.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_contodest.Properties.MaxLength = 65536
    Me.edEt_contodest.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_contodest.Size = New System.Drawing.Size(84, 20)
    '
    'lbEt_contodest
    '
    Me.lbEt_contodest.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_contodest.Location = New System.Drawing.Point(4, 24)
    Me.lbEt_contodest.Name = "lbEt_contodest"
    Me.lbEt_contodest.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle
    Me.lbEt_contodest.Size = New System.Drawing.Size(136, 20)
    Me.lbEt_contodest.Text = "Conto destinazione"
    Me.lbEt_contodest.UseMnemonic = False
    '
    'lbXx_coddest
    '
    Me.lbXx_coddest.AutoEllipsis = True
    Me.lbXx_coddest.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_coddest.Location = New System.Drawing.Point(216, 48)
    Me.lbXx_coddest.Name = "lbXx_coddest"
    Me.lbXx_coddest.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle_With_Shadow
    Me.lbXx_coddest.Size = New System.Drawing.Size(236, 44)
    Me.lbXx_coddest.TextAlign = System.Drawing.ContentAlignment.TopLeft
    Me.lbXx_coddest.UseMnemonic = False
    '
    'lbEt_coddest
    '
    Me.lbEt_coddest.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_coddest.Location = New System.Drawing.Point(4, 48)
    Me.lbEt_coddest.Name = "lbEt_coddest"
    Me.lbEt_coddest.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle
    Me.lbEt_coddest.Size = New System.Drawing.Size(124, 20)
    Me.lbEt_coddest.Text = "Destinaz. diversa"
    Me.lbEt_coddest.UseMnemonic = False
    '
    'edEt_coddest
    '
    Me.edEt_coddest.EditValue = "0"
    Me.edEt_coddest.Location = New System.Drawing.Point(128, 48)
    Me.edEt_coddest.Name = "edEt_coddest"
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
    Me.edEt_coddest.Size = New System.Drawing.Size(84, 20)
    '
    'lbXx_tipobf
    '
    Me.lbXx_tipobf.AutoEllipsis = True
    Me.lbXx_tipobf.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_tipobf.Location = New System.Drawing.Point(216, 96)
    Me.lbXx_tipobf.Name = "lbXx_tipobf"
    Me.lbXx_tipobf.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle_With_Shadow
    Me.lbXx_tipobf.Size = New System.Drawing.Size(236, 20)
    Me.lbXx_tipobf.UseMnemonic = False
    '
    'lbEt_tipobf
    '
    Me.lbEt_tipobf.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_tipobf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbEt_tipobf.Location = New System.Drawing.Point(4, 96)
    Me.lbEt_tipobf.Name = "lbEt_tipobf"
    Me.lbEt_tipobf.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle
    Me.lbEt_tipobf.Size = New System.Drawing.Size(120, 20)
    Me.lbEt_tipobf.Text = "Tipo bolla/fattura"
    Me.lbEt_tipobf.UseMnemonic = False
    '
    'edEt_tipobf
    '
    Me.edEt_tipobf.EditValue = "0"
    Me.edEt_tipobf.Location = New System.Drawing.Point(128, 96)
    Me.edEt_tipobf.Name = "edEt_tipobf"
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
    Me.edEt_tipobf.Size = New System.Drawing.Size(84, 20)
    '
    'edEt_riferim
    '
    Me.edEt_riferim.EditValue = ""
    Me.edEt_riferim.Location = New System.Drawing.Point(128, 120)
    Me.edEt_riferim.Name = "edEt_riferim"
    Me.edEt_riferim.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_riferim.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_riferim.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_riferim.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_riferim.Properties.AutoHeight = False
    Me.edEt_riferim.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_riferim.Properties.MaxLength = 65536
    Me.edEt_riferim.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_riferim.Size = New System.Drawing.Size(324, 20)
    '
    'lbEt_riferim
    '
    Me.lbEt_riferim.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_riferim.Location = New System.Drawing.Point(4, 120)
    Me.lbEt_riferim.Name = "lbEt_riferim"
    Me.lbEt_riferim.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle
    Me.lbEt_riferim.Size = New System.Drawing.Size(120, 20)
    Me.lbEt_riferim.Text = "Riferimenti"
    Me.lbEt_riferim.UseMnemonic = False
    '
    'fmStato
    '
    Me.fmStato.AllowDrop = True
    Me.fmStato.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmStato.Appearance.Options.UseBackColor = True
    Me.fmStato.Controls.Add(Me.edEt_prioritario)
    Me.fmStato.Controls.Add(Me.lbEt_prioritario)
    Me.fmStato.Controls.Add(Me.ckXx_flmovsalini)
    Me.fmStato.Controls.Add(Me.lbEt_dtprevarr)
    Me.fmStato.Controls.Add(Me.edEt_dtprevarr)
    Me.fmStato.Controls.Add(Me.ckEt_arrivata)
    Me.fmStato.Controls.Add(Me.ckEt_proevasa)
    Me.fmStato.Controls.Add(Me.ckEt_scorpo)
    Me.fmStato.Controls.Add(Me.ckEt_proforma)
    Me.fmStato.Controls.Add(Me.ckEt_flevas)
    Me.fmStato.Controls.Add(Me.edEt_cambio)
    Me.fmStato.Controls.Add(Me.lbXx_valuta)
    Me.fmStato.Controls.Add(Me.lbEt_valuta)
    Me.fmStato.Controls.Add(Me.edEt_valuta)
    Me.fmStato.Location = New System.Drawing.Point(4, 260)
    Me.fmStato.Margin = New System.Windows.Forms.Padding(4)
    Me.fmStato.Name = "fmStato"
    Me.fmStato.Size = New System.Drawing.Size(456, 120)
    Me.fmStato.Text = "STATO / OPZIONI"
    Me.fmStato.Tile = True
    Me.fmStato.TileIndex = 1
    '
    'edEt_prioritario
    '
    Me.edEt_prioritario.EditValue = "0"
    Me.edEt_prioritario.Location = New System.Drawing.Point(384, 24)
    Me.edEt_prioritario.Name = "edEt_prioritario"
    Me.edEt_prioritario.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_prioritario.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_prioritario.Properties.Appearance.Options.UseTextOptions = True
    Me.edEt_prioritario.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edEt_prioritario.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_prioritario.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_prioritario.Properties.AutoHeight = False
    Me.edEt_prioritario.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_prioritario.Properties.MaxLength = 65536
    Me.edEt_prioritario.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_prioritario.Size = New System.Drawing.Size(68, 20)
    '
    'lbEt_prioritario
    '
    Me.lbEt_prioritario.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_prioritario.Location = New System.Drawing.Point(300, 24)
    Me.lbEt_prioritario.Name = "lbEt_prioritario"
    Me.lbEt_prioritario.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle
    Me.lbEt_prioritario.Size = New System.Drawing.Size(80, 20)
    Me.lbEt_prioritario.Text = "Priorità"
    Me.lbEt_prioritario.UseMnemonic = False
    '
    'ckXx_flmovsalini
    '
    Me.ckXx_flmovsalini.Enabled = False
    Me.ckXx_flmovsalini.Location = New System.Drawing.Point(300, 48)
    Me.ckXx_flmovsalini.Name = "ckXx_flmovsalini"
    Me.ckXx_flmovsalini.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckXx_flmovsalini.Properties.Appearance.Options.UseBackColor = True
    Me.ckXx_flmovsalini.Properties.AutoHeight = False
    Me.ckXx_flmovsalini.Properties.Caption = "Doc. saldo iniziale"
    Me.ckXx_flmovsalini.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
    Me.ckXx_flmovsalini.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckXx_flmovsalini.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
    Me.ckXx_flmovsalini.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckXx_flmovsalini.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
    Me.ckXx_flmovsalini.Size = New System.Drawing.Size(152, 20)
    '
    'lbEt_dtprevarr
    '
    Me.lbEt_dtprevarr.BackColor = System.Drawing.Color.Transparent
    Me.lbEt_dtprevarr.Location = New System.Drawing.Point(4, 72)
    Me.lbEt_dtprevarr.Name = "lbEt_dtprevarr"
    Me.lbEt_dtprevarr.NTSBordeStyle = NTSLabel.NTSBorderStyle.Rectangle
    Me.lbEt_dtprevarr.Size = New System.Drawing.Size(120, 20)
    Me.lbEt_dtprevarr.Text = "Data prevista arrivo"
    Me.lbEt_dtprevarr.UseMnemonic = False
    '
    'edEt_dtprevarr
    '
    Me.edEt_dtprevarr.EditValue = "23/12/2022"
    Me.edEt_dtprevarr.Location = New System.Drawing.Point(128, 72)
    Me.edEt_dtprevarr.Name = "edEt_dtprevarr"
    Me.edEt_dtprevarr.Properties.Appearance.BackColor = System.Drawing.Color.White
    Me.edEt_dtprevarr.Properties.Appearance.Options.UseBackColor = True
    Me.edEt_dtprevarr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edEt_dtprevarr.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edEt_dtprevarr.Properties.AutoHeight = False
    Me.edEt_dtprevarr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edEt_dtprevarr.Properties.MaxLength = 65536
    Me.edEt_dtprevarr.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edEt_dtprevarr.Size = New System.Drawing.Size(84, 20)
    '
    'ckEt_arrivata
    '
    Me.ckEt_arrivata.Location = New System.Drawing.Point(216, 72)
    Me.ckEt_arrivata.Name = "ckEt_arrivata"
    Me.ckEt_arrivata.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckEt_arrivata.Properties.Appearance.Options.UseBackColor = True
    Me.ckEt_arrivata.Properties.AutoHeight = False
    Me.ckEt_arrivata.Properties.Caption = "Merce arrivata"
    Me.ckEt_arrivata.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
    Me.ckEt_arrivata.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_arrivata.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
    Me.ckEt_arrivata.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_arrivata.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
    Me.ckEt_arrivata.Size = New System.Drawing.Size(149, 20)
    '
    'ckEt_proevasa
    '
    Me.ckEt_proevasa.Location = New System.Drawing.Point(128, 48)
    Me.ckEt_proevasa.Name = "ckEt_proevasa"
    Me.ckEt_proevasa.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckEt_proevasa.Properties.Appearance.Options.UseBackColor = True
    Me.ckEt_proevasa.Properties.AutoHeight = False
    Me.ckEt_proevasa.Properties.Caption = "Fattura proforma evasa"
    Me.ckEt_proevasa.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
    Me.ckEt_proevasa.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_proevasa.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
    Me.ckEt_proevasa.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_proevasa.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
    Me.ckEt_proevasa.Size = New System.Drawing.Size(168, 20)
    '
    'ckEt_scorpo
    '
    Me.ckEt_scorpo.Location = New System.Drawing.Point(4, 24)
    Me.ckEt_scorpo.Name = "ckEt_scorpo"
    Me.ckEt_scorpo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckEt_scorpo.Properties.Appearance.Options.UseBackColor = True
    Me.ckEt_scorpo.Properties.AutoHeight = False
    Me.ckEt_scorpo.Properties.Caption = "Scor&poro"
    Me.ckEt_scorpo.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
    Me.ckEt_scorpo.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_scorpo.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
    Me.ckEt_scorpo.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_scorpo.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
    Me.ckEt_scorpo.Size = New System.Drawing.Size(120, 20)
    '
    'ckEt_proforma
    '
    Me.ckEt_proforma.Location = New System.Drawing.Point(4, 48)
    Me.ckEt_proforma.Name = "ckEt_proforma"
    Me.ckEt_proforma.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckEt_proforma.Properties.Appearance.Options.UseBackColor = True
    Me.ckEt_proforma.Properties.AutoHeight = False
    Me.ckEt_proforma.Properties.Caption = "Proforma"
  End Sub

End Class
