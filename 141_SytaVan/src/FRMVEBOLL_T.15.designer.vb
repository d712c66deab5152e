Partial Class FRMVEBOLL_T
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart13()
        Me.pnDatiTesta2.Controls.Add(Me.ckEt_flspinc)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_datapag)
        Me.pnDatiTesta2.Controls.Add(Me.ckEt_scorpo)
        Me.pnDatiTesta2.Controls.Add(Me.lbScontiTesta)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_codpaga)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_scopag)
        Me.pnDatiTesta2.Controls.Add(Me.lbXx_codpaga)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_datapag)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_scont2)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_scont1)
        Me.pnDatiTesta2.Controls.Add(Me.lbXx_magimp)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_magaz)
        Me.pnDatiTesta2.Controls.Add(Me.lbXx_magaz2)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_magaz)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_magimp)
        Me.pnDatiTesta2.Controls.Add(Me.lbXx_magaz)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_magaz2)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_magaz2)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_magimp)
        Me.pnDatiTesta2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDatiTesta2.Location = New System.Drawing.Point(0, 184)
        Me.pnDatiTesta2.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnDatiTesta2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnDatiTesta2.Name = "pnDatiTesta2"
        Me.pnDatiTesta2.NTSActiveTrasparency = True
        Me.pnDatiTesta2.Size = New System.Drawing.Size(573, 178)
        Me.pnDatiTesta2.TabIndex = 69
        Me.pnDatiTesta2.Text = "NtsPanel1"
        '
        'ckEt_fattsep
        '
        Me.ckEt_fattsep.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_fattsep.Enabled = False
        Me.ckEt_fattsep.Location = New System.Drawing.Point(441, 117)
        Me.ckEt_fattsep.Name = "ckEt_fattsep"
        Me.ckEt_fattsep.NTSCheckValue = "S"
        Me.ckEt_fattsep.NTSUnCheckValue = "N"
        Me.ckEt_fattsep.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_fattsep.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_fattsep.Properties.AutoHeight = False
        Me.ckEt_fattsep.Properties.Caption = "Fatturare a parte"
        Me.ckEt_fattsep.Size = New System.Drawing.Size(126, 19)
        Me.ckEt_fattsep.TabIndex = 6
        '
        'edEt_listino
        '
        Me.edEt_listino.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_listino.EditValue = "0"
        Me.edEt_listino.Location = New System.Drawing.Point(98, 6)
        Me.edEt_listino.Name = "edEt_listino"
        Me.edEt_listino.NTSDbField = ""
        Me.edEt_listino.NTSFormat = "0"
        Me.edEt_listino.NTSForzaVisZoom = False
        Me.edEt_listino.NTSOldValue = ""
        Me.edEt_listino.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_listino.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_listino.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_listino.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_listino.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_listino.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_listino.Properties.AutoHeight = False
        Me.edEt_listino.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_listino.Properties.MaxLength = 65536
        Me.edEt_listino.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_listino.Size = New System.Drawing.Size(53, 20)
        Me.edEt_listino.TabIndex = 46
        '
        'ckEt_flevas
        '
        Me.ckEt_flevas.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flevas.Enabled = False
        Me.ckEt_flevas.Location = New System.Drawing.Point(441, 95)
        Me.ckEt_flevas.Name = "ckEt_flevas"
        Me.ckEt_flevas.NTSCheckValue = "S"
        Me.ckEt_flevas.NTSUnCheckValue = "N"
        Me.ckEt_flevas.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flevas.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flevas.Properties.AutoHeight = False
        Me.ckEt_flevas.Properties.Caption = "Nota Evasa"
        Me.ckEt_flevas.Size = New System.Drawing.Size(95, 19)
        Me.ckEt_flevas.TabIndex = 5
        '
        'lbEt_listino
        '
        Me.lbEt_listino.AutoSize = True
        Me.lbEt_listino.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_listino.Location = New System.Drawing.Point(6, 9)
        Me.lbEt_listino.Name = "lbEt_listino"
        Me.lbEt_listino.NTSDbField = ""
        Me.lbEt_listino.Size = New System.Drawing.Size(37, 13)
        Me.lbEt_listino.TabIndex = 1
        Me.lbEt_listino.Text = "Listino"
        Me.lbEt_listino.Tooltip = ""
        Me.lbEt_listino.UseMnemonic = False
        '
        'ckEt_proforma
        '
        Me.ckEt_proforma.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_proforma.Location = New System.Drawing.Point(441, 73)
        Me.ckEt_proforma.Name = "ckEt_proforma"
        Me.ckEt_proforma.NTSCheckValue = "S"
        Me.ckEt_proforma.NTSUnCheckValue = "N"
        Me.ckEt_proforma.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_proforma.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_proforma.Properties.AutoHeight = False
        Me.ckEt_proforma.Properties.Caption = "Proforma"
        Me.ckEt_proforma.Size = New System.Drawing.Size(79, 19)
        Me.ckEt_proforma.TabIndex = 3
        '
        'lbEt_codpaga
        '
        Me.lbEt_codpaga.AutoSize = True
        Me.lbEt_codpaga.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codpaga.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_codpaga.Location = New System.Drawing.Point(6, 32)
        Me.lbEt_codpaga.Name = "lbEt_codpaga"
        Me.lbEt_codpaga.NTSDbField = ""
        Me.lbEt_codpaga.Size = New System.Drawing.Size(76, 13)
        Me.lbEt_codpaga.TabIndex = 2
        Me.lbEt_codpaga.Text = "Cod. Pagam."
        Me.lbEt_codpaga.Tooltip = ""
        Me.lbEt_codpaga.UseMnemonic = False
        '
        'ckEt_flboll
        '
        Me.ckEt_flboll.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flboll.Location = New System.Drawing.Point(441, 50)
        Me.ckEt_flboll.Name = "ckEt_flboll"
        Me.ckEt_flboll.NTSCheckValue = "S"
        Me.ckEt_flboll.NTSUnCheckValue = "N"
        Me.ckEt_flboll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flboll.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flboll.Properties.AutoHeight = False
        Me.ckEt_flboll.Properties.Caption = "&Add. &Bolli"
        Me.ckEt_flboll.Size = New System.Drawing.Size(80, 19)
        Me.ckEt_flboll.TabIndex = 2
        '
        'lbEt_scopag
        '
        Me.lbEt_scopag.AutoSize = True
        Me.lbEt_scopag.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_scopag.Location = New System.Drawing.Point(6, 56)
        Me.lbEt_scopag.Name = "lbEt_scopag"
        Me.lbEt_scopag.NTSDbField = ""
        Me.lbEt_scopag.Size = New System.Drawing.Size(79, 13)
        Me.lbEt_scopag.TabIndex = 3
        Me.lbEt_scopag.Text = "Sconto Pagam."
        Me.lbEt_scopag.Tooltip = ""
        Me.lbEt_scopag.UseMnemonic = False
        '
        'ckEt_flspinc
        '
        Me.ckEt_flspinc.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flspinc.Location = New System.Drawing.Point(441, 28)
        Me.ckEt_flspinc.Name = "ckEt_flspinc"
        Me.ckEt_flspinc.NTSCheckValue = "S"
        Me.ckEt_flspinc.NTSUnCheckValue = "N"
        Me.ckEt_flspinc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flspinc.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flspinc.Properties.AutoHeight = False
        Me.ckEt_flspinc.Properties.Caption = "&Add. sp. &Incasso"
        Me.ckEt_flspinc.Size = New System.Drawing.Size(115, 19)
        Me.ckEt_flspinc.TabIndex = 1
        '
        'lbEt_datapag
        '
        Me.lbEt_datapag.AutoSize = True
        Me.lbEt_datapag.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_datapag.Location = New System.Drawing.Point(188, 56)
        Me.lbEt_datapag.Name = "lbEt_datapag"
        Me.lbEt_datapag.NTSDbField = ""
        Me.lbEt_datapag.Size = New System.Drawing.Size(64, 13)
        Me.lbEt_datapag.TabIndex = 4
        Me.lbEt_datapag.Text = "Data 1 pag."
        Me.lbEt_datapag.Tooltip = ""
        Me.lbEt_datapag.UseMnemonic = False
        '
        'ckEt_scorpo
        '
        Me.ckEt_scorpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_scorpo.Location = New System.Drawing.Point(441, 7)
        Me.ckEt_scorpo.Name = "ckEt_scorpo"
        Me.ckEt_scorpo.NTSCheckValue = "S"
        Me.ckEt_scorpo.NTSUnCheckValue = "N"
        Me.ckEt_scorpo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_scorpo.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_scorpo.Properties.AutoHeight = False
        Me.ckEt_scorpo.Properties.Caption = "Scor&poro"
        Me.ckEt_scorpo.Size = New System.Drawing.Size(79, 19)
        Me.ckEt_scorpo.TabIndex = 0
        '
        'lbScontiTesta
        '
        Me.lbScontiTesta.AutoSize = True
        Me.lbScontiTesta.BackColor = System.Drawing.Color.Transparent
        Me.lbScontiTesta.Location = New System.Drawing.Point(188, 9)
        Me.lbScontiTesta.Name = "lbScontiTesta"
        Me.lbScontiTesta.NTSDbField = ""
        Me.lbScontiTesta.Size = New System.Drawing.Size(77, 13)
        Me.lbScontiTesta.TabIndex = 7
        Me.lbScontiTesta.Text = "Sconti generali"
        Me.lbScontiTesta.Tooltip = ""
        Me.lbScontiTesta.UseMnemonic = False
        '
        'edEt_codpaga
        '
        Me.edEt_codpaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codpaga.EditValue = "0"
        Me.edEt_codpaga.Location = New System.Drawing.Point(98, 29)
        Me.edEt_codpaga.Name = "edEt_codpaga"
        Me.edEt_codpaga.NTSDbField = ""
        Me.edEt_codpaga.NTSFormat = "0"
        Me.edEt_codpaga.NTSForzaVisZoom = False
        Me.edEt_codpaga.NTSOldValue = ""
        Me.edEt_codpaga.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codpaga.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codpaga.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codpaga.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codpaga.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codpaga.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codpaga.Properties.AutoHeight = False
        Me.edEt_codpaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_codpaga.Properties.MaxLength = 65536
        Me.edEt_codpaga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codpaga.Size = New System.Drawing.Size(53, 20)
        Me.edEt_codpaga.TabIndex = 47
        '
        'edEt_scopag
        '
        Me.edEt_scopag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_scopag.EditValue = "0"
        Me.edEt_scopag.Location = New System.Drawing.Point(98, 53)
        Me.edEt_scopag.Name = "edEt_scopag"
        Me.edEt_scopag.NTSDbField = ""
        Me.edEt_scopag.NTSFormat = "0"
        Me.edEt_scopag.NTSForzaVisZoom = False
        Me.edEt_scopag.NTSOldValue = ""
        Me.edEt_scopag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_scopag.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_scopag.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_scopag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_scopag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_scopag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_scopag.Properties.AutoHeight = False
        Me.edEt_scopag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_scopag.Properties.MaxLength = 65536
        Me.edEt_scopag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scopag.Size = New System.Drawing.Size(53, 20)
        Me.edEt_scopag.TabIndex = 48
        '
        'lbXx_codpaga
        '
        Me.lbXx_codpaga.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codpaga.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codpaga.Location = New System.Drawing.Point(154, 29)
        Me.lbXx_codpaga.Name = "lbXx_codpaga"
        Me.lbXx_codpaga.NTSDbField = ""
        Me.lbXx_codpaga.Size = New System.Drawing.Size(210, 20)
        Me.lbXx_codpaga.TabIndex = 52
        Me.lbXx_codpaga.Tooltip = ""
        Me.lbXx_codpaga.UseMnemonic = False
        '
        'edEt_datapag
        '
        Me.edEt_datapag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datapag.EditValue = "01/01/1900"
        Me.edEt_datapag.Location = New System.Drawing.Point(270, 53)
        Me.edEt_datapag.Name = "edEt_datapag"
        Me.edEt_datapag.NTSDbField = ""
        Me.edEt_datapag.NTSForzaVisZoom = False
        Me.edEt_datapag.NTSOldValue = ""
        Me.edEt_datapag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_datapag.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_datapag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_datapag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_datapag.Properties.AutoHeight = False
        Me.edEt_datapag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_datapag.Properties.MaxLength = 65536
        Me.edEt_datapag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datapag.Size = New System.Drawing.Size(94, 20)
        Me.edEt_datapag.TabIndex = 49
        '
        'edEt_scont2
        '
        Me.edEt_scont2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_scont2.EditValue = "0"
        Me.edEt_scont2.Location = New System.Drawing.Point(320, 6)
        Me.edEt_scont2.Name = "edEt_scont2"
        Me.edEt_scont2.NTSDbField = ""
        Me.edEt_scont2.NTSFormat = "0"
        Me.edEt_scont2.NTSForzaVisZoom = False
        Me.edEt_scont2.NTSOldValue = ""
        Me.edEt_scont2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_scont2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_scont2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_scont2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_scont2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_scont2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_scont2.Properties.AutoHeight = False
        Me.edEt_scont2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_scont2.Properties.MaxLength = 65536
        Me.edEt_scont2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scont2.Size = New System.Drawing.Size(44, 20)
        Me.edEt_scont2.TabIndex = 51
        '
        'edEt_scont1
        '
        Me.edEt_scont1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_scont1.EditValue = "0"
        Me.edEt_scont1.Location = New System.Drawing.Point(270, 6)
        Me.edEt_scont1.Name = "edEt_scont1"
        Me.edEt_scont1.NTSDbField = ""
        Me.edEt_scont1.NTSFormat = "0"
        Me.edEt_scont1.NTSForzaVisZoom = False
        Me.edEt_scont1.NTSOldValue = ""
        Me.edEt_scont1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_scont1.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_scont1.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_scont1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_scont1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_scont1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_scont1.Properties.AutoHeight = False
        Me.edEt_scont1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_scont1.Properties.MaxLength = 65536
        Me.edEt_scont1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scont1.Size = New System.Drawing.Size(43, 20)
        Me.edEt_scont1.TabIndex = 50
        '
        'lbXx_magimp
        '
        Me.lbXx_magimp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magimp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_magimp.Location = New System.Drawing.Point(151, 139)
        Me.lbXx_magimp.Name = "lbXx_magimp"
        Me.lbXx_magimp.NTSDbField = ""
        Me.lbXx_magimp.Size = New System.Drawing.Size(213, 20)
        Me.lbXx_magimp.TabIndex = 64
        Me.lbXx_magimp.Tooltip = ""
        Me.lbXx_magimp.UseMnemonic = False
        '
        'edEt_magaz
        '
        Me.edEt_magaz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_magaz.EditValue = "0"
        Me.edEt_magaz.Location = New System.Drawing.Point(98, 94)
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
        Me.edEt_magaz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_magaz.Properties.MaxLength = 65536
        Me.edEt_magaz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_magaz.Size = New System.Drawing.Size(52, 20)
        Me.edEt_magaz.TabIndex = 51
        '
        'lbXx_magaz2
        '
        Me.lbXx_magaz2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magaz2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_magaz2.Location = New System.Drawing.Point(151, 117)
        Me.lbXx_magaz2.Name = "lbXx_magaz2"
        Me.lbXx_magaz2.NTSDbField = ""
        Me.lbXx_magaz2.Size = New System.Drawing.Size(213, 20)
        Me.lbXx_magaz2.TabIndex = 63
        Me.lbXx_magaz2.Tooltip = ""
        Me.lbXx_magaz2.UseMnemonic = False
        '
        'lbEt_magaz
        '
        Me.lbEt_magaz.AutoSize = True
        Me.lbEt_magaz.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_magaz.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_magaz.Location = New System.Drawing.Point(7, 97)
        Me.lbEt_magaz.Name = "lbEt_magaz"
        Me.lbEt_magaz.NTSDbField = ""
        Me.lbEt_magaz.Size = New System.Drawing.Size(77, 13)
        Me.lbEt_magaz.TabIndex = 2
        Me.lbEt_magaz.Text = "Magazzino 1"
        Me.lbEt_magaz.Tooltip = ""
        Me.lbEt_magaz.UseMnemonic = False
        '
        'edEt_magimp
        '
        Me.edEt_magimp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_magimp.EditValue = "0"
        Me.edEt_magimp.Location = New System.Drawing.Point(98, 139)
        Me.edEt_magimp.Name = "edEt_magimp"
        Me.edEt_magimp.NTSDbField = ""
        Me.edEt_magimp.NTSFormat = "0"
        Me.edEt_magimp.NTSForzaVisZoom = False
        Me.edEt_magimp.NTSOldValue = ""
        Me.edEt_magimp.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_magimp.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_magimp.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_magimp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_magimp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_magimp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_magimp.Properties.AutoHeight = False
        Me.edEt_magimp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_magimp.Properties.MaxLength = 65536
        Me.edEt_magimp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_magimp.Size = New System.Drawing.Size(52, 20)
        Me.edEt_magimp.TabIndex = 62
        '
        'lbXx_magaz
        '
        Me.lbXx_magaz.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magaz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_magaz.Location = New System.Drawing.Point(151, 94)
        Me.lbXx_magaz.Name = "lbXx_magaz"
        Me.lbXx_magaz.NTSDbField = ""
        Me.lbXx_magaz.Size = New System.Drawing.Size(213, 20)
        Me.lbXx_magaz.TabIndex = 53
        Me.lbXx_magaz.Tooltip = ""
        Me.lbXx_magaz.UseMnemonic = False
        '
        'edEt_magaz2
        '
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
        Me.edEt_magaz2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_magaz2.Properties.MaxLength = 65536
        Me.edEt_magaz2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_magaz2.Size = New System.Drawing.Size(52, 20)
        Me.edEt_magaz2.TabIndex = 61
        '
        'lbEt_magaz2
        '
        Me.lbEt_magaz2.AutoSize = True
        Me.lbEt_magaz2.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_magaz2.Location = New System.Drawing.Point(7, 120)
        Me.lbEt_magaz2.Name = "lbEt_magaz2"
        Me.lbEt_magaz2.NTSDbField = ""
        Me.lbEt_magaz2.Size = New System.Drawing.Size(66, 13)
        Me.lbEt_magaz2.TabIndex = 59
        Me.lbEt_magaz2.Text = "Magazzino 2"
        Me.lbEt_magaz2.Tooltip = ""
        Me.lbEt_magaz2.UseMnemonic = False
        '
        'lbEt_magimp
        '
        Me.lbEt_magimp.AutoSize = True
        Me.lbEt_magimp.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_magimp.Location = New System.Drawing.Point(7, 142)
        Me.lbEt_magimp.Name = "lbEt_magimp"
        Me.lbEt_magimp.NTSDbField = ""
        Me.lbEt_magimp.Size = New System.Drawing.Size(80, 13)
        Me.lbEt_magimp.TabIndex = 60
        Me.lbEt_magimp.Text = "Magazzino imp."
        Me.lbEt_magimp.Tooltip = ""
        Me.lbEt_magimp.UseMnemonic = False
        '
        'pnDatiTesta3
        '
        Me.pnDatiTesta3.AllowDrop = True
        Me.pnDatiTesta3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDatiTesta3.Appearance.Options.UseBackColor = True
        Me.pnDatiTesta3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDatiTesta3.Controls.Add(Me.fmPa)
        Me.pnDatiTesta3.Controls.Add(Me.fmBanca)
        Me.pnDatiTesta3.Controls.Add(Me.fmCa)
        Me.pnDatiTesta3.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDatiTesta3.Location = New System.Drawing.Point(0, 361)
        Me.pnDatiTesta3.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnDatiTesta3.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnDatiTesta3.Name = "pnDatiTesta3"
        Me.pnDatiTesta3.NTSActiveTrasparency = True
        Me.pnDatiTesta3.Size = New System.Drawing.Size(573, 220)
        Me.pnDatiTesta3.TabIndex = 130
        Me.pnDatiTesta3.Text = "NtsPanel1"
        '
        'fmPa
        '
        Me.fmPa.AllowDrop = True
        Me.fmPa.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmPa.Appearance.Options.UseBackColor = True
        Me.fmPa.Controls.Add(Me.edEt_riferimpa)
        Me.fmPa.Controls.Add(Me.lbEt_riferimpa)
        Me.fmPa.Controls.Add(Me.edEt_cig)
        Me.fmPa.Controls.Add(Me.edEt_cup)
        Me.fmPa.Controls.Add(Me.lbEt_cig)
        Me.fmPa.Controls.Add(Me.lbEt_cup)
        Me.fmPa.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmPa.Location = New System.Drawing.Point(320, 7)
        Me.fmPa.Name = "fmPa"
        Me.fmPa.Size = New System.Drawing.Size(247, 90)
        Me.fmPa.TabIndex = 96
        Me.fmPa.Text = "Pubblica amministrazione"
        '
        'edEt_riferimpa
        '
        Me.edEt_riferimpa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_riferimpa.EditValue = ""
        Me.edEt_riferimpa.Location = New System.Drawing.Point(111, 66)
        Me.edEt_riferimpa.Name = "edEt_riferimpa"
        Me.edEt_riferimpa.NTSDbField = ""
        Me.edEt_riferimpa.NTSForzaVisZoom = False
        Me.edEt_riferimpa.NTSOldValue = ""
        Me.edEt_riferimpa.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_riferimpa.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_riferimpa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_riferimpa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_riferimpa.Properties.AutoHeight = False
        Me.edEt_riferimpa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_riferimpa.Properties.MaxLength = 65536
        Me.edEt_riferimpa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_riferimpa.Size = New System.Drawing.Size(125, 20)
        Me.edEt_riferimpa.TabIndex = 52
        '
        'lbEt_riferimpa
        '
        Me.lbEt_riferimpa.AutoSize = True
        Me.lbEt_riferimpa.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_riferimpa.Location = New System.Drawing.Point(7, 69)
        Me.lbEt_riferimpa.Name = "lbEt_riferimpa"
        Me.lbEt_riferimpa.NTSDbField = ""
        Me.lbEt_riferimpa.Size = New System.Drawing.Size(95, 13)
        Me.lbEt_riferimpa.TabIndex = 51
        Me.lbEt_riferimpa.Text = "Riferimento ordine"
        Me.lbEt_riferimpa.Tooltip = ""
        Me.lbEt_riferimpa.UseMnemonic = False
        '
        'edEt_cig
        '
        Me.edEt_cig.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_cig.EditValue = ""
        Me.edEt_cig.Location = New System.Drawing.Point(111, 44)
        Me.edEt_cig.Name = "edEt_cig"
        Me.edEt_cig.NTSDbField = ""
        Me.edEt_cig.NTSForzaVisZoom = False
        Me.edEt_cig.NTSOldValue = ""
        Me.edEt_cig.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_cig.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_cig.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_cig.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_cig.Properties.AutoHeight = False
        Me.edEt_cig.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_cig.Properties.MaxLength = 65536
        Me.edEt_cig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_cig.Size = New System.Drawing.Size(125, 20)
        Me.edEt_cig.TabIndex = 50
        '
        'edEt_cup
        '
        Me.edEt_cup.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_cup.EditValue = ""
        Me.edEt_cup.Location = New System.Drawing.Point(111, 22)
        Me.edEt_cup.Name = "edEt_cup"
        Me.edEt_cup.NTSDbField = ""
        Me.edEt_cup.NTSForzaVisZoom = False
        Me.edEt_cup.NTSOldValue = ""
        Me.edEt_cup.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_cup.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_cup.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_cup.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_cup.Properties.AutoHeight = False
        Me.edEt_cup.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_cup.Properties.MaxLength = 65536
        Me.edEt_cup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_cup.Size = New System.Drawing.Size(125, 20)
        Me.edEt_cup.TabIndex = 49
        '
        'lbEt_cig
        '
        Me.lbEt_cig.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_cig.Location = New System.Drawing.Point(7, 47)
        Me.lbEt_cig.Name = "lbEt_cig"
        Me.lbEt_cig.NTSDbField = ""
        Me.lbEt_cig.Size = New System.Drawing.Size(37, 13)
        Me.lbEt_cig.TabIndex = 6
        Me.lbEt_cig.Text = "Cig"
        Me.lbEt_cig.Tooltip = ""
        Me.lbEt_cig.UseMnemonic = False
        '
        'lbEt_cup
        '
        Me.lbEt_cup.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_cup.Location = New System.Drawing.Point(7, 25)
        Me.lbEt_cup.Name = "lbEt_cup"
        Me.lbEt_cup.NTSDbField = ""
        Me.lbEt_cup.Size = New System.Drawing.Size(47, 13)
        Me.lbEt_cup.TabIndex = 5
        Me.lbEt_cup.Text = "Cup"
        Me.lbEt_cup.Tooltip = ""
        Me.lbEt_cup.UseMnemonic = False
        '
        'fmBanca
        '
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
        Me.fmBanca.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmBanca.Location = New System.Drawing.Point(3, 7)
        Me.fmBanca.Name = "fmBanca"
        Me.fmBanca.Size = New System.Drawing.Size(310, 90)
        Me.fmBanca.TabIndex = 6
    End Sub

End Class
