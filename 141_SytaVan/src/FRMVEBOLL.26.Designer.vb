Partial Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart14()


        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVEBOLL))
        Me.lbXx_controp.NTSBordeStyle = NTSLabel.NTSBorderStyle.DoppioRilievo
        Me.lbXx_controp.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_controp.UseMnemonic = False
        Me.lbEt_controp.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_controp.Location = New System.Drawing.Point(4, 96)
        Me.lbEt_controp.Name = "lbEt_controp"
        Me.lbEt_controp.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_controp.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_controp.Text = "Cod. Controp."
        Me.lbEt_controp.UseMnemonic = False
        Me.edEt_codivaspeinc.EditValue = "0"
        Me.edEt_codivaspeinc.Location = New System.Drawing.Point(128, 72)
        Me.edEt_codivaspeinc.Name = "edEt_codivaspeinc"
        Me.edEt_codivaspeinc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codivaspeinc.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codivaspeinc.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codivaspeinc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codivaspeinc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codivaspeinc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codivaspeinc.Properties.AutoHeight = False
        Me.edEt_codivaspeinc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codivaspeinc.Properties.MaxLength = 65536
        Me.edEt_codivaspeinc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codivaspeinc.Size = New System.Drawing.Size(84, 20)
        Me.edEt_controp.EditValue = "0"
        Me.edEt_controp.Location = New System.Drawing.Point(128, 96)
        Me.edEt_controp.Name = "edEt_controp"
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
        Me.edEt_controp.Size = New System.Drawing.Size(84, 20)
        Me.lbXx_codese.AutoEllipsis = True
        Me.lbXx_codese.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codese.Location = New System.Drawing.Point(216, 48)
        Me.lbXx_codese.Name = "lbXx_codese"
        Me.lbXx_codese.NTSBordeStyle = NTSLabel.NTSBorderStyle.DoppioRilievo
        Me.lbXx_codese.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_codese.UseMnemonic = False
        Me.lbEt_codivaspeinc.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codivaspeinc.Location = New System.Drawing.Point(4, 72)
        Me.lbEt_codivaspeinc.Name = "lbEt_codivaspeinc"
        Me.lbEt_codivaspeinc.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_codivaspeinc.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_codivaspeinc.Text = "Cod. iva spe. inc."
        Me.lbEt_codivaspeinc.UseMnemonic = False
        Me.lbEt_codese.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codese.Location = New System.Drawing.Point(4, 48)
        Me.lbEt_codese.Name = "lbEt_codese"
        Me.lbEt_codese.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_codese.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_codese.Text = "Cod. Esenzione"
        Me.lbEt_codese.UseMnemonic = False
        Me.edEt_codese.EditValue = "0"
        Me.edEt_codese.Location = New System.Drawing.Point(128, 48)
        Me.edEt_codese.Name = "edEt_codese"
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
        Me.edEt_codese.Size = New System.Drawing.Size(84, 20)
        Me.lbXx_codivaspeinc.AutoEllipsis = True
        Me.lbXx_codivaspeinc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codivaspeinc.Location = New System.Drawing.Point(216, 72)
        Me.lbXx_codivaspeinc.Name = "lbXx_codivaspeinc"
        Me.lbXx_codivaspeinc.NTSBordeStyle = NTSLabel.NTSBorderStyle.DoppioRilievo
        Me.lbXx_codivaspeinc.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_codivaspeinc.UseMnemonic = False
        Me.lbEt_contfatt.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_contfatt.Location = New System.Drawing.Point(4, 24)
        Me.lbEt_contfatt.Name = "lbEt_contfatt"
        Me.lbEt_contfatt.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_contfatt.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_contfatt.Text = "Conto fatturaz."
        Me.lbEt_contfatt.UseMnemonic = False
        Me.lbXx_contfatt.AutoEllipsis = True
        Me.lbXx_contfatt.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_contfatt.Location = New System.Drawing.Point(216, 24)
        Me.lbXx_contfatt.Name = "lbXx_contfatt"
        Me.lbXx_contfatt.NTSBordeStyle = NTSLabel.NTSBorderStyle.DoppioRilievo
        Me.lbXx_contfatt.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_contfatt.UseMnemonic = False
        Me.fmCa.AllowDrop = True
        Me.fmCa.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmCa.Appearance.Options.UseBackColor = True
        Me.fmCa.Controls.Add(Me.lbXx_codcli)
        Me.fmCa.Controls.Add(Me.edEt_codcli)
        Me.fmCa.Controls.Add(Me.lbEt_codcli)
        Me.fmCa.Controls.Add(Me.lbXx_coddivi)
        Me.fmCa.Controls.Add(Me.edEt_coddivi)
        Me.fmCa.Controls.Add(Me.lbEt_coddivi)
        Me.fmCa.Controls.Add(Me.edEt_subcommeca)
        Me.fmCa.Controls.Add(Me.lbXx_commeca)
        Me.fmCa.Controls.Add(Me.lbXx_codcena)
        Me.fmCa.Controls.Add(Me.edEt_codcena)
        Me.fmCa.Controls.Add(Me.edEt_commeca)
        Me.fmCa.Controls.Add(Me.lbEt_codcena)
        Me.fmCa.Controls.Add(Me.lbEt_commeca)
        Me.fmCa.Location = New System.Drawing.Point(4, 900)
        Me.fmCa.Margin = New System.Windows.Forms.Padding(4)
        Me.fmCa.Name = "fmCa"
        Me.fmCa.Size = New System.Drawing.Size(456, 120)
        Me.fmCa.Text = "CONTABILITÀ ANALITICA"
        Me.fmCa.Tile = True
        Me.fmCa.TileIndex = 5
        Me.lbXx_codcli.AutoEllipsis = True
        Me.lbXx_codcli.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcli.Location = New System.Drawing.Point(216, 96)
        Me.lbXx_codcli.Name = "lbXx_codcli"
        Me.lbXx_codcli.NTSBordeStyle = NTSLabel.NTSBorderStyle.DoppioRilievo
        Me.lbXx_codcli.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_codcli.UseMnemonic = False
        Me.edEt_codcli.EditValue = "0"
        Me.edEt_codcli.Location = New System.Drawing.Point(128, 96)
        Me.edEt_codcli.Name = "edEt_codcli"
        Me.edEt_codcli.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codcli.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codcli.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codcli.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codcli.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codcli.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codcli.Properties.AutoHeight = False
        Me.edEt_codcli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codcli.Properties.MaxLength = 65536
        Me.edEt_codcli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codcli.Size = New System.Drawing.Size(84, 20)
        Me.lbEt_codcli.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codcli.Location = New System.Drawing.Point(4, 96)
        Me.lbEt_codcli.Name = "lbEt_codcli"
        Me.lbEt_codcli.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_codcli.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_codcli.Text = "Cliente C/A"
        Me.lbEt_codcli.UseMnemonic = False
        Me.lbXx_coddivi.AutoEllipsis = True
        Me.lbXx_coddivi.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_coddivi.Location = New System.Drawing.Point(216, 72)
        Me.lbXx_coddivi.Name = "lbXx_coddivi"
        Me.lbXx_coddivi.NTSBordeStyle = NTSLabel.NTSBorderStyle.DoppioRilievo
        Me.lbXx_coddivi.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_coddivi.UseMnemonic = False
        Me.edEt_coddivi.EditValue = "0"
        Me.edEt_coddivi.Location = New System.Drawing.Point(128, 72)
        Me.edEt_coddivi.Name = "edEt_coddivi"
        Me.edEt_coddivi.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_coddivi.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_coddivi.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_coddivi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_coddivi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_coddivi.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_coddivi.Properties.AutoHeight = False
        Me.edEt_coddivi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_coddivi.Properties.MaxLength = 65536
        Me.edEt_coddivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_coddivi.Size = New System.Drawing.Size(84, 20)
        Me.lbEt_coddivi.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_coddivi.Location = New System.Drawing.Point(4, 72)
        Me.lbEt_coddivi.Name = "lbEt_coddivi"
        Me.lbEt_coddivi.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_coddivi.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_coddivi.Text = "Divisione"
        Me.lbEt_coddivi.UseMnemonic = False
        Me.edEt_subcommeca.EditValue = ""
        Me.edEt_subcommeca.Location = New System.Drawing.Point(216, 24)
        Me.edEt_subcommeca.Name = "edEt_subcommeca"
        Me.edEt_subcommeca.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_subcommeca.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_subcommeca.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_subcommeca.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_subcommeca.Properties.AutoHeight = False
        Me.edEt_subcommeca.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_subcommeca.Properties.MaxLength = 65536
        Me.edEt_subcommeca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_subcommeca.Size = New System.Drawing.Size(84, 20)
        Me.lbXx_commeca.AutoEllipsis = True
        Me.lbXx_commeca.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_commeca.Location = New System.Drawing.Point(304, 24)
        Me.lbXx_commeca.Name = "lbXx_commeca"
        Me.lbXx_commeca.NTSBordeStyle = NTSLabel.NTSBorderStyle.DoppioRilievo
        Me.lbXx_commeca.Size = New System.Drawing.Size(148, 20)
        Me.lbXx_commeca.UseMnemonic = False
        Me.lbXx_codcena.AutoEllipsis = True
        Me.lbXx_codcena.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcena.Location = New System.Drawing.Point(216, 48)
        Me.lbXx_codcena.Name = "lbXx_codcena"
        Me.lbXx_codcena.NTSBordeStyle = NTSLabel.NTSBorderStyle.DoppioRilievo
        Me.lbXx_codcena.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_codcena.UseMnemonic = False
        Me.edEt_codcena.EditValue = "0"
        Me.edEt_codcena.Location = New System.Drawing.Point(128, 48)
        Me.edEt_codcena.Name = "edEt_codcena"
        Me.edEt_codcena.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codcena.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codcena.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codcena.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codcena.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codcena.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codcena.Properties.AutoHeight = False
        Me.edEt_codcena.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codcena.Properties.MaxLength = 65536
        Me.edEt_codcena.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codcena.Size = New System.Drawing.Size(84, 20)
        Me.edEt_commeca.EditValue = "0"
        Me.edEt_commeca.Location = New System.Drawing.Point(128, 24)
        Me.edEt_commeca.Name = "edEt_commeca"
        Me.edEt_commeca.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_commeca.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_commeca.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_commeca.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_commeca.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_commeca.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_commeca.Properties.AutoHeight = False
        Me.edEt_commeca.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_commeca.Properties.MaxLength = 65536
        Me.edEt_commeca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_commeca.Size = New System.Drawing.Size(84, 20)
        Me.lbEt_codcena.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codcena.Location = New System.Drawing.Point(4, 48)
        Me.lbEt_codcena.Name = "lbEt_codcena"
        Me.lbEt_codcena.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_codcena.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_codcena.Text = "Centro"
        Me.lbEt_codcena.UseMnemonic = False
        Me.lbEt_commeca.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_commeca.Location = New System.Drawing.Point(4, 24)
        Me.lbEt_commeca.Name = "lbEt_commeca"
        Me.lbEt_commeca.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_commeca.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_commeca.Text = "Commessa/subc."
        Me.lbEt_commeca.UseMnemonic = False
        Me.fmPa.AllowDrop = True
        Me.fmPa.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmPa.Appearance.Options.UseBackColor = True
        Me.fmPa.Controls.Add(Me.lbEt_datordpa)
        Me.fmPa.Controls.Add(Me.edEt_datordpa)
        Me.fmPa.Controls.Add(Me.lbXx_desappa)
        Me.fmPa.Controls.Add(Me.edEt_codappa)
        Me.fmPa.Controls.Add(Me.lbCodappa)
        Me.fmPa.Controls.Add(Me.edEt_riferimpa)
        Me.fmPa.Controls.Add(Me.lbEt_riferimpa)
        Me.fmPa.Controls.Add(Me.edEt_cig)
        Me.fmPa.Controls.Add(Me.edEt_cup)
        Me.fmPa.Controls.Add(Me.lbEt_cig)
        Me.fmPa.Controls.Add(Me.lbEt_cup)
        Me.fmPa.Location = New System.Drawing.Point(4, 1028)
        Me.fmPa.Margin = New System.Windows.Forms.Padding(4)
        Me.fmPa.Name = "fmPa"
        Me.fmPa.Size = New System.Drawing.Size(456, 248)
        Me.fmPa.Text = "PUBBLICA AMMINISTRAZIONE/DATI ORDINE"
        Me.fmPa.Tile = True
        Me.fmPa.TileIndex = 6
        Me.lbEt_datordpa.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_datordpa.Location = New System.Drawing.Point(4, 120)
        Me.lbEt_datordpa.Name = "lbEt_datordpa"
        Me.lbEt_datordpa.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_datordpa.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_datordpa.Text = "Data ordine"
        Me.lbEt_datordpa.UseMnemonic = False
        Me.edEt_datordpa.EditValue = ""
        Me.edEt_datordpa.Location = New System.Drawing.Point(128, 120)
        Me.edEt_datordpa.Name = "edEt_datordpa"
        Me.edEt_datordpa.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_datordpa.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_datordpa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_datordpa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_datordpa.Properties.AutoHeight = False
        Me.edEt_datordpa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_datordpa.Properties.MaxLength = 65536
        Me.edEt_datordpa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datordpa.Size = New System.Drawing.Size(84, 20)
        Me.lbXx_desappa.AutoEllipsis = True
        Me.lbXx_desappa.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_desappa.Location = New System.Drawing.Point(216, 24)
        Me.lbXx_desappa.Name = "lbXx_desappa"
        Me.lbXx_desappa.NTSBordeStyle = NTSLabel.NTSBorderStyle.DoppioRilievo
        Me.lbXx_desappa.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_desappa.UseMnemonic = False
        Me.edEt_codappa.EditValue = "0"
        Me.edEt_codappa.Location = New System.Drawing.Point(128, 24)
        Me.edEt_codappa.Name = "edEt_codappa"
        Me.edEt_codappa.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codappa.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codappa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codappa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codappa.Properties.AutoHeight = False
        Me.edEt_codappa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codappa.Properties.MaxLength = 65536
        Me.edEt_codappa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codappa.Size = New System.Drawing.Size(84, 20)
        Me.lbCodappa.BackColor = System.Drawing.Color.Transparent
        Me.lbCodappa.Location = New System.Drawing.Point(4, 24)
        Me.lbCodappa.Name = "lbCodappa"
        Me.lbCodappa.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbCodappa.Size = New System.Drawing.Size(120, 20)
        Me.lbCodappa.Text = "Cod. Appalto/Contr."
        Me.lbCodappa.UseMnemonic = False
        Me.edEt_riferimpa.EditValue = ""
        Me.edEt_riferimpa.Location = New System.Drawing.Point(128, 96)
        Me.edEt_riferimpa.Name = "edEt_riferimpa"
        Me.edEt_riferimpa.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_riferimpa.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_riferimpa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_riferimpa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_riferimpa.Properties.AutoHeight = False
        Me.edEt_riferimpa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_riferimpa.Properties.MaxLength = 65536
        Me.edEt_riferimpa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_riferimpa.Size = New System.Drawing.Size(324, 20)
        Me.lbEt_riferimpa.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_riferimpa.Location = New System.Drawing.Point(4, 96)
        Me.lbEt_riferimpa.Name = "lbEt_riferimpa"
        Me.lbEt_riferimpa.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_riferimpa.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_riferimpa.Text = "Riferimento ordine"
        Me.lbEt_riferimpa.UseMnemonic = False
        Me.edEt_cig.EditValue = ""
        Me.edEt_cig.Location = New System.Drawing.Point(128, 72)
        Me.edEt_cig.Name = "edEt_cig"
        Me.edEt_cig.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_cig.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_cig.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_cig.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_cig.Properties.AutoHeight = False
        Me.edEt_cig.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_cig.Properties.MaxLength = 65536
        Me.edEt_cig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_cig.Size = New System.Drawing.Size(324, 20)
        Me.edEt_cup.EditValue = ""
        Me.edEt_cup.Location = New System.Drawing.Point(128, 48)
        Me.edEt_cup.Name = "edEt_cup"
        Me.edEt_cup.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_cup.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_cup.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_cup.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_cup.Properties.AutoHeight = False
        Me.edEt_cup.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_cup.Properties.MaxLength = 65536
        Me.edEt_cup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_cup.Size = New System.Drawing.Size(324, 20)
        Me.lbEt_cig.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_cig.Location = New System.Drawing.Point(4, 72)
        Me.lbEt_cig.Name = "lbEt_cig"
        Me.lbEt_cig.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_cig.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_cig.Text = "Cig"
        Me.lbEt_cig.UseMnemonic = False
        Me.lbEt_cup.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_cup.Location = New System.Drawing.Point(4, 48)
        Me.lbEt_cup.Name = "lbEt_cup"
        Me.lbEt_cup.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_cup.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_cup.Text = "Cup"
        Me.lbEt_cup.UseMnemonic = False
        Me.fmBanca.AllowDrop = True
        Me.fmBanca.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmBanca.Appearance.Options.UseBackColor = True
        Me.fmBanca.Controls.Add(Me.ckEt_autpag)
        Me.fmBanca.Controls.Add(Me.lbXx_codbanc)
        Me.fmBanca.Controls.Add(Me.edEt_codbanc)
        Me.fmBanca.Controls.Add(Me.lbEt_codbanc)
        Me.fmBanca.Controls.Add(Me.edEt_banc2)
        Me.fmBanca.Controls.Add(Me.edEt_banc1)
        Me.fmBanca.Controls.Add(Me.edEt_cab)
        Me.fmBanca.Controls.Add(Me.edEt_abi)
        Me.fmBanca.Controls.Add(Me.lbEt_cab)
        Me.fmBanca.Controls.Add(Me.lbEt_abi)
        Me.fmBanca.Location = New System.Drawing.Point(4, 1284)
        Me.fmBanca.Margin = New System.Windows.Forms.Padding(4)
        Me.fmBanca.Name = "fmBanca"
        Me.fmBanca.Size = New System.Drawing.Size(456, 120)
        Me.fmBanca.Text = "BANCA D'APPOGGIO"
        Me.fmBanca.Tile = True
        Me.fmBanca.TileIndex = 7
        Me.ckEt_autpag.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.ckEt_autpag.Location = New System.Drawing.Point(4, 96)
        Me.ckEt_autpag.Name = "ckEt_autpag"
        Me.ckEt_autpag.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_autpag.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_autpag.Properties.AutoHeight = False
        Me.ckEt_autpag.Properties.Caption = "Aut. pag."
        Me.ckEt_autpag.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckEt_autpag.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckEt_autpag.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.ckEt_autpag.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckEt_autpag.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
        Me.ckEt_autpag.Size = New System.Drawing.Size(256, 20)
        Me.lbXx_codbanc.AutoEllipsis = True
        Me.lbXx_codbanc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codbanc.Location = New System.Drawing.Point(216, 72)
        Me.lbXx_codbanc.Name = "lbXx_codbanc"
        Me.lbXx_codbanc.NTSBordeStyle = NTSLabel.NTSBorderStyle.DoppioRilievo
        Me.lbXx_codbanc.Size = New System.Drawing.Size(236, 20)
        Me.lbXx_codbanc.UseMnemonic = False
        Me.edEt_codbanc.EditValue = "0"
        Me.edEt_codbanc.Location = New System.Drawing.Point(128, 72)
        Me.edEt_codbanc.Name = "edEt_codbanc"
        Me.edEt_codbanc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codbanc.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codbanc.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codbanc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codbanc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codbanc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codbanc.Properties.AutoHeight = False
        Me.edEt_codbanc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codbanc.Properties.MaxLength = 65536
        Me.edEt_codbanc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codbanc.Size = New System.Drawing.Size(84, 20)
        Me.lbEt_codbanc.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codbanc.Location = New System.Drawing.Point(4, 72)
        Me.lbEt_codbanc.Name = "lbEt_codbanc"
        Me.lbEt_codbanc.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_codbanc.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_codbanc.Text = "Ns. Banca"
        Me.lbEt_codbanc.UseMnemonic = False
        Me.edEt_banc2.EditValue = ""
        Me.edEt_banc2.Location = New System.Drawing.Point(216, 48)
        Me.edEt_banc2.Name = "edEt_banc2"
        Me.edEt_banc2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_banc2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_banc2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_banc2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_banc2.Properties.AutoHeight = False
        Me.edEt_banc2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_banc2.Properties.MaxLength = 65536
        Me.edEt_banc2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_banc2.Size = New System.Drawing.Size(236, 20)
        Me.edEt_banc1.EditValue = ""
        Me.edEt_banc1.Location = New System.Drawing.Point(216, 24)
        Me.edEt_banc1.Name = "edEt_banc1"
        Me.edEt_banc1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_banc1.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_banc1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_banc1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_banc1.Properties.AutoHeight = False
        Me.edEt_banc1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_banc1.Properties.MaxLength = 65536
        Me.edEt_banc1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_banc1.Size = New System.Drawing.Size(236, 20)
        Me.edEt_cab.EditValue = "0"
        Me.edEt_cab.Location = New System.Drawing.Point(128, 48)
        Me.edEt_cab.Name = "edEt_cab"
        Me.edEt_cab.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_cab.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_cab.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_cab.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_cab.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_cab.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_cab.Properties.AutoHeight = False
        Me.edEt_cab.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_cab.Properties.MaxLength = 65536
        Me.edEt_cab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_cab.Size = New System.Drawing.Size(84, 20)
        Me.edEt_abi.EditValue = "0"
        Me.edEt_abi.Location = New System.Drawing.Point(128, 24)
        Me.edEt_abi.Name = "edEt_abi"
        Me.edEt_abi.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_abi.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_abi.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_abi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_abi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_abi.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_abi.Properties.AutoHeight = False
        Me.edEt_abi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_abi.Properties.MaxLength = 65536
        Me.edEt_abi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_abi.Size = New System.Drawing.Size(84, 20)
        Me.lbEt_cab.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_cab.Location = New System.Drawing.Point(4, 48)
        Me.lbEt_cab.Name = "lbEt_cab"
        Me.lbEt_cab.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_cab.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_cab.Text = "Cab"
        Me.lbEt_cab.UseMnemonic = False
        Me.lbEt_abi.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_abi.Location = New System.Drawing.Point(4, 24)
        Me.lbEt_abi.Name = "lbEt_abi"
        Me.lbEt_abi.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbEt_abi.Size = New System.Drawing.Size(120, 20)
        Me.lbEt_abi.Text = "Abi"
        Me.lbEt_abi.UseMnemonic = False
        Me.TabPage3.AllowDrop = True
        Me.TabPage3.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.TabPage3.Appearance.Header.Options.UseFont = True
        Me.TabPage3.Controls.Add(Me.flPiede)
        Me.TabPage3.Enable = True
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(598, 364)
        Me.TabPage3.Text = "&3 - Piede"
        Me.flPiede.AllowDrop = True
        Me.flPiede.AutoScroll = True
        Me.flPiede.Controls.Add(Me.fmPiede1)
        Me.flPiede.Controls.Add(Me.fmPiede2)
        Me.flPiede.Controls.Add(Me.fmProvvigioni)
        Me.flPiede.Controls.Add(Me.fmProvvigioni2)
        Me.flPiede.Controls.Add(Me.fmTco)
        Me.flPiede.Controls.Add(Me.fmPartita)
        Me.flPiede.Controls.Add(Me.fmAltro)
        Me.flPiede.Controls.Add(Me.fmRitenute)
        Me.flPiede.Controls.Add(Me.fmOSS)
        Me.flPiede.Controls.Add(Me.fmIcy)
        Me.flPiede.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flPiede.Location = New System.Drawing.Point(0, 0)
        Me.flPiede.Name = "flPiede"
        Me.flPiede.Size = New System.Drawing.Size(598, 364)
        Me.flPiede.TabIndex = 84
        Me.fmPiede1.AllowDrop = True
        Me.fmPiede1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmPiede1.Appearance.Options.UseBackColor = True
        Me.fmPiede1.Controls.Add(Me.pnTotExtra)
    End Sub

End Class
