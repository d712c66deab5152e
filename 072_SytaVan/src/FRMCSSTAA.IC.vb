Imports SytaVan.CLColl

Partial Public Class FRMCSSTAA
	Inherits SytaVan.FRM__CHIL

  Private Sub InitializeComponentPart5()
    '
    'opTipoStampa1
    '
    Me.opTipoStampa1.Properties.Appearance.Options.UseBackColor = True
    Me.opTipoStampa1.Properties.AutoHeight = False
    Me.opTipoStampa1.Properties.Caption = "&B Attività da svolgere"
    Me.opTipoStampa1.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
    Me.opTipoStampa1.Size = New System.Drawing.Size(130, 19)
    Me.opTipoStampa1.TabIndex = 1
    '
    'opTipoStampa0
    '
    Me.opTipoStampa0.Cursor = System.Windows.Forms.Cursors.Default
    Me.opTipoStampa0.EditValue = True
    Me.opTipoStampa0.Location = New System.Drawing.Point(9, 23)
    Me.opTipoStampa0.Name = "opTipoStampa0"
    Me.opTipoStampa0.NTSCheckValue = "S"
    Me.opTipoStampa0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.opTipoStampa0.Properties.Appearance.Options.UseBackColor = True
    Me.opTipoStampa0.Properties.AutoHeight = False
    Me.opTipoStampa0.Properties.Caption = "&A Chiamate"
    Me.opTipoStampa0.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
    Me.opTipoStampa0.Size = New System.Drawing.Size(75, 19)
    Me.opTipoStampa0.TabIndex = 0
    '
    'NtsTabPage3
    '
    Me.NtsTabPage3.AllowDrop = True
    Me.NtsTabPage3.Controls.Add(Me.pnPag2)
    Me.NtsTabPage3.Enable = True
    Me.NtsTabPage3.Name = "NtsTabPage3"
    Me.NtsTabPage3.Size = New System.Drawing.Size(764, 456)
    Me.NtsTabPage3.Text = "&2 - Chiamate"
    '
    'pnPag2
    '
    Me.pnPag2.AllowDrop = True
    Me.pnPag2.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnPag2.Appearance.Options.UseBackColor = True
    Me.pnPag2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnPag2.Controls.Add(Me.edOp_Numcontrp)
    Me.pnPag2.Controls.Add(Me.cmdReset2)
    Me.pnPag2.Controls.Add(Me.edOp_Idprepag)
    Me.pnPag2.Controls.Add(Me.fmAperturaCommessa)
    Me.pnPag2.Controls.Add(Me.lbOp_Numcontrp)
    Me.pnPag2.Controls.Add(Me.fmDataScadenzaChiamata)
    Me.pnPag2.Controls.Add(Me.lbOp_Idprepag)
    Me.pnPag2.Controls.Add(Me.fmDataChiusura)
    Me.pnPag2.Controls.Add(Me.lbOp_Numcontr)
    Me.pnPag2.Controls.Add(Me.fmStatus)
    Me.pnPag2.Controls.Add(Me.fmPriorità)
    Me.pnPag2.Controls.Add(Me.edOp_Numcontr)
    Me.pnPag2.Controls.Add(Me.fmAssegnato)
    Me.pnPag2.Controls.Add(Me.lbOp_Datchiafin)
    Me.pnPag2.Controls.Add(Me.fmResoMerce)
    Me.pnPag2.Controls.Add(Me.lbOp_Datchiaini)
    Me.pnPag2.Controls.Add(Me.fmRestituitoCLav)
    Me.pnPag2.Controls.Add(Me.lbOp_Opricc)
    Me.pnPag2.Controls.Add(Me.fmArrivatoCLav)
    Me.pnPag2.Controls.Add(Me.lbOp_Opinc)
    Me.pnPag2.Controls.Add(Me.lbOp_Opresp)
    Me.pnPag2.Controls.Add(Me.lbOp_Oggetto)
    Me.pnPag2.Controls.Add(Me.lbOp_Matric1)
    Me.pnPag2.Controls.Add(Me.lbOp_Codart)
    Me.pnPag2.Controls.Add(Me.lbXx_opricc)
    Me.pnPag2.Controls.Add(Me.lbXx_opincOp)
    Me.pnPag2.Controls.Add(Me.lbXx_opresp)
    Me.pnPag2.Controls.Add(Me.lbXx_codartOp)
    Me.pnPag2.Controls.Add(Me.edOp_Datchiafin)
    Me.pnPag2.Controls.Add(Me.edOp_Datchiaini)
    Me.pnPag2.Controls.Add(Me.edOp_Opricc)
    Me.pnPag2.Controls.Add(Me.edOp_Opinc)
    Me.pnPag2.Controls.Add(Me.edOp_Opresp)
    Me.pnPag2.Controls.Add(Me.edOp_Oggetto)
    Me.pnPag2.Controls.Add(Me.edOp_Matric1)
    Me.pnPag2.Controls.Add(Me.edOp_Codart)
    Me.pnPag2.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnPag2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnPag2.Location = New System.Drawing.Point(0, 0)
    Me.pnPag2.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
    Me.pnPag2.LookAndFeel.UseDefaultLookAndFeel = False
    Me.pnPag2.Name = "pnPag2"
    Me.pnPag2.NTSActiveTrasparency = True
    Me.pnPag2.Size = New System.Drawing.Size(764, 456)
    Me.pnPag2.TabIndex = 71
    Me.pnPag2.Text = "NtsPanel1"
    '
    'edOp_Numcontrp
    '
    Me.edOp_Numcontrp.Cursor = System.Windows.Forms.Cursors.Default
    Me.edOp_Numcontrp.Location = New System.Drawing.Point(666, 123)
    Me.edOp_Numcontrp.Name = "edOp_Numcontrp"
    Me.edOp_Numcontrp.NTSDbField = ""
    Me.edOp_Numcontrp.NTSFormat = "0"
    Me.edOp_Numcontrp.NTSForzaVisZoom = False
    Me.edOp_Numcontrp.NTSOldValue = ""
    Me.edOp_Numcontrp.Properties.Appearance.Options.UseTextOptions = True
    Me.edOp_Numcontrp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edOp_Numcontrp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edOp_Numcontrp.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edOp_Numcontrp.Properties.AutoHeight = False
    Me.edOp_Numcontrp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edOp_Numcontrp.Properties.MaxLength = 65536
    Me.edOp_Numcontrp.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edOp_Numcontrp.Size = New System.Drawing.Size(93, 20)
    Me.edOp_Numcontrp.TabIndex = 87
    Me.edOp_Numcontrp.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
    Me.edOp_Numcontrp.TextInt = 0
    '
    'cmdReset2
    '
    Me.cmdReset2.ImageText = ""
    Me.cmdReset2.Location = New System.Drawing.Point(648, 427)
    Me.cmdReset2.Name = "cmdReset2"
    Me.cmdReset2.NTSContextMenu = Nothing
    Me.cmdReset2.Size = New System.Drawing.Size(113, 23)
    Me.cmdReset2.TabIndex = 70
    Me.cmdReset2.Text = "Reimposta filtri"
    '
    'edOp_Idprepag
    '
    Me.edOp_Idprepag.Cursor = System.Windows.Forms.Cursors.Default
    Me.edOp_Idprepag.Location = New System.Drawing.Point(666, 99)
    Me.edOp_Idprepag.Name = "edOp_Idprepag"
    Me.edOp_Idprepag.NTSDbField = ""
    Me.edOp_Idprepag.NTSFormat = "0"
    Me.edOp_Idprepag.NTSForzaVisZoom = False
    Me.edOp_Idprepag.NTSOldValue = ""
    Me.edOp_Idprepag.Properties.Appearance.Options.UseTextOptions = True
    Me.edOp_Idprepag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edOp_Idprepag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edOp_Idprepag.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edOp_Idprepag.Properties.AutoHeight = False
    Me.edOp_Idprepag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edOp_Idprepag.Properties.MaxLength = 65536
    Me.edOp_Idprepag.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edOp_Idprepag.Size = New System.Drawing.Size(93, 20)
    Me.edOp_Idprepag.TabIndex = 86
    Me.edOp_Idprepag.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
    Me.edOp_Idprepag.TextInt = 0
    '
    'fmAperturaCommessa
    '
    Me.fmAperturaCommessa.AllowDrop = True
    Me.fmAperturaCommessa.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmAperturaCommessa.Appearance.Options.UseBackColor = True
    Me.fmAperturaCommessa.Controls.Add(Me.edOp_Commecafin)
    Me.fmAperturaCommessa.Controls.Add(Me.edOp_Commecaini)
    Me.fmAperturaCommessa.Controls.Add(Me.ckOp_Apcomm1)
    Me.fmAperturaCommessa.Controls.Add(Me.ckOp_Apcomm0)
    Me.fmAperturaCommessa.Controls.Add(Me.lbOp_Commecafin)
    Me.fmAperturaCommessa.Controls.Add(Me.lbOp_Commecaini)
    Me.fmAperturaCommessa.Cursor = System.Windows.Forms.Cursors.Default
    Me.fmAperturaCommessa.Location = New System.Drawing.Point(325, 344)
    Me.fmAperturaCommessa.Name = "fmAperturaCommessa"
    Me.fmAperturaCommessa.Size = New System.Drawing.Size(324, 73)
    Me.fmAperturaCommessa.TabIndex = 69
    Me.fmAperturaCommessa.Text = " Apertura commessa:"
    '
    'edOp_Commecafin
    '
    Me.edOp_Commecafin.Cursor = System.Windows.Forms.Cursors.Default
    Me.edOp_Commecafin.Location = New System.Drawing.Point(208, 43)
    Me.edOp_Commecafin.Name = "edOp_Commecafin"
    Me.edOp_Commecafin.NTSDbField = ""
    Me.edOp_Commecafin.NTSFormat = "0"
    Me.edOp_Commecafin.NTSForzaVisZoom = False
    Me.edOp_Commecafin.NTSOldValue = ""
    Me.edOp_Commecafin.Properties.Appearance.Options.UseTextOptions = True
    Me.edOp_Commecafin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edOp_Commecafin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edOp_Commecafin.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edOp_Commecafin.Properties.AutoHeight = False
    Me.edOp_Commecafin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edOp_Commecafin.Properties.MaxLength = 65536
    Me.edOp_Commecafin.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edOp_Commecafin.Size = New System.Drawing.Size(100, 20)
    Me.edOp_Commecafin.TabIndex = 79
    Me.edOp_Commecafin.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
    Me.edOp_Commecafin.TextInt = 0
    '
    'edOp_Commecaini
    '
    Me.edOp_Commecaini.Cursor = System.Windows.Forms.Cursors.Default
    Me.edOp_Commecaini.Location = New System.Drawing.Point(79, 43)
    Me.edOp_Commecaini.Name = "edOp_Commecaini"
    Me.edOp_Commecaini.NTSDbField = ""
    Me.edOp_Commecaini.NTSFormat = "0"
    Me.edOp_Commecaini.NTSForzaVisZoom = False
    Me.edOp_Commecaini.NTSOldValue = ""
    Me.edOp_Commecaini.Properties.Appearance.Options.UseTextOptions = True
    Me.edOp_Commecaini.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    Me.edOp_Commecaini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edOp_Commecaini.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edOp_Commecaini.Properties.AutoHeight = False
    Me.edOp_Commecaini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edOp_Commecaini.Properties.MaxLength = 65536
    Me.edOp_Commecaini.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edOp_Commecaini.Size = New System.Drawing.Size(100, 20)
    Me.edOp_Commecaini.TabIndex = 78
    Me.edOp_Commecaini.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
    Me.edOp_Commecaini.TextInt = 0
    '
    'ckOp_Apcomm1
    '
    Me.ckOp_Apcomm1.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOp_Apcomm1.EditValue = True
    Me.ckOp_Apcomm1.Location = New System.Drawing.Point(5, 44)
    Me.ckOp_Apcomm1.Name = "ckOp_Apcomm1"
    Me.ckOp_Apcomm1.NTSCheckValue = "S"
    Me.ckOp_Apcomm1.NTSUnCheckValue = "N"
    Me.ckOp_Apcomm1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOp_Apcomm1.Properties.Appearance.Options.UseBackColor = True
    Me.ckOp_Apcomm1.Properties.AutoHeight = False
    Me.ckOp_Apcomm1.Properties.Caption = "Si"
    Me.ckOp_Apcomm1.Size = New System.Drawing.Size(35, 19)
    Me.ckOp_Apcomm1.TabIndex = 73
    '
    'ckOp_Apcomm0
    '
    Me.ckOp_Apcomm0.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOp_Apcomm0.EditValue = True
    Me.ckOp_Apcomm0.Location = New System.Drawing.Point(5, 26)
    Me.ckOp_Apcomm0.Name = "ckOp_Apcomm0"
    Me.ckOp_Apcomm0.NTSCheckValue = "S"
    Me.ckOp_Apcomm0.NTSUnCheckValue = "N"
    Me.ckOp_Apcomm0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOp_Apcomm0.Properties.Appearance.Options.UseBackColor = True
    Me.ckOp_Apcomm0.Properties.AutoHeight = False
    Me.ckOp_Apcomm0.Properties.Caption = "No"
    Me.ckOp_Apcomm0.Size = New System.Drawing.Size(43, 19)
    Me.ckOp_Apcomm0.TabIndex = 72
    '
    'lbOp_Commecafin
    '
    Me.lbOp_Commecafin.AutoSize = True
    Me.lbOp_Commecafin.BackColor = System.Drawing.Color.Transparent
    Me.lbOp_Commecafin.Location = New System.Drawing.Point(189, 46)
    Me.lbOp_Commecafin.Name = "lbOp_Commecafin"
    Me.lbOp_Commecafin.NTSDbField = ""
    Me.lbOp_Commecafin.Size = New System.Drawing.Size(13, 13)
    Me.lbOp_Commecafin.TabIndex = 71
    Me.lbOp_Commecafin.Text = "a"
    Me.lbOp_Commecafin.Tooltip = ""
    Me.lbOp_Commecafin.UseMnemonic = False
    '
    'lbOp_Commecaini
    '
    Me.lbOp_Commecaini.AutoSize = True
    Me.lbOp_Commecaini.BackColor = System.Drawing.Color.Transparent
    Me.lbOp_Commecaini.Location = New System.Drawing.Point(50, 47)
    Me.lbOp_Commecaini.Name = "lbOp_Commecaini"
    Me.lbOp_Commecaini.NTSDbField = ""
    Me.lbOp_Commecaini.Size = New System.Drawing.Size(20, 13)
    Me.lbOp_Commecaini.TabIndex = 70
    Me.lbOp_Commecaini.Text = "Da"
    Me.lbOp_Commecaini.Tooltip = ""
    Me.lbOp_Commecaini.UseMnemonic = False
    '
    'lbOp_Numcontrp
    '
    Me.lbOp_Numcontrp.AutoSize = True
    Me.lbOp_Numcontrp.BackColor = System.Drawing.Color.Transparent
    Me.lbOp_Numcontrp.Location = New System.Drawing.Point(575, 126)
    Me.lbOp_Numcontrp.Name = "lbOp_Numcontrp"
    Me.lbOp_Numcontrp.NTSDbField = ""
    Me.lbOp_Numcontrp.Size = New System.Drawing.Size(91, 13)
    Me.lbOp_Numcontrp.TabIndex = 85
    Me.lbOp_Numcontrp.Text = "ID Contr. passivo"
    Me.lbOp_Numcontrp.Tooltip = ""
    Me.lbOp_Numcontrp.UseMnemonic = False
    '
    'fmDataScadenzaChiamata
    '
    Me.fmDataScadenzaChiamata.AllowDrop = True
    Me.fmDataScadenzaChiamata.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmDataScadenzaChiamata.Appearance.Options.UseBackColor = True
    Me.fmDataScadenzaChiamata.Controls.Add(Me.lbOp_Datscadfin)
    Me.fmDataScadenzaChiamata.Controls.Add(Me.lbOp_Datscadini)
    Me.fmDataScadenzaChiamata.Controls.Add(Me.edOp_Datscadfin)
    Me.fmDataScadenzaChiamata.Controls.Add(Me.edOp_Datscadini)
    Me.fmDataScadenzaChiamata.Controls.Add(Me.ckOp_Datscad)
    Me.fmDataScadenzaChiamata.Cursor = System.Windows.Forms.Cursors.Default
    Me.fmDataScadenzaChiamata.Location = New System.Drawing.Point(168, 344)
    Me.fmDataScadenzaChiamata.Name = "fmDataScadenzaChiamata"
    Me.fmDataScadenzaChiamata.Size = New System.Drawing.Size(151, 73)
    Me.fmDataScadenzaChiamata.TabIndex = 68
    '
    'lbOp_Datscadfin
    '
    Me.lbOp_Datscadfin.AutoSize = True
    Me.lbOp_Datscadfin.BackColor = System.Drawing.Color.Transparent
    Me.lbOp_Datscadfin.Location = New System.Drawing.Point(6, 51)
    Me.lbOp_Datscadfin.Name = "lbOp_Datscadfin"
    Me.lbOp_Datscadfin.NTSDbField = ""
    Me.lbOp_Datscadfin.Size = New System.Drawing.Size(13, 13)
    Me.lbOp_Datscadfin.TabIndex = 71
    Me.lbOp_Datscadfin.Text = "a"
    Me.lbOp_Datscadfin.Tooltip = ""
    Me.lbOp_Datscadfin.UseMnemonic = False
    '
    'lbOp_Datscadini
    '
    Me.lbOp_Datscadini.AutoSize = True
    Me.lbOp_Datscadini.BackColor = System.Drawing.Color.Transparent
    Me.lbOp_Datscadini.Location = New System.Drawing.Point(6, 28)
    Me.lbOp_Datscadini.Name = "lbOp_Datscadini"
    Me.lbOp_Datscadini.NTSDbField = ""
    Me.lbOp_Datscadini.Size = New System.Drawing.Size(20, 13)
    Me.lbOp_Datscadini.TabIndex = 70
    Me.lbOp_Datscadini.Text = "Da"
    Me.lbOp_Datscadini.Tooltip = ""
    Me.lbOp_Datscadini.UseMnemonic = False
    '
    'edOp_Datscadfin
    '
    Me.edOp_Datscadfin.Cursor = System.Windows.Forms.Cursors.Default
    Me.edOp_Datscadfin.Location = New System.Drawing.Point(46, 48)
    Me.edOp_Datscadfin.Name = "edOp_Datscadfin"
    Me.edOp_Datscadfin.NTSDbField = ""
    Me.edOp_Datscadfin.NTSForzaVisZoom = False
    Me.edOp_Datscadfin.NTSOldValue = ""
    Me.edOp_Datscadfin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edOp_Datscadfin.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edOp_Datscadfin.Properties.AutoHeight = False
    Me.edOp_Datscadfin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edOp_Datscadfin.Properties.MaxLength = 65536
    Me.edOp_Datscadfin.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edOp_Datscadfin.Size = New System.Drawing.Size(100, 20)
    Me.edOp_Datscadfin.TabIndex = 69
    Me.edOp_Datscadfin.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
    '
    'edOp_Datscadini
    '
    Me.edOp_Datscadini.Cursor = System.Windows.Forms.Cursors.Default
    Me.edOp_Datscadini.Location = New System.Drawing.Point(46, 25)
    Me.edOp_Datscadini.Name = "edOp_Datscadini"
    Me.edOp_Datscadini.NTSDbField = ""
    Me.edOp_Datscadini.NTSForzaVisZoom = False
    Me.edOp_Datscadini.NTSOldValue = ""
    Me.edOp_Datscadini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edOp_Datscadini.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edOp_Datscadini.Properties.AutoHeight = False
    Me.edOp_Datscadini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edOp_Datscadini.Properties.MaxLength = 65536
    Me.edOp_Datscadini.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edOp_Datscadini.Size = New System.Drawing.Size(100, 20)
    Me.edOp_Datscadini.TabIndex = 68
    Me.edOp_Datscadini.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
    '
    'ckOp_Datscad
    '
    Me.ckOp_Datscad.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOp_Datscad.Location = New System.Drawing.Point(5, 0)
    Me.ckOp_Datscad.Name = "ckOp_Datscad"
    Me.ckOp_Datscad.NTSCheckValue = "S"
    Me.ckOp_Datscad.NTSUnCheckValue = "N"
    Me.ckOp_Datscad.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOp_Datscad.Properties.Appearance.Options.UseBackColor = True
    Me.ckOp_Datscad.Properties.AutoHeight = False
    Me.ckOp_Datscad.Properties.Caption = "Data scadenza chiamata: "
    Me.ckOp_Datscad.Size = New System.Drawing.Size(146, 19)
    Me.ckOp_Datscad.TabIndex = 68
    '
    'lbOp_Idprepag
    '
    Me.lbOp_Idprepag.AutoSize = True
    Me.lbOp_Idprepag.BackColor = System.Drawing.Color.Transparent
    Me.lbOp_Idprepag.Location = New System.Drawing.Point(575, 102)
    Me.lbOp_Idprepag.Name = "lbOp_Idprepag"
    Me.lbOp_Idprepag.NTSDbField = ""
    Me.lbOp_Idprepag.Size = New System.Drawing.Size(71, 13)
    Me.lbOp_Idprepag.TabIndex = 84
    Me.lbOp_Idprepag.Text = "ID Prepagato"
    Me.lbOp_Idprepag.Tooltip = ""
    Me.lbOp_Idprepag.UseMnemonic = False
    '
    'fmDataChiusura
    '
    Me.fmDataChiusura.AllowDrop = True
    Me.fmDataChiusura.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmDataChiusura.Appearance.Options.UseBackColor = True
    Me.fmDataChiusura.Controls.Add(Me.lbOp_Datchiufin)
    Me.fmDataChiusura.Controls.Add(Me.lbOp_Datchiuini)
    Me.fmDataChiusura.Controls.Add(Me.edOp_Datchiufin)
    Me.fmDataChiusura.Controls.Add(Me.edOp_Datchiuini)
    Me.fmDataChiusura.Controls.Add(Me.ckOp_Datchiu)
    Me.fmDataChiusura.Cursor = System.Windows.Forms.Cursors.Default
    Me.fmDataChiusura.Location = New System.Drawing.Point(9, 344)
    Me.fmDataChiusura.Name = "fmDataChiusura"
    Me.fmDataChiusura.Size = New System.Drawing.Size(151, 73)
    Me.fmDataChiusura.TabIndex = 67
    '
    'lbOp_Datchiufin
    '
    Me.lbOp_Datchiufin.AutoSize = True
    Me.lbOp_Datchiufin.BackColor = System.Drawing.Color.Transparent
    Me.lbOp_Datchiufin.Location = New System.Drawing.Point(6, 51)
    Me.lbOp_Datchiufin.Name = "lbOp_Datchiufin"
    Me.lbOp_Datchiufin.NTSDbField = ""
    Me.lbOp_Datchiufin.Size = New System.Drawing.Size(13, 13)
    Me.lbOp_Datchiufin.TabIndex = 71
    Me.lbOp_Datchiufin.Text = "a"
    Me.lbOp_Datchiufin.Tooltip = ""
    Me.lbOp_Datchiufin.UseMnemonic = False
    '
    'lbOp_Datchiuini
    '
    Me.lbOp_Datchiuini.AutoSize = True
    Me.lbOp_Datchiuini.BackColor = System.Drawing.Color.Transparent
    Me.lbOp_Datchiuini.Location = New System.Drawing.Point(6, 28)
    Me.lbOp_Datchiuini.Name = "lbOp_Datchiuini"
    Me.lbOp_Datchiuini.NTSDbField = ""
    Me.lbOp_Datchiuini.Size = New System.Drawing.Size(20, 13)
    Me.lbOp_Datchiuini.TabIndex = 70
    Me.lbOp_Datchiuini.Text = "Da"
    Me.lbOp_Datchiuini.Tooltip = ""
    Me.lbOp_Datchiuini.UseMnemonic = False
    '
    'edOp_Datchiufin
    '
    Me.edOp_Datchiufin.Cursor = System.Windows.Forms.Cursors.Default
    Me.edOp_Datchiufin.Location = New System.Drawing.Point(46, 48)
    Me.edOp_Datchiufin.Name = "edOp_Datchiufin"
    Me.edOp_Datchiufin.NTSDbField = ""
    Me.edOp_Datchiufin.NTSForzaVisZoom = False
    Me.edOp_Datchiufin.NTSOldValue = ""
    Me.edOp_Datchiufin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edOp_Datchiufin.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edOp_Datchiufin.Properties.AutoHeight = False
    Me.edOp_Datchiufin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edOp_Datchiufin.Properties.MaxLength = 65536
    Me.edOp_Datchiufin.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edOp_Datchiufin.Size = New System.Drawing.Size(100, 20)
    Me.edOp_Datchiufin.TabIndex = 69
    Me.edOp_Datchiufin.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
    '
    'edOp_Datchiuini
    '
    Me.edOp_Datchiuini.Cursor = System.Windows.Forms.Cursors.Default
    Me.edOp_Datchiuini.Location = New System.Drawing.Point(46, 25)
    Me.edOp_Datchiuini.Name = "edOp_Datchiuini"
    Me.edOp_Datchiuini.NTSDbField = ""
    Me.edOp_Datchiuini.NTSForzaVisZoom = False
    Me.edOp_Datchiuini.NTSOldValue = ""
    Me.edOp_Datchiuini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edOp_Datchiuini.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edOp_Datchiuini.Properties.AutoHeight = False
    Me.edOp_Datchiuini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    Me.edOp_Datchiuini.Properties.MaxLength = 65536
    Me.edOp_Datchiuini.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edOp_Datchiuini.Size = New System.Drawing.Size(100, 20)
    Me.edOp_Datchiuini.TabIndex = 68
    Me.edOp_Datchiuini.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
    '
    'ckOp_Datchiu
    '
    Me.ckOp_Datchiu.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOp_Datchiu.Location = New System.Drawing.Point(5, 0)
    Me.ckOp_Datchiu.Name = "ckOp_Datchiu"
    Me.ckOp_Datchiu.NTSCheckValue = "S"
    Me.ckOp_Datchiu.NTSUnCheckValue = "N"
    Me.ckOp_Datchiu.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOp_Datchiu.Properties.Appearance.Options.UseBackColor = True
    Me.ckOp_Datchiu.Properties.AutoHeight = False
    Me.ckOp_Datchiu.Properties.Caption = "Data chiusura chiamata: "
    Me.ckOp_Datchiu.Size = New System.Drawing.Size(146, 19)
    Me.ckOp_Datchiu.TabIndex = 68
    '
    'lbOp_Numcontr
    '
    Me.lbOp_Numcontr.AutoSize = True
    Me.lbOp_Numcontr.BackColor = System.Drawing.Color.Transparent
    Me.lbOp_Numcontr.Location = New System.Drawing.Point(575, 78)
    Me.lbOp_Numcontr.Name = "lbOp_Numcontr"
    Me.lbOp_Numcontr.NTSDbField = ""
    Me.lbOp_Numcontr.Size = New System.Drawing.Size(68, 13)
    Me.lbOp_Numcontr.TabIndex = 83
    Me.lbOp_Numcontr.Text = "ID Contratto"
    Me.lbOp_Numcontr.Tooltip = ""
    Me.lbOp_Numcontr.UseMnemonic = False
    '
    'fmStatus
    '
    Me.fmStatus.AllowDrop = True
    Me.fmStatus.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmStatus.Appearance.Options.UseBackColor = True
    Me.fmStatus.Controls.Add(Me.ckOp_Status11)
    Me.fmStatus.Controls.Add(Me.ckOp_Status5)
    Me.fmStatus.Controls.Add(Me.ckOp_Status4)
    Me.fmStatus.Controls.Add(Me.ckOp_Status10)
    Me.fmStatus.Controls.Add(Me.ckOp_Status9)
    Me.fmStatus.Controls.Add(Me.ckOp_Status3)
    Me.fmStatus.Controls.Add(Me.ckOp_Status2)
    Me.fmStatus.Controls.Add(Me.ckOp_Status8)
    Me.fmStatus.Controls.Add(Me.ckOp_Status7)
    Me.fmStatus.Controls.Add(Me.ckOp_Status6)
    Me.fmStatus.Controls.Add(Me.ckOp_Status1)
    Me.fmStatus.Controls.Add(Me.ckOp_Status0)
    Me.fmStatus.Cursor = System.Windows.Forms.Cursors.Default
    Me.fmStatus.Location = New System.Drawing.Point(9, 173)
    Me.fmStatus.Name = "fmStatus"
    Me.fmStatus.Size = New System.Drawing.Size(356, 165)
    Me.fmStatus.TabIndex = 7
    Me.fmStatus.Text = " Status:"
    '
    'ckOp_Status11
    '
    Me.ckOp_Status11.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOp_Status11.EditValue = True
    Me.ckOp_Status11.Location = New System.Drawing.Point(212, 113)
    Me.ckOp_Status11.Name = "ckOp_Status11"
    Me.ckOp_Status11.NTSCheckValue = "S"
    Me.ckOp_Status11.NTSUnCheckValue = "N"
    Me.ckOp_Status11.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOp_Status11.Properties.Appearance.Options.UseBackColor = True
    Me.ckOp_Status11.Properties.AutoHeight = False
    Me.ckOp_Status11.Properties.Caption = "Altro"
    Me.ckOp_Status11.Size = New System.Drawing.Size(47, 19)
    Me.ckOp_Status11.TabIndex = 11
    '
    'ckOp_Status5
    '
    Me.ckOp_Status5.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOp_Status5.EditValue = True
    Me.ckOp_Status5.Location = New System.Drawing.Point(212, 95)
    Me.ckOp_Status5.Name = "ckOp_Status5"
    Me.ckOp_Status5.NTSCheckValue = "S"
    Me.ckOp_Status5.NTSUnCheckValue = "N"
    Me.ckOp_Status5.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOp_Status5.Properties.Appearance.Options.UseBackColor = True
    Me.ckOp_Status5.Properties.AutoHeight = False
    Me.ckOp_Status5.Properties.Caption = "Chiuso/non riparato"
    Me.ckOp_Status5.Size = New System.Drawing.Size(124, 19)
    Me.ckOp_Status5.TabIndex = 10
    '
    'ckOp_Status4
    '
    Me.ckOp_Status4.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOp_Status4.EditValue = True
    Me.ckOp_Status4.Location = New System.Drawing.Point(212, 77)
    Me.ckOp_Status4.Name = "ckOp_Status4"
    Me.ckOp_Status4.NTSCheckValue = "S"
    Me.ckOp_Status4.NTSUnCheckValue = "N"
    Me.ckOp_Status4.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOp_Status4.Properties.Appearance.Options.UseBackColor = True
    Me.ckOp_Status4.Properties.AutoHeight = False
    Me.ckOp_Status4.Properties.Caption = "Chiuso con successo"
    Me.ckOp_Status4.Size = New System.Drawing.Size(124, 19)
    Me.ckOp_Status4.TabIndex = 9
    '
    'ckOp_Status10
    '
    Me.ckOp_Status10.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOp_Status10.EditValue = True
    Me.ckOp_Status10.Location = New System.Drawing.Point(212, 59)
    Me.ckOp_Status10.Name = "ckOp_Status10"
    Me.ckOp_Status10.NTSCheckValue = "S"
    Me.ckOp_Status10.NTSUnCheckValue = "N"
    Me.ckOp_Status10.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOp_Status10.Properties.Appearance.Options.UseBackColor = True
    Me.ckOp_Status10.Properties.AutoHeight = False
    Me.ckOp_Status10.Properties.Caption = "In attesa di ricambi"
    Me.ckOp_Status10.Size = New System.Drawing.Size(116, 19)
    Me.ckOp_Status10.TabIndex = 8
    '
    'ckOp_Status9
    '
    Me.ckOp_Status9.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOp_Status9.EditValue = True
    Me.ckOp_Status9.Location = New System.Drawing.Point(212, 41)
    Me.ckOp_Status9.Name = "ckOp_Status9"
    Me.ckOp_Status9.NTSCheckValue = "S"
    Me.ckOp_Status9.NTSUnCheckValue = "N"
    Me.ckOp_Status9.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOp_Status9.Properties.Appearance.Options.UseBackColor = True
    Me.ckOp_Status9.Properties.AutoHeight = False
    Me.ckOp_Status9.Properties.Caption = "Ordinare ricambi"
    Me.ckOp_Status9.Size = New System.Drawing.Size(109, 19)
    Me.ckOp_Status9.TabIndex = 7
    '
    'ckOp_Status3
    '
    Me.ckOp_Status3.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOp_Status3.EditValue = True
    Me.ckOp_Status3.Location = New System.Drawing.Point(212, 23)
    Me.ckOp_Status3.Name = "ckOp_Status3"
    Me.ckOp_Status3.NTSCheckValue = "S"
    Me.ckOp_Status3.NTSUnCheckValue = "N"
    Me.ckOp_Status3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOp_Status3.Properties.Appearance.Options.UseBackColor = True
    Me.ckOp_Status3.Properties.AutoHeight = False
    Me.ckOp_Status3.Properties.Caption = "Sospeso/da riprendere"
    Me.ckOp_Status3.Size = New System.Drawing.Size(136, 19)
    Me.ckOp_Status3.TabIndex = 6
    '
    'ckOp_Status2
    '
    Me.ckOp_Status2.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOp_Status2.EditValue = True
    Me.ckOp_Status2.Location = New System.Drawing.Point(9, 113)
    Me.ckOp_Status2.Name = "ckOp_Status2"
    Me.ckOp_Status2.NTSCheckValue = "S"
    Me.ckOp_Status2.NTSUnCheckValue = "N"
    Me.ckOp_Status2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOp_Status2.Properties.Appearance.Options.UseBackColor = True
    Me.ckOp_Status2.Properties.AutoHeight = False
    Me.ckOp_Status2.Properties.Caption = "Sospeso in attesa di risposta"
    Me.ckOp_Status2.Size = New System.Drawing.Size(162, 19)
    Me.ckOp_Status2.TabIndex = 5
    '
    'ckOp_Status8
    '
    Me.ckOp_Status8.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOp_Status8.EditValue = True
    Me.ckOp_Status8.Location = New System.Drawing.Point(9, 95)
    Me.ckOp_Status8.Name = "ckOp_Status8"
    Me.ckOp_Status8.NTSCheckValue = "S"
    Me.ckOp_Status8.NTSUnCheckValue = "N"
    Me.ckOp_Status8.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOp_Status8.Properties.Appearance.Options.UseBackColor = True
    Me.ckOp_Status8.Properties.AutoHeight = False
    Me.ckOp_Status8.Properties.Caption = "In attesa di spedizione apparecchio"
    Me.ckOp_Status8.Size = New System.Drawing.Size(201, 19)
    Me.ckOp_Status8.TabIndex = 4
    '
    'ckOp_Status7
    '
    Me.ckOp_Status7.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOp_Status7.EditValue = True
    Me.ckOp_Status7.Location = New System.Drawing.Point(8, 77)
    Me.ckOp_Status7.Name = "ckOp_Status7"
    Me.ckOp_Status7.NTSCheckValue = "S"
    Me.ckOp_Status7.NTSUnCheckValue = "N"
    Me.ckOp_Status7.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOp_Status7.Properties.Appearance.Options.UseBackColor = True
    Me.ckOp_Status7.Properties.AutoHeight = False
    Me.ckOp_Status7.Properties.Caption = "In attesa di ricevimento apparecchio"
    Me.ckOp_Status7.Size = New System.Drawing.Size(202, 19)
    Me.ckOp_Status7.TabIndex = 3
    '
    'ckOp_Status6
    '
    Me.ckOp_Status6.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckOp_Status6.EditValue = True
    Me.ckOp_Status6.Location = New System.Drawing.Point(8, 59)
    Me.ckOp_Status6.Name = "ckOp_Status6"
    Me.ckOp_Status6.NTSCheckValue = "S"
    Me.ckOp_Status6.NTSUnCheckValue = "N"
    Me.ckOp_Status6.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckOp_Status6.Properties.Appearance.Options.UseBackColor = True
  End Sub

End Class
