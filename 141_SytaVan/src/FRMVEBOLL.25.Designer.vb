Partial Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Private Sub InitializeComponentPart13()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEBOLL))
        Me.ckEt_proforma.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckEt_proforma.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_proforma.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.ckEt_proforma.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_proforma.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
        Me.ckEt_proforma.Size = New System.Drawing.Size(120, 20)
        '
        'ckEt_flevas
        '
        Me.ckEt_flevas.Enabled = False
        Me.ckEt_flevas.Location = New System.Drawing.Point(128, 24)
        Me.ckEt_flevas.Name = "ckEt_flevas"
        Me.ckEt_flevas.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flevas.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flevas.Properties.AutoHeight = False
        Me.ckEt_flevas.Properties.Caption = "Nota Evasa"
        Me.ckEt_flevas.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckEt_flevas.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_flevas.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.ckEt_flevas.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_flevas.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
        Me.ckEt_flevas.Size = New System.Drawing.Size(168, 20)
        '
        'edEt_cambio
        '
        Me.edEt_cambio.EditValue = "0"
        Me.edEt_cambio.Location = New System.Drawing.Point(368, 96)
        Me.edEt_cambio.Name = "edEt_cambio"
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
        Me.edEt_cambio.Size = New System.Drawing.Size(84, 20)
        '
        'lbXx_valuta
        '
        Me.lbXx_valuta.AutoEllipsis = True
        Me.lbXx_valuta.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_valuta.Location = New System.Drawing.Point(216, 96)
        Me.lbXx_valuta.Name = "lbXx_valuta"
        Me.lbXx_valuta.NTSBordeStyle = NTSLabel.NTSBorderStyle.Detail
        Me.lbXx_valuta.Size = New System.Drawing.Size(148, 20)
        Me.lbXx_valuta.UseMnemonic = False
        '
        'lbEt_valuta
        '
        Me.lbEt_valuta.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_valuta.Location = New System.Drawing.Point(4, 96)
        Me.lbEt_valuta.Name = "lbEt_valuta"
        Me.lbEt_valuta.NTSBordeStyle = NTSLabel.NTSBorderStyle.Header
        Me.lbEt_valuta.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_valuta.Text = "Valuta / cambio"
        Me.lbEt_valuta.UseMnemonic = False
        '
        'edEt_valuta
        '
        Me.edEt_valuta.EditValue = "0"
        Me.edEt_valuta.Location = New System.Drawing.Point(128, 96)
        Me.edEt_valuta.Name = "edEt_valuta"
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
        Me.edEt_valuta.Size = New System.Drawing.Size(84, 20)
        '
        'fmMagazzino
        '
        Me.fmMagazzino.AllowDrop = True
        Me.fmMagazzino.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmMagazzino.Appearance.Options.UseBackColor = True
        Me.fmMagazzino.Controls.Add(Me.edEt_lotteria)
        Me.fmMagazzino.Controls.Add(Me.lbEt_lotteria)
        Me.fmMagazzino.Controls.Add(Me.lbStatoMga)
        Me.fmMagazzino.Controls.Add(Me.edEt_magaz)
        Me.fmMagazzino.Controls.Add(Me.lbEt_magimp)
        Me.fmMagazzino.Controls.Add(Me.lbEt_magaz2)
        Me.fmMagazzino.Controls.Add(Me.edEt_vettor)
        Me.fmMagazzino.Controls.Add(Me.lbEt_vettor)
        Me.fmMagazzino.Controls.Add(Me.edEt_magaz2)
        Me.fmMagazzino.Controls.Add(Me.lbXx_vettor)
        Me.fmMagazzino.Controls.Add(Me.lbXx_magaz)
        Me.fmMagazzino.Controls.Add(Me.edEt_magimp)
        Me.fmMagazzino.Controls.Add(Me.lbEt_magaz)
        Me.fmMagazzino.Controls.Add(Me.lbXx_magaz2)
        Me.fmMagazzino.Controls.Add(Me.lbXx_causcap)
        Me.fmMagazzino.Controls.Add(Me.lbXx_magimp)
        Me.fmMagazzino.Controls.Add(Me.edEt_causale)
        Me.fmMagazzino.Controls.Add(Me.lbEt_causale)
        Me.fmMagazzino.Controls.Add(Me.edEt_causcap)
        Me.fmMagazzino.Controls.Add(Me.lbXx_causale)
        Me.fmMagazzino.Controls.Add(Me.lbEt_causcap)
        Me.fmMagazzino.Location = New System.Drawing.Point(4, 388)
        Me.fmMagazzino.Margin = New System.Windows.Forms.Padding(4)
        Me.fmMagazzino.Name = "fmMagazzino"
        Me.fmMagazzino.Size = New System.Drawing.Size(456, 248)
        Me.fmMagazzino.Text = "MAGAZZINO"
        Me.fmMagazzino.Tile = True
        Me.fmMagazzino.TileIndex = 2
        '
        'edEt_lotteria
        '
        Me.edEt_lotteria.EditValue = ""
        Me.edEt_lotteria.Location = New System.Drawing.Point(128, 192)
        Me.edEt_lotteria.Name = "edEt_lotteria"
        Me.edEt_lotteria.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_lotteria.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_lotteria.Properties.AutoHeight = False
        Me.edEt_lotteria.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_lotteria.Properties.MaxLength = 65536
        Me.edEt_lotteria.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_lotteria.Size = New System.Drawing.Size(324, 20)
        '
        'lbEt_lotteria
        '
        Me.lbEt_lotteria.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_lotteria.Location = New System.Drawing.Point(4, 192)
        Me.lbEt_lotteria.Name = "lbEt_lotteria"
        Me.lbEt_lotteria.NTSBordeStyle = NTSLabel.NTSBorderStyle.Header
        Me.lbEt_lotteria.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_lotteria.Text = "Cod. lotteria scontr."
        Me.lbEt_lotteria.UseMnemonic = False
        '
        'lbStatoMga
        '
        Me.lbStatoMga.BackColor = System.Drawing.Color.Transparent
        Me.lbStatoMga.Location = New System.Drawing.Point(4, 216)
        Me.lbStatoMga.Name = "lbStatoMga"
        Me.lbStatoMga.Size = New System.Drawing.Size(448, 20)
        Me.lbStatoMga.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbStatoMga.UseMnemonic = False
        '
        'edEt_magaz
        '
        Me.edEt_magaz.EditValue = "0"
        Me.edEt_magaz.Location = New System.Drawing.Point(128, 48)
        Me.edEt_magaz.Name = "edEt_magaz"
        Me.edEt_magaz.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_magaz.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_magaz.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_magaz.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_magaz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_magaz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_magaz.Properties.AutoHeight = False
        Me.edEt_magaz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_magaz.Properties.MaxLength = 65536
        Me.edEt_magaz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_magaz.Size = New System.Drawing.Size(84, 20)
        '
        'lbEt_magimp
        '
        Me.lbEt_magimp.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_magimp.Location = New System.Drawing.Point(4, 96)
        Me.lbEt_magimp.Name = "lbEt_magimp"
        Me.lbEt_magimp.NTSBordeStyle = NTSLabel.NTSBorderStyle.Header
        Me.lbEt_magimp.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_magimp.Text = "Magazzino imp."
        Me.lbEt_magimp.UseMnemonic = False
        '
        'lbEt_magaz2
        '
        Me.lbEt_magaz2.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_magaz2.Location = New System.Drawing.Point(4, 72)
        Me.lbEt_magaz2.Name = "lbEt_magaz2"
        Me.lbEt_magaz2.NTSBordeStyle = NTSLabel.NTSBorderStyle.Header
        Me.lbEt_magaz2.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_magaz2.Text = "Magazzino 2"
        Me.lbEt_magaz2.UseMnemonic = False
        '
        'edEt_vettor
        '
        Me.edEt_vettor.EditValue = "0"
        Me.edEt_vettor.Location = New System.Drawing.Point(128, 144)
        Me.edEt_vettor.Name = "edEt_vettor"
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
        Me.edEt_vettor.Size = New System.Drawing.Size(84, 20)
        '
        'lbEt_vettor
        '
        Me.lbEt_vettor.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_vettor.Location = New System.Drawing.Point(4, 144)
        Me.lbEt_vettor.Name = "lbEt_vettor"
        Me.lbEt_vettor.NTSBordeStyle = NTSLabel.NTSBorderStyle.Header
        Me.lbEt_vettor.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_vettor.Text = "Vettore"
        Me.lbEt_vettor.UseMnemonic = False
        '
        'edEt_magaz2
        '
        Me.edEt_magaz2.EditValue = "0"
        Me.edEt_magaz2.Location = New System.Drawing.Point(128, 72)
        Me.edEt_magaz2.Name = "edEt_magaz2"
        Me.edEt_magaz2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_magaz2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_magaz2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_magaz2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_magaz2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_magaz2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_magaz2.Properties.AutoHeight = False
        Me.edEt_magaz2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_magaz2.Properties.MaxLength = 65536
        Me.edEt_magaz2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_magaz2.Size = New System.Drawing.Size(84, 20)
        '
        'lbXx_vettor
        '
        Me.lbXx_vettor.AutoEllipsis = True
        Me.lbXx_vettor.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_vettor.Location = New System.Drawing.Point(216, 144)
        Me.lbXx_vettor.Name = "lbXx_vettor"
        Me.lbXx_vettor.NTSBordeStyle = NTSLabel.NTSBorderStyle.Detail
        Me.lbXx_vettor.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_vettor.UseMnemonic = False
        '
        'lbXx_magaz
        '
        Me.lbXx_magaz.AutoEllipsis = True
        Me.lbXx_magaz.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magaz.Location = New System.Drawing.Point(216, 48)
        Me.lbXx_magaz.Name = "lbXx_magaz"
        Me.lbXx_magaz.NTSBordeStyle = NTSLabel.NTSBorderStyle.Detail
        Me.lbXx_magaz.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_magaz.UseMnemonic = False
        '
        'edEt_magimp
        '
        Me.edEt_magimp.EditValue = "0"
        Me.edEt_magimp.Location = New System.Drawing.Point(128, 96)
        Me.edEt_magimp.Name = "edEt_magimp"
        Me.edEt_magimp.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_magimp.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_magimp.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_magimp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_magimp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_magimp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_magimp.Properties.AutoHeight = False
        Me.edEt_magimp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_magimp.Properties.MaxLength = 65536
        Me.edEt_magimp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_magimp.Size = New System.Drawing.Size(84, 20)
        '
        'lbEt_magaz
        '
        Me.lbEt_magaz.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_magaz.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_magaz.Location = New System.Drawing.Point(4, 48)
        Me.lbEt_magaz.Name = "lbEt_magaz"
        Me.lbEt_magaz.NTSBordeStyle = NTSLabel.NTSBorderStyle.Header
        Me.lbEt_magaz.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_magaz.Text = "Magazzino 1"
        Me.lbEt_magaz.UseMnemonic = False
        '
        'lbXx_magaz2
        '
        Me.lbXx_magaz2.AutoEllipsis = True
        Me.lbXx_magaz2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magaz2.Location = New System.Drawing.Point(216, 72)
        Me.lbXx_magaz2.Name = "lbXx_magaz2"
        Me.lbXx_magaz2.NTSBordeStyle = NTSLabel.NTSBorderStyle.Detail
        Me.lbXx_magaz2.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_magaz2.UseMnemonic = False
        '
        'lbXx_causcap
        '
        Me.lbXx_causcap.AutoEllipsis = True
        Me.lbXx_causcap.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_causcap.Location = New System.Drawing.Point(216, 120)
        Me.lbXx_causcap.Name = "lbXx_causcap"
        Me.lbXx_causcap.NTSBordeStyle = NTSLabel.NTSBorderStyle.Detail
        Me.lbXx_causcap.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_causcap.UseMnemonic = False
        '
        'lbXx_magimp
        '
        Me.lbXx_magimp.AutoEllipsis = True
        Me.lbXx_magimp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magimp.Location = New System.Drawing.Point(216, 96)
        Me.lbXx_magimp.Name = "lbXx_magimp"
        Me.lbXx_magimp.NTSBordeStyle = NTSLabel.NTSBorderStyle.Detail
        Me.lbXx_magimp.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_magimp.UseMnemonic = False
        '
        'edEt_causale
        '
        Me.edEt_causale.EditValue = "0"
        Me.edEt_causale.Location = New System.Drawing.Point(128, 24)
        Me.edEt_causale.Name = "edEt_causale"
        Me.edEt_causale.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_causale.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_causale.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_causale.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_causale.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_causale.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_causale.Properties.AutoHeight = False
        Me.edEt_causale.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_causale.Properties.MaxLength = 65536
        Me.edEt_causale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_causale.Size = New System.Drawing.Size(84, 20)
        '
        'lbEt_causale
        '
        Me.lbEt_causale.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_causale.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_causale.Location = New System.Drawing.Point(4, 24)
        Me.lbEt_causale.Name = "lbEt_causale"
        Me.lbEt_causale.NTSBordeStyle = NTSLabel.NTSBorderStyle.Header
        Me.lbEt_causale.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_causale.Text = "Causale magazz."
        Me.lbEt_causale.UseMnemonic = False
        '
        'edEt_causcap
        '
        Me.edEt_causcap.EditValue = "0"
        Me.edEt_causcap.Location = New System.Drawing.Point(128, 120)
        Me.edEt_causcap.Name = "edEt_causcap"
        Me.edEt_causcap.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_causcap.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_causcap.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_causcap.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_causcap.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_causcap.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_causcap.Properties.AutoHeight = False
        Me.edEt_causcap.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_causcap.Properties.MaxLength = 65536
        Me.edEt_causcap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_causcap.Size = New System.Drawing.Size(84, 20)
        '
        'lbXx_causale
        '
        Me.lbXx_causale.AutoEllipsis = True
        Me.lbXx_causale.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_causale.Location = New System.Drawing.Point(216, 24)
        Me.lbXx_causale.Name = "lbXx_causale"
        Me.lbXx_causale.NTSBordeStyle = NTSLabel.NTSBorderStyle.Detail
        Me.lbXx_causale.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_causale.UseMnemonic = False
        '
        'lbEt_causcap
        '
        Me.lbEt_causcap.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_causcap.Location = New System.Drawing.Point(4, 120)
        Me.lbEt_causcap.Name = "lbEt_causcap"
        Me.lbEt_causcap.NTSBordeStyle = NTSLabel.NTSBorderStyle.Header
        Me.lbEt_causcap.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_causcap.Text = "Causale scarico"
        Me.lbEt_causcap.UseMnemonic = False
        '
        'fmDatiTesta2
        '
        Me.fmDatiTesta2.AllowDrop = True
        Me.fmDatiTesta2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDatiTesta2.Appearance.Options.UseBackColor = True
        Me.fmDatiTesta2.Controls.Add(Me.lbXx_codlist)
        Me.fmDatiTesta2.Controls.Add(Me.edEt_scopagaf)
        Me.fmDatiTesta2.Controls.Add(Me.lbEt_scopagaf)
        Me.fmDatiTesta2.Controls.Add(Me.edEt_listino)
        Me.fmDatiTesta2.Controls.Add(Me.lbEt_listino)
        Me.fmDatiTesta2.Controls.Add(Me.lbEt_codpaga)
        Me.fmDatiTesta2.Controls.Add(Me.lbEt_scopag)
        Me.fmDatiTesta2.Controls.Add(Me.lbEt_datapag)
        Me.fmDatiTesta2.Controls.Add(Me.lbScontiTesta)
        Me.fmDatiTesta2.Controls.Add(Me.edEt_codpaga)
        Me.fmDatiTesta2.Controls.Add(Me.edEt_scopag)
        Me.fmDatiTesta2.Controls.Add(Me.lbXx_codpaga)
        Me.fmDatiTesta2.Controls.Add(Me.edEt_datapag)
        Me.fmDatiTesta2.Controls.Add(Me.edEt_scont2)
        Me.fmDatiTesta2.Controls.Add(Me.edEt_scont1)
        Me.fmDatiTesta2.Location = New System.Drawing.Point(4, 644)
        Me.fmDatiTesta2.Margin = New System.Windows.Forms.Padding(4)
        Me.fmDatiTesta2.Name = "fmDatiTesta2"
        Me.fmDatiTesta2.Size = New System.Drawing.Size(456, 120)
        Me.fmDatiTesta2.Text = "PAGAMENTO"
        Me.fmDatiTesta2.Tile = True
        Me.fmDatiTesta2.TileIndex = 3
        '
        'lbXx_codlist
        '
        Me.lbXx_codlist.AutoEllipsis = True
        Me.lbXx_codlist.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codlist.Location = New System.Drawing.Point(216, 24)
        Me.lbXx_codlist.Name = "lbXx_codlist"
        Me.lbXx_codlist.NTSBordeStyle = NTSLabel.NTSBorderStyle.Detail
        Me.lbXx_codlist.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_codlist.UseMnemonic = False
        '
        'edEt_scopagaf
        '
        Me.edEt_scopagaf.EditValue = "0"
        Me.edEt_scopagaf.Location = New System.Drawing.Point(128, 96)
        Me.edEt_scopagaf.Name = "edEt_scopagaf"
        Me.edEt_scopagaf.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_scopagaf.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_scopagaf.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_scopagaf.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_scopagaf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_scopagaf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_scopagaf.Properties.AutoHeight = False
        Me.edEt_scopagaf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_scopagaf.Properties.MaxLength = 65536
        Me.edEt_scopagaf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scopagaf.Size = New System.Drawing.Size(84, 20)
        '
        'lbEt_scopagaf
        '
        Me.lbEt_scopagaf.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_scopagaf.Location = New System.Drawing.Point(4, 96)
        Me.lbEt_scopagaf.Name = "lbEt_scopagaf"
        Me.lbEt_scopagaf.NTSBordeStyle = NTSLabel.NTSBorderStyle.Header
        Me.lbEt_scopagaf.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_scopagaf.Text = "Sconto Pag. fin."
        Me.lbEt_scopagaf.UseMnemonic = False
        '
        'edEt_listino
        '
        Me.edEt_listino.EditValue = "0"
        Me.edEt_listino.Location = New System.Drawing.Point(128, 24)
        Me.edEt_listino.Name = "edEt_listino"
        Me.edEt_listino.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_listino.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_listino.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_listino.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_listino.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_listino.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_listino.Properties.AutoHeight = False
        Me.edEt_listino.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_listino.Properties.MaxLength = 65536
        Me.edEt_listino.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_listino.Size = New System.Drawing.Size(84, 20)
        '
        'lbEt_listino
        '
        Me.lbEt_listino.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_listino.Location = New System.Drawing.Point(4, 24)
        Me.lbEt_listino.Name = "lbEt_listino"
        Me.lbEt_listino.NTSBordeStyle = NTSLabel.NTSBorderStyle.Header
        Me.lbEt_listino.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_listino.Text = "Listino"
        Me.lbEt_listino.UseMnemonic = False
        '
        'lbEt_codpaga
        '
        Me.lbEt_codpaga.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codpaga.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_codpaga.Location = New System.Drawing.Point(4, 48)
        Me.lbEt_codpaga.Name = "lbEt_codpaga"
        Me.lbEt_codpaga.NTSBordeStyle = NTSLabel.NTSBorderStyle.Header
        Me.lbEt_codpaga.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_codpaga.Text = "Cod. Pagamento"
        Me.lbEt_codpaga.UseMnemonic = False
        '
        'lbEt_scopag
        '
        Me.lbEt_scopag.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_scopag.Location = New System.Drawing.Point(4, 72)
        Me.lbEt_scopag.Name = "lbEt_scopag"
        Me.lbEt_scopag.NTSBordeStyle = NTSLabel.NTSBorderStyle.Header
        Me.lbEt_scopag.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_scopag.Text = "Sconto Pagamento"
        Me.lbEt_scopag.UseMnemonic = False
        '
        'lbEt_datapag
        '
        Me.lbEt_datapag.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_datapag.Location = New System.Drawing.Point(216, 72)
        Me.lbEt_datapag.Name = "lbEt_datapag"
        Me.lbEt_datapag.NTSBordeStyle = NTSLabel.NTSBorderStyle.Header
        Me.lbEt_datapag.Size = New System.Drawing.Size(148, 20)
        Me.lbEt_datapag.Text = "Data 1 pag."
        Me.lbEt_datapag.UseMnemonic = False
        '
        'lbScontiTesta
        '
        Me.lbScontiTesta.BackColor = System.Drawing.Color.Transparent
        Me.lbScontiTesta.Location = New System.Drawing.Point(216, 96)
        Me.lbScontiTesta.Name = "lbScontiTesta"
        Me.lbScontiTesta.NTSBordeStyle = NTSLabel.NTSBorderStyle.Header
        Me.lbScontiTesta.Size = New System.Drawing.Size(116, 20)
        Me.lbScontiTesta.Text = "Sconti generali"
        Me.lbScontiTesta.UseMnemonic = False
        '
        'edEt_codpaga
        '
        Me.edEt_codpaga.EditValue = "0"
        Me.edEt_codpaga.Location = New System.Drawing.Point(128, 48)
        Me.edEt_codpaga.Name = "edEt_codpaga"
        Me.edEt_codpaga.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codpaga.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codpaga.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codpaga.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codpaga.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codpaga.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codpaga.Properties.AutoHeight = False
        Me.edEt_codpaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codpaga.Properties.MaxLength = 65536
        Me.edEt_codpaga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codpaga.Size = New System.Drawing.Size(84, 20)
        '
        'edEt_scopag
        '
        Me.edEt_scopag.EditValue = "0"
        Me.edEt_scopag.Location = New System.Drawing.Point(128, 72)
        Me.edEt_scopag.Name = "edEt_scopag"
        Me.edEt_scopag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_scopag.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_scopag.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_scopag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_scopag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_scopag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_scopag.Properties.AutoHeight = False
        Me.edEt_scopag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_scopag.Properties.MaxLength = 65536
        Me.edEt_scopag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scopag.Size = New System.Drawing.Size(84, 20)
        '
        'lbXx_codpaga
        '
        Me.lbXx_codpaga.AutoEllipsis = True
        Me.lbXx_codpaga.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codpaga.Location = New System.Drawing.Point(216, 48)
        Me.lbXx_codpaga.Name = "lbXx_codpaga"
        Me.lbXx_codpaga.NTSBordeStyle = NTSLabel.NTSBorderStyle.Detail
        Me.lbXx_codpaga.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_codpaga.UseMnemonic = False
        '
        'edEt_datapag
        '
        Me.edEt_datapag.EditValue = "01/01/1900"
        Me.edEt_datapag.Location = New System.Drawing.Point(368, 72)
        Me.edEt_datapag.Name = "edEt_datapag"
        Me.edEt_datapag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_datapag.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_datapag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_datapag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_datapag.Properties.AutoHeight = False
        Me.edEt_datapag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_datapag.Properties.MaxLength = 65536
        Me.edEt_datapag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datapag.Size = New System.Drawing.Size(84, 20)
        '
        'edEt_scont2
        '
        Me.edEt_scont2.EditValue = "0"
        Me.edEt_scont2.Location = New System.Drawing.Point(396, 96)
        Me.edEt_scont2.Name = "edEt_scont2"
        Me.edEt_scont2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_scont2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_scont2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_scont2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_scont2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_scont2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_scont2.Properties.AutoHeight = False
        Me.edEt_scont2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_scont2.Properties.MaxLength = 65536
        Me.edEt_scont2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scont2.Size = New System.Drawing.Size(56, 20)
        '
        'edEt_scont1
        '
        Me.edEt_scont1.EditValue = "0"
        Me.edEt_scont1.Location = New System.Drawing.Point(336, 96)
        Me.edEt_scont1.Name = "edEt_scont1"
        Me.edEt_scont1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_scont1.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_scont1.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_scont1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_scont1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_scont1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_scont1.Properties.AutoHeight = False
        Me.edEt_scont1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_scont1.Properties.MaxLength = 65536
        Me.edEt_scont1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scont1.Size = New System.Drawing.Size(56, 20)
        '
        'fmRiferimcg
        '
        Me.fmRiferimcg.AllowDrop = True
        Me.fmRiferimcg.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmRiferimcg.Appearance.Options.UseBackColor = True
        Me.fmRiferimcg.Controls.Add(Me.edEt_contfatt)
        Me.fmRiferimcg.Controls.Add(Me.lbXx_controp)
        Me.fmRiferimcg.Controls.Add(Me.lbEt_controp)
        Me.fmRiferimcg.Controls.Add(Me.edEt_codivaspeinc)
        Me.fmRiferimcg.Controls.Add(Me.edEt_controp)
        Me.fmRiferimcg.Controls.Add(Me.lbXx_codese)
        Me.fmRiferimcg.Controls.Add(Me.lbEt_codivaspeinc)
        Me.fmRiferimcg.Controls.Add(Me.lbEt_codese)
        Me.fmRiferimcg.Controls.Add(Me.edEt_codese)
        Me.fmRiferimcg.Controls.Add(Me.lbXx_codivaspeinc)
        Me.fmRiferimcg.Controls.Add(Me.lbEt_contfatt)
        Me.fmRiferimcg.Controls.Add(Me.lbXx_contfatt)
        Me.fmRiferimcg.Location = New System.Drawing.Point(4, 772)
        Me.fmRiferimcg.Margin = New System.Windows.Forms.Padding(4)
        Me.fmRiferimcg.Name = "fmRiferimcg"
        Me.fmRiferimcg.Size = New System.Drawing.Size(456, 120)
        Me.fmRiferimcg.Text = "RIFERIMENTI AGGIUNTIVI CONTABILITÀ"
        Me.fmRiferimcg.Tile = True
        Me.fmRiferimcg.TileIndex = 4
        '
        'edEt_contfatt
        '
        Me.edEt_contfatt.EditValue = "0"
        Me.edEt_contfatt.Location = New System.Drawing.Point(128, 24)
        Me.edEt_contfatt.Name = "edEt_contfatt"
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
        Me.edEt_contfatt.Size = New System.Drawing.Size(84, 20)
        '
        'lbXx_controp
        '
        Me.lbXx_controp.AutoEllipsis = True
        Me.lbXx_controp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_controp.Location = New System.Drawing.Point(216, 96)
        Me.lbXx_controp.Name = "lbXx_controp"
    End Sub

End Class
