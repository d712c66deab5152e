Partial Class FRMCSSTAA
  Inherits FRM__CHIL

  'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
  'Può essere modificata in Progettazione Windows Form.  
  'Non modificarla mediante l'editor del codice.
  Private Sub InitializeComponentPart7()
    '
    'ckRi_Conferm0
    '
    Me.ckRi_Conferm0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckRi_Conferm0.Properties.Appearance.Options.UseBackColor = True
    Me.ckRi_Conferm0.Properties.AutoHeight = False
    Me.ckRi_Conferm0.Properties.Caption = "Non emessa"
    Me.ckRi_Conferm0.Size = New System.Drawing.Size(86, 19)
    Me.ckRi_Conferm0.TabIndex = 72
    '
    'lbRi_Codmaga
    '
    Me.lbRi_Codmaga.AutoSize = True
    Me.lbRi_Codmaga.BackColor = System.Drawing.Color.Transparent
    Me.lbRi_Codmaga.Location = New System.Drawing.Point(11, 262)
    Me.lbRi_Codmaga.Name = "lbRi_Codmaga"
    Me.lbRi_Codmaga.NTSDbField = ""
    Me.lbRi_Codmaga.Size = New System.Drawing.Size(57, 13)
    Me.lbRi_Codmaga.TabIndex = 79
    Me.lbRi_Codmaga.Text = "Magazzino"
    Me.lbRi_Codmaga.Tooltip = ""
    Me.lbRi_Codmaga.UseMnemonic = False
    '
    'fmScaricato
    '
    Me.fmScaricato.AllowDrop = True
    Me.fmScaricato.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmScaricato.Appearance.Options.UseBackColor = True
    Me.fmScaricato.Controls.Add(Me.ckRi_Scamat1)
    Me.fmScaricato.Controls.Add(Me.ckRi_Scamat0)
    Me.fmScaricato.Cursor = System.Windows.Forms.Cursors.Default
    Me.fmScaricato.Location = New System.Drawing.Point(268, 156)
    Me.fmScaricato.Name = "fmScaricato"
    Me.fmScaricato.Size = New System.Drawing.Size(119, 73)
    Me.fmScaricato.TabIndex = 72
    Me.fmScaricato.Text = " Scaricato:"
    '
    'ckRi_Scamat1
    '
    Me.ckRi_Scamat1.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckRi_Scamat1.EditValue = True
    Me.ckRi_Scamat1.Location = New System.Drawing.Point(5, 44)
    Me.ckRi_Scamat1.Name = "ckRi_Scamat1"
    Me.ckRi_Scamat1.NTSCheckValue = "S"
    Me.ckRi_Scamat1.NTSUnCheckValue = "N"
    Me.ckRi_Scamat1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckRi_Scamat1.Properties.Appearance.Options.UseBackColor = True
    Me.ckRi_Scamat1.Properties.AutoHeight = False
    Me.ckRi_Scamat1.Properties.Caption = "Si"
    Me.ckRi_Scamat1.Size = New System.Drawing.Size(35, 19)
    Me.ckRi_Scamat1.TabIndex = 73
    '
    'ckRi_Scamat0
    '
    Me.ckRi_Scamat0.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckRi_Scamat0.EditValue = True
    Me.ckRi_Scamat0.Location = New System.Drawing.Point(5, 26)
    Me.ckRi_Scamat0.Name = "ckRi_Scamat0"
    Me.ckRi_Scamat0.NTSCheckValue = "S"
    Me.ckRi_Scamat0.NTSUnCheckValue = "N"
    Me.ckRi_Scamat0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckRi_Scamat0.Properties.Appearance.Options.UseBackColor = True
    Me.ckRi_Scamat0.Properties.AutoHeight = False
    Me.ckRi_Scamat0.Properties.Caption = "No"
    Me.ckRi_Scamat0.Size = New System.Drawing.Size(43, 19)
    Me.ckRi_Scamat0.TabIndex = 72
    '
    'edRi_Codart
    '
    Me.edRi_Codart.Cursor = System.Windows.Forms.Cursors.Default
    Me.edRi_Codart.Location = New System.Drawing.Point(85, 235)
    Me.edRi_Codart.Name = "edRi_Codart"
    Me.edRi_Codart.NTSDbField = ""
    Me.edRi_Codart.NTSForzaVisZoom = False
    Me.edRi_Codart.NTSOldValue = ""
    Me.edRi_Codart.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edRi_Codart.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edRi_Codart.Properties.AutoHeight = False
    Me.edRi_Codart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edRi_Codart.Properties.MaxLength = 65536
    Me.edRi_Codart.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edRi_Codart.Size = New System.Drawing.Size(207, 20)
    Me.edRi_Codart.TabIndex = 74
    Me.edRi_Codart.TextStr = ""
    '
    'fmFatturato
    '
    Me.fmFatturato.AllowDrop = True
    Me.fmFatturato.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmFatturato.Appearance.Options.UseBackColor = True
    Me.fmFatturato.Controls.Add(Me.ckRi_Fatturato1)
    Me.fmFatturato.Controls.Add(Me.ckRi_Fatturato0)
    Me.fmFatturato.Cursor = System.Windows.Forms.Cursors.Default
    Me.fmFatturato.Location = New System.Drawing.Point(268, 80)
    Me.fmFatturato.Name = "fmFatturato"
    Me.fmFatturato.Size = New System.Drawing.Size(119, 73)
    Me.fmFatturato.TabIndex = 71
    Me.fmFatturato.Text = " Fatturato:"
    '
    'ckRi_Fatturato1
    '
    Me.ckRi_Fatturato1.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckRi_Fatturato1.EditValue = True
    Me.ckRi_Fatturato1.Location = New System.Drawing.Point(5, 44)
    Me.ckRi_Fatturato1.Name = "ckRi_Fatturato1"
    Me.ckRi_Fatturato1.NTSCheckValue = "S"
    Me.ckRi_Fatturato1.NTSUnCheckValue = "N"
    Me.ckRi_Fatturato1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckRi_Fatturato1.Properties.Appearance.Options.UseBackColor = True
    Me.ckRi_Fatturato1.Properties.AutoHeight = False
    Me.ckRi_Fatturato1.Properties.Caption = "Si"
    Me.ckRi_Fatturato1.Size = New System.Drawing.Size(35, 19)
    Me.ckRi_Fatturato1.TabIndex = 73
    '
    'ckRi_Fatturato0
    '
    Me.ckRi_Fatturato0.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckRi_Fatturato0.EditValue = True
    Me.ckRi_Fatturato0.Location = New System.Drawing.Point(5, 26)
    Me.ckRi_Fatturato0.Name = "ckRi_Fatturato0"
    Me.ckRi_Fatturato0.NTSCheckValue = "S"
    Me.ckRi_Fatturato0.NTSUnCheckValue = "N"
    Me.ckRi_Fatturato0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckRi_Fatturato0.Properties.Appearance.Options.UseBackColor = True
    Me.ckRi_Fatturato0.Properties.AutoHeight = False
    Me.ckRi_Fatturato0.Properties.Caption = "No"
    Me.ckRi_Fatturato0.Size = New System.Drawing.Size(43, 19)
    Me.ckRi_Fatturato0.TabIndex = 72
    '
    'lbRi_Codart
    '
    Me.lbRi_Codart.AutoSize = True
    Me.lbRi_Codart.BackColor = System.Drawing.Color.Transparent
    Me.lbRi_Codart.Location = New System.Drawing.Point(11, 238)
    Me.lbRi_Codart.Name = "lbRi_Codart"
    Me.lbRi_Codart.NTSDbField = ""
    Me.lbRi_Codart.Size = New System.Drawing.Size(43, 13)
    Me.lbRi_Codart.TabIndex = 78
    Me.lbRi_Codart.Text = "Articolo"
    Me.lbRi_Codart.Tooltip = ""
    Me.lbRi_Codart.UseMnemonic = False
    '
    'fmGeneratoImpegno
    '
    Me.fmGeneratoImpegno.AllowDrop = True
    Me.fmGeneratoImpegno.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmGeneratoImpegno.Appearance.Options.UseBackColor = True
    Me.fmGeneratoImpegno.Controls.Add(Me.ckRi_Genimp1)
    Me.fmGeneratoImpegno.Controls.Add(Me.ckRi_Genimp0)
    Me.fmGeneratoImpegno.Cursor = System.Windows.Forms.Cursors.Default
    Me.fmGeneratoImpegno.Location = New System.Drawing.Point(268, 3)
    Me.fmGeneratoImpegno.Name = "fmGeneratoImpegno"
    Me.fmGeneratoImpegno.Size = New System.Drawing.Size(119, 73)
    Me.fmGeneratoImpegno.TabIndex = 70
    Me.fmGeneratoImpegno.Text = " Generato impegno:"
    '
    'ckRi_Genimp1
    '
    Me.ckRi_Genimp1.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckRi_Genimp1.EditValue = True
    Me.ckRi_Genimp1.Location = New System.Drawing.Point(5, 44)
    Me.ckRi_Genimp1.Name = "ckRi_Genimp1"
    Me.ckRi_Genimp1.NTSCheckValue = "S"
    Me.ckRi_Genimp1.NTSUnCheckValue = "N"
    Me.ckRi_Genimp1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckRi_Genimp1.Properties.Appearance.Options.UseBackColor = True
    Me.ckRi_Genimp1.Properties.AutoHeight = False
    Me.ckRi_Genimp1.Properties.Caption = "Si"
    Me.ckRi_Genimp1.Size = New System.Drawing.Size(35, 19)
    Me.ckRi_Genimp1.TabIndex = 73
    '
    'ckRi_Genimp0
    '
    Me.ckRi_Genimp0.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckRi_Genimp0.EditValue = True
    Me.ckRi_Genimp0.Location = New System.Drawing.Point(5, 26)
    Me.ckRi_Genimp0.Name = "ckRi_Genimp0"
    Me.ckRi_Genimp0.NTSCheckValue = "S"
    Me.ckRi_Genimp0.NTSUnCheckValue = "N"
    Me.ckRi_Genimp0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckRi_Genimp0.Properties.Appearance.Options.UseBackColor = True
    Me.ckRi_Genimp0.Properties.AutoHeight = False
    Me.ckRi_Genimp0.Properties.Caption = "No"
    Me.ckRi_Genimp0.Size = New System.Drawing.Size(43, 19)
    Me.ckRi_Genimp0.TabIndex = 72
    '
    'lbXx_CodartRi
    '
    Me.lbXx_CodartRi.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_CodartRi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbXx_CodartRi.Location = New System.Drawing.Point(298, 235)
    Me.lbXx_CodartRi.Name = "lbXx_CodartRi"
    Me.lbXx_CodartRi.NTSDbField = ""
    Me.lbXx_CodartRi.Size = New System.Drawing.Size(461, 20)
    Me.lbXx_CodartRi.TabIndex = 75
    Me.lbXx_CodartRi.Tooltip = ""
    Me.lbXx_CodartRi.UseMnemonic = False
    '
    'fmTipoAddebito
    '
    Me.fmTipoAddebito.AllowDrop = True
    Me.fmTipoAddebito.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmTipoAddebito.Appearance.Options.UseBackColor = True
    Me.fmTipoAddebito.Controls.Add(Me.ckRi_Tipoadde8)
    Me.fmTipoAddebito.Controls.Add(Me.ckRi_Tipoadde7)
    Me.fmTipoAddebito.Controls.Add(Me.ckRi_Tipoadde6)
    Me.fmTipoAddebito.Controls.Add(Me.ckRi_Tipoadde5)
    Me.fmTipoAddebito.Controls.Add(Me.ckRi_Tipoadde4)
    Me.fmTipoAddebito.Controls.Add(Me.ckRi_Tipoadde3)
    Me.fmTipoAddebito.Controls.Add(Me.ckRi_Tipoadde2)
    Me.fmTipoAddebito.Controls.Add(Me.ckRi_Tipoadde1)
    Me.fmTipoAddebito.Controls.Add(Me.ckRi_Tipoadde0)
    Me.fmTipoAddebito.Cursor = System.Windows.Forms.Cursors.Default
    Me.fmTipoAddebito.Location = New System.Drawing.Point(9, 3)
    Me.fmTipoAddebito.Name = "fmTipoAddebito"
    Me.fmTipoAddebito.Size = New System.Drawing.Size(253, 226)
    Me.fmTipoAddebito.TabIndex = 0
    Me.fmTipoAddebito.Text = "Tipo addebito riga:"
    '
    'ckRi_Tipoadde8
    '
    Me.ckRi_Tipoadde8.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckRi_Tipoadde8.EditValue = True
    Me.ckRi_Tipoadde8.Location = New System.Drawing.Point(5, 167)
    Me.ckRi_Tipoadde8.Name = "ckRi_Tipoadde8"
    Me.ckRi_Tipoadde8.NTSCheckValue = "S"
    Me.ckRi_Tipoadde8.NTSUnCheckValue = "N"
    Me.ckRi_Tipoadde8.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckRi_Tipoadde8.Properties.Appearance.Options.UseBackColor = True
    Me.ckRi_Tipoadde8.Properties.AutoHeight = False
    Me.ckRi_Tipoadde8.Properties.Caption = "Altro/libero"
    Me.ckRi_Tipoadde8.Size = New System.Drawing.Size(75, 19)
    Me.ckRi_Tipoadde8.TabIndex = 8
    '
    'ckRi_Tipoadde7
    '
    Me.ckRi_Tipoadde7.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckRi_Tipoadde7.EditValue = True
    Me.ckRi_Tipoadde7.Location = New System.Drawing.Point(5, 149)
    Me.ckRi_Tipoadde7.Name = "ckRi_Tipoadde7"
    Me.ckRi_Tipoadde7.NTSCheckValue = "S"
    Me.ckRi_Tipoadde7.NTSUnCheckValue = "N"
    Me.ckRi_Tipoadde7.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckRi_Tipoadde7.Properties.Appearance.Options.UseBackColor = True
    Me.ckRi_Tipoadde7.Properties.AutoHeight = False
    Me.ckRi_Tipoadde7.Properties.Caption = "In garanzia fornitura"
    Me.ckRi_Tipoadde7.Size = New System.Drawing.Size(127, 19)
    Me.ckRi_Tipoadde7.TabIndex = 7
    '
    'ckRi_Tipoadde6
    '
    Me.ckRi_Tipoadde6.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckRi_Tipoadde6.EditValue = True
    Me.ckRi_Tipoadde6.Location = New System.Drawing.Point(5, 131)
    Me.ckRi_Tipoadde6.Name = "ckRi_Tipoadde6"
    Me.ckRi_Tipoadde6.NTSCheckValue = "S"
    Me.ckRi_Tipoadde6.NTSUnCheckValue = "N"
    Me.ckRi_Tipoadde6.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckRi_Tipoadde6.Properties.Appearance.Options.UseBackColor = True
    Me.ckRi_Tipoadde6.Properties.AutoHeight = False
    Me.ckRi_Tipoadde6.Properties.Caption = "A scalare dal prepagato"
    Me.ckRi_Tipoadde6.Size = New System.Drawing.Size(138, 19)
    Me.ckRi_Tipoadde6.TabIndex = 6
    '
    'ckRi_Tipoadde5
    '
    Me.ckRi_Tipoadde5.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckRi_Tipoadde5.EditValue = True
    Me.ckRi_Tipoadde5.Location = New System.Drawing.Point(5, 113)
    Me.ckRi_Tipoadde5.Name = "ckRi_Tipoadde5"
    Me.ckRi_Tipoadde5.NTSCheckValue = "S"
    Me.ckRi_Tipoadde5.NTSUnCheckValue = "N"
    Me.ckRi_Tipoadde5.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckRi_Tipoadde5.Properties.Appearance.Options.UseBackColor = True
    Me.ckRi_Tipoadde5.Properties.AutoHeight = False
    Me.ckRi_Tipoadde5.Properties.Caption = "Compreso nel contratto di assistenza"
    Me.ckRi_Tipoadde5.Size = New System.Drawing.Size(203, 19)
    Me.ckRi_Tipoadde5.TabIndex = 5
    '
    'ckRi_Tipoadde4
    '
    Me.ckRi_Tipoadde4.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckRi_Tipoadde4.EditValue = True
    Me.ckRi_Tipoadde4.Location = New System.Drawing.Point(5, 95)
    Me.ckRi_Tipoadde4.Name = "ckRi_Tipoadde4"
    Me.ckRi_Tipoadde4.NTSCheckValue = "S"
    Me.ckRi_Tipoadde4.NTSUnCheckValue = "N"
    Me.ckRi_Tipoadde4.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckRi_Tipoadde4.Properties.Appearance.Options.UseBackColor = True
    Me.ckRi_Tipoadde4.Properties.AutoHeight = False
    Me.ckRi_Tipoadde4.Properties.Caption = "Compreso nel contratto di vendita"
    Me.ckRi_Tipoadde4.Size = New System.Drawing.Size(195, 19)
    Me.ckRi_Tipoadde4.TabIndex = 4
    '
    'ckRi_Tipoadde3
    '
    Me.ckRi_Tipoadde3.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckRi_Tipoadde3.EditValue = True
    Me.ckRi_Tipoadde3.Location = New System.Drawing.Point(5, 77)
    Me.ckRi_Tipoadde3.Name = "ckRi_Tipoadde3"
    Me.ckRi_Tipoadde3.NTSCheckValue = "S"
    Me.ckRi_Tipoadde3.NTSUnCheckValue = "N"
    Me.ckRi_Tipoadde3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckRi_Tipoadde3.Properties.Appearance.Options.UseBackColor = True
    Me.ckRi_Tipoadde3.Properties.AutoHeight = False
    Me.ckRi_Tipoadde3.Properties.Caption = "In garanzia"
    Me.ckRi_Tipoadde3.Size = New System.Drawing.Size(90, 19)
    Me.ckRi_Tipoadde3.TabIndex = 3
    '
    'ckRi_Tipoadde2
    '
    Me.ckRi_Tipoadde2.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckRi_Tipoadde2.EditValue = True
    Me.ckRi_Tipoadde2.Location = New System.Drawing.Point(5, 59)
    Me.ckRi_Tipoadde2.Name = "ckRi_Tipoadde2"
    Me.ckRi_Tipoadde2.NTSCheckValue = "S"
    Me.ckRi_Tipoadde2.NTSUnCheckValue = "N"
    Me.ckRi_Tipoadde2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckRi_Tipoadde2.Properties.Appearance.Options.UseBackColor = True
    Me.ckRi_Tipoadde2.Properties.AutoHeight = False
    Me.ckRi_Tipoadde2.Properties.Caption = "Parzialmente a pagamento"
    Me.ckRi_Tipoadde2.Size = New System.Drawing.Size(153, 19)
    Me.ckRi_Tipoadde2.TabIndex = 2
    '
    'ckRi_Tipoadde1
    '
    Me.ckRi_Tipoadde1.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckRi_Tipoadde1.EditValue = True
    Me.ckRi_Tipoadde1.Location = New System.Drawing.Point(5, 41)
    Me.ckRi_Tipoadde1.Name = "ckRi_Tipoadde1"
    Me.ckRi_Tipoadde1.NTSCheckValue = "S"
    Me.ckRi_Tipoadde1.NTSUnCheckValue = "N"
    Me.ckRi_Tipoadde1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckRi_Tipoadde1.Properties.Appearance.Options.UseBackColor = True
    Me.ckRi_Tipoadde1.Properties.AutoHeight = False
    Me.ckRi_Tipoadde1.Properties.Caption = "A pagamento"
    Me.ckRi_Tipoadde1.Size = New System.Drawing.Size(90, 19)
    Me.ckRi_Tipoadde1.TabIndex = 1
    '
    'ckRi_Tipoadde0
    '
    Me.ckRi_Tipoadde0.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckRi_Tipoadde0.EditValue = True
    Me.ckRi_Tipoadde0.Location = New System.Drawing.Point(5, 23)
    Me.ckRi_Tipoadde0.Name = "ckRi_Tipoadde0"
    Me.ckRi_Tipoadde0.NTSCheckValue = "S"
    Me.ckRi_Tipoadde0.NTSUnCheckValue = "N"
    Me.ckRi_Tipoadde0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckRi_Tipoadde0.Properties.Appearance.Options.UseBackColor = True
    Me.ckRi_Tipoadde0.Properties.AutoHeight = False
    Me.ckRi_Tipoadde0.Properties.Caption = "(Nessuna offerta)"
    Me.ckRi_Tipoadde0.Size = New System.Drawing.Size(114, 19)
    Me.ckRi_Tipoadde0.TabIndex = 0
    '
    'lbXx_codmaga
    '
    Me.lbXx_codmaga.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_codmaga.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbXx_codmaga.Location = New System.Drawing.Point(167, 259)
    Me.lbXx_codmaga.Name = "lbXx_codmaga"
    Me.lbXx_codmaga.NTSDbField = ""
    Me.lbXx_codmaga.Size = New System.Drawing.Size(437, 20)
    Me.lbXx_codmaga.TabIndex = 77
    Me.lbXx_codmaga.Tooltip = ""
    Me.lbXx_codmaga.UseMnemonic = False
    '
    'edRi_Codmaga
    '
    Me.edRi_Codmaga.Cursor = System.Windows.Forms.Cursors.Default
    Me.edRi_Codmaga.Location = New System.Drawing.Point(85, 259)
    Me.edRi_Codmaga.Name = "edRi_Codmaga"
    Me.edRi_Codmaga.NTSDbField = ""
    Me.edRi_Codmaga.NTSFormat = "0"
    Me.edRi_Codmaga.NTSForzaVisZoom = False
    Me.edRi_Codmaga.NTSOldValue = ""
    Me.edRi_Codmaga.Properties.Appearance.Options.UseTextOptions = True
    Me.edRi_Codmaga.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edRi_Codmaga.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edRi_Codmaga.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edRi_Codmaga.Properties.AutoHeight = False
    Me.edRi_Codmaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edRi_Codmaga.Properties.MaxLength = 65536
    Me.edRi_Codmaga.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edRi_Codmaga.Size = New System.Drawing.Size(76, 20)
    Me.edRi_Codmaga.TabIndex = 76
    Me.edRi_Codmaga.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
    Me.edRi_Codmaga.TextInt = 0
    '
    'NtsTabPage5
    '
    Me.NtsTabPage5.AllowDrop = True
    Me.NtsTabPage5.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
    Me.NtsTabPage5.Appearance.Header.Options.UseFont = True
    Me.NtsTabPage5.Controls.Add(Me.pnPag4)
    Me.NtsTabPage5.Enable = True
    Me.NtsTabPage5.Name = "NtsTabPage5"
    Me.NtsTabPage5.Size = New System.Drawing.Size(764, 456)
    Me.NtsTabPage5.Text = "&4 - Att. da svolgere"
    '
    'pnPag4
    '
    Me.pnPag4.AllowDrop = True
    Me.pnPag4.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnPag4.Appearance.Options.UseBackColor = True
    Me.pnPag4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnPag4.Controls.Add(Me.lbConfermata)
    Me.pnPag4.Controls.Add(Me.cbAp_confermato)
    Me.pnPag4.Controls.Add(Me.edAp_Commeca)
    Me.pnPag4.Controls.Add(Me.cmdReset4)
    Me.pnPag4.Controls.Add(Me.fmStatusChiusura)
    Me.pnPag4.Controls.Add(Me.edAp_Codtaco)
    Me.pnPag4.Controls.Add(Me.fmDataPrevista)
    Me.pnPag4.Controls.Add(Me.edAp_Oggetto)
    Me.pnPag4.Controls.Add(Me.lbXx_codtchi)
    Me.pnPag4.Controls.Add(Me.lbXx_commeca)
    Me.pnPag4.Controls.Add(Me.lbXx_codcenaAp)
    Me.pnPag4.Controls.Add(Me.lbXx_codtaco)
    Me.pnPag4.Controls.Add(Me.lbXx_OpincAp)
    Me.pnPag4.Controls.Add(Me.edAp_Opinc)
    Me.pnPag4.Controls.Add(Me.lbAp_Idprepag)
    Me.pnPag4.Controls.Add(Me.edAp_Codcena)
    Me.pnPag4.Controls.Add(Me.lbAp_Codtchi)
    Me.pnPag4.Controls.Add(Me.edAp_Codtchi)
    Me.pnPag4.Controls.Add(Me.lbAp_Codcena)
    Me.pnPag4.Controls.Add(Me.edAp_Idprepag)
    Me.pnPag4.Controls.Add(Me.lbAp_Opinc)
    Me.pnPag4.Controls.Add(Me.lbAp_Commeca)
    Me.pnPag4.Controls.Add(Me.lbAp_Oggetto)
    Me.pnPag4.Controls.Add(Me.lbAp_Codtaco)
    Me.pnPag4.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnPag4.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnPag4.Location = New System.Drawing.Point(0, 0)
    Me.pnPag4.Name = "pnPag4"
    Me.pnPag4.NTSActiveTrasparency = True
    Me.pnPag4.Size = New System.Drawing.Size(764, 456)
    Me.pnPag4.TabIndex = 94
    Me.pnPag4.Text = "NtsPanel1"
    '
    'edAp_Commeca
    '
    Me.edAp_Commeca.Cursor = System.Windows.Forms.Cursors.Default
    Me.edAp_Commeca.Location = New System.Drawing.Point(180, 3)
    Me.edAp_Commeca.Name = "edAp_Commeca"
    Me.edAp_Commeca.NTSDbField = ""
    Me.edAp_Commeca.NTSFormat = "0"
    Me.edAp_Commeca.NTSForzaVisZoom = False
    Me.edAp_Commeca.NTSOldValue = ""
    Me.edAp_Commeca.Properties.Appearance.Options.UseTextOptions = True
    Me.edAp_Commeca.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edAp_Commeca.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edAp_Commeca.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edAp_Commeca.Properties.AutoHeight = False
    Me.edAp_Commeca.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edAp_Commeca.Properties.MaxLength = 65536
    Me.edAp_Commeca.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edAp_Commeca.Size = New System.Drawing.Size(100, 20)
    Me.edAp_Commeca.TabIndex = 72
    Me.edAp_Commeca.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
    Me.edAp_Commeca.TextInt = 0
    '
    'cmdReset4
    '
    Me.cmdReset4.ImageText = ""
    Me.cmdReset4.Location = New System.Drawing.Point(648, 424)
    Me.cmdReset4.Name = "cmdReset4"
    Me.cmdReset4.NTSContextMenu = Nothing
    Me.cmdReset4.Size = New System.Drawing.Size(113, 23)
    Me.cmdReset4.TabIndex = 71
    Me.cmdReset4.Text = "Reimposta filtri"
    '
    'fmStatusChiusura
    '
    Me.fmStatusChiusura.AllowDrop = True
    Me.fmStatusChiusura.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmStatusChiusura.Appearance.Options.UseBackColor = True
    Me.fmStatusChiusura.Controls.Add(Me.ckAp_Flevas1)
    Me.fmStatusChiusura.Controls.Add(Me.ckAp_Flevas0)
    Me.fmStatusChiusura.Cursor = System.Windows.Forms.Cursors.Default
    Me.fmStatusChiusura.Location = New System.Drawing.Point(309, 206)
    Me.fmStatusChiusura.Name = "fmStatusChiusura"
    Me.fmStatusChiusura.Size = New System.Drawing.Size(119, 75)
    Me.fmStatusChiusura.TabIndex = 93
    Me.fmStatusChiusura.Text = " Status chiusura:"
    '
    'ckAp_Flevas1
    '
    Me.ckAp_Flevas1.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckAp_Flevas1.EditValue = True
    Me.ckAp_Flevas1.Location = New System.Drawing.Point(5, 44)
    Me.ckAp_Flevas1.Name = "ckAp_Flevas1"
    Me.ckAp_Flevas1.NTSCheckValue = "S"
    Me.ckAp_Flevas1.NTSUnCheckValue = "N"
    Me.ckAp_Flevas1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckAp_Flevas1.Properties.Appearance.Options.UseBackColor = True
    Me.ckAp_Flevas1.Properties.AutoHeight = False
    Me.ckAp_Flevas1.Properties.Caption = "Chiuse"
    Me.ckAp_Flevas1.Size = New System.Drawing.Size(59, 19)
    Me.ckAp_Flevas1.TabIndex = 73
    '
    'ckAp_Flevas0
    '
    Me.ckAp_Flevas0.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckAp_Flevas0.EditValue = True
    Me.ckAp_Flevas0.Location = New System.Drawing.Point(5, 26)
    Me.ckAp_Flevas0.Name = "ckAp_Flevas0"
    Me.ckAp_Flevas0.NTSCheckValue = "S"
    Me.ckAp_Flevas0.NTSUnCheckValue = "N"
    Me.ckAp_Flevas0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckAp_Flevas0.Properties.Appearance.Options.UseBackColor = True
    Me.ckAp_Flevas0.Properties.AutoHeight = False
    Me.ckAp_Flevas0.Properties.Caption = "Non chiuse"
    Me.ckAp_Flevas0.Size = New System.Drawing.Size(79, 19)
    Me.ckAp_Flevas0.TabIndex = 72
    '
    'edAp_Codtaco
    '
    Me.edAp_Codtaco.Cursor = System.Windows.Forms.Cursors.Default
    Me.edAp_Codtaco.Location = New System.Drawing.Point(180, 27)
    Me.edAp_Codtaco.Name = "edAp_Codtaco"
    Me.edAp_Codtaco.NTSDbField = ""
    Me.edAp_Codtaco.NTSFormat = "0"
    Me.edAp_Codtaco.NTSForzaVisZoom = False
    Me.edAp_Codtaco.NTSOldValue = ""
    Me.edAp_Codtaco.Properties.Appearance.Options.UseTextOptions = True
    Me.edAp_Codtaco.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edAp_Codtaco.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edAp_Codtaco.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edAp_Codtaco.Properties.AutoHeight = False
    Me.edAp_Codtaco.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edAp_Codtaco.Properties.MaxLength = 65536
    Me.edAp_Codtaco.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edAp_Codtaco.Size = New System.Drawing.Size(81, 20)
    Me.edAp_Codtaco.TabIndex = 73
    Me.edAp_Codtaco.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
    Me.edAp_Codtaco.TextInt = 0
    '
    'fmDataPrevista
    '
    Me.fmDataPrevista.AllowDrop = True
    Me.fmDataPrevista.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmDataPrevista.Appearance.Options.UseBackColor = True
    Me.fmDataPrevista.Controls.Add(Me.ckAp_Dataprev)
    Me.fmDataPrevista.Controls.Add(Me.lbAp_Dataprevfin)
    Me.fmDataPrevista.Controls.Add(Me.lbAp_Dataprevini)
    Me.fmDataPrevista.Controls.Add(Me.edAp_Dataprevfin)
    Me.fmDataPrevista.Controls.Add(Me.edAp_Dataprevini)
    Me.fmDataPrevista.Cursor = System.Windows.Forms.Cursors.Default
    Me.fmDataPrevista.Location = New System.Drawing.Point(9, 206)
    Me.fmDataPrevista.Name = "fmDataPrevista"
    Me.fmDataPrevista.Size = New System.Drawing.Size(294, 75)
    Me.fmDataPrevista.TabIndex = 92
    '
    'ckAp_Dataprev
    '
    Me.ckAp_Dataprev.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckAp_Dataprev.Location = New System.Drawing.Point(5, 0)
    Me.ckAp_Dataprev.Name = "ckAp_Dataprev"
    Me.ckAp_Dataprev.NTSCheckValue = "S"
    Me.ckAp_Dataprev.NTSUnCheckValue = "N"
    Me.ckAp_Dataprev.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckAp_Dataprev.Properties.Appearance.Options.UseBackColor = True
    Me.ckAp_Dataprev.Properties.AutoHeight = False
    Me.ckAp_Dataprev.Properties.Caption = "Data prevista esecuzione: "
    Me.ckAp_Dataprev.Size = New System.Drawing.Size(146, 19)
    Me.ckAp_Dataprev.TabIndex = 72
    '
    'lbAp_Dataprevfin
    '
    Me.lbAp_Dataprevfin.AutoSize = True
    Me.lbAp_Dataprevfin.BackColor = System.Drawing.Color.Transparent
    Me.lbAp_Dataprevfin.Location = New System.Drawing.Point(163, 33)
    Me.lbAp_Dataprevfin.Name = "lbAp_Dataprevfin"
    Me.lbAp_Dataprevfin.NTSDbField = ""
    Me.lbAp_Dataprevfin.Size = New System.Drawing.Size(13, 13)
    Me.lbAp_Dataprevfin.TabIndex = 71
    Me.lbAp_Dataprevfin.Text = "a"
    Me.lbAp_Dataprevfin.Tooltip = ""
    Me.lbAp_Dataprevfin.UseMnemonic = False
    '
    'lbAp_Dataprevini
    '
    Me.lbAp_Dataprevini.AutoSize = True
    Me.lbAp_Dataprevini.BackColor = System.Drawing.Color.Transparent
    Me.lbAp_Dataprevini.Location = New System.Drawing.Point(13, 35)
    Me.lbAp_Dataprevini.Name = "lbAp_Dataprevini"
    Me.lbAp_Dataprevini.NTSDbField = ""
    Me.lbAp_Dataprevini.Size = New System.Drawing.Size(20, 13)
    Me.lbAp_Dataprevini.TabIndex = 70
    Me.lbAp_Dataprevini.Text = "Da"
    Me.lbAp_Dataprevini.Tooltip = ""
    Me.lbAp_Dataprevini.UseMnemonic = False
    '
    'edAp_Dataprevfin
    '
    Me.edAp_Dataprevfin.Cursor = System.Windows.Forms.Cursors.Default
    Me.edAp_Dataprevfin.Location = New System.Drawing.Point(182, 32)
    Me.edAp_Dataprevfin.Name = "edAp_Dataprevfin"
    Me.edAp_Dataprevfin.NTSDbField = ""
    Me.edAp_Dataprevfin.NTSForzaVisZoom = False
    Me.edAp_Dataprevfin.NTSOldValue = ""
    Me.edAp_Dataprevfin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edAp_Dataprevfin.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edAp_Dataprevfin.Properties.AutoHeight = False
    Me.edAp_Dataprevfin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edAp_Dataprevfin.Properties.MaxLength = 65536
    Me.edAp_Dataprevfin.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edAp_Dataprevfin.Size = New System.Drawing.Size(100, 20)
    Me.edAp_Dataprevfin.TabIndex = 69
    Me.edAp_Dataprevfin.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
    '
    'edAp_Dataprevini
    '
    Me.edAp_Dataprevini.Cursor = System.Windows.Forms.Cursors.Default
    Me.edAp_Dataprevini.Location = New System.Drawing.Point(39, 32)
    Me.edAp_Dataprevini.Name = "edAp_Dataprevini"
    Me.edAp_Dataprevini.NTSDbField = ""
    Me.edAp_Dataprevini.NTSForzaVisZoom = False
    Me.edAp_Dataprevini.NTSOldValue = ""
    Me.edAp_Dataprevini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edAp_Dataprevini.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edAp_Dataprevini.Properties.AutoHeight = False
    Me.edAp_Dataprevini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edAp_Dataprevini.Properties.MaxLength = 65536
    Me.edAp_Dataprevini.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edAp_Dataprevini.Size = New System.Drawing.Size(100, 20)
    Me.edAp_Dataprevini.TabIndex = 68
    Me.edAp_Dataprevini.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
    '
    'edAp_Oggetto
    '
    Me.edAp_Oggetto.Cursor = System.Windows.Forms.Cursors.Default
    Me.edAp_Oggetto.Location = New System.Drawing.Point(180, 51)
    Me.edAp_Oggetto.Name = "edAp_Oggetto"
    Me.edAp_Oggetto.NTSDbField = ""
    Me.edAp_Oggetto.NTSForzaVisZoom = False
    Me.edAp_Oggetto.NTSOldValue = ""
    Me.edAp_Oggetto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edAp_Oggetto.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edAp_Oggetto.Properties.AutoHeight = False
    Me.edAp_Oggetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edAp_Oggetto.Properties.MaxLength = 65536
    Me.edAp_Oggetto.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edAp_Oggetto.Size = New System.Drawing.Size(578, 20)
    Me.edAp_Oggetto.TabIndex = 74
    Me.edAp_Oggetto.TextStr = ""
    '
    'lbXx_codtchi
    '
    Me.lbXx_codtchi.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_codtchi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbXx_codtchi.Location = New System.Drawing.Point(267, 123)
    Me.lbXx_codtchi.Name = "lbXx_codtchi"
    Me.lbXx_codtchi.NTSDbField = ""
    Me.lbXx_codtchi.Size = New System.Drawing.Size(491, 20)
    Me.lbXx_codtchi.TabIndex = 91
    Me.lbXx_codtchi.Tooltip = ""
    Me.lbXx_codtchi.UseMnemonic = False
    '
    'lbXx_commeca
    '
    Me.lbXx_commeca.BackColor = System.Drawing.Color.Transparent
    Me.lbXx_commeca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbXx_commeca.Location = New System.Drawing.Point(286, 3)
    Me.lbXx_commeca.Name = "lbXx_commeca"
  End Sub

End Class
