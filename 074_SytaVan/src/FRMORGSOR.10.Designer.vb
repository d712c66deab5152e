Partial Class FRMORGSOR
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart13()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMORGSOR))
        Me.edEt_magimp.Size = New System.Drawing.Size(52, 20)
        Me.edEt_magimp.TabIndex = 62
        Me.edEt_magaz2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_magaz2.EditValue = "0"
        Me.edEt_magaz2.Location = New System.Drawing.Point(98, 117)
        Me.edEt_magaz2.Name = "edEt_magaz2"
        Me.edEt_magaz2.NTSDbField = ""
        Me.edEt_magaz2.NTSFormat = "0"
        Me.edEt_magaz2.NTSForzaVisZoom = False
        Me.edEt_magaz2.NTSOldValue = ""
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
        Me.edEt_magaz2.Size = New System.Drawing.Size(52, 20)
        Me.edEt_magaz2.TabIndex = 61
        Me.lbEt_magimp.AutoSize = True
        Me.lbEt_magimp.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_magimp.Location = New System.Drawing.Point(5, 142)
        Me.lbEt_magimp.Name = "lbEt_magimp"
        Me.lbEt_magimp.NTSDbField = ""
        Me.lbEt_magimp.Size = New System.Drawing.Size(80, 13)
        Me.lbEt_magimp.TabIndex = 60
        Me.lbEt_magimp.Text = "Magazzino imp."
        Me.lbEt_magimp.Tooltip = ""
        Me.lbEt_magimp.UseMnemonic = False
        Me.lbEt_magaz2.AutoSize = True
        Me.lbEt_magaz2.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_magaz2.Location = New System.Drawing.Point(5, 120)
        Me.lbEt_magaz2.Name = "lbEt_magaz2"
        Me.lbEt_magaz2.NTSDbField = ""
        Me.lbEt_magaz2.Size = New System.Drawing.Size(66, 13)
        Me.lbEt_magaz2.TabIndex = 59
        Me.lbEt_magaz2.Text = "Magazzino 2"
        Me.lbEt_magaz2.Tooltip = ""
        Me.lbEt_magaz2.UseMnemonic = False
        Me.fmStato.AllowDrop = True
        Me.fmStato.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmStato.Appearance.Options.UseBackColor = True
        Me.fmStato.Controls.Add(Me.ckEt_sospeso)
        Me.fmStato.Controls.Add(Me.ckEt_aperto)
        Me.fmStato.Controls.Add(Me.ckEt_rilasciato)
        Me.fmStato.Controls.Add(Me.ckEt_flevas)
        Me.fmStato.Controls.Add(Me.ckEt_confermato)
        Me.fmStato.Controls.Add(Me.ckEt_soloasa)
        Me.fmStato.Controls.Add(Me.ckEt_flboll)
        Me.fmStato.Controls.Add(Me.ckEt_flspinc)
        Me.fmStato.Controls.Add(Me.ckEt_scorpo)
        Me.fmStato.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmStato.Location = New System.Drawing.Point(6, 268)
        Me.fmStato.Name = "fmStato"
        Me.fmStato.Size = New System.Drawing.Size(352, 96)
        Me.fmStato.TabIndex = 58
        Me.fmStato.Text = "Stato / opzioni"
        Me.ckEt_sospeso.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_sospeso.Location = New System.Drawing.Point(111, 71)
        Me.ckEt_sospeso.Name = "ckEt_sospeso"
        Me.ckEt_sospeso.NTSCheckValue = "S"
        Me.ckEt_sospeso.NTSUnCheckValue = "N"
        Me.ckEt_sospeso.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_sospeso.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_sospeso.Properties.AutoHeight = False
        Me.ckEt_sospeso.Properties.Caption = "S&ospeso"
        Me.ckEt_sospeso.Size = New System.Drawing.Size(67, 19)
        Me.ckEt_sospeso.TabIndex = 8
        Me.ckEt_aperto.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_aperto.Location = New System.Drawing.Point(10, 69)
        Me.ckEt_aperto.Name = "ckEt_aperto"
        Me.ckEt_aperto.NTSCheckValue = "S"
        Me.ckEt_aperto.NTSUnCheckValue = "N"
        Me.ckEt_aperto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_aperto.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_aperto.Properties.AutoHeight = False
        Me.ckEt_aperto.Properties.Caption = "&Aperto"
        Me.ckEt_aperto.Size = New System.Drawing.Size(57, 19)
        Me.ckEt_aperto.TabIndex = 7
        Me.ckEt_rilasciato.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_rilasciato.Location = New System.Drawing.Point(231, 48)
        Me.ckEt_rilasciato.Name = "ckEt_rilasciato"
        Me.ckEt_rilasciato.NTSCheckValue = "S"
        Me.ckEt_rilasciato.NTSUnCheckValue = "N"
        Me.ckEt_rilasciato.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_rilasciato.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_rilasciato.Properties.AutoHeight = False
        Me.ckEt_rilasciato.Properties.Caption = "&Rilasciato"
        Me.ckEt_rilasciato.Size = New System.Drawing.Size(72, 19)
        Me.ckEt_rilasciato.TabIndex = 6
        Me.ckEt_flevas.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flevas.Location = New System.Drawing.Point(231, 71)
        Me.ckEt_flevas.Name = "ckEt_flevas"
        Me.ckEt_flevas.NTSCheckValue = "S"
        Me.ckEt_flevas.NTSUnCheckValue = "N"
        Me.ckEt_flevas.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flevas.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flevas.Properties.AutoHeight = False
        Me.ckEt_flevas.Properties.Caption = "Evaso"
        Me.ckEt_flevas.Size = New System.Drawing.Size(56, 19)
        Me.ckEt_flevas.TabIndex = 5
        Me.ckEt_confermato.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_confermato.Location = New System.Drawing.Point(111, 48)
        Me.ckEt_confermato.Name = "ckEt_confermato"
        Me.ckEt_confermato.NTSCheckValue = "S"
        Me.ckEt_confermato.NTSUnCheckValue = "N"
        Me.ckEt_confermato.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_confermato.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_confermato.Properties.AutoHeight = False
        Me.ckEt_confermato.Properties.Caption = "Conf&ermato"
        Me.ckEt_confermato.Size = New System.Drawing.Size(80, 19)
        Me.ckEt_confermato.TabIndex = 4
        Me.ckEt_soloasa.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_soloasa.Location = New System.Drawing.Point(10, 48)
        Me.ckEt_soloasa.Name = "ckEt_soloasa"
        Me.ckEt_soloasa.NTSCheckValue = "S"
        Me.ckEt_soloasa.NTSUnCheckValue = "N"
        Me.ckEt_soloasa.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_soloasa.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_soloasa.Properties.AutoHeight = False
        Me.ckEt_soloasa.Properties.Caption = "&Solo a saldo"
        Me.ckEt_soloasa.Size = New System.Drawing.Size(84, 19)
        Me.ckEt_soloasa.TabIndex = 3
        Me.ckEt_flboll.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flboll.Location = New System.Drawing.Point(231, 25)
        Me.ckEt_flboll.Name = "ckEt_flboll"
        Me.ckEt_flboll.NTSCheckValue = "S"
        Me.ckEt_flboll.NTSUnCheckValue = "N"
        Me.ckEt_flboll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flboll.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flboll.Properties.AutoHeight = False
        Me.ckEt_flboll.Properties.Caption = "&Add. &Bolli"
        Me.ckEt_flboll.Size = New System.Drawing.Size(70, 19)
        Me.ckEt_flboll.TabIndex = 2
        Me.ckEt_flspinc.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flspinc.Location = New System.Drawing.Point(111, 25)
        Me.ckEt_flspinc.Name = "ckEt_flspinc"
        Me.ckEt_flspinc.NTSCheckValue = "S"
        Me.ckEt_flspinc.NTSUnCheckValue = "N"
        Me.ckEt_flspinc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flspinc.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flspinc.Properties.AutoHeight = False
        Me.ckEt_flspinc.Properties.Caption = "&Add. sp. &Incasso"
        Me.ckEt_flspinc.Size = New System.Drawing.Size(105, 19)
        Me.ckEt_flspinc.TabIndex = 1
        Me.ckEt_scorpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_scorpo.Location = New System.Drawing.Point(10, 25)
        Me.ckEt_scorpo.Name = "ckEt_scorpo"
        Me.ckEt_scorpo.NTSCheckValue = "S"
        Me.ckEt_scorpo.NTSUnCheckValue = "N"
        Me.ckEt_scorpo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_scorpo.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_scorpo.Properties.AutoHeight = False
        Me.ckEt_scorpo.Properties.Caption = "Scor&poro"
        Me.ckEt_scorpo.Size = New System.Drawing.Size(69, 19)
        Me.ckEt_scorpo.TabIndex = 0
        Me.edEt_riferim.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edEt_riferim.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_riferim.EditValue = ""
        Me.edEt_riferim.Location = New System.Drawing.Point(98, 179)
        Me.edEt_riferim.Name = "edEt_riferim"
        Me.edEt_riferim.NTSDbField = ""
        Me.edEt_riferim.NTSForzaVisZoom = False
        Me.edEt_riferim.NTSOldValue = ""
        Me.edEt_riferim.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_riferim.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_riferim.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_riferim.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_riferim.Properties.AutoHeight = False
        Me.edEt_riferim.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_riferim.Properties.MaxLength = 65536
        Me.edEt_riferim.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_riferim.Size = New System.Drawing.Size(261, 20)
        Me.edEt_riferim.TabIndex = 57
        Me.lbXx_codese.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codese.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codese.Location = New System.Drawing.Point(151, 51)
        Me.lbXx_codese.Name = "lbXx_codese"
        Me.lbXx_codese.NTSDbField = ""
        Me.lbXx_codese.Size = New System.Drawing.Size(207, 20)
        Me.lbXx_codese.TabIndex = 54
        Me.lbXx_codese.Tooltip = ""
        Me.lbXx_codese.UseMnemonic = False
        Me.lbXx_magaz.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magaz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_magaz.Location = New System.Drawing.Point(151, 95)
        Me.lbXx_magaz.Name = "lbXx_magaz"
        Me.lbXx_magaz.NTSDbField = ""
        Me.lbXx_magaz.Size = New System.Drawing.Size(207, 20)
        Me.lbXx_magaz.TabIndex = 53
        Me.lbXx_magaz.Tooltip = ""
        Me.lbXx_magaz.UseMnemonic = False
        Me.edEt_codese.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codese.EditValue = "0"
        Me.edEt_codese.Location = New System.Drawing.Point(98, 51)
        Me.edEt_codese.Name = "edEt_codese"
        Me.edEt_codese.NTSDbField = ""
        Me.edEt_codese.NTSFormat = "0"
        Me.edEt_codese.NTSForzaVisZoom = False
        Me.edEt_codese.NTSOldValue = ""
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
        Me.edEt_codese.Size = New System.Drawing.Size(52, 20)
        Me.edEt_codese.TabIndex = 52
        Me.edEt_magaz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_magaz.EditValue = "0"
        Me.edEt_magaz.Location = New System.Drawing.Point(98, 95)
        Me.edEt_magaz.Name = "edEt_magaz"
        Me.edEt_magaz.NTSDbField = ""
        Me.edEt_magaz.NTSFormat = "0"
        Me.edEt_magaz.NTSForzaVisZoom = False
        Me.edEt_magaz.NTSOldValue = ""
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
        Me.edEt_magaz.Size = New System.Drawing.Size(52, 20)
        Me.edEt_magaz.TabIndex = 51
        Me.lbXx_codagen.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codagen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codagen.Location = New System.Drawing.Point(151, 29)
        Me.lbXx_codagen.Name = "lbXx_codagen"
        Me.lbXx_codagen.NTSDbField = ""
        Me.lbXx_codagen.Size = New System.Drawing.Size(207, 20)
        Me.lbXx_codagen.TabIndex = 50
        Me.lbXx_codagen.Tooltip = ""
        Me.lbXx_codagen.UseMnemonic = False
        Me.lbXx_tipobf.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tipobf.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_tipobf.Location = New System.Drawing.Point(151, 7)
        Me.lbXx_tipobf.Name = "lbXx_tipobf"
        Me.lbXx_tipobf.NTSDbField = ""
        Me.lbXx_tipobf.Size = New System.Drawing.Size(207, 20)
        Me.lbXx_tipobf.TabIndex = 49
        Me.lbXx_tipobf.Tooltip = ""
        Me.lbXx_tipobf.UseMnemonic = False
        Me.edEt_codagen.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codagen.EditValue = "0"
        Me.edEt_codagen.Location = New System.Drawing.Point(98, 29)
        Me.edEt_codagen.Name = "edEt_codagen"
        Me.edEt_codagen.NTSDbField = ""
        Me.edEt_codagen.NTSFormat = "0"
        Me.edEt_codagen.NTSForzaVisZoom = False
        Me.edEt_codagen.NTSOldValue = ""
        Me.edEt_codagen.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codagen.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codagen.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codagen.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codagen.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codagen.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codagen.Properties.AutoHeight = False
        Me.edEt_codagen.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codagen.Properties.MaxLength = 65536
        Me.edEt_codagen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codagen.Size = New System.Drawing.Size(52, 20)
        Me.edEt_codagen.TabIndex = 48
        Me.edEt_tipobf.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_tipobf.EditValue = "0"
        Me.edEt_tipobf.Location = New System.Drawing.Point(98, 7)
        Me.edEt_tipobf.Name = "edEt_tipobf"
        Me.edEt_tipobf.NTSDbField = ""
        Me.edEt_tipobf.NTSFormat = "0"
        Me.edEt_tipobf.NTSForzaVisZoom = False
        Me.edEt_tipobf.NTSOldValue = ""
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
        Me.edEt_tipobf.Size = New System.Drawing.Size(52, 20)
        Me.edEt_tipobf.TabIndex = 47
        Me.lbEt_riferim.AutoSize = True
        Me.lbEt_riferim.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_riferim.Location = New System.Drawing.Point(5, 182)
        Me.lbEt_riferim.Name = "lbEt_riferim"
        Me.lbEt_riferim.NTSDbField = ""
        Me.lbEt_riferim.Size = New System.Drawing.Size(58, 13)
        Me.lbEt_riferim.TabIndex = 4
        Me.lbEt_riferim.Text = "Riferimenti"
        Me.lbEt_riferim.Tooltip = ""
        Me.lbEt_riferim.UseMnemonic = False
        Me.lbEt_codese.AutoSize = True
        Me.lbEt_codese.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codese.Location = New System.Drawing.Point(5, 54)
        Me.lbEt_codese.Name = "lbEt_codese"
        Me.lbEt_codese.NTSDbField = ""
        Me.lbEt_codese.Size = New System.Drawing.Size(81, 13)
        Me.lbEt_codese.TabIndex = 3
        Me.lbEt_codese.Text = "Cod. Esenzione"
        Me.lbEt_codese.Tooltip = ""
        Me.lbEt_codese.UseMnemonic = False
        Me.lbEt_magaz.AutoSize = True
        Me.lbEt_magaz.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_magaz.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_magaz.Location = New System.Drawing.Point(5, 98)
        Me.lbEt_magaz.Name = "lbEt_magaz"
        Me.lbEt_magaz.NTSDbField = ""
        Me.lbEt_magaz.Size = New System.Drawing.Size(77, 13)
        Me.lbEt_magaz.TabIndex = 2
        Me.lbEt_magaz.Text = "Magazzino 1"
        Me.lbEt_magaz.Tooltip = ""
        Me.lbEt_magaz.UseMnemonic = False
        Me.lbEt_codagen.AutoSize = True
        Me.lbEt_codagen.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codagen.Location = New System.Drawing.Point(5, 32)
        Me.lbEt_codagen.Name = "lbEt_codagen"
        Me.lbEt_codagen.NTSDbField = ""
        Me.lbEt_codagen.Size = New System.Drawing.Size(68, 13)
        Me.lbEt_codagen.TabIndex = 1
        Me.lbEt_codagen.Text = "Cod. Agente"
        Me.lbEt_codagen.Tooltip = ""
        Me.lbEt_codagen.UseMnemonic = False
        Me.lbEt_tipobf.AutoSize = True
        Me.lbEt_tipobf.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_tipobf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_tipobf.Location = New System.Drawing.Point(5, 10)
        Me.lbEt_tipobf.Name = "lbEt_tipobf"
        Me.lbEt_tipobf.NTSDbField = ""
        Me.lbEt_tipobf.Size = New System.Drawing.Size(91, 13)
        Me.lbEt_tipobf.TabIndex = 0
        Me.lbEt_tipobf.Text = "Tipo bolla/fatt."
        Me.lbEt_tipobf.Tooltip = ""
        Me.lbEt_tipobf.UseMnemonic = False
        Me.tsGsor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsGsor.Location = New System.Drawing.Point(0, 116)
        Me.tsGsor.Name = "tsGsor"
        Me.tsGsor.SelectedTabPage = Me.TabPage2
        Me.tsGsor.Size = New System.Drawing.Size(747, 397)
        Me.tsGsor.TabIndex = 45
        Me.tsGsor.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TabPage1, Me.TabPage2, Me.TabPage3, Me.TabPage4, Me.tpContratti})
        Me.tpContratti.AllowDrop = True
        Me.tpContratti.Controls.Add(Me.pnContratti)
        Me.tpContratti.Enable = True
        Me.tpContratti.Name = "tpContratti"
        Me.tpContratti.Size = New System.Drawing.Size(738, 367)
        Me.tpContratti.Text = "&5 - Contratti"
        Me.pnContratti.AllowDrop = True
        Me.pnContratti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnContratti.Appearance.Options.UseBackColor = True
        Me.pnContratti.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnContratti.Controls.Add(Me.fmContratti)
        Me.pnContratti.Controls.Add(Me.fmPromozioni)
        Me.pnContratti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnContratti.Location = New System.Drawing.Point(0, 0)
        Me.pnContratti.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnContratti.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnContratti.Name = "pnContratti"
        Me.pnContratti.NTSActiveTrasparency = True
        Me.pnContratti.Size = New System.Drawing.Size(738, 367)
        Me.pnContratti.TabIndex = 0
        Me.pnContratti.Text = "NtsPanel1"
        Me.fmContratti.AllowDrop = True
        Me.fmContratti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmContratti.Appearance.Options.UseBackColor = True
        Me.fmContratti.Controls.Add(Me.edEt_codtes)
        Me.fmContratti.Controls.Add(Me.lbEt_codtes)
        Me.fmContratti.Controls.Add(Me.pnPromoData)
        Me.fmContratti.Controls.Add(Me.cmdCaricaContratti)
        Me.fmContratti.Controls.Add(Me.cmdCancContratto6)
        Me.fmContratti.Controls.Add(Me.lbEt_codtes2)
        Me.fmContratti.Controls.Add(Me.cmdCancContratto5)
        Me.fmContratti.Controls.Add(Me.lbEt_codtes3)
        Me.fmContratti.Controls.Add(Me.cmdCancContratto4)
        Me.fmContratti.Controls.Add(Me.lbEt_codtes4)
        Me.fmContratti.Controls.Add(Me.cmdCancContratto3)
        Me.fmContratti.Controls.Add(Me.lbEt_codtes5)
        Me.fmContratti.Controls.Add(Me.cmdCancContratto2)
        Me.fmContratti.Controls.Add(Me.lbEt_codtes6)
        Me.fmContratti.Controls.Add(Me.cmdCancContratto1)
        Me.fmContratti.Controls.Add(Me.edEt_codtes2)
        Me.fmContratti.Controls.Add(Me.edEt_codtes3)
        Me.fmContratti.Controls.Add(Me.edEt_codtes4)
        Me.fmContratti.Controls.Add(Me.edEt_codtes5)
        Me.fmContratti.Controls.Add(Me.lbXx_codtes6)
        Me.fmContratti.Controls.Add(Me.edEt_codtes6)
        Me.fmContratti.Controls.Add(Me.lbXx_codtes5)
        Me.fmContratti.Controls.Add(Me.lbXx_codtes)
        Me.fmContratti.Controls.Add(Me.lbXx_codtes4)
        Me.fmContratti.Controls.Add(Me.lbXx_codtes2)
        Me.fmContratti.Controls.Add(Me.lbXx_codtes3)
        Me.fmContratti.Location = New System.Drawing.Point(3, 3)
        Me.fmContratti.Name = "fmContratti"
        Me.fmContratti.Size = New System.Drawing.Size(363, 362)
        Me.fmContratti.TabIndex = 5
        Me.fmContratti.Text = "Contratti applicati all'ordine"
        Me.edEt_codtes.EditValue = "0"
        Me.edEt_codtes.Enabled = False
        Me.edEt_codtes.Location = New System.Drawing.Point(77, 52)
        Me.edEt_codtes.Name = "edEt_codtes"
        Me.edEt_codtes.NTSDbField = ""
        Me.edEt_codtes.NTSFormat = "0"
        Me.edEt_codtes.NTSForzaVisZoom = True
        Me.edEt_codtes.NTSOldValue = ""
        Me.edEt_codtes.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codtes.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codtes.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codtes.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codtes.Properties.AutoHeight = False
        Me.edEt_codtes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codtes.Properties.MaxLength = 65536
        Me.edEt_codtes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codtes.Size = New System.Drawing.Size(56, 20)
        Me.edEt_codtes.TabIndex = 2
        Me.lbEt_codtes.AutoSize = True
        Me.lbEt_codtes.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codtes.Location = New System.Drawing.Point(6, 55)
        Me.lbEt_codtes.Name = "lbEt_codtes"
        Me.lbEt_codtes.NTSDbField = ""
        Me.lbEt_codtes.Size = New System.Drawing.Size(63, 13)
        Me.lbEt_codtes.TabIndex = 0
        Me.lbEt_codtes.Text = "Contratto 1"
        Me.lbEt_codtes.Tooltip = ""
        Me.lbEt_codtes.UseMnemonic = False
        Me.pnPromoData.AllowDrop = True
        Me.pnPromoData.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPromoData.Appearance.Options.UseBackColor = True
        Me.pnPromoData.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPromoData.Controls.Add(Me.lbEt_datpromo)
        Me.pnPromoData.Controls.Add(Me.edEt_datpromo)
        Me.pnPromoData.Controls.Add(Me.lbEt_orprom)
        Me.pnPromoData.Controls.Add(Me.edEt_orpromo)
        Me.pnPromoData.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnPromoData.Location = New System.Drawing.Point(2, 20)
        Me.pnPromoData.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPromoData.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPromoData.Name = "pnPromoData"
        Me.pnPromoData.NTSActiveTrasparency = True
        Me.pnPromoData.Size = New System.Drawing.Size(359, 27)
        Me.pnPromoData.TabIndex = 5
        Me.pnPromoData.Text = "NtsPanel1"
        Me.lbEt_datpromo.AutoSize = True
        Me.lbEt_datpromo.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_datpromo.Location = New System.Drawing.Point(3, 7)
        Me.lbEt_datpromo.Name = "lbEt_datpromo"
        Me.lbEt_datpromo.NTSDbField = ""
        Me.lbEt_datpromo.Size = New System.Drawing.Size(121, 13)
        Me.lbEt_datpromo.TabIndex = 0
        Me.lbEt_datpromo.Text = "Contratti validi alla data"
        Me.lbEt_datpromo.Tooltip = ""
        Me.lbEt_datpromo.UseMnemonic = False
        Me.edEt_datpromo.EditValue = "01/01/1900"
        Me.edEt_datpromo.Location = New System.Drawing.Point(134, 4)
        Me.edEt_datpromo.Name = "edEt_datpromo"
        Me.edEt_datpromo.NTSDbField = ""
        Me.edEt_datpromo.NTSForzaVisZoom = True
        Me.edEt_datpromo.NTSOldValue = ""
        Me.edEt_datpromo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_datpromo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_datpromo.Properties.AutoHeight = False
        Me.edEt_datpromo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_datpromo.Properties.MaxLength = 65536
        Me.edEt_datpromo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datpromo.Size = New System.Drawing.Size(81, 20)
        Me.edEt_datpromo.TabIndex = 1
        Me.lbEt_orprom.AutoSize = True
        Me.lbEt_orprom.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_orprom.Location = New System.Drawing.Point(221, 7)
        Me.lbEt_orprom.Name = "lbEt_orprom"
        Me.lbEt_orprom.NTSDbField = ""
        Me.lbEt_orprom.Size = New System.Drawing.Size(23, 13)
        Me.lbEt_orprom.TabIndex = 0
        Me.lbEt_orprom.Text = "ora"
        Me.lbEt_orprom.Tooltip = ""
        Me.lbEt_orprom.UseMnemonic = False
        Me.edEt_orpromo.EditValue = "0"
        Me.edEt_orpromo.Location = New System.Drawing.Point(245, 4)
        Me.edEt_orpromo.Name = "edEt_orpromo"
        Me.edEt_orpromo.NTSDbField = ""
        Me.edEt_orpromo.NTSFormat = "0"
        Me.edEt_orpromo.NTSForzaVisZoom = True
        Me.edEt_orpromo.NTSOldValue = ""
        Me.edEt_orpromo.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_orpromo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_orpromo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_orpromo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_orpromo.Properties.AutoHeight = False
        Me.edEt_orpromo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_orpromo.Properties.MaxLength = 65536
        Me.edEt_orpromo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_orpromo.Size = New System.Drawing.Size(67, 20)
        Me.edEt_orpromo.TabIndex = 2
        Me.cmdCaricaContratti.ImagePath = ""
        Me.cmdCaricaContratti.ImageText = ""
        Me.cmdCaricaContratti.Location = New System.Drawing.Point(77, 211)
        Me.cmdCaricaContratti.Name = "cmdCaricaContratti"
        Me.cmdCaricaContratti.NTSContextMenu = Nothing
        Me.cmdCaricaContratti.Size = New System.Drawing.Size(197, 25)
        Me.cmdCaricaContratti.TabIndex = 4
        Me.cmdCaricaContratti.Text = "Ricarica Contratti"
        Me.cmdCancContratto6.Image = CType(resources.GetObject("cmdCancContratto6.Image"), System.Drawing.Image)
        Me.cmdCancContratto6.ImagePath = ""
        Me.cmdCancContratto6.ImageText = ""
        Me.cmdCancContratto6.Location = New System.Drawing.Point(333, 180)
        Me.cmdCancContratto6.Name = "cmdCancContratto6"
        Me.cmdCancContratto6.NTSContextMenu = Nothing
        Me.cmdCancContratto6.Size = New System.Drawing.Size(24, 24)
        Me.cmdCancContratto6.TabIndex = 4
        Me.lbEt_codtes2.AutoSize = True
        Me.lbEt_codtes2.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codtes2.Location = New System.Drawing.Point(6, 81)
        Me.lbEt_codtes2.Name = "lbEt_codtes2"
        Me.lbEt_codtes2.NTSDbField = ""
        Me.lbEt_codtes2.Size = New System.Drawing.Size(63, 13)
        Me.lbEt_codtes2.TabIndex = 0
        Me.lbEt_codtes2.Text = "Contratto 2"
        Me.lbEt_codtes2.Tooltip = ""
        Me.lbEt_codtes2.UseMnemonic = False
        Me.cmdCancContratto5.Image = CType(resources.GetObject("cmdCancContratto5.Image"), System.Drawing.Image)
        Me.cmdCancContratto5.ImagePath = ""
        Me.cmdCancContratto5.ImageText = ""
    End Sub

End Class
