Partial Public Class FRMCSSTAA
    Inherits SytaVan.FRM__CHIL

#Region " Codice generato dalla Finestre Maschere "

    Private Sub InitializeComponentPart8()

        '
        'lbXx_commeca
        '
        Me.lbXx_commeca.NTSDbField = ""
        Me.lbXx_commeca.Size = New System.Drawing.Size(472, 20)
        Me.lbXx_commeca.TabIndex = 76
        Me.lbXx_commeca.Tooltip = ""
        Me.lbXx_commeca.UseMnemonic = False
        '
        'lbXx_codcenaAp
        '
        Me.lbXx_codcenaAp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcenaAp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcenaAp.Location = New System.Drawing.Point(267, 99)
        Me.lbXx_codcenaAp.Name = "lbXx_codcenaAp"
        Me.lbXx_codcenaAp.NTSDbField = ""
        Me.lbXx_codcenaAp.Size = New System.Drawing.Size(491, 20)
        Me.lbXx_codcenaAp.TabIndex = 90
        Me.lbXx_codcenaAp.Tooltip = ""
        Me.lbXx_codcenaAp.UseMnemonic = False
        '
        'lbXx_codtaco
        '
        Me.lbXx_codtaco.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codtaco.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codtaco.Location = New System.Drawing.Point(267, 27)
        Me.lbXx_codtaco.Name = "lbXx_codtaco"
        Me.lbXx_codtaco.NTSDbField = ""
        Me.lbXx_codtaco.Size = New System.Drawing.Size(491, 20)
        Me.lbXx_codtaco.TabIndex = 77
        Me.lbXx_codtaco.Tooltip = ""
        Me.lbXx_codtaco.UseMnemonic = False
        '
        'lbXx_OpincAp
        '
        Me.lbXx_OpincAp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_OpincAp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_OpincAp.Location = New System.Drawing.Point(286, 75)
        Me.lbXx_OpincAp.Name = "lbXx_OpincAp"
        Me.lbXx_OpincAp.NTSDbField = ""
        Me.lbXx_OpincAp.Size = New System.Drawing.Size(472, 20)
        Me.lbXx_OpincAp.TabIndex = 89
        Me.lbXx_OpincAp.Tooltip = ""
        Me.lbXx_OpincAp.UseMnemonic = False
        '
        'edAp_Opinc
        '
        Me.edAp_Opinc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAp_Opinc.Location = New System.Drawing.Point(180, 75)
        Me.edAp_Opinc.Name = "edAp_Opinc"
        Me.edAp_Opinc.NTSDbField = ""
        Me.edAp_Opinc.NTSFormat = "0"
        Me.edAp_Opinc.NTSForzaVisZoom = False
        Me.edAp_Opinc.NTSOldValue = ""
        Me.edAp_Opinc.Properties.Appearance.Options.UseTextOptions = True
        Me.edAp_Opinc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAp_Opinc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAp_Opinc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAp_Opinc.Properties.AutoHeight = False
        Me.edAp_Opinc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAp_Opinc.Properties.MaxLength = 65536
        Me.edAp_Opinc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAp_Opinc.Size = New System.Drawing.Size(100, 20)
        Me.edAp_Opinc.TabIndex = 78
        Me.edAp_Opinc.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edAp_Opinc.TextInt = 0
        '
        'lbAp_Idprepag
        '
        Me.lbAp_Idprepag.AutoSize = True
        Me.lbAp_Idprepag.BackColor = System.Drawing.Color.Transparent
        Me.lbAp_Idprepag.Location = New System.Drawing.Point(8, 150)
        Me.lbAp_Idprepag.Name = "lbAp_Idprepag"
        Me.lbAp_Idprepag.NTSDbField = ""
        Me.lbAp_Idprepag.Size = New System.Drawing.Size(122, 13)
        Me.lbAp_Idprepag.TabIndex = 88
        Me.lbAp_Idprepag.Text = "ID Prepagato (0 = tutti)"
        Me.lbAp_Idprepag.Tooltip = ""
        Me.lbAp_Idprepag.UseMnemonic = False
        '
        'edAp_Codcena
        '
        Me.edAp_Codcena.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAp_Codcena.Location = New System.Drawing.Point(180, 99)
        Me.edAp_Codcena.Name = "edAp_Codcena"
        Me.edAp_Codcena.NTSDbField = ""
        Me.edAp_Codcena.NTSFormat = "0"
        Me.edAp_Codcena.NTSForzaVisZoom = False
        Me.edAp_Codcena.NTSOldValue = ""
        Me.edAp_Codcena.Properties.Appearance.Options.UseTextOptions = True
        Me.edAp_Codcena.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAp_Codcena.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAp_Codcena.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAp_Codcena.Properties.AutoHeight = False
        Me.edAp_Codcena.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAp_Codcena.Properties.MaxLength = 65536
        Me.edAp_Codcena.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAp_Codcena.Size = New System.Drawing.Size(81, 20)
        Me.edAp_Codcena.TabIndex = 79
        Me.edAp_Codcena.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edAp_Codcena.TextInt = 0
        '
        'lbAp_Codtchi
        '
        Me.lbAp_Codtchi.AutoSize = True
        Me.lbAp_Codtchi.BackColor = System.Drawing.Color.Transparent
        Me.lbAp_Codtchi.Location = New System.Drawing.Point(8, 126)
        Me.lbAp_Codtchi.Name = "lbAp_Codtchi"
        Me.lbAp_Codtchi.NTSDbField = ""
        Me.lbAp_Codtchi.Size = New System.Drawing.Size(128, 13)
        Me.lbAp_Codtchi.TabIndex = 87
        Me.lbAp_Codtchi.Text = "Tipo chiamata (0 = tutte)"
        Me.lbAp_Codtchi.Tooltip = ""
        Me.lbAp_Codtchi.UseMnemonic = False
        '
        'edAp_Codtchi
        '
        Me.edAp_Codtchi.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAp_Codtchi.Location = New System.Drawing.Point(180, 123)
        Me.edAp_Codtchi.Name = "edAp_Codtchi"
        Me.edAp_Codtchi.NTSDbField = ""
        Me.edAp_Codtchi.NTSFormat = "0"
        Me.edAp_Codtchi.NTSForzaVisZoom = False
        Me.edAp_Codtchi.NTSOldValue = ""
        Me.edAp_Codtchi.Properties.Appearance.Options.UseTextOptions = True
        Me.edAp_Codtchi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAp_Codtchi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAp_Codtchi.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAp_Codtchi.Properties.AutoHeight = False
        Me.edAp_Codtchi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAp_Codtchi.Properties.MaxLength = 65536
        Me.edAp_Codtchi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAp_Codtchi.Size = New System.Drawing.Size(81, 20)
        Me.edAp_Codtchi.TabIndex = 80
        Me.edAp_Codtchi.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edAp_Codtchi.TextInt = 0
        '
        'lbAp_Codcena
        '
        Me.lbAp_Codcena.AutoSize = True
        Me.lbAp_Codcena.BackColor = System.Drawing.Color.Transparent
        Me.lbAp_Codcena.Location = New System.Drawing.Point(8, 102)
        Me.lbAp_Codcena.Name = "lbAp_Codcena"
        Me.lbAp_Codcena.NTSDbField = ""
        Me.lbAp_Codcena.Size = New System.Drawing.Size(108, 13)
        Me.lbAp_Codcena.TabIndex = 86
        Me.lbAp_Codcena.Text = "Centro CA (0 = tutti)"
        Me.lbAp_Codcena.Tooltip = ""
        Me.lbAp_Codcena.UseMnemonic = False
        '
        'edAp_Idprepag
        '
        Me.edAp_Idprepag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAp_Idprepag.Location = New System.Drawing.Point(180, 147)
        Me.edAp_Idprepag.Name = "edAp_Idprepag"
        Me.edAp_Idprepag.NTSDbField = ""
        Me.edAp_Idprepag.NTSFormat = "0"
        Me.edAp_Idprepag.NTSForzaVisZoom = False
        Me.edAp_Idprepag.NTSOldValue = ""
        Me.edAp_Idprepag.Properties.Appearance.Options.UseTextOptions = True
        Me.edAp_Idprepag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAp_Idprepag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAp_Idprepag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAp_Idprepag.Properties.AutoHeight = False
        Me.edAp_Idprepag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAp_Idprepag.Properties.MaxLength = 65536
        Me.edAp_Idprepag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAp_Idprepag.Size = New System.Drawing.Size(100, 20)
        Me.edAp_Idprepag.TabIndex = 81
        Me.edAp_Idprepag.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edAp_Idprepag.TextInt = 0
        '
        'lbAp_Opinc
        '
        Me.lbAp_Opinc.AutoSize = True
        Me.lbAp_Opinc.BackColor = System.Drawing.Color.Transparent
        Me.lbAp_Opinc.Location = New System.Drawing.Point(8, 78)
        Me.lbAp_Opinc.Name = "lbAp_Opinc"
        Me.lbAp_Opinc.NTSDbField = ""
        Me.lbAp_Opinc.Size = New System.Drawing.Size(157, 13)
        Me.lbAp_Opinc.TabIndex = 85
        Me.lbAp_Opinc.Text = "Operatore incaricato (0 = tutti)"
        Me.lbAp_Opinc.Tooltip = ""
        Me.lbAp_Opinc.UseMnemonic = False
        '
        'lbAp_Commeca
        '
        Me.lbAp_Commeca.AutoSize = True
        Me.lbAp_Commeca.BackColor = System.Drawing.Color.Transparent
        Me.lbAp_Commeca.Location = New System.Drawing.Point(8, 6)
        Me.lbAp_Commeca.Name = "lbAp_Commeca"
        Me.lbAp_Commeca.NTSDbField = ""
        Me.lbAp_Commeca.Size = New System.Drawing.Size(113, 13)
        Me.lbAp_Commeca.TabIndex = 82
        Me.lbAp_Commeca.Text = "Commessa (0 = tutte)"
        Me.lbAp_Commeca.Tooltip = ""
        Me.lbAp_Commeca.UseMnemonic = False
        '
        'lbAp_Oggetto
        '
        Me.lbAp_Oggetto.AutoSize = True
        Me.lbAp_Oggetto.BackColor = System.Drawing.Color.Transparent
        Me.lbAp_Oggetto.Location = New System.Drawing.Point(8, 54)
        Me.lbAp_Oggetto.Name = "lbAp_Oggetto"
        Me.lbAp_Oggetto.NTSDbField = ""
        Me.lbAp_Oggetto.Size = New System.Drawing.Size(47, 13)
        Me.lbAp_Oggetto.TabIndex = 84
        Me.lbAp_Oggetto.Text = "Oggetto"
        Me.lbAp_Oggetto.Tooltip = ""
        Me.lbAp_Oggetto.UseMnemonic = False
        '
        'lbAp_Codtaco
        '
        Me.lbAp_Codtaco.AutoSize = True
        Me.lbAp_Codtaco.BackColor = System.Drawing.Color.Transparent
        Me.lbAp_Codtaco.Location = New System.Drawing.Point(8, 28)
        Me.lbAp_Codtaco.Name = "lbAp_Codtaco"
        Me.lbAp_Codtaco.NTSDbField = ""
        Me.lbAp_Codtaco.Size = New System.Drawing.Size(119, 13)
        Me.lbAp_Codtaco.TabIndex = 83
        Me.lbAp_Codtaco.Text = "Tipo attività (0 = tutte)"
        Me.lbAp_Codtaco.Tooltip = ""
        Me.lbAp_Codtaco.UseMnemonic = False
        '
        'NtsTabPage6
        '
        Me.NtsTabPage6.AllowDrop = True
        Me.NtsTabPage6.Controls.Add(Me.pnPag5)
        Me.NtsTabPage6.Enable = True
        Me.NtsTabPage6.Name = "NtsTabPage6"
        Me.NtsTabPage6.Size = New System.Drawing.Size(764, 456)
        Me.NtsTabPage6.Text = "&5 - Att. eseguite"
        '
        'pnPag5
        '
        Me.pnPag5.AllowDrop = True
        Me.pnPag5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPag5.Appearance.Options.UseBackColor = True
        Me.pnPag5.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPag5.Controls.Add(Me.cmdReset5)
        Me.pnPag5.Controls.Add(Me.fmFatturatoAc)
        Me.pnPag5.Controls.Add(Me.edAc_Commeca)
        Me.pnPag5.Controls.Add(Me.fmEvasione)
        Me.pnPag5.Controls.Add(Me.edAc_Codtaco)
        Me.pnPag5.Controls.Add(Me.fmDataEsecuzione)
        Me.pnPag5.Controls.Add(Me.edAc_Oggetto)
        Me.pnPag5.Controls.Add(Me.lbXx_CodtchiAc)
        Me.pnPag5.Controls.Add(Me.lbXx_CommecaAc)
        Me.pnPag5.Controls.Add(Me.lbXx_codcenaAc)
        Me.pnPag5.Controls.Add(Me.lbXx_codtacoAc)
        Me.pnPag5.Controls.Add(Me.lbXx_opincAc)
        Me.pnPag5.Controls.Add(Me.edAc_Opinc)
        Me.pnPag5.Controls.Add(Me.lbAc_Idprepag)
        Me.pnPag5.Controls.Add(Me.edAc_Codcena)
        Me.pnPag5.Controls.Add(Me.lbAc_Codtchi)
        Me.pnPag5.Controls.Add(Me.edAc_Codtchi)
        Me.pnPag5.Controls.Add(Me.lbAc_Codcena)
        Me.pnPag5.Controls.Add(Me.edAc_Idprepag)
        Me.pnPag5.Controls.Add(Me.lbAc_Opinc)
        Me.pnPag5.Controls.Add(Me.lbAc_Commeca)
        Me.pnPag5.Controls.Add(Me.lbAc_Oggetto)
        Me.pnPag5.Controls.Add(Me.lbAc_Codtaco)
        Me.pnPag5.Controls.Add(Me.edAc_Codattp)
        Me.pnPag5.Controls.Add(Me.lbXx_Codattp)
        Me.pnPag5.Controls.Add(Me.lbAc_Codattp)
        Me.pnPag5.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPag5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPag5.Location = New System.Drawing.Point(0, 0)
        Me.pnPag5.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPag5.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPag5.Name = "pnPag5"
        Me.pnPag5.NTSActiveTrasparency = True
        Me.pnPag5.Size = New System.Drawing.Size(764, 456)
        Me.pnPag5.TabIndex = 0
        Me.pnPag5.Text = "NtsPanel1"
        '
        'cmdReset5
        '
        Me.cmdReset5.ImageText = ""
        Me.cmdReset5.Location = New System.Drawing.Point(648, 427)
        Me.cmdReset5.Name = "cmdReset5"
        Me.cmdReset5.NTSContextMenu = Nothing
        Me.cmdReset5.Size = New System.Drawing.Size(113, 23)
        Me.cmdReset5.TabIndex = 116
        Me.cmdReset5.Text = "Reimposta filtri"
        '
        'fmFatturatoAc
        '
        Me.fmFatturatoAc.AllowDrop = True
        Me.fmFatturatoAc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmFatturatoAc.Appearance.Options.UseBackColor = True
        Me.fmFatturatoAc.Controls.Add(Me.ckAc_Fatturato1)
        Me.fmFatturatoAc.Controls.Add(Me.ckAc_Fatturato0)
        Me.fmFatturatoAc.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmFatturatoAc.Location = New System.Drawing.Point(436, 196)
        Me.fmFatturatoAc.Name = "fmFatturatoAc"
        Me.fmFatturatoAc.Size = New System.Drawing.Size(92, 75)
        Me.fmFatturatoAc.TabIndex = 115
        Me.fmFatturatoAc.Text = " Fatturato: "
        '
        'ckAc_Fatturato1
        '
        Me.ckAc_Fatturato1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAc_Fatturato1.EditValue = True
        Me.ckAc_Fatturato1.Location = New System.Drawing.Point(5, 44)
        Me.ckAc_Fatturato1.Name = "ckAc_Fatturato1"
        Me.ckAc_Fatturato1.NTSCheckValue = "S"
        Me.ckAc_Fatturato1.NTSUnCheckValue = "N"
        Me.ckAc_Fatturato1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAc_Fatturato1.Properties.Appearance.Options.UseBackColor = True
        Me.ckAc_Fatturato1.Properties.AutoHeight = False
        Me.ckAc_Fatturato1.Properties.Caption = "Si"
        Me.ckAc_Fatturato1.Size = New System.Drawing.Size(43, 19)
        Me.ckAc_Fatturato1.TabIndex = 73
        '
        'ckAc_Fatturato0
        '
        Me.ckAc_Fatturato0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAc_Fatturato0.EditValue = True
        Me.ckAc_Fatturato0.Location = New System.Drawing.Point(5, 26)
        Me.ckAc_Fatturato0.Name = "ckAc_Fatturato0"
        Me.ckAc_Fatturato0.NTSCheckValue = "S"
        Me.ckAc_Fatturato0.NTSUnCheckValue = "N"
        Me.ckAc_Fatturato0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAc_Fatturato0.Properties.Appearance.Options.UseBackColor = True
        Me.ckAc_Fatturato0.Properties.AutoHeight = False
        Me.ckAc_Fatturato0.Properties.Caption = "No"
        Me.ckAc_Fatturato0.Size = New System.Drawing.Size(43, 19)
        Me.ckAc_Fatturato0.TabIndex = 72
        '
        'edAc_Commeca
        '
        Me.edAc_Commeca.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAc_Commeca.Location = New System.Drawing.Point(180, 26)
        Me.edAc_Commeca.Name = "edAc_Commeca"
        Me.edAc_Commeca.NTSDbField = ""
        Me.edAc_Commeca.NTSFormat = "0"
        Me.edAc_Commeca.NTSForzaVisZoom = False
        Me.edAc_Commeca.NTSOldValue = ""
        Me.edAc_Commeca.Properties.Appearance.Options.UseTextOptions = True
        Me.edAc_Commeca.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAc_Commeca.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAc_Commeca.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAc_Commeca.Properties.AutoHeight = False
        Me.edAc_Commeca.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAc_Commeca.Properties.MaxLength = 65536
        Me.edAc_Commeca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAc_Commeca.Size = New System.Drawing.Size(100, 20)
        Me.edAc_Commeca.TabIndex = 94
        Me.edAc_Commeca.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edAc_Commeca.TextInt = 0
        '
        'fmEvasione
        '
        Me.fmEvasione.AllowDrop = True
        Me.fmEvasione.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmEvasione.Appearance.Options.UseBackColor = True
        Me.fmEvasione.Controls.Add(Me.ckAc_Salcon1)
        Me.fmEvasione.Controls.Add(Me.ckAc_Salcon0)
        Me.fmEvasione.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmEvasione.Location = New System.Drawing.Point(311, 196)
        Me.fmEvasione.Name = "fmEvasione"
        Me.fmEvasione.Size = New System.Drawing.Size(119, 75)
        Me.fmEvasione.TabIndex = 114
        Me.fmEvasione.Text = " Evasione riga:"
        '
        'ckAc_Salcon1
        '
        Me.ckAc_Salcon1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAc_Salcon1.EditValue = True
        Me.ckAc_Salcon1.Location = New System.Drawing.Point(5, 44)
        Me.ckAc_Salcon1.Name = "ckAc_Salcon1"
        Me.ckAc_Salcon1.NTSCheckValue = "S"
        Me.ckAc_Salcon1.NTSUnCheckValue = "N"
        Me.ckAc_Salcon1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAc_Salcon1.Properties.Appearance.Options.UseBackColor = True
        Me.ckAc_Salcon1.Properties.AutoHeight = False
        Me.ckAc_Salcon1.Properties.Caption = "Chiuse"
        Me.ckAc_Salcon1.Size = New System.Drawing.Size(59, 19)
        Me.ckAc_Salcon1.TabIndex = 73
        '
        'ckAc_Salcon0
        '
        Me.ckAc_Salcon0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAc_Salcon0.EditValue = True
        Me.ckAc_Salcon0.Location = New System.Drawing.Point(5, 26)
        Me.ckAc_Salcon0.Name = "ckAc_Salcon0"
        Me.ckAc_Salcon0.NTSCheckValue = "S"
        Me.ckAc_Salcon0.NTSUnCheckValue = "N"
        Me.ckAc_Salcon0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAc_Salcon0.Properties.Appearance.Options.UseBackColor = True
        Me.ckAc_Salcon0.Properties.AutoHeight = False
        Me.ckAc_Salcon0.Properties.Caption = "Non chiuse"
        Me.ckAc_Salcon0.Size = New System.Drawing.Size(79, 19)
        Me.ckAc_Salcon0.TabIndex = 72
        '
        'edAc_Codtaco
        '
        Me.edAc_Codtaco.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAc_Codtaco.Location = New System.Drawing.Point(180, 50)
        Me.edAc_Codtaco.Name = "edAc_Codtaco"
        Me.edAc_Codtaco.NTSDbField = ""
        Me.edAc_Codtaco.NTSFormat = "0"
        Me.edAc_Codtaco.NTSForzaVisZoom = False
        Me.edAc_Codtaco.NTSOldValue = ""
        Me.edAc_Codtaco.Properties.Appearance.Options.UseTextOptions = True
        Me.edAc_Codtaco.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAc_Codtaco.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAc_Codtaco.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAc_Codtaco.Properties.AutoHeight = False
        Me.edAc_Codtaco.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAc_Codtaco.Properties.MaxLength = 65536
        Me.edAc_Codtaco.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAc_Codtaco.Size = New System.Drawing.Size(81, 20)
        Me.edAc_Codtaco.TabIndex = 95
        Me.edAc_Codtaco.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edAc_Codtaco.TextInt = 0
        '
        'fmDataEsecuzione
        '
        Me.fmDataEsecuzione.AllowDrop = True
        Me.fmDataEsecuzione.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDataEsecuzione.Appearance.Options.UseBackColor = True
        Me.fmDataEsecuzione.Controls.Add(Me.ckAc_Dataesec)
        Me.fmDataEsecuzione.Controls.Add(Me.lbAc_Dataesecfin)
        Me.fmDataEsecuzione.Controls.Add(Me.lbAc_Dataesecini)
        Me.fmDataEsecuzione.Controls.Add(Me.edAc_Dataesecfin)
        Me.fmDataEsecuzione.Controls.Add(Me.edAc_Dataesecini)
        Me.fmDataEsecuzione.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmDataEsecuzione.Location = New System.Drawing.Point(11, 196)
        Me.fmDataEsecuzione.Name = "fmDataEsecuzione"
        Me.fmDataEsecuzione.Size = New System.Drawing.Size(294, 75)
        Me.fmDataEsecuzione.TabIndex = 113
        '
        'ckAc_Dataesec
        '
        Me.ckAc_Dataesec.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAc_Dataesec.Location = New System.Drawing.Point(5, 0)
        Me.ckAc_Dataesec.Name = "ckAc_Dataesec"
        Me.ckAc_Dataesec.NTSCheckValue = "S"
        Me.ckAc_Dataesec.NTSUnCheckValue = "N"
        Me.ckAc_Dataesec.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAc_Dataesec.Properties.Appearance.Options.UseBackColor = True
        Me.ckAc_Dataesec.Properties.AutoHeight = False
        Me.ckAc_Dataesec.Properties.Caption = "Data esecuzione: "
        Me.ckAc_Dataesec.Size = New System.Drawing.Size(111, 19)
        Me.ckAc_Dataesec.TabIndex = 72
        '
        'lbAc_Dataesecfin
        '
        Me.lbAc_Dataesecfin.AutoSize = True
        Me.lbAc_Dataesecfin.BackColor = System.Drawing.Color.Transparent
        Me.lbAc_Dataesecfin.Location = New System.Drawing.Point(163, 33)
        Me.lbAc_Dataesecfin.Name = "lbAc_Dataesecfin"
        Me.lbAc_Dataesecfin.NTSDbField = ""
        Me.lbAc_Dataesecfin.Size = New System.Drawing.Size(13, 13)
        Me.lbAc_Dataesecfin.TabIndex = 71
        Me.lbAc_Dataesecfin.Text = "a"
        Me.lbAc_Dataesecfin.Tooltip = ""
        Me.lbAc_Dataesecfin.UseMnemonic = False
        '
        'lbAc_Dataesecini
        '
        Me.lbAc_Dataesecini.AutoSize = True
        Me.lbAc_Dataesecini.BackColor = System.Drawing.Color.Transparent
        Me.lbAc_Dataesecini.Location = New System.Drawing.Point(13, 35)
        Me.lbAc_Dataesecini.Name = "lbAc_Dataesecini"
        Me.lbAc_Dataesecini.NTSDbField = ""
        Me.lbAc_Dataesecini.Size = New System.Drawing.Size(20, 13)
        Me.lbAc_Dataesecini.TabIndex = 70
        Me.lbAc_Dataesecini.Text = "Da"
        Me.lbAc_Dataesecini.Tooltip = ""
        Me.lbAc_Dataesecini.UseMnemonic = False
        '
        'edAc_Dataesecfin
        '
        Me.edAc_Dataesecfin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAc_Dataesecfin.Location = New System.Drawing.Point(182, 30)
        Me.edAc_Dataesecfin.Name = "edAc_Dataesecfin"
        Me.edAc_Dataesecfin.NTSDbField = ""
        Me.edAc_Dataesecfin.NTSForzaVisZoom = False
        Me.edAc_Dataesecfin.NTSOldValue = ""
        Me.edAc_Dataesecfin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAc_Dataesecfin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAc_Dataesecfin.Properties.AutoHeight = False
        Me.edAc_Dataesecfin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAc_Dataesecfin.Properties.MaxLength = 65536
        Me.edAc_Dataesecfin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAc_Dataesecfin.Size = New System.Drawing.Size(100, 20)
        Me.edAc_Dataesecfin.TabIndex = 69
        Me.edAc_Dataesecfin.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'edAc_Dataesecini
        '
        Me.edAc_Dataesecini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAc_Dataesecini.Location = New System.Drawing.Point(39, 32)
        Me.edAc_Dataesecini.Name = "edAc_Dataesecini"
        Me.edAc_Dataesecini.NTSDbField = ""
        Me.edAc_Dataesecini.NTSForzaVisZoom = False
        Me.edAc_Dataesecini.NTSOldValue = ""
        Me.edAc_Dataesecini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAc_Dataesecini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAc_Dataesecini.Properties.AutoHeight = False
        Me.edAc_Dataesecini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAc_Dataesecini.Properties.MaxLength = 65536
        Me.edAc_Dataesecini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAc_Dataesecini.Size = New System.Drawing.Size(100, 20)
        Me.edAc_Dataesecini.TabIndex = 68
        Me.edAc_Dataesecini.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'edAc_Oggetto
        '
        Me.edAc_Oggetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAc_Oggetto.Location = New System.Drawing.Point(180, 74)
        Me.edAc_Oggetto.Name = "edAc_Oggetto"
        Me.edAc_Oggetto.NTSDbField = ""
        Me.edAc_Oggetto.NTSForzaVisZoom = False
        Me.edAc_Oggetto.NTSOldValue = ""
        Me.edAc_Oggetto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAc_Oggetto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAc_Oggetto.Properties.AutoHeight = False
        Me.edAc_Oggetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAc_Oggetto.Properties.MaxLength = 65536
        Me.edAc_Oggetto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAc_Oggetto.Size = New System.Drawing.Size(578, 20)
        Me.edAc_Oggetto.TabIndex = 96
        Me.edAc_Oggetto.TextStr = ""
        '
        'lbXx_CodtchiAc
        '
        Me.lbXx_CodtchiAc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_CodtchiAc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_CodtchiAc.Location = New System.Drawing.Point(267, 146)
        Me.lbXx_CodtchiAc.Name = "lbXx_CodtchiAc"
        Me.lbXx_CodtchiAc.NTSDbField = ""
        Me.lbXx_CodtchiAc.Size = New System.Drawing.Size(491, 20)
        Me.lbXx_CodtchiAc.TabIndex = 112
        Me.lbXx_CodtchiAc.Tooltip = ""
        Me.lbXx_CodtchiAc.UseMnemonic = False
        '
        'lbXx_CommecaAc
        '
        Me.lbXx_CommecaAc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_CommecaAc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_CommecaAc.Location = New System.Drawing.Point(286, 26)
        Me.lbXx_CommecaAc.Name = "lbXx_CommecaAc"
        Me.lbXx_CommecaAc.NTSDbField = ""
        Me.lbXx_CommecaAc.Size = New System.Drawing.Size(472, 20)
        Me.lbXx_CommecaAc.TabIndex = 97
        Me.lbXx_CommecaAc.Tooltip = ""
        Me.lbXx_CommecaAc.UseMnemonic = False
        '
        'lbXx_codcenaAc
        '
        Me.lbXx_codcenaAc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcenaAc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcenaAc.Location = New System.Drawing.Point(267, 122)
        Me.lbXx_codcenaAc.Name = "lbXx_codcenaAc"
        Me.lbXx_codcenaAc.NTSDbField = ""
        Me.lbXx_codcenaAc.Size = New System.Drawing.Size(491, 20)
        Me.lbXx_codcenaAc.TabIndex = 111
        Me.lbXx_codcenaAc.Tooltip = ""
        Me.lbXx_codcenaAc.UseMnemonic = False
        '
        'lbXx_codtacoAc
        '
        Me.lbXx_codtacoAc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codtacoAc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codtacoAc.Location = New System.Drawing.Point(267, 50)
        Me.lbXx_codtacoAc.Name = "lbXx_codtacoAc"
        Me.lbXx_codtacoAc.NTSDbField = ""
        Me.lbXx_codtacoAc.Size = New System.Drawing.Size(491, 20)
        Me.lbXx_codtacoAc.TabIndex = 98
        Me.lbXx_codtacoAc.Tooltip = ""
        Me.lbXx_codtacoAc.UseMnemonic = False
        '
        'lbXx_opincAc
        '
        Me.lbXx_opincAc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_opincAc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_opincAc.Location = New System.Drawing.Point(286, 98)
        Me.lbXx_opincAc.Name = "lbXx_opincAc"
        Me.lbXx_opincAc.NTSDbField = ""
        Me.lbXx_opincAc.Size = New System.Drawing.Size(472, 20)
        Me.lbXx_opincAc.TabIndex = 110
        Me.lbXx_opincAc.Tooltip = ""
        Me.lbXx_opincAc.UseMnemonic = False
        '
        'edAc_Opinc
        '
        Me.edAc_Opinc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAc_Opinc.Location = New System.Drawing.Point(180, 98)
        Me.edAc_Opinc.Name = "edAc_Opinc"
        Me.edAc_Opinc.NTSDbField = ""
        Me.edAc_Opinc.NTSFormat = "0"
        Me.edAc_Opinc.NTSForzaVisZoom = False
        Me.edAc_Opinc.NTSOldValue = ""
        Me.edAc_Opinc.Properties.Appearance.Options.UseTextOptions = True
        Me.edAc_Opinc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAc_Opinc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAc_Opinc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAc_Opinc.Properties.AutoHeight = False
        Me.edAc_Opinc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAc_Opinc.Properties.MaxLength = 65536
        Me.edAc_Opinc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAc_Opinc.Size = New System.Drawing.Size(100, 20)
        Me.edAc_Opinc.TabIndex = 99
        Me.edAc_Opinc.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edAc_Opinc.TextInt = 0
        '
        'lbAc_Idprepag
        '
        Me.lbAc_Idprepag.AutoSize = True
        Me.lbAc_Idprepag.BackColor = System.Drawing.Color.Transparent
        Me.lbAc_Idprepag.Location = New System.Drawing.Point(8, 173)
        Me.lbAc_Idprepag.Name = "lbAc_Idprepag"
        Me.lbAc_Idprepag.NTSDbField = ""
        Me.lbAc_Idprepag.Size = New System.Drawing.Size(122, 13)
        Me.lbAc_Idprepag.TabIndex = 109
        Me.lbAc_Idprepag.Text = "ID Prepagato (0 = tutti)"
        Me.lbAc_Idprepag.Tooltip = ""
        Me.lbAc_Idprepag.UseMnemonic = False
        '
        'edAc_Codcena
        '
        Me.edAc_Codcena.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAc_Codcena.Location = New System.Drawing.Point(180, 122)
        Me.edAc_Codcena.Name = "edAc_Codcena"
        Me.edAc_Codcena.NTSDbField = ""
        Me.edAc_Codcena.NTSFormat = "0"
        Me.edAc_Codcena.NTSForzaVisZoom = False
        Me.edAc_Codcena.NTSOldValue = ""
        Me.edAc_Codcena.Properties.Appearance.Options.UseTextOptions = True
        Me.edAc_Codcena.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAc_Codcena.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAc_Codcena.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAc_Codcena.Properties.AutoHeight = False
        Me.edAc_Codcena.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAc_Codcena.Properties.MaxLength = 65536
        Me.edAc_Codcena.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAc_Codcena.Size = New System.Drawing.Size(81, 20)
        Me.edAc_Codcena.TabIndex = 100
        Me.edAc_Codcena.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edAc_Codcena.TextInt = 0
        '
        'lbAc_Codtchi
        '
        Me.lbAc_Codtchi.AutoSize = True
        Me.lbAc_Codtchi.BackColor = System.Drawing.Color.Transparent
        Me.lbAc_Codtchi.Location = New System.Drawing.Point(8, 149)
        Me.lbAc_Codtchi.Name = "lbAc_Codtchi"
        Me.lbAc_Codtchi.NTSDbField = ""
        Me.lbAc_Codtchi.Size = New System.Drawing.Size(128, 13)
        Me.lbAc_Codtchi.TabIndex = 108
        Me.lbAc_Codtchi.Text = "Tipo chiamata (0 = tutte)"
        Me.lbAc_Codtchi.Tooltip = ""
        Me.lbAc_Codtchi.UseMnemonic = False
        '
        'edAc_Codtchi
        '
        Me.edAc_Codtchi.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAc_Codtchi.Location = New System.Drawing.Point(180, 146)
        Me.edAc_Codtchi.Name = "edAc_Codtchi"
        Me.edAc_Codtchi.NTSDbField = ""
        Me.edAc_Codtchi.NTSFormat = "0"
        Me.edAc_Codtchi.NTSForzaVisZoom = False
        Me.edAc_Codtchi.NTSOldValue = ""
        Me.edAc_Codtchi.Properties.Appearance.Options.UseTextOptions = True
        Me.edAc_Codtchi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAc_Codtchi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAc_Codtchi.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAc_Codtchi.Properties.AutoHeight = False
        Me.edAc_Codtchi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})

    End Sub

#End Region

End Class
