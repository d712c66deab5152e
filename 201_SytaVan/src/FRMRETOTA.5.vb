Imports System.ComponentModel
Imports SytaVan.CForm
Imports SytaVan.CLN__STR
Imports BaseEnum
Partial Public Class FRMRETOTA
    Inherits FRM__CHIL
#Region " Codice generato dalla Windows Form Designer "
    Private Sub InitializeComponentPart8()
        '     
        'edEt_sez3rif
        '     
        Me.edEt_sez3rif.Properties.Appearance.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Far
        Me.edEt_sez3rif.Properties.AppearanceDisabled.ForeColor = Color.Black
        Me.edEt_sez3rif.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_sez3rif.Properties.AutoHeight = False
        Me.edEt_sez3rif.Properties.Buttons.AddRange(New Global.DevExpress.XtraEditors.Controls.EditorButton() {New Global.DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_sez3rif.Properties.MaxLength = 65536
        Me.edEt_sez3rif.RightToLeft = Global.System.Windows.Forms.RightToLeft.No
        Me.edEt_sez3rif.Size = New System.Drawing.Size(47, 20)
        Me.edEt_sez3rif.TabIndex = 128
        '     
        'edEt_protrif
        '     
        Me.edEt_protrif.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_protrif.EditValue = "0"
        Me.edEt_protrif.Location = New System.Drawing.Point(152, 260)
        Me.edEt_protrif.Name = "edEt_protrif"
        Me.edEt_protrif.NTSDbField = ""
        Me.edEt_protrif.NTSFormat = "0"
        Me.edEt_protrif.NTSForzaVisZoom = False
        Me.edEt_protrif.NTSOldValue = ""
        Me.edEt_protrif.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_protrif.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_protrif.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_protrif.Properties.Appearance.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Far
        Me.edEt_protrif.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_protrif.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_protrif.Properties.AutoHeight = False
        Me.edEt_protrif.Properties.Buttons.AddRange(New Global.DevExpress.XtraEditors.Controls.EditorButton() {New Global.DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_protrif.Properties.MaxLength = 65536
        Me.edEt_protrif.RightToLeft = Global.System.Windows.Forms.RightToLeft.No
        Me.edEt_protrif.Size = New System.Drawing.Size(47, 20)
        Me.edEt_protrif.TabIndex = 127
        '     
        'edEt_sezdogrif
        '     
        Me.edEt_sezdogrif.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edEt_sezdogrif.EditValue = "0"
        Me.edEt_sezdogrif.Location = New System.Drawing.Point(152, 238)
        Me.edEt_sezdogrif.Name = "edEt_sezdogrif"
        Me.edEt_sezdogrif.NTSDbField = ""
        Me.edEt_sezdogrif.NTSFormat = "0"
        Me.edEt_sezdogrif.NTSForzaVisZoom = False
        Me.edEt_sezdogrif.NTSOldValue = ""
        Me.edEt_sezdogrif.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_sezdogrif.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_sezdogrif.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_sezdogrif.Properties.Appearance.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Far
        Me.edEt_sezdogrif.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_sezdogrif.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_sezdogrif.Properties.AutoHeight = False
        Me.edEt_sezdogrif.Properties.Buttons.AddRange(New Global.DevExpress.XtraEditors.Controls.EditorButton() {New Global.DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_sezdogrif.Properties.MaxLength = 65536
        Me.edEt_sezdogrif.RightToLeft = Global.System.Windows.Forms.RightToLeft.No
        Me.edEt_sezdogrif.Size = New System.Drawing.Size(47, 20)
        Me.edEt_sezdogrif.TabIndex = 126
        '     
        'edEt_codport
        '     
        Me.edEt_codport.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codport.EditValue = " "
        Me.edEt_codport.Location = New System.Drawing.Point(102, 50)
        Me.edEt_codport.Name = "edEt_codport"
        Me.edEt_codport.NTSDbField = ""
        Me.edEt_codport.NTSForzaVisZoom = False
        Me.edEt_codport.NTSOldValue = " "
        Me.edEt_codport.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codport.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codport.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codport.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codport.Properties.AutoHeight = False
        Me.edEt_codport.Properties.Buttons.AddRange(New Global.DevExpress.XtraEditors.Controls.EditorButton() {New Global.DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codport.Properties.MaxLength = 65536
        Me.edEt_codport.RightToLeft = Global.System.Windows.Forms.RightToLeft.No
        Me.edEt_codport.Size = New System.Drawing.Size(47, 24)
        Me.edEt_codport.TabIndex = 108
        '     
        'lbXx_codrsta
        '     
        Me.lbXx_codrsta.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codrsta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codrsta.Location = New System.Drawing.Point(152, 77)
        Me.lbXx_codrsta.Name = "lbXx_codrsta"
        Me.lbXx_codrsta.NTSDbField = ""
        Me.lbXx_codrsta.Size = New System.Drawing.Size(120, 24)
        Me.lbXx_codrsta.TabIndex = 101
        Me.lbXx_codrsta.Tooltip = ""
        Me.lbXx_codrsta.UseMnemonic = False
        '     
        'edEt_codrsta
        '     
        Me.edEt_codrsta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codrsta.EditValue = "0"
        Me.edEt_codrsta.Location = New System.Drawing.Point(102, 77)
        Me.edEt_codrsta.Name = "edEt_codrsta"
        Me.edEt_codrsta.NTSDbField = ""
        Me.edEt_codrsta.NTSFormat = "0"
        Me.edEt_codrsta.NTSForzaVisZoom = False
        Me.edEt_codrsta.NTSOldValue = ""
        Me.edEt_codrsta.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codrsta.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codrsta.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codrsta.Properties.Appearance.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codrsta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codrsta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codrsta.Properties.AutoHeight = False
        Me.edEt_codrsta.Properties.Buttons.AddRange(New Global.DevExpress.XtraEditors.Controls.EditorButton() {New Global.DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codrsta.Properties.MaxLength = 65536
        Me.edEt_codrsta.RightToLeft = Global.System.Windows.Forms.RightToLeft.No
        Me.edEt_codrsta.Size = New System.Drawing.Size(47, 24)
        Me.edEt_codrsta.TabIndex = 100
        '     
        'lbEt_codrsta
        '     
        Me.lbEt_codrsta.AutoSize = True
        Me.lbEt_codrsta.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codrsta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_codrsta.Location = New System.Drawing.Point(5, 83)
        Me.lbEt_codrsta.Name = "lbEt_codrsta"
        Me.lbEt_codrsta.NTSDbField = ""
        Me.lbEt_codrsta.Size = New System.Drawing.Size(98, 13)
        Me.lbEt_codrsta.TabIndex = 99
        Me.lbEt_codrsta.Text = "Regime statatistico"
        Me.lbEt_codrsta.Tooltip = ""
        Me.lbEt_codrsta.UseMnemonic = False
        '     
        'lbXx_codport
        '     
        Me.lbXx_codport.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codport.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codport.Location = New System.Drawing.Point(152, 50)
        Me.lbXx_codport.Name = "lbXx_codport"
        Me.lbXx_codport.NTSDbField = ""
        Me.lbXx_codport.Size = New System.Drawing.Size(120, 24)
        Me.lbXx_codport.TabIndex = 98
        Me.lbXx_codport.Tooltip = ""
        Me.lbXx_codport.UseMnemonic = False
        '     
        'lbEt_codport
        '     
        Me.lbEt_codport.AutoSize = True
        Me.lbEt_codport.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codport.Location = New System.Drawing.Point(5, 56)
        Me.lbEt_codport.Name = "lbEt_codport"
        Me.lbEt_codport.NTSDbField = ""
        Me.lbEt_codport.Size = New System.Drawing.Size(54, 13)
        Me.lbEt_codport.TabIndex = 97
        Me.lbEt_codport.Text = "Trasporto"
        Me.lbEt_codport.Tooltip = ""
        Me.lbEt_codport.UseMnemonic = False
        '     
        'lbXx_codntra
        '     
        Me.lbXx_codntra.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codntra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codntra.Location = New System.Drawing.Point(152, 23)
        Me.lbXx_codntra.Name = "lbXx_codntra"
        Me.lbXx_codntra.NTSDbField = ""
        Me.lbXx_codntra.Size = New System.Drawing.Size(120, 24)
        Me.lbXx_codntra.TabIndex = 95
        Me.lbXx_codntra.Tooltip = ""
        Me.lbXx_codntra.UseMnemonic = False
        '     
        'edEt_codntra
        '     
        Me.edEt_codntra.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codntra.EditValue = "0"
        Me.edEt_codntra.Location = New System.Drawing.Point(102, 23)
        Me.edEt_codntra.Name = "edEt_codntra"
        Me.edEt_codntra.NTSDbField = ""
        Me.edEt_codntra.NTSFormat = "0"
        Me.edEt_codntra.NTSForzaVisZoom = False
        Me.edEt_codntra.NTSOldValue = ""
        Me.edEt_codntra.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codntra.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codntra.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codntra.Properties.Appearance.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codntra.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codntra.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codntra.Properties.AutoHeight = False
        Me.edEt_codntra.Properties.Buttons.AddRange(New Global.DevExpress.XtraEditors.Controls.EditorButton() {New Global.DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codntra.Properties.MaxLength = 65536
        Me.edEt_codntra.RightToLeft = Global.System.Windows.Forms.RightToLeft.No
        Me.edEt_codntra.Size = New System.Drawing.Size(47, 24)
        Me.edEt_codntra.TabIndex = 94
        '     
        'lbEt_codntra
        '     
        Me.lbEt_codntra.AutoSize = True
        Me.lbEt_codntra.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codntra.Location = New System.Drawing.Point(5, 29)
        Me.lbEt_codntra.Name = "lbEt_codntra"
        Me.lbEt_codntra.NTSDbField = ""
        Me.lbEt_codntra.Size = New System.Drawing.Size(83, 13)
        Me.lbEt_codntra.TabIndex = 93
        Me.lbEt_codntra.Text = "Natura transaz."
        Me.lbEt_codntra.Tooltip = ""
        Me.lbEt_codntra.UseMnemonic = False
        '     
        'fmStato
        '     
        Me.fmStato.AllowDrop = True
        Me.fmStato.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmStato.Appearance.Options.UseBackColor = True
        Me.fmStato.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmStato.Location = New System.Drawing.Point(708, 309)
        Me.fmStato.Name = "fmStato"
        Me.fmStato.Size = New System.Drawing.Size(11, 12)
        Me.fmStato.TabIndex = 143
        Me.fmStato.Text = "Per retrocompatibilità"
        Me.fmStato.Visible = False
        '     
        'fmAltriDati
        '     
        Me.fmAltriDati.AllowDrop = True
        Me.fmAltriDati.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmAltriDati.Appearance.Options.UseBackColor = True
        Me.fmAltriDati.Controls.Add(Me.pnFillDettDoc)
        Me.fmAltriDati.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmAltriDati.Location = New System.Drawing.Point(708, 327)
        Me.fmAltriDati.Name = "fmAltriDati"
        Me.fmAltriDati.Size = New System.Drawing.Size(11, 12)
        Me.fmAltriDati.TabIndex = 142
        Me.fmAltriDati.Text = "Per retrocompatibilità"
        Me.fmAltriDati.Visible = False
        '     
        'pnFillDettDoc
        '     
        Me.pnFillDettDoc.AllowDrop = True
        Me.pnFillDettDoc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFillDettDoc.Appearance.Options.UseBackColor = True
        Me.pnFillDettDoc.BorderStyle = Global.DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFillDettDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFillDettDoc.Location = New System.Drawing.Point(16, 13)
        Me.pnFillDettDoc.LookAndFeel.Style = Global.DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnFillDettDoc.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnFillDettDoc.Name = "pnFillDettDoc"
        Me.pnFillDettDoc.NTSActiveTrasparency = True
        Me.pnFillDettDoc.Size = New System.Drawing.Size(14, 14)
        Me.pnFillDettDoc.TabIndex = 144
        Me.pnFillDettDoc.Text = "NtsPanel2"
        '     
        'ckXx_przbol
        '     
        Me.ckXx_przbol.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckXx_przbol.Location = New System.Drawing.Point(7, 5)
        Me.ckXx_przbol.Name = "ckXx_przbol"
        Me.ckXx_przbol.NTSCheckValue = "S"
        Me.ckXx_przbol.NTSUnCheckValue = "N"
        Me.ckXx_przbol.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckXx_przbol.Properties.Appearance.Options.UseBackColor = True
        Me.ckXx_przbol.Properties.AutoHeight = False
        Me.ckXx_przbol.Properties.Caption = "Stampa prezzi nella bolla"
        Me.ckXx_przbol.Size = New System.Drawing.Size(156, 24)
        Me.ckXx_przbol.TabIndex = 10
        '     
        'lbEt_acuradi
        '     
        Me.lbEt_acuradi.AutoSize = True
        Me.lbEt_acuradi.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_acuradi.Location = New System.Drawing.Point(4, 146)
        Me.lbEt_acuradi.Name = "lbEt_acuradi"
        Me.lbEt_acuradi.NTSDbField = ""
        Me.lbEt_acuradi.Size = New System.Drawing.Size(88, 13)
        Me.lbEt_acuradi.TabIndex = 141
        Me.lbEt_acuradi.Text = "Trasp. a cura del"
        Me.lbEt_acuradi.Tooltip = ""
        Me.lbEt_acuradi.UseMnemonic = False
        '     
        'lbEt_datcons
        '     
        Me.lbEt_datcons.AutoSize = True
        Me.lbEt_datcons.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_datcons.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_datcons.Location = New System.Drawing.Point(6, 12)
        Me.lbEt_datcons.Name = "lbEt_datcons"
        Me.lbEt_datcons.NTSDbField = ""
        Me.lbEt_datcons.Size = New System.Drawing.Size(81, 13)
        Me.lbEt_datcons.TabIndex = 67
        Me.lbEt_datcons.Text = "Data Consegna"
        Me.lbEt_datcons.Tooltip = ""
        Me.lbEt_datcons.UseMnemonic = False
        Me.lbEt_datcons.Visible = False
        '     
        'cbEt_acuradi
        '     
        Me.cbEt_acuradi.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEt_acuradi.DataSource = Nothing
        Me.cbEt_acuradi.DisplayMember = ""
        Me.cbEt_acuradi.Location = New System.Drawing.Point(94, 141)
        Me.cbEt_acuradi.Name = "cbEt_acuradi"
        Me.cbEt_acuradi.NTSDbField = ""
        Me.cbEt_acuradi.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbEt_acuradi.Properties.Appearance.Options.UseBackColor = True
        Me.cbEt_acuradi.Properties.AutoHeight = False
        Me.cbEt_acuradi.Properties.Buttons.AddRange(New Global.DevExpress.XtraEditors.Controls.EditorButton() {New Global.DevExpress.XtraEditors.Controls.EditorButton(Global.DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEt_acuradi.Properties.DropDownRows = 30
        Me.cbEt_acuradi.Properties.TextEditStyle = Global.DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbEt_acuradi.SelectedValue = ""
        Me.cbEt_acuradi.Size = New System.Drawing.Size(343, 24)
        Me.cbEt_acuradi.TabIndex = 140
        Me.cbEt_acuradi.ValueMember = ""
        '     
        'lbEt_vettor
        '     
        Me.lbEt_vettor.AutoSize = True
        Me.lbEt_vettor.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_vettor.Location = New System.Drawing.Point(6, 38)
        Me.lbEt_vettor.Name = "lbEt_vettor"
        Me.lbEt_vettor.NTSDbField = ""
        Me.lbEt_vettor.Size = New System.Drawing.Size(43, 13)
        Me.lbEt_vettor.TabIndex = 68
        Me.lbEt_vettor.Text = "Vettore"
        Me.lbEt_vettor.Tooltip = ""
        Me.lbEt_vettor.UseMnemonic = False
        '     
        'edEt_aspetto
        '     
        Me.edEt_aspetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_aspetto.EditValue = ""
        Me.edEt_aspetto.Location = New System.Drawing.Point(146, 87)
        Me.edEt_aspetto.Name = "edEt_aspetto"
        Me.edEt_aspetto.NTSDbField = ""
        Me.edEt_aspetto.NTSForzaVisZoom = False
        Me.edEt_aspetto.NTSOldValue = ""
        Me.edEt_aspetto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_aspetto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_aspetto.Properties.AutoHeight = False
        Me.edEt_aspetto.Properties.Buttons.AddRange(New Global.DevExpress.XtraEditors.Controls.EditorButton() {New Global.DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_aspetto.Properties.MaxLength = 65536
        Me.edEt_aspetto.RightToLeft = Global.System.Windows.Forms.RightToLeft.No
        Me.edEt_aspetto.Size = New System.Drawing.Size(291, 24)
        Me.edEt_aspetto.TabIndex = 139
        '     
        'edEt_dtiniz
        '     
        Me.edEt_dtiniz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_dtiniz.EditValue = "01/01/1900"
        Me.edEt_dtiniz.Location = New System.Drawing.Point(94, 195)
        Me.edEt_dtiniz.Name = "edEt_dtiniz"
        Me.edEt_dtiniz.NTSDbField = ""
        Me.edEt_dtiniz.NTSForzaVisZoom = False
        Me.edEt_dtiniz.NTSOldValue = ""
        Me.edEt_dtiniz.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_dtiniz.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_dtiniz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_dtiniz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_dtiniz.Properties.AutoHeight = False
        Me.edEt_dtiniz.Properties.Buttons.AddRange(New Global.DevExpress.XtraEditors.Controls.EditorButton() {New Global.DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_dtiniz.Properties.MaxLength = 65536
        Me.edEt_dtiniz.RightToLeft = Global.System.Windows.Forms.RightToLeft.No
        Me.edEt_dtiniz.Size = New System.Drawing.Size(80, 24)
        Me.edEt_dtiniz.TabIndex = 66
        Me.edEt_dtiniz.Visible = False
        '     
        'edEt_datcons
        '     
        Me.edEt_datcons.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datcons.EditValue = "01/01/1900"
        Me.edEt_datcons.Location = New System.Drawing.Point(93, 5)
        Me.edEt_datcons.Name = "edEt_datcons"
        Me.edEt_datcons.NTSDbField = ""
        Me.edEt_datcons.NTSForzaVisZoom = False
        Me.edEt_datcons.NTSOldValue = ""
        Me.edEt_datcons.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_datcons.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_datcons.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_datcons.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_datcons.Properties.AutoHeight = False
        Me.edEt_datcons.Properties.Buttons.AddRange(New Global.DevExpress.XtraEditors.Controls.EditorButton() {New Global.DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_datcons.Properties.MaxLength = 65536
        Me.edEt_datcons.RightToLeft = Global.System.Windows.Forms.RightToLeft.No
        Me.edEt_datcons.Size = New System.Drawing.Size(80, 24)
        Me.edEt_datcons.TabIndex = 66
        Me.edEt_datcons.Visible = False
        '     
        'lbTc_aspetto
        '     
        Me.lbTc_aspetto.AutoSize = True
        Me.lbTc_aspetto.BackColor = System.Drawing.Color.Transparent
        Me.lbTc_aspetto.Location = New System.Drawing.Point(5, 92)
        Me.lbTc_aspetto.Name = "lbTc_aspetto"
        Me.lbTc_aspetto.NTSDbField = ""
        Me.lbTc_aspetto.Size = New System.Drawing.Size(91, 13)
        Me.lbTc_aspetto.TabIndex = 138
        Me.lbTc_aspetto.Text = "Aspetto esteriore"
        Me.lbTc_aspetto.Tooltip = ""
        Me.lbTc_aspetto.UseMnemonic = False
        '     
        'edEt_vettor
        '     
        Me.edEt_vettor.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_vettor.EditValue = "0"
        Me.edEt_vettor.Location = New System.Drawing.Point(94, 33)
        Me.edEt_vettor.Name = "edEt_vettor"
        Me.edEt_vettor.NTSDbField = ""
        Me.edEt_vettor.NTSFormat = "0"
        Me.edEt_vettor.NTSForzaVisZoom = False
        Me.edEt_vettor.NTSOldValue = ""
        Me.edEt_vettor.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_vettor.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_vettor.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_vettor.Properties.Appearance.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Far
        Me.edEt_vettor.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_vettor.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_vettor.Properties.AutoHeight = False
        Me.edEt_vettor.Properties.Buttons.AddRange(New Global.DevExpress.XtraEditors.Controls.EditorButton() {New Global.DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_vettor.Properties.MaxLength = 65536
        Me.edEt_vettor.RightToLeft = Global.System.Windows.Forms.RightToLeft.No
        Me.edEt_vettor.Size = New System.Drawing.Size(50, 24)
        Me.edEt_vettor.TabIndex = 69
        '     
        'edEt_riferim
        '     
        Me.edEt_riferim.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_riferim.EditValue = ""
        Me.edEt_riferim.Location = New System.Drawing.Point(94, 114)
        Me.edEt_riferim.Name = "edEt_riferim"
        Me.edEt_riferim.NTSDbField = ""
        Me.edEt_riferim.NTSForzaVisZoom = False
        Me.edEt_riferim.NTSOldValue = ""
        Me.edEt_riferim.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_riferim.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_riferim.Properties.AutoHeight = False
        Me.edEt_riferim.Properties.Buttons.AddRange(New Global.DevExpress.XtraEditors.Controls.EditorButton() {New Global.DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_riferim.Properties.MaxLength = 65536
        Me.edEt_riferim.RightToLeft = Global.System.Windows.Forms.RightToLeft.No
        Me.edEt_riferim.Size = New System.Drawing.Size(343, 24)
        Me.edEt_riferim.TabIndex = 137
        '     
        'lbXx_vettor
        '     
        Me.lbXx_vettor.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_vettor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_vettor.Location = New System.Drawing.Point(146, 33)
        Me.lbXx_vettor.Name = "lbXx_vettor"
        Me.lbXx_vettor.NTSDbField = ""
        Me.lbXx_vettor.Size = New System.Drawing.Size(291, 24)
        Me.lbXx_vettor.TabIndex = 70
        Me.lbXx_vettor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_vettor.Tooltip = ""
        Me.lbXx_vettor.UseMnemonic = False
        '     
        'lbEt_riferim
        '     
        Me.lbEt_riferim.AutoSize = True
        Me.lbEt_riferim.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_riferim.Location = New System.Drawing.Point(5, 118)
        Me.lbEt_riferim.Name = "lbEt_riferim"
        Me.lbEt_riferim.NTSDbField = ""
        Me.lbEt_riferim.Size = New System.Drawing.Size(58, 13)
        Me.lbEt_riferim.TabIndex = 136
        Me.lbEt_riferim.Text = "Riferimenti"
        Me.lbEt_riferim.Tooltip = ""
        Me.lbEt_riferim.UseMnemonic = False
        '     
        'fmSpese
        '     
        Me.fmSpese.AllowDrop = True
        Me.fmSpese.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmSpese.Appearance.Options.UseBackColor = True
        Me.fmSpese.Controls.Add(Me.edEt_speacc)
        Me.fmSpese.Controls.Add(Me.edEt_speimb)
        Me.fmSpese.Controls.Add(Me.edEt_speinc)
        Me.fmSpese.Controls.Add(Me.edEt_bolli)
        Me.fmSpese.Controls.Add(Me.lbImballo)
        Me.fmSpese.Controls.Add(Me.lbBolli)
        Me.fmSpese.Controls.Add(Me.lbIncasso)
        Me.fmSpese.Controls.Add(Me.lbTrasporto)
        Me.fmSpese.Controls.Add(Me.ckEt_flboll)
        Me.fmSpese.Controls.Add(Me.ckEt_flspinc)
        Me.fmSpese.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmSpese.Location = New System.Drawing.Point(444, 118)
        Me.fmSpese.Name = "fmSpese"
        Me.fmSpese.Size = New System.Drawing.Size(277, 103)
        Me.fmSpese.TabIndex = 117
        Me.fmSpese.Text = "Dettaglio spese"
        '     
        'edEt_speacc
        '     
        Me.edEt_speacc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speacc.EditValue = "0"
        Me.edEt_speacc.Location = New System.Drawing.Point(74, 21)
        Me.edEt_speacc.Name = "edEt_speacc"
        Me.edEt_speacc.NTSDbField = ""
        Me.edEt_speacc.NTSFormat = "0"
        Me.edEt_speacc.NTSForzaVisZoom = False
        Me.edEt_speacc.NTSOldValue = ""
        Me.edEt_speacc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speacc.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speacc.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speacc.Properties.Appearance.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speacc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speacc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speacc.Properties.AutoHeight = False
        Me.edEt_speacc.Properties.Buttons.AddRange(New Global.DevExpress.XtraEditors.Controls.EditorButton() {New Global.DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speacc.Properties.MaxLength = 65536
        Me.edEt_speacc.RightToLeft = Global.System.Windows.Forms.RightToLeft.No
        Me.edEt_speacc.Size = New System.Drawing.Size(75, 24)
        Me.edEt_speacc.TabIndex = 55
        '     
        'edEt_speimb
        '     
        Me.edEt_speimb.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speimb.EditValue = "0"
        Me.edEt_speimb.Location = New System.Drawing.Point(195, 21)
        Me.edEt_speimb.Name = "edEt_speimb"
        Me.edEt_speimb.NTSDbField = ""
        Me.edEt_speimb.NTSFormat = "0"
        Me.edEt_speimb.NTSForzaVisZoom = False
        Me.edEt_speimb.NTSOldValue = ""
        Me.edEt_speimb.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speimb.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speimb.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speimb.Properties.Appearance.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speimb.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speimb.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speimb.Properties.AutoHeight = False
        Me.edEt_speimb.Properties.Buttons.AddRange(New Global.DevExpress.XtraEditors.Controls.EditorButton() {New Global.DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speimb.Properties.MaxLength = 65536
        Me.edEt_speimb.RightToLeft = Global.System.Windows.Forms.RightToLeft.No
        Me.edEt_speimb.Size = New System.Drawing.Size(77, 24)
        Me.edEt_speimb.TabIndex = 60
        '     
        'edEt_speinc
        '     
        Me.edEt_speinc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speinc.EditValue = "0"
        Me.edEt_speinc.Enabled = False
        Me.edEt_speinc.Location = New System.Drawing.Point(74, 48)
        Me.edEt_speinc.Name = "edEt_speinc"
        Me.edEt_speinc.NTSDbField = ""
        Me.edEt_speinc.NTSFormat = "0"
        Me.edEt_speinc.NTSForzaVisZoom = False
        Me.edEt_speinc.NTSOldValue = ""
        Me.edEt_speinc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speinc.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speinc.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speinc.Properties.Appearance.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speinc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speinc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speinc.Properties.AutoHeight = False
        Me.edEt_speinc.Properties.Buttons.AddRange(New Global.DevExpress.XtraEditors.Controls.EditorButton() {New Global.DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speinc.Properties.MaxLength = 65536
        Me.edEt_speinc.RightToLeft = Global.System.Windows.Forms.RightToLeft.No
        Me.edEt_speinc.Size = New System.Drawing.Size(75, 24)
        Me.edEt_speinc.TabIndex = 63
        '     
        'edEt_bolli
        '     
        Me.edEt_bolli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_bolli.EditValue = "0"
        Me.edEt_bolli.Enabled = False
        Me.edEt_bolli.Location = New System.Drawing.Point(74, 75)
        Me.edEt_bolli.Name = "edEt_bolli"
        Me.edEt_bolli.NTSDbField = ""
        Me.edEt_bolli.NTSFormat = "0"
        Me.edEt_bolli.NTSForzaVisZoom = False
        Me.edEt_bolli.NTSOldValue = ""
        Me.edEt_bolli.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_bolli.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_bolli.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_bolli.Properties.Appearance.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Far
        Me.edEt_bolli.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_bolli.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_bolli.Properties.AutoHeight = False
        Me.edEt_bolli.Properties.Buttons.AddRange(New Global.DevExpress.XtraEditors.Controls.EditorButton() {New Global.DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_bolli.Properties.MaxLength = 65536
        Me.edEt_bolli.RightToLeft = Global.System.Windows.Forms.RightToLeft.No
        Me.edEt_bolli.Size = New System.Drawing.Size(75, 24)
        Me.edEt_bolli.TabIndex = 66
        '     
        'lbImballo
        '     
        Me.lbImballo.AutoSize = True
        Me.lbImballo.BackColor = System.Drawing.Color.Transparent
        Me.lbImballo.Location = New System.Drawing.Point(153, 27)
        Me.lbImballo.Name = "lbImballo"
        Me.lbImballo.NTSDbField = ""
        Me.lbImballo.Size = New System.Drawing.Size(41, 13)
        Me.lbImballo.TabIndex = 59
        Me.lbImballo.Text = "Imballo"
        Me.lbImballo.Tooltip = ""
        Me.lbImballo.UseMnemonic = False
        '     
        'lbBolli
        '     
        Me.lbBolli.AutoSize = True
        Me.lbBolli.BackColor = System.Drawing.Color.Transparent
        Me.lbBolli.Location = New System.Drawing.Point(5, 80)
        Me.lbBolli.Name = "lbBolli"
        Me.lbBolli.NTSDbField = ""
        Me.lbBolli.Size = New System.Drawing.Size(25, 13)
        Me.lbBolli.TabIndex = 65
        Me.lbBolli.Text = "Bolli"
        Me.lbBolli.Tooltip = ""
        Me.lbBolli.UseMnemonic = False
        '     
        'lbIncasso
        '     
        Me.lbIncasso.AutoSize = True
        Me.lbIncasso.BackColor = System.Drawing.Color.Transparent
        Me.lbIncasso.Location = New System.Drawing.Point(5, 53)
        Me.lbIncasso.Name = "lbIncasso"
        Me.lbIncasso.NTSDbField = ""
        Me.lbIncasso.Size = New System.Drawing.Size(44, 13)
        Me.lbIncasso.TabIndex = 62
        Me.lbIncasso.Text = "Incasso"
        Me.lbIncasso.Tooltip = ""
        Me.lbIncasso.UseMnemonic = False
        '     
        'lbTrasporto
        '     
        Me.lbTrasporto.AutoSize = True
        Me.lbTrasporto.BackColor = System.Drawing.Color.Transparent
        Me.lbTrasporto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTrasporto.Location = New System.Drawing.Point(5, 27)
        Me.lbTrasporto.Name = "lbTrasporto"
        Me.lbTrasporto.NTSDbField = ""
        Me.lbTrasporto.Size = New System.Drawing.Size(52, 13)
        Me.lbTrasporto.TabIndex = 54
        Me.lbTrasporto.Text = "Trasporto"
        Me.lbTrasporto.Tooltip = ""
        Me.lbTrasporto.UseMnemonic = False
        '     
        'ckEt_flboll
        '     
        Me.ckEt_flboll.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flboll.Location = New System.Drawing.Point(155, 72)
        Me.ckEt_flboll.Name = "ckEt_flboll"
        Me.ckEt_flboll.NTSCheckValue = "S"
        Me.ckEt_flboll.NTSUnCheckValue = "N"
        Me.ckEt_flboll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flboll.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flboll.Properties.AutoHeight = False
        Me.ckEt_flboll.Properties.Caption = "Add. &Bolli"
        Me.ckEt_flboll.Size = New System.Drawing.Size(95, 26)
        Me.ckEt_flboll.TabIndex = 119
        '     
        'ckEt_flspinc
        '     
        Me.ckEt_flspinc.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flspinc.Location = New System.Drawing.Point(155, 46)
        Me.ckEt_flspinc.Name = "ckEt_flspinc"


    End Sub

#End Region


End Class
