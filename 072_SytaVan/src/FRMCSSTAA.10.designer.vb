Partial Class FRMCSSTAA
    Inherits SytaVan.FRM__CHIL


    'Non rimuovere o modificare! E' necessario per il Designer di Framework.NET.
    'Può essere modificato usando il Designer di Framework.NET.  
    'Non modificarlo usando l'editor del codice.
    Private Sub InitializeComponentPart9()
        '
        'edAc_Codtchi
        '
        Me.edAc_Codtchi.Properties.MaxLength = 65536
        Me.edAc_Codtchi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAc_Codtchi.Size = New System.Drawing.Size(81, 20)
        Me.edAc_Codtchi.TabIndex = 101
        Me.edAc_Codtchi.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edAc_Codtchi.TextInt = 0
        '
        'lbAc_Codcena
        '
        Me.lbAc_Codcena.AutoSize = True
        Me.lbAc_Codcena.BackColor = System.Drawing.Color.Transparent
        Me.lbAc_Codcena.Location = New System.Drawing.Point(8, 125)
        Me.lbAc_Codcena.Name = "lbAc_Codcena"
        Me.lbAc_Codcena.NTSDbField = ""
        Me.lbAc_Codcena.Size = New System.Drawing.Size(108, 13)
        Me.lbAc_Codcena.TabIndex = 107
        Me.lbAc_Codcena.Text = "Centro CA (0 = tutti)"
        Me.lbAc_Codcena.Tooltip = ""
        Me.lbAc_Codcena.UseMnemonic = False
        '
        'edAc_Idprepag
        '
        Me.edAc_Idprepag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAc_Idprepag.Location = New System.Drawing.Point(180, 170)
        Me.edAc_Idprepag.Name = "edAc_Idprepag"
        Me.edAc_Idprepag.NTSDbField = ""
        Me.edAc_Idprepag.NTSFormat = "0"
        Me.edAc_Idprepag.NTSForzaVisZoom = False
        Me.edAc_Idprepag.NTSOldValue = ""
        Me.edAc_Idprepag.Properties.Appearance.Options.UseTextOptions = True
        Me.edAc_Idprepag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAc_Idprepag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAc_Idprepag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAc_Idprepag.Properties.AutoHeight = False
        Me.edAc_Idprepag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAc_Idprepag.Properties.MaxLength = 65536
        Me.edAc_Idprepag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAc_Idprepag.Size = New System.Drawing.Size(100, 20)
        Me.edAc_Idprepag.TabIndex = 102
        Me.edAc_Idprepag.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edAc_Idprepag.TextInt = 0
        '
        'lbAc_Opinc
        '
        Me.lbAc_Opinc.AutoSize = True
        Me.lbAc_Opinc.BackColor = System.Drawing.Color.Transparent
        Me.lbAc_Opinc.Location = New System.Drawing.Point(8, 101)
        Me.lbAc_Opinc.Name = "lbAc_Opinc"
        Me.lbAc_Opinc.NTSDbField = ""
        Me.lbAc_Opinc.Size = New System.Drawing.Size(157, 13)
        Me.lbAc_Opinc.TabIndex = 106
        Me.lbAc_Opinc.Text = "Operatore incaricato (0 = tutti)"
        Me.lbAc_Opinc.Tooltip = ""
        Me.lbAc_Opinc.UseMnemonic = False
        '
        'lbAc_Commeca
        '
        Me.lbAc_Commeca.AutoSize = True
        Me.lbAc_Commeca.BackColor = System.Drawing.Color.Transparent
        Me.lbAc_Commeca.Location = New System.Drawing.Point(8, 29)
        Me.lbAc_Commeca.Name = "lbAc_Commeca"
        Me.lbAc_Commeca.NTSDbField = ""
        Me.lbAc_Commeca.Size = New System.Drawing.Size(113, 13)
        Me.lbAc_Commeca.TabIndex = 103
        Me.lbAc_Commeca.Text = "Commessa (0 = tutte)"
        Me.lbAc_Commeca.Tooltip = ""
        Me.lbAc_Commeca.UseMnemonic = False
        '
        'lbAc_Oggetto
        '
        Me.lbAc_Oggetto.AutoSize = True
        Me.lbAc_Oggetto.BackColor = System.Drawing.Color.Transparent
        Me.lbAc_Oggetto.Location = New System.Drawing.Point(8, 77)
        Me.lbAc_Oggetto.Name = "lbAc_Oggetto"
        Me.lbAc_Oggetto.NTSDbField = ""
        Me.lbAc_Oggetto.Size = New System.Drawing.Size(47, 13)
        Me.lbAc_Oggetto.TabIndex = 105
        Me.lbAc_Oggetto.Text = "Oggetto"
        Me.lbAc_Oggetto.Tooltip = ""
        Me.lbAc_Oggetto.UseMnemonic = False
        '
        'lbAc_Codtaco
        '
        Me.lbAc_Codtaco.AutoSize = True
        Me.lbAc_Codtaco.BackColor = System.Drawing.Color.Transparent
        Me.lbAc_Codtaco.Location = New System.Drawing.Point(8, 51)
        Me.lbAc_Codtaco.Name = "lbAc_Codtaco"
        Me.lbAc_Codtaco.NTSDbField = ""
        Me.lbAc_Codtaco.Size = New System.Drawing.Size(119, 13)
        Me.lbAc_Codtaco.TabIndex = 104
        Me.lbAc_Codtaco.Text = "Tipo attività (0 = tutte)"
        Me.lbAc_Codtaco.Tooltip = ""
        Me.lbAc_Codtaco.UseMnemonic = False
        '
        'edAc_Codattp
        '
        Me.edAc_Codattp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAc_Codattp.Location = New System.Drawing.Point(180, 3)
        Me.edAc_Codattp.Name = "edAc_Codattp"
        Me.edAc_Codattp.NTSDbField = ""
        Me.edAc_Codattp.NTSFormat = "0"
        Me.edAc_Codattp.NTSForzaVisZoom = False
        Me.edAc_Codattp.NTSOldValue = ""
        Me.edAc_Codattp.Properties.Appearance.Options.UseTextOptions = True
        Me.edAc_Codattp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAc_Codattp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAc_Codattp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAc_Codattp.Properties.AutoHeight = False
        Me.edAc_Codattp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAc_Codattp.Properties.MaxLength = 65536
        Me.edAc_Codattp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAc_Codattp.Size = New System.Drawing.Size(100, 20)
        Me.edAc_Codattp.TabIndex = 83
        Me.edAc_Codattp.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edAc_Codattp.TextInt = 0
        '
        'lbXx_Codattp
        '
        Me.lbXx_Codattp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_Codattp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_Codattp.Location = New System.Drawing.Point(286, 3)
        Me.lbXx_Codattp.Name = "lbXx_Codattp"
        Me.lbXx_Codattp.NTSDbField = ""
        Me.lbXx_Codattp.Size = New System.Drawing.Size(472, 20)
        Me.lbXx_Codattp.TabIndex = 84
        Me.lbXx_Codattp.Tooltip = ""
        Me.lbXx_Codattp.UseMnemonic = False
        '
        'lbAc_Codattp
        '
        Me.lbAc_Codattp.AutoSize = True
        Me.lbAc_Codattp.BackColor = System.Drawing.Color.Transparent
        Me.lbAc_Codattp.Location = New System.Drawing.Point(8, 6)
        Me.lbAc_Codattp.Name = "lbAc_Codattp"
        Me.lbAc_Codattp.NTSDbField = ""
        Me.lbAc_Codattp.Size = New System.Drawing.Size(170, 13)
        Me.lbAc_Codattp.TabIndex = 85
        Me.lbAc_Codattp.Text = "ID Attività da svolgere (0 = tutte)"
        Me.lbAc_Codattp.Tooltip = ""
        Me.lbAc_Codattp.UseMnemonic = False
        '
        'NtsTabPage7
        '
        Me.NtsTabPage7.AllowDrop = True
        Me.NtsTabPage7.Controls.Add(Me.pnPag6)
        Me.NtsTabPage7.Enable = True
        Me.NtsTabPage7.Name = "NtsTabPage7"
        Me.NtsTabPage7.Size = New System.Drawing.Size(764, 456)
        Me.NtsTabPage7.Text = "&6 - Matricole"
        '
        'pnPag6
        '
        Me.pnPag6.AllowDrop = True
        Me.pnPag6.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPag6.Appearance.Options.UseBackColor = True
        Me.pnPag6.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPag6.Controls.Add(Me.fmSelezionaPadre)
        Me.pnPag6.Controls.Add(Me.fmTipoMatricola)
        Me.pnPag6.Controls.Add(Me.fmStatus2)
        Me.pnPag6.Controls.Add(Me.fmDataDisintallazione)
        Me.pnPag6.Controls.Add(Me.fmDataAcquisto)
        Me.pnPag6.Controls.Add(Me.fmDataManutenzione2)
        Me.pnPag6.Controls.Add(Me.fmDataManutenzione)
        Me.pnPag6.Controls.Add(Me.fmDataRilascio)
        Me.pnPag6.Controls.Add(Me.lbXx_incarass)
        Me.pnPag6.Controls.Add(Me.lbRl_Incarass)
        Me.pnPag6.Controls.Add(Me.lbRl_Matricfin)
        Me.pnPag6.Controls.Add(Me.lbRl_Matricini)
        Me.pnPag6.Controls.Add(Me.edRl_Incarass)
        Me.pnPag6.Controls.Add(Me.edRl_Matricfin)
        Me.pnPag6.Controls.Add(Me.edRl_Matricini)
        Me.pnPag6.Controls.Add(Me.lbRl_Codart)
        Me.pnPag6.Controls.Add(Me.lbXx_codartRl)
        Me.pnPag6.Controls.Add(Me.edRl_Codart)
        Me.pnPag6.Controls.Add(Me.ckRl_Estensioni)
        Me.pnPag6.Controls.Add(Me.ckRl_SelCodart)
        Me.pnPag6.Controls.Add(Me.cmdRl_Estensioni)
        Me.pnPag6.Controls.Add(Me.cmdRl_Selcodart)
        Me.pnPag6.Controls.Add(Me.cmdReset6)
        Me.pnPag6.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPag6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPag6.Location = New System.Drawing.Point(0, 0)
        Me.pnPag6.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPag6.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPag6.Name = "pnPag6"
        Me.pnPag6.NTSActiveTrasparency = True
        Me.pnPag6.Size = New System.Drawing.Size(764, 456)
        Me.pnPag6.TabIndex = 0
        Me.pnPag6.Text = "NtsPanel1"
        '
        'fmSelezionaPadre
        '
        Me.fmSelezionaPadre.AllowDrop = True
        Me.fmSelezionaPadre.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmSelezionaPadre.Appearance.Options.UseBackColor = True
        Me.fmSelezionaPadre.Controls.Add(Me.lbRl_Matricp)
        Me.fmSelezionaPadre.Controls.Add(Me.lbRl_Codartp)
        Me.fmSelezionaPadre.Controls.Add(Me.edRl_Matricp)
        Me.fmSelezionaPadre.Controls.Add(Me.lbXx_codartp)
        Me.fmSelezionaPadre.Controls.Add(Me.edRl_Codartp)
        Me.fmSelezionaPadre.Controls.Add(Me.ckRl_Codartp)
        Me.fmSelezionaPadre.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmSelezionaPadre.Location = New System.Drawing.Point(12, 289)
        Me.fmSelezionaPadre.Name = "fmSelezionaPadre"
        Me.fmSelezionaPadre.Size = New System.Drawing.Size(486, 80)
        Me.fmSelezionaPadre.TabIndex = 139
        '
        'lbRl_Matricp
        '
        Me.lbRl_Matricp.AutoSize = True
        Me.lbRl_Matricp.BackColor = System.Drawing.Color.Transparent
        Me.lbRl_Matricp.Location = New System.Drawing.Point(8, 54)
        Me.lbRl_Matricp.Name = "lbRl_Matricp"
        Me.lbRl_Matricp.NTSDbField = ""
        Me.lbRl_Matricp.Size = New System.Drawing.Size(63, 13)
        Me.lbRl_Matricp.TabIndex = 127
        Me.lbRl_Matricp.Text = "Matricola p."
        Me.lbRl_Matricp.Tooltip = ""
        Me.lbRl_Matricp.UseMnemonic = False
        '
        'lbRl_Codartp
        '
        Me.lbRl_Codartp.AutoSize = True
        Me.lbRl_Codartp.BackColor = System.Drawing.Color.Transparent
        Me.lbRl_Codartp.Location = New System.Drawing.Point(8, 28)
        Me.lbRl_Codartp.Name = "lbRl_Codartp"
        Me.lbRl_Codartp.NTSDbField = ""
        Me.lbRl_Codartp.Size = New System.Drawing.Size(103, 13)
        Me.lbRl_Codartp.TabIndex = 126
        Me.lbRl_Codartp.Text = "Cod. articolo padre:"
        Me.lbRl_Codartp.Tooltip = ""
        Me.lbRl_Codartp.UseMnemonic = False
        '
        'edRl_Matricp
        '
        Me.edRl_Matricp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRl_Matricp.Location = New System.Drawing.Point(117, 51)
        Me.edRl_Matricp.Name = "edRl_Matricp"
        Me.edRl_Matricp.NTSDbField = ""
        Me.edRl_Matricp.NTSForzaVisZoom = False
        Me.edRl_Matricp.NTSOldValue = ""
        Me.edRl_Matricp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRl_Matricp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRl_Matricp.Properties.AutoHeight = False
        Me.edRl_Matricp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRl_Matricp.Properties.MaxLength = 65536
        Me.edRl_Matricp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRl_Matricp.Size = New System.Drawing.Size(134, 20)
        Me.edRl_Matricp.TabIndex = 125
        Me.edRl_Matricp.TextStr = ""
        '
        'lbXx_codartp
        '
        Me.lbXx_codartp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codartp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codartp.Location = New System.Drawing.Point(257, 25)
        Me.lbXx_codartp.Name = "lbXx_codartp"
        Me.lbXx_codartp.NTSDbField = ""
        Me.lbXx_codartp.Size = New System.Drawing.Size(222, 20)
        Me.lbXx_codartp.TabIndex = 124
        Me.lbXx_codartp.Tooltip = ""
        Me.lbXx_codartp.UseMnemonic = False
        '
        'edRl_Codartp
        '
        Me.edRl_Codartp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRl_Codartp.Location = New System.Drawing.Point(117, 25)
        Me.edRl_Codartp.Name = "edRl_Codartp"
        Me.edRl_Codartp.NTSDbField = ""
        Me.edRl_Codartp.NTSForzaVisZoom = False
        Me.edRl_Codartp.NTSOldValue = ""
        Me.edRl_Codartp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRl_Codartp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRl_Codartp.Properties.AutoHeight = False
        Me.edRl_Codartp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRl_Codartp.Properties.MaxLength = 65536
        Me.edRl_Codartp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRl_Codartp.Size = New System.Drawing.Size(134, 20)
        Me.edRl_Codartp.TabIndex = 123
        Me.edRl_Codartp.TextStr = ""
        '
        'ckRl_Codartp
        '
        Me.ckRl_Codartp.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRl_Codartp.Location = New System.Drawing.Point(5, 0)
        Me.ckRl_Codartp.Name = "ckRl_Codartp"
        Me.ckRl_Codartp.NTSCheckValue = "S"
        Me.ckRl_Codartp.NTSUnCheckValue = "N"
        Me.ckRl_Codartp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckRl_Codartp.Properties.Appearance.Options.UseBackColor = True
        Me.ckRl_Codartp.Properties.AutoHeight = False
        Me.ckRl_Codartp.Properties.Caption = "Seleziona padre:"
        Me.ckRl_Codartp.Size = New System.Drawing.Size(105, 19)
        Me.ckRl_Codartp.TabIndex = 72
        '
        'fmTipoMatricola
        '
        Me.fmTipoMatricola.AllowDrop = True
        Me.fmTipoMatricola.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTipoMatricola.Appearance.Options.UseBackColor = True
        Me.fmTipoMatricola.Controls.Add(Me.ckRl_Tipomatr1)
        Me.fmTipoMatricola.Controls.Add(Me.ckRl_Tipomatr0)
        Me.fmTipoMatricola.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTipoMatricola.Location = New System.Drawing.Point(625, 228)
        Me.fmTipoMatricola.Name = "fmTipoMatricola"
        Me.fmTipoMatricola.Size = New System.Drawing.Size(119, 75)
        Me.fmTipoMatricola.TabIndex = 138
        Me.fmTipoMatricola.Text = "Tipo matricola:"
        '
        'ckRl_Tipomatr1
        '
        Me.ckRl_Tipomatr1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRl_Tipomatr1.EditValue = True
        Me.ckRl_Tipomatr1.Location = New System.Drawing.Point(5, 44)
        Me.ckRl_Tipomatr1.Name = "ckRl_Tipomatr1"
        Me.ckRl_Tipomatr1.NTSCheckValue = "S"
        Me.ckRl_Tipomatr1.NTSUnCheckValue = "N"
        Me.ckRl_Tipomatr1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckRl_Tipomatr1.Properties.Appearance.Options.UseBackColor = True
        Me.ckRl_Tipomatr1.Properties.AutoHeight = False
        Me.ckRl_Tipomatr1.Properties.Caption = "Accessorio"
        Me.ckRl_Tipomatr1.Size = New System.Drawing.Size(80, 19)
        Me.ckRl_Tipomatr1.TabIndex = 73
        '
        'ckRl_Tipomatr0
        '
        Me.ckRl_Tipomatr0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRl_Tipomatr0.EditValue = True
        Me.ckRl_Tipomatr0.Location = New System.Drawing.Point(5, 26)
        Me.ckRl_Tipomatr0.Name = "ckRl_Tipomatr0"
        Me.ckRl_Tipomatr0.NTSCheckValue = "S"
        Me.ckRl_Tipomatr0.NTSUnCheckValue = "N"
        Me.ckRl_Tipomatr0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckRl_Tipomatr0.Properties.Appearance.Options.UseBackColor = True
        Me.ckRl_Tipomatr0.Properties.AutoHeight = False
        Me.ckRl_Tipomatr0.Properties.Caption = "Principale"
        Me.ckRl_Tipomatr0.Size = New System.Drawing.Size(72, 19)
        Me.ckRl_Tipomatr0.TabIndex = 72
        '
        'fmStatus2
        '
        Me.fmStatus2.AllowDrop = True
        Me.fmStatus2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmStatus2.Appearance.Options.UseBackColor = True
        Me.fmStatus2.Controls.Add(Me.ckRl_Status4)
        Me.fmStatus2.Controls.Add(Me.ckRl_Status3)
        Me.fmStatus2.Controls.Add(Me.ckRl_Status2)
        Me.fmStatus2.Controls.Add(Me.ckRl_Status1)
        Me.fmStatus2.Controls.Add(Me.ckRl_Status0)
        Me.fmStatus2.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmStatus2.Location = New System.Drawing.Point(504, 228)
        Me.fmStatus2.Name = "fmStatus2"
        Me.fmStatus2.Size = New System.Drawing.Size(115, 127)
        Me.fmStatus2.TabIndex = 137
        Me.fmStatus2.Text = "Status:"
        '
        'ckRl_Status4
        '
        Me.ckRl_Status4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRl_Status4.EditValue = True
        Me.ckRl_Status4.Location = New System.Drawing.Point(5, 98)
        Me.ckRl_Status4.Name = "ckRl_Status4"
        Me.ckRl_Status4.NTSCheckValue = "S"
        Me.ckRl_Status4.NTSUnCheckValue = "N"
        Me.ckRl_Status4.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckRl_Status4.Properties.Appearance.Options.UseBackColor = True
        Me.ckRl_Status4.Properties.AutoHeight = False
        Me.ckRl_Status4.Properties.Caption = "Altro"
        Me.ckRl_Status4.Size = New System.Drawing.Size(51, 19)
        Me.ckRl_Status4.TabIndex = 76
        '
        'ckRl_Status3
        '
        Me.ckRl_Status3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRl_Status3.EditValue = True
        Me.ckRl_Status3.Location = New System.Drawing.Point(5, 80)
        Me.ckRl_Status3.Name = "ckRl_Status3"
        Me.ckRl_Status3.NTSCheckValue = "S"
        Me.ckRl_Status3.NTSUnCheckValue = "N"
        Me.ckRl_Status3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckRl_Status3.Properties.Appearance.Options.UseBackColor = True
        Me.ckRl_Status3.Properties.AutoHeight = False
        Me.ckRl_Status3.Properties.Caption = "In uso no servizi"
        Me.ckRl_Status3.Size = New System.Drawing.Size(105, 19)
        Me.ckRl_Status3.TabIndex = 75
        '
        'ckRl_Status2
        '
        Me.ckRl_Status2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRl_Status2.EditValue = True
        Me.ckRl_Status2.Location = New System.Drawing.Point(5, 62)
        Me.ckRl_Status2.Name = "ckRl_Status2"
        Me.ckRl_Status2.NTSCheckValue = "S"
        Me.ckRl_Status2.NTSUnCheckValue = "N"
        Me.ckRl_Status2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckRl_Status2.Properties.Appearance.Options.UseBackColor = True
        Me.ckRl_Status2.Properties.AutoHeight = False
        Me.ckRl_Status2.Properties.Caption = "Persa"
        Me.ckRl_Status2.Size = New System.Drawing.Size(59, 19)
        Me.ckRl_Status2.TabIndex = 74
        '
        'ckRl_Status1
        '
        Me.ckRl_Status1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRl_Status1.EditValue = True
        Me.ckRl_Status1.Location = New System.Drawing.Point(5, 44)
        Me.ckRl_Status1.Name = "ckRl_Status1"
        Me.ckRl_Status1.NTSCheckValue = "S"
        Me.ckRl_Status1.NTSUnCheckValue = "N"
        Me.ckRl_Status1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckRl_Status1.Properties.Appearance.Options.UseBackColor = True
        Me.ckRl_Status1.Properties.AutoHeight = False
        Me.ckRl_Status1.Properties.Caption = "Disinstallata"
        Me.ckRl_Status1.Size = New System.Drawing.Size(85, 19)
        Me.ckRl_Status1.TabIndex = 73
        '
        'ckRl_Status0
        '
        Me.ckRl_Status0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRl_Status0.EditValue = True
        Me.ckRl_Status0.Location = New System.Drawing.Point(5, 26)
        Me.ckRl_Status0.Name = "ckRl_Status0"
        Me.ckRl_Status0.NTSCheckValue = "S"
        Me.ckRl_Status0.NTSUnCheckValue = "N"
        Me.ckRl_Status0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckRl_Status0.Properties.Appearance.Options.UseBackColor = True
        Me.ckRl_Status0.Properties.AutoHeight = False
        Me.ckRl_Status0.Properties.Caption = "In uso"
        Me.ckRl_Status0.Size = New System.Drawing.Size(59, 19)
        Me.ckRl_Status0.TabIndex = 72
        '
        'fmDataDisintallazione
        '
        Me.fmDataDisintallazione.AllowDrop = True
        Me.fmDataDisintallazione.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDataDisintallazione.Appearance.Options.UseBackColor = True
        Me.fmDataDisintallazione.Controls.Add(Me.edRl_Dtdisinfin)
        Me.fmDataDisintallazione.Controls.Add(Me.ckRl_Dtdisin)
        Me.fmDataDisintallazione.Controls.Add(Me.lbRl_Dtdisinfin)
        Me.fmDataDisintallazione.Controls.Add(Me.lbRl_Dtdisinini)
        Me.fmDataDisintallazione.Controls.Add(Me.edRl_Dtdisinini)
        Me.fmDataDisintallazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmDataDisintallazione.Location = New System.Drawing.Point(258, 228)
        Me.fmDataDisintallazione.Name = "fmDataDisintallazione"
        Me.fmDataDisintallazione.Size = New System.Drawing.Size(240, 55)
        Me.fmDataDisintallazione.TabIndex = 136
        '
        'edRl_Dtdisinfin
        '
        Me.edRl_Dtdisinfin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRl_Dtdisinfin.Location = New System.Drawing.Point(146, 23)
        Me.edRl_Dtdisinfin.Name = "edRl_Dtdisinfin"
        Me.edRl_Dtdisinfin.NTSDbField = ""
        Me.edRl_Dtdisinfin.NTSForzaVisZoom = False
        Me.edRl_Dtdisinfin.NTSOldValue = ""
        Me.edRl_Dtdisinfin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRl_Dtdisinfin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRl_Dtdisinfin.Properties.AutoHeight = False
        Me.edRl_Dtdisinfin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRl_Dtdisinfin.Properties.MaxLength = 65536
        Me.edRl_Dtdisinfin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRl_Dtdisinfin.Size = New System.Drawing.Size(87, 20)
        Me.edRl_Dtdisinfin.TabIndex = 73
        Me.edRl_Dtdisinfin.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'ckRl_Dtdisin
        '
        Me.ckRl_Dtdisin.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRl_Dtdisin.Location = New System.Drawing.Point(5, 0)
        Me.ckRl_Dtdisin.Name = "ckRl_Dtdisin"
        Me.ckRl_Dtdisin.NTSCheckValue = "S"
        Me.ckRl_Dtdisin.NTSUnCheckValue = "N"
        Me.ckRl_Dtdisin.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckRl_Dtdisin.Properties.Appearance.Options.UseBackColor = True
        Me.ckRl_Dtdisin.Properties.AutoHeight = False
        Me.ckRl_Dtdisin.Properties.Caption = "Data disinstallazione:"
        Me.ckRl_Dtdisin.Size = New System.Drawing.Size(135, 19)
        Me.ckRl_Dtdisin.TabIndex = 72
        '
        'lbRl_Dtdisinfin
        '
        Me.lbRl_Dtdisinfin.AutoSize = True
        Me.lbRl_Dtdisinfin.BackColor = System.Drawing.Color.Transparent
        Me.lbRl_Dtdisinfin.Location = New System.Drawing.Point(127, 26)
        Me.lbRl_Dtdisinfin.Name = "lbRl_Dtdisinfin"
        Me.lbRl_Dtdisinfin.NTSDbField = ""
        Me.lbRl_Dtdisinfin.Size = New System.Drawing.Size(13, 13)
        Me.lbRl_Dtdisinfin.TabIndex = 71
        Me.lbRl_Dtdisinfin.Text = "a"
        Me.lbRl_Dtdisinfin.Tooltip = ""
        Me.lbRl_Dtdisinfin.UseMnemonic = False
        '
        'lbRl_Dtdisinini
        '
        Me.lbRl_Dtdisinini.AutoSize = True
        Me.lbRl_Dtdisinini.BackColor = System.Drawing.Color.Transparent
        Me.lbRl_Dtdisinini.Location = New System.Drawing.Point(8, 28)
        Me.lbRl_Dtdisinini.Name = "lbRl_Dtdisinini"
        Me.lbRl_Dtdisinini.NTSDbField = ""
        Me.lbRl_Dtdisinini.Size = New System.Drawing.Size(20, 13)
        Me.lbRl_Dtdisinini.TabIndex = 70
        Me.lbRl_Dtdisinini.Text = "Da"
        Me.lbRl_Dtdisinini.Tooltip = ""
        Me.lbRl_Dtdisinini.UseMnemonic = False
        '
        'edRl_Dtdisinini
        '
        Me.edRl_Dtdisinini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRl_Dtdisinini.Location = New System.Drawing.Point(34, 25)
        Me.edRl_Dtdisinini.Name = "edRl_Dtdisinini"
        Me.edRl_Dtdisinini.NTSDbField = ""
        Me.edRl_Dtdisinini.NTSForzaVisZoom = False
        Me.edRl_Dtdisinini.NTSOldValue = ""
        Me.edRl_Dtdisinini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRl_Dtdisinini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRl_Dtdisinini.Properties.AutoHeight = False
        Me.edRl_Dtdisinini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRl_Dtdisinini.Properties.MaxLength = 65536
        Me.edRl_Dtdisinini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRl_Dtdisinini.Size = New System.Drawing.Size(87, 20)
        Me.edRl_Dtdisinini.TabIndex = 68
        Me.edRl_Dtdisinini.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'fmDataAcquisto
        '
        Me.fmDataAcquisto.AllowDrop = True
        Me.fmDataAcquisto.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDataAcquisto.Appearance.Options.UseBackColor = True
        Me.fmDataAcquisto.Controls.Add(Me.edRl_Dtacqffin)
        Me.fmDataAcquisto.Controls.Add(Me.ckRl_dtacqf)
        Me.fmDataAcquisto.Controls.Add(Me.lbRl_Dtacqffin)
        Me.fmDataAcquisto.Controls.Add(Me.lbRl_Dtacqfini)
        Me.fmDataAcquisto.Controls.Add(Me.edRl_Dtacqfini)
        Me.fmDataAcquisto.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmDataAcquisto.Location = New System.Drawing.Point(12, 228)
        Me.fmDataAcquisto.Name = "fmDataAcquisto"
        Me.fmDataAcquisto.Size = New System.Drawing.Size(240, 55)
        Me.fmDataAcquisto.TabIndex = 135
        '
        'edRl_Dtacqffin
        '
        Me.edRl_Dtacqffin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRl_Dtacqffin.Location = New System.Drawing.Point(146, 23)
        Me.edRl_Dtacqffin.Name = "edRl_Dtacqffin"
        Me.edRl_Dtacqffin.NTSDbField = ""
        Me.edRl_Dtacqffin.NTSForzaVisZoom = False
        Me.edRl_Dtacqffin.NTSOldValue = ""
        Me.edRl_Dtacqffin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRl_Dtacqffin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRl_Dtacqffin.Properties.AutoHeight = False
        Me.edRl_Dtacqffin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRl_Dtacqffin.Properties.MaxLength = 65536
        Me.edRl_Dtacqffin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRl_Dtacqffin.Size = New System.Drawing.Size(87, 20)
        Me.edRl_Dtacqffin.TabIndex = 73
        Me.edRl_Dtacqffin.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'ckRl_dtacqf
        '
        Me.ckRl_dtacqf.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRl_dtacqf.Location = New System.Drawing.Point(5, 0)
        Me.ckRl_dtacqf.Name = "ckRl_dtacqf"
        Me.ckRl_dtacqf.NTSCheckValue = "S"
        Me.ckRl_dtacqf.NTSUnCheckValue = "N"
        Me.ckRl_dtacqf.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckRl_dtacqf.Properties.Appearance.Options.UseBackColor = True
        Me.ckRl_dtacqf.Properties.AutoHeight = False
        Me.ckRl_dtacqf.Properties.Caption = "Data acquisto dal fornitore:"
        Me.ckRl_dtacqf.Size = New System.Drawing.Size(158, 19)
        Me.ckRl_dtacqf.TabIndex = 72
        '
        'lbRl_Dtacqffin
        '
        Me.lbRl_Dtacqffin.AutoSize = True
        Me.lbRl_Dtacqffin.BackColor = System.Drawing.Color.Transparent
        Me.lbRl_Dtacqffin.Location = New System.Drawing.Point(127, 26)
        Me.lbRl_Dtacqffin.Name = "lbRl_Dtacqffin"
        Me.lbRl_Dtacqffin.NTSDbField = ""
        Me.lbRl_Dtacqffin.Size = New System.Drawing.Size(13, 13)
        Me.lbRl_Dtacqffin.TabIndex = 71
        Me.lbRl_Dtacqffin.Text = "a"
        Me.lbRl_Dtacqffin.Tooltip = ""
        Me.lbRl_Dtacqffin.UseMnemonic = False
        '
        'lbRl_Dtacqfini
        '
        Me.lbRl_Dtacqfini.AutoSize = True
        Me.lbRl_Dtacqfini.BackColor = System.Drawing.Color.Transparent
        Me.lbRl_Dtacqfini.Location = New System.Drawing.Point(8, 28)
        Me.lbRl_Dtacqfini.Name = "lbRl_Dtacqfini"
        Me.lbRl_Dtacqfini.NTSDbField = ""
        Me.lbRl_Dtacqfini.Size = New System.Drawing.Size(20, 13)
        Me.lbRl_Dtacqfini.TabIndex = 70
        Me.lbRl_Dtacqfini.Text = "Da"
        Me.lbRl_Dtacqfini.Tooltip = ""
        Me.lbRl_Dtacqfini.UseMnemonic = False
        '
        'edRl_Dtacqfini
        '
        Me.edRl_Dtacqfini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRl_Dtacqfini.Location = New System.Drawing.Point(34, 25)
        Me.edRl_Dtacqfini.Name = "edRl_Dtacqfini"
        Me.edRl_Dtacqfini.NTSDbField = ""
        Me.edRl_Dtacqfini.NTSForzaVisZoom = False
        Me.edRl_Dtacqfini.NTSOldValue = ""
        Me.edRl_Dtacqfini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRl_Dtacqfini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRl_Dtacqfini.Properties.AutoHeight = False
        Me.edRl_Dtacqfini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRl_Dtacqfini.Properties.MaxLength = 65536
        Me.edRl_Dtacqfini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRl_Dtacqfini.Size = New System.Drawing.Size(87, 20)
        Me.edRl_Dtacqfini.TabIndex = 68
        Me.edRl_Dtacqfini.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'fmDataManutenzione2
        '
        Me.fmDataManutenzione2.AllowDrop = True
        Me.fmDataManutenzione2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDataManutenzione2.Appearance.Options.UseBackColor = True
        Me.fmDataManutenzione2.Controls.Add(Me.edRl_Datman2fin)
        Me.fmDataManutenzione2.Controls.Add(Me.ckRl_Datman2)
        Me.fmDataManutenzione2.Controls.Add(Me.lbRl_Datman2fin)
        Me.fmDataManutenzione2.Controls.Add(Me.lbRl_Datman2ini)
        Me.fmDataManutenzione2.Controls.Add(Me.edRl_Datman2ini)
        Me.fmDataManutenzione2.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmDataManutenzione2.Location = New System.Drawing.Point(504, 167)
        Me.fmDataManutenzione2.Name = "fmDataManutenzione2"
        Me.fmDataManutenzione2.Size = New System.Drawing.Size(240, 55)
        Me.fmDataManutenzione2.TabIndex = 134
        '
        'edRl_Datman2fin
        '
        Me.edRl_Datman2fin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRl_Datman2fin.Location = New System.Drawing.Point(146, 23)
        Me.edRl_Datman2fin.Name = "edRl_Datman2fin"
        Me.edRl_Datman2fin.NTSDbField = ""
        Me.edRl_Datman2fin.NTSForzaVisZoom = False
        Me.edRl_Datman2fin.NTSOldValue = ""
        Me.edRl_Datman2fin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRl_Datman2fin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRl_Datman2fin.Properties.AutoHeight = False
        Me.edRl_Datman2fin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRl_Datman2fin.Properties.MaxLength = 65536
        Me.edRl_Datman2fin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRl_Datman2fin.Size = New System.Drawing.Size(87, 20)
        Me.edRl_Datman2fin.TabIndex = 73
        Me.edRl_Datman2fin.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'ckRl_Datman2
        '
        Me.ckRl_Datman2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRl_Datman2.Location = New System.Drawing.Point(5, 0)
        Me.ckRl_Datman2.Name = "ckRl_Datman2"
        Me.ckRl_Datman2.NTSCheckValue = "S"
        Me.ckRl_Datman2.NTSUnCheckValue = "N"
        Me.ckRl_Datman2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckRl_Datman2.Properties.Appearance.Options.UseBackColor = True
        Me.ckRl_Datman2.Properties.AutoHeight = False
        Me.ckRl_Datman2.Properties.Caption = "Data ultima attività/manutenzione 2: "
        Me.ckRl_Datman2.Size = New System.Drawing.Size(201, 19)
        Me.ckRl_Datman2.TabIndex = 72
        '
        'lbRl_Datman2fin
        '
        Me.lbRl_Datman2fin.AutoSize = True
        Me.lbRl_Datman2fin.BackColor = System.Drawing.Color.Transparent
        Me.lbRl_Datman2fin.Location = New System.Drawing.Point(127, 26)
        Me.lbRl_Datman2fin.Name = "lbRl_Datman2fin"
        Me.lbRl_Datman2fin.NTSDbField = ""
        Me.lbRl_Datman2fin.Size = New System.Drawing.Size(13, 13)
        Me.lbRl_Datman2fin.TabIndex = 71
    End Sub

End Class
