Partial Class FRMCSGSCO
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Private Sub InitializeComponentPart6()
        '
        'cbNnr_statusp
        '
        Me.cbNnr_statusp.Properties.AutoHeight = False
        Me.cbNnr_statusp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbNnr_statusp.Properties.DropDownRows = 30
        Me.cbNnr_statusp.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbNnr_statusp.SelectedValue = ""
        Me.cbNnr_statusp.Size = New System.Drawing.Size(90, 20)
        Me.cbNnr_statusp.TabIndex = 7
        Me.cbNnr_statusp.ValueMember = ""
        '
        'edNnr_codpaga
        '
        Me.edNnr_codpaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_codpaga.EditValue = "0"
        Me.edNnr_codpaga.Location = New System.Drawing.Point(517, 67)
        Me.edNnr_codpaga.Name = "edNnr_codpaga"
        Me.edNnr_codpaga.NTSDbField = ""
        Me.edNnr_codpaga.NTSFormat = "0"
        Me.edNnr_codpaga.NTSForzaVisZoom = False
        Me.edNnr_codpaga.NTSOldValue = ""
        Me.edNnr_codpaga.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnr_codpaga.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnr_codpaga.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_codpaga.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_codpaga.Properties.AutoHeight = False
        Me.edNnr_codpaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_codpaga.Properties.MaxLength = 65536
        Me.edNnr_codpaga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_codpaga.Size = New System.Drawing.Size(61, 20)
        Me.edNnr_codpaga.TabIndex = 77
        '
        'lbNnr_codpaga
        '
        Me.lbNnr_codpaga.AutoSize = True
        Me.lbNnr_codpaga.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_codpaga.Location = New System.Drawing.Point(415, 70)
        Me.lbNnr_codpaga.Name = "lbNnr_codpaga"
        Me.lbNnr_codpaga.NTSDbField = ""
        Me.lbNnr_codpaga.Size = New System.Drawing.Size(96, 13)
        Me.lbNnr_codpaga.TabIndex = 78
        Me.lbNnr_codpaga.Text = "Codice pagamento"
        Me.lbNnr_codpaga.Tooltip = ""
        Me.lbNnr_codpaga.UseMnemonic = False
        '
        'cbNnr_tpdetcan
        '
        Me.cbNnr_tpdetcan.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbNnr_tpdetcan.DataSource = Nothing
        Me.cbNnr_tpdetcan.DisplayMember = ""
        Me.cbNnr_tpdetcan.Location = New System.Drawing.Point(201, 41)
        Me.cbNnr_tpdetcan.Name = "cbNnr_tpdetcan"
        Me.cbNnr_tpdetcan.NTSDbField = ""
        Me.cbNnr_tpdetcan.Properties.AutoHeight = False
        Me.cbNnr_tpdetcan.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbNnr_tpdetcan.Properties.DropDownRows = 30
        Me.cbNnr_tpdetcan.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbNnr_tpdetcan.SelectedValue = ""
        Me.cbNnr_tpdetcan.Size = New System.Drawing.Size(90, 20)
        Me.cbNnr_tpdetcan.TabIndex = 8
        Me.cbNnr_tpdetcan.ValueMember = ""
        '
        'lbNnr_tpdetcan
        '
        Me.lbNnr_tpdetcan.AutoSize = True
        Me.lbNnr_tpdetcan.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_tpdetcan.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNnr_tpdetcan.Location = New System.Drawing.Point(5, 44)
        Me.lbNnr_tpdetcan.Name = "lbNnr_tpdetcan"
        Me.lbNnr_tpdetcan.NTSDbField = ""
        Me.lbNnr_tpdetcan.Size = New System.Drawing.Size(178, 13)
        Me.lbNnr_tpdetcan.TabIndex = 10
        Me.lbNnr_tpdetcan.Text = "Tipo determin. canoni / Status"
        Me.lbNnr_tpdetcan.Tooltip = ""
        Me.lbNnr_tpdetcan.UseMnemonic = False
        '
        'lbXx_codpaga
        '
        Me.lbXx_codpaga.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codpaga.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codpaga.Location = New System.Drawing.Point(591, 67)
        Me.lbXx_codpaga.Name = "lbXx_codpaga"
        Me.lbXx_codpaga.NTSDbField = ""
        Me.lbXx_codpaga.Size = New System.Drawing.Size(136, 20)
        Me.lbXx_codpaga.TabIndex = 79
        Me.lbXx_codpaga.Tooltip = ""
        Me.lbXx_codpaga.UseMnemonic = False
        '
        'fmFatturato
        '
        Me.fmFatturato.AllowDrop = True
        Me.fmFatturato.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmFatturato.Appearance.Options.UseBackColor = True
        Me.fmFatturato.Controls.Add(Me.ckNnr_fatturato)
        Me.fmFatturato.Controls.Add(Me.edNnr_canonefat)
        Me.fmFatturato.Controls.Add(Me.lbNnr_canonefat)
        Me.fmFatturato.Controls.Add(Me.edNnr_dtfcultf)
        Me.fmFatturato.Controls.Add(Me.lbNnr_dtfcultf)
        Me.fmFatturato.Location = New System.Drawing.Point(535, 97)
        Me.fmFatturato.Name = "fmFatturato"
        Me.fmFatturato.Size = New System.Drawing.Size(200, 80)
        Me.fmFatturato.TabIndex = 87
        '
        'ckNnr_fatturato
        '
        Me.ckNnr_fatturato.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNnr_fatturato.Location = New System.Drawing.Point(5, 0)
        Me.ckNnr_fatturato.Name = "ckNnr_fatturato"
        Me.ckNnr_fatturato.NTSCheckValue = "S"
        Me.ckNnr_fatturato.NTSUnCheckValue = "N"
        Me.ckNnr_fatturato.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNnr_fatturato.Properties.Appearance.Options.UseBackColor = True
        Me.ckNnr_fatturato.Properties.AutoHeight = False
        Me.ckNnr_fatturato.Properties.Caption = "Fatturato"
        Me.ckNnr_fatturato.Size = New System.Drawing.Size(83, 19)
        Me.ckNnr_fatturato.TabIndex = 64
        '
        'edNnr_canonefat
        '
        Me.edNnr_canonefat.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_canonefat.EditValue = "0"
        Me.edNnr_canonefat.Location = New System.Drawing.Point(91, 27)
        Me.edNnr_canonefat.Name = "edNnr_canonefat"
        Me.edNnr_canonefat.NTSDbField = ""
        Me.edNnr_canonefat.NTSFormat = "0"
        Me.edNnr_canonefat.NTSForzaVisZoom = False
        Me.edNnr_canonefat.NTSOldValue = ""
        Me.edNnr_canonefat.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnr_canonefat.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnr_canonefat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_canonefat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_canonefat.Properties.AutoHeight = False
        Me.edNnr_canonefat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_canonefat.Properties.MaxLength = 65536
        Me.edNnr_canonefat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_canonefat.Size = New System.Drawing.Size(104, 20)
        Me.edNnr_canonefat.TabIndex = 65
        '
        'lbNnr_canonefat
        '
        Me.lbNnr_canonefat.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_canonefat.Location = New System.Drawing.Point(5, 30)
        Me.lbNnr_canonefat.Name = "lbNnr_canonefat"
        Me.lbNnr_canonefat.NTSDbField = ""
        Me.lbNnr_canonefat.Size = New System.Drawing.Size(52, 16)
        Me.lbNnr_canonefat.TabIndex = 66
        Me.lbNnr_canonefat.Text = "Importo fatturato"
        Me.lbNnr_canonefat.Tooltip = ""
        Me.lbNnr_canonefat.UseMnemonic = False
        '
        'edNnr_dtfcultf
        '
        Me.edNnr_dtfcultf.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_dtfcultf.EditValue = "01/01/1900"
        Me.edNnr_dtfcultf.Location = New System.Drawing.Point(91, 54)
        Me.edNnr_dtfcultf.Name = "edNnr_dtfcultf"
        Me.edNnr_dtfcultf.NTSDbField = ""
        Me.edNnr_dtfcultf.NTSForzaVisZoom = False
        Me.edNnr_dtfcultf.NTSOldValue = ""
        Me.edNnr_dtfcultf.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_dtfcultf.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_dtfcultf.Properties.AutoHeight = False
        Me.edNnr_dtfcultf.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_dtfcultf.Properties.MaxLength = 65536
        Me.edNnr_dtfcultf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_dtfcultf.Size = New System.Drawing.Size(104, 20)
        Me.edNnr_dtfcultf.TabIndex = 71
        '
        'lbNnr_dtfcultf
        '
        Me.lbNnr_dtfcultf.AutoSize = True
        Me.lbNnr_dtfcultf.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_dtfcultf.Location = New System.Drawing.Point(5, 57)
        Me.lbNnr_dtfcultf.Name = "lbNnr_dtfcultf"
        Me.lbNnr_dtfcultf.NTSDbField = ""
        Me.lbNnr_dtfcultf.Size = New System.Drawing.Size(85, 13)
        Me.lbNnr_dtfcultf.TabIndex = 72
        Me.lbNnr_dtfcultf.Text = "Fatturato fino al"
        Me.lbNnr_dtfcultf.Tooltip = ""
        Me.lbNnr_dtfcultf.UseMnemonic = False
        '
        'edNnr_codcage
        '
        Me.edNnr_codcage.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_codcage.EditValue = "0"
        Me.edNnr_codcage.Location = New System.Drawing.Point(71, 236)
        Me.edNnr_codcage.Name = "edNnr_codcage"
        Me.edNnr_codcage.NTSDbField = ""
        Me.edNnr_codcage.NTSFormat = "0"
        Me.edNnr_codcage.NTSForzaVisZoom = False
        Me.edNnr_codcage.NTSOldValue = ""
        Me.edNnr_codcage.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnr_codcage.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnr_codcage.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_codcage.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_codcage.Properties.AutoHeight = False
        Me.edNnr_codcage.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_codcage.Properties.MaxLength = 65536
        Me.edNnr_codcage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_codcage.Size = New System.Drawing.Size(61, 20)
        Me.edNnr_codcage.TabIndex = 3
        '
        'cmdNuovoFile
        '
        Me.cmdNuovoFile.ImagePath = ""
        Me.cmdNuovoFile.ImageText = ""
        Me.cmdNuovoFile.Location = New System.Drawing.Point(480, 154)
        Me.cmdNuovoFile.Name = "cmdNuovoFile"
        Me.cmdNuovoFile.NTSContextMenu = Nothing
        Me.cmdNuovoFile.Size = New System.Drawing.Size(29, 23)
        Me.cmdNuovoFile.TabIndex = 86
        Me.cmdNuovoFile.Text = "N"
        '
        'lbNnr_codcage
        '
        Me.lbNnr_codcage.AutoSize = True
        Me.lbNnr_codcage.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_codcage.Location = New System.Drawing.Point(4, 239)
        Me.lbNnr_codcage.Name = "lbNnr_codcage"
        Me.lbNnr_codcage.NTSDbField = ""
        Me.lbNnr_codcage.Size = New System.Drawing.Size(51, 13)
        Me.lbNnr_codcage.TabIndex = 4
        Me.lbNnr_codcage.Text = "Agente 1"
        Me.lbNnr_codcage.Tooltip = ""
        Me.lbNnr_codcage.UseMnemonic = False
        '
        'cmdApriFile
        '
        Me.cmdApriFile.ImagePath = ""
        Me.cmdApriFile.ImageText = ""
        Me.cmdApriFile.Location = New System.Drawing.Point(450, 154)
        Me.cmdApriFile.Name = "cmdApriFile"
        Me.cmdApriFile.NTSContextMenu = Nothing
        Me.cmdApriFile.Size = New System.Drawing.Size(29, 23)
        Me.cmdApriFile.TabIndex = 85
        Me.cmdApriFile.Text = "A"
        '
        'edNnr_codcage2
        '
        Me.edNnr_codcage2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_codcage2.EditValue = "0"
        Me.edNnr_codcage2.Location = New System.Drawing.Point(71, 260)
        Me.edNnr_codcage2.Name = "edNnr_codcage2"
        Me.edNnr_codcage2.NTSDbField = ""
        Me.edNnr_codcage2.NTSFormat = "0"
        Me.edNnr_codcage2.NTSForzaVisZoom = False
        Me.edNnr_codcage2.NTSOldValue = ""
        Me.edNnr_codcage2.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnr_codcage2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnr_codcage2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_codcage2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_codcage2.Properties.AutoHeight = False
        Me.edNnr_codcage2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_codcage2.Properties.MaxLength = 65536
        Me.edNnr_codcage2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_codcage2.Size = New System.Drawing.Size(61, 20)
        Me.edNnr_codcage2.TabIndex = 5
        '
        'lbNnr_note
        '
        Me.lbNnr_note.AutoSize = True
        Me.lbNnr_note.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_note.Location = New System.Drawing.Point(3, 185)
        Me.lbNnr_note.Name = "lbNnr_note"
        Me.lbNnr_note.NTSDbField = ""
        Me.lbNnr_note.Size = New System.Drawing.Size(30, 13)
        Me.lbNnr_note.TabIndex = 83
        Me.lbNnr_note.Text = "Note"
        Me.lbNnr_note.Tooltip = ""
        Me.lbNnr_note.UseMnemonic = False
        '
        'lbNnr_codcage2
        '
        Me.lbNnr_codcage2.AutoSize = True
        Me.lbNnr_codcage2.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_codcage2.Location = New System.Drawing.Point(4, 263)
        Me.lbNnr_codcage2.Name = "lbNnr_codcage2"
        Me.lbNnr_codcage2.NTSDbField = ""
        Me.lbNnr_codcage2.Size = New System.Drawing.Size(51, 13)
        Me.lbNnr_codcage2.TabIndex = 6
        Me.lbNnr_codcage2.Text = "Agente 2"
        Me.lbNnr_codcage2.Tooltip = ""
        Me.lbNnr_codcage2.UseMnemonic = False
        '
        'edNnr_note
        '
        Me.edNnr_note.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_note.Location = New System.Drawing.Point(138, 183)
        Me.edNnr_note.Name = "edNnr_note"
        Me.edNnr_note.NTSDbField = ""
        Me.edNnr_note.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_note.Size = New System.Drawing.Size(597, 50)
        Me.edNnr_note.TabIndex = 82
        '
        'lbNnr_pathfile
        '
        Me.lbNnr_pathfile.AutoSize = True
        Me.lbNnr_pathfile.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_pathfile.Location = New System.Drawing.Point(3, 160)
        Me.lbNnr_pathfile.Name = "lbNnr_pathfile"
        Me.lbNnr_pathfile.NTSDbField = ""
        Me.lbNnr_pathfile.Size = New System.Drawing.Size(91, 13)
        Me.lbNnr_pathfile.TabIndex = 81
        Me.lbNnr_pathfile.Text = "File doc associato"
        Me.lbNnr_pathfile.Tooltip = ""
        Me.lbNnr_pathfile.UseMnemonic = False
        '
        'edNnr_pathfile
        '
        Me.edNnr_pathfile.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_pathfile.EditValue = ""
        Me.edNnr_pathfile.Location = New System.Drawing.Point(138, 157)
        Me.edNnr_pathfile.Name = "edNnr_pathfile"
        Me.edNnr_pathfile.NTSDbField = ""
        Me.edNnr_pathfile.NTSForzaVisZoom = False
        Me.edNnr_pathfile.NTSOldValue = ""
        Me.edNnr_pathfile.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_pathfile.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_pathfile.Properties.AutoHeight = False
        Me.edNnr_pathfile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_pathfile.Properties.MaxLength = 65536
        Me.edNnr_pathfile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_pathfile.Size = New System.Drawing.Size(308, 20)
        Me.edNnr_pathfile.TabIndex = 80
        '
        'lbXx_codcage
        '
        Me.lbXx_codcage.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcage.Location = New System.Drawing.Point(138, 236)
        Me.lbXx_codcage.Name = "lbXx_codcage"
        Me.lbXx_codcage.NTSDbField = ""
        Me.lbXx_codcage.Size = New System.Drawing.Size(269, 20)
        Me.lbXx_codcage.TabIndex = 46
        Me.lbXx_codcage.Tooltip = ""
        Me.lbXx_codcage.UseMnemonic = False
        '
        'lbXx_codcage2
        '
        Me.lbXx_codcage2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcage2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcage2.Location = New System.Drawing.Point(138, 260)
        Me.lbXx_codcage2.Name = "lbXx_codcage2"
        Me.lbXx_codcage2.NTSDbField = ""
        Me.lbXx_codcage2.Size = New System.Drawing.Size(269, 20)
        Me.lbXx_codcage2.TabIndex = 47
        Me.lbXx_codcage2.Tooltip = ""
        Me.lbXx_codcage2.UseMnemonic = False
        '
        'lbNnr_descanf
        '
        Me.lbNnr_descanf.AutoSize = True
        Me.lbNnr_descanf.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_descanf.Location = New System.Drawing.Point(3, 99)
        Me.lbNnr_descanf.Name = "lbNnr_descanf"
        Me.lbNnr_descanf.NTSDbField = ""
        Me.lbNnr_descanf.Size = New System.Drawing.Size(109, 13)
        Me.lbNnr_descanf.TabIndex = 76
        Me.lbNnr_descanf.Text = "Descrizione in fattura"
        Me.lbNnr_descanf.Tooltip = ""
        Me.lbNnr_descanf.UseMnemonic = False
        '
        'lbNnr_provv
        '
        Me.lbNnr_provv.AutoSize = True
        Me.lbNnr_provv.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_provv.Location = New System.Drawing.Point(417, 237)
        Me.lbNnr_provv.Name = "lbNnr_provv"
        Me.lbNnr_provv.NTSDbField = ""
        Me.lbNnr_provv.Size = New System.Drawing.Size(18, 13)
        Me.lbNnr_provv.TabIndex = 48
        Me.lbNnr_provv.Text = "%"
        Me.lbNnr_provv.Tooltip = ""
        Me.lbNnr_provv.UseMnemonic = False
        '
        'edNnr_descanf
        '
        Me.edNnr_descanf.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_descanf.Location = New System.Drawing.Point(138, 97)
        Me.edNnr_descanf.Name = "edNnr_descanf"
        Me.edNnr_descanf.NTSDbField = ""
        Me.edNnr_descanf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_descanf.Size = New System.Drawing.Size(371, 50)
        Me.edNnr_descanf.TabIndex = 75
        '
        'lbNnr_provv2
        '
        Me.lbNnr_provv2.AutoSize = True
        Me.lbNnr_provv2.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_provv2.Location = New System.Drawing.Point(417, 263)
        Me.lbNnr_provv2.Name = "lbNnr_provv2"
        Me.lbNnr_provv2.NTSDbField = ""
        Me.lbNnr_provv2.Size = New System.Drawing.Size(18, 13)
        Me.lbNnr_provv2.TabIndex = 49
        Me.lbNnr_provv2.Text = "%"
        Me.lbNnr_provv2.Tooltip = ""
        Me.lbNnr_provv2.UseMnemonic = False
        '
        'edNnr_provv
        '
        Me.edNnr_provv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_provv.EditValue = "0"
        Me.edNnr_provv.Location = New System.Drawing.Point(441, 236)
        Me.edNnr_provv.Name = "edNnr_provv"
        Me.edNnr_provv.NTSDbField = ""
        Me.edNnr_provv.NTSFormat = "0"
        Me.edNnr_provv.NTSForzaVisZoom = False
        Me.edNnr_provv.NTSOldValue = ""
        Me.edNnr_provv.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnr_provv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnr_provv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_provv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_provv.Properties.AutoHeight = False
        Me.edNnr_provv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_provv.Properties.MaxLength = 65536
        Me.edNnr_provv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_provv.Size = New System.Drawing.Size(68, 20)
        Me.edNnr_provv.TabIndex = 50
        '
        'edNnr_provv2
        '
        Me.edNnr_provv2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_provv2.EditValue = "0"
        Me.edNnr_provv2.Location = New System.Drawing.Point(441, 260)
        Me.edNnr_provv2.Name = "edNnr_provv2"
        Me.edNnr_provv2.NTSDbField = ""
        Me.edNnr_provv2.NTSFormat = "0"
        Me.edNnr_provv2.NTSForzaVisZoom = False
        Me.edNnr_provv2.NTSOldValue = ""
        Me.edNnr_provv2.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnr_provv2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnr_provv2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_provv2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_provv2.Properties.AutoHeight = False
        Me.edNnr_provv2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_provv2.Properties.MaxLength = 65536
        Me.edNnr_provv2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_provv2.Size = New System.Drawing.Size(68, 20)
        Me.edNnr_provv2.TabIndex = 51
        '
        'lbNnr_vprovv
        '
        Me.lbNnr_vprovv.AutoSize = True
        Me.lbNnr_vprovv.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_vprovv.Location = New System.Drawing.Point(520, 239)
        Me.lbNnr_vprovv.Name = "lbNnr_vprovv"
        Me.lbNnr_vprovv.NTSDbField = ""
        Me.lbNnr_vprovv.Size = New System.Drawing.Size(96, 13)
        Me.lbNnr_vprovv.TabIndex = 52
        Me.lbNnr_vprovv.Text = "Valore provvigione"
        Me.lbNnr_vprovv.Tooltip = ""
        Me.lbNnr_vprovv.UseMnemonic = False
        '
        'lbNnr_vprovv2
        '
        Me.lbNnr_vprovv2.AutoSize = True
        Me.lbNnr_vprovv2.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_vprovv2.Location = New System.Drawing.Point(520, 265)
        Me.lbNnr_vprovv2.Name = "lbNnr_vprovv2"
        Me.lbNnr_vprovv2.NTSDbField = ""
        Me.lbNnr_vprovv2.Size = New System.Drawing.Size(96, 13)
        Me.lbNnr_vprovv2.TabIndex = 53
        Me.lbNnr_vprovv2.Text = "Valore provvigione"
        Me.lbNnr_vprovv2.Tooltip = ""
        Me.lbNnr_vprovv2.UseMnemonic = False
        '
        'edNnr_vprovv
        '
        Me.edNnr_vprovv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_vprovv.EditValue = "0"
        Me.edNnr_vprovv.Location = New System.Drawing.Point(631, 236)
        Me.edNnr_vprovv.Name = "edNnr_vprovv"
        Me.edNnr_vprovv.NTSDbField = ""
        Me.edNnr_vprovv.NTSFormat = "0"
        Me.edNnr_vprovv.NTSForzaVisZoom = False
        Me.edNnr_vprovv.NTSOldValue = ""
        Me.edNnr_vprovv.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnr_vprovv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnr_vprovv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_vprovv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_vprovv.Properties.AutoHeight = False
        Me.edNnr_vprovv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_vprovv.Properties.MaxLength = 65536
        Me.edNnr_vprovv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_vprovv.Size = New System.Drawing.Size(104, 20)
        Me.edNnr_vprovv.TabIndex = 54
        '
        'edNnr_vprovv2
        '
        Me.edNnr_vprovv2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_vprovv2.EditValue = "0"
        Me.edNnr_vprovv2.Location = New System.Drawing.Point(631, 260)
        Me.edNnr_vprovv2.Name = "edNnr_vprovv2"
        Me.edNnr_vprovv2.NTSDbField = ""
        Me.edNnr_vprovv2.NTSFormat = "0"
        Me.edNnr_vprovv2.NTSForzaVisZoom = False
        Me.edNnr_vprovv2.NTSOldValue = ""
        Me.edNnr_vprovv2.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnr_vprovv2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnr_vprovv2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_vprovv2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_vprovv2.Properties.AutoHeight = False
        Me.edNnr_vprovv2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_vprovv2.Properties.MaxLength = 65536
        Me.edNnr_vprovv2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_vprovv2.Size = New System.Drawing.Size(104, 20)
        Me.edNnr_vprovv2.TabIndex = 55
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
    End Sub

End Class
