Imports SytaVan.CLN__STD
Imports SytaVan.CLA__DOCU

Partial Public Class FRMVEBOLL_F
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart11()
        Me.edEt_cab.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_cab.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_cab.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_cab.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_cab.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_cab.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_cab.Properties.AutoHeight = False
        Me.edEt_cab.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_cab.Properties.MaxLength = 65536
        Me.edEt_cab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_cab.Size = New System.Drawing.Size(52, 20)
        Me.edEt_cab.TabIndex = 48
        '
        'edEt_abi
        '
        Me.edEt_abi.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_abi.EditValue = "0"
        Me.edEt_abi.Location = New System.Drawing.Point(88, 22)
        Me.edEt_abi.Name = "edEt_abi"
        Me.edEt_abi.NTSDbField = ""
        Me.edEt_abi.NTSFormat = "0"
        Me.edEt_abi.NTSForzaVisZoom = False
        Me.edEt_abi.NTSOldValue = ""
        Me.edEt_abi.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_abi.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_abi.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_abi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_abi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_abi.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_abi.Properties.AutoHeight = False
        Me.edEt_abi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_abi.Properties.MaxLength = 65536
        Me.edEt_abi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_abi.Size = New System.Drawing.Size(52, 20)
        Me.edEt_abi.TabIndex = 47
        '
        'lbEt_cab
        '
        Me.lbEt_cab.AutoSize = True
        Me.lbEt_cab.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_cab.Location = New System.Drawing.Point(7, 47)
        Me.lbEt_cab.Name = "lbEt_cab"
        Me.lbEt_cab.NTSDbField = ""
        Me.lbEt_cab.Size = New System.Drawing.Size(27, 13)
        Me.lbEt_cab.TabIndex = 6
        Me.lbEt_cab.Text = "CAB"
        Me.lbEt_cab.Tooltip = ""
        Me.lbEt_cab.UseMnemonic = False
        '
        'lbEt_abi
        '
        Me.lbEt_abi.AutoSize = True
        Me.lbEt_abi.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_abi.Location = New System.Drawing.Point(7, 25)
        Me.lbEt_abi.Name = "lbEt_abi"
        Me.lbEt_abi.NTSDbField = ""
        Me.lbEt_abi.Size = New System.Drawing.Size(24, 13)
        Me.lbEt_abi.TabIndex = 5
        Me.lbEt_abi.Text = "ABI"
        Me.lbEt_abi.Tooltip = ""
        Me.lbEt_abi.UseMnemonic = False
        '
        'lbXx_causale
        '
        Me.lbXx_causale.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_causale.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_causale.Location = New System.Drawing.Point(151, 185)
        Me.lbXx_causale.Name = "lbXx_causale"
        Me.lbXx_causale.NTSDbField = ""
        Me.lbXx_causale.Size = New System.Drawing.Size(404, 20)
        Me.lbXx_causale.TabIndex = 92
        Me.lbXx_causale.Tooltip = ""
        Me.lbXx_causale.UseMnemonic = False
        '
        'fmOpzioni
        '
        Me.fmOpzioni.AllowDrop = True
        Me.fmOpzioni.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmOpzioni.Appearance.Options.UseBackColor = True
        Me.fmOpzioni.Controls.Add(Me.ckXx_przbol)
        Me.fmOpzioni.Controls.Add(Me.ckEt_scorpo)
        Me.fmOpzioni.Controls.Add(Me.ckEt_flspinc)
        Me.fmOpzioni.Controls.Add(Me.ckEt_flboll)
        Me.fmOpzioni.Controls.Add(Me.ckEt_proforma)
        Me.fmOpzioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmOpzioni.Location = New System.Drawing.Point(340, 208)
        Me.fmOpzioni.Name = "fmOpzioni"
        Me.fmOpzioni.ShowCaption = False
        Me.fmOpzioni.Size = New System.Drawing.Size(220, 100)
        Me.fmOpzioni.TabIndex = 111
        '
        'ckXx_przbol
        '
        Me.ckXx_przbol.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckXx_przbol.Location = New System.Drawing.Point(10, 77)
        Me.ckXx_przbol.Name = "ckXx_przbol"
        Me.ckXx_przbol.NTSCheckValue = "S"
        Me.ckXx_przbol.NTSUnCheckValue = "N"
        Me.ckXx_przbol.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckXx_przbol.Properties.Appearance.Options.UseBackColor = True
        Me.ckXx_przbol.Properties.AutoHeight = False
        Me.ckXx_przbol.Properties.Caption = "Stampa prezzi in bolla"
        Me.ckXx_przbol.Size = New System.Drawing.Size(135, 19)
        Me.ckXx_przbol.TabIndex = 91
        '
        'ckEt_scorpo
        '
        Me.ckEt_scorpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_scorpo.Location = New System.Drawing.Point(10, 59)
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
        'ckEt_flspinc
        '
        Me.ckEt_flspinc.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flspinc.Location = New System.Drawing.Point(10, 5)
        Me.ckEt_flspinc.Name = "ckEt_flspinc"
        Me.ckEt_flspinc.NTSCheckValue = "S"
        Me.ckEt_flspinc.NTSUnCheckValue = "N"
        Me.ckEt_flspinc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flspinc.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flspinc.Properties.AutoHeight = False
        Me.ckEt_flspinc.Properties.Caption = "&Addebito spese &Incasso"
        Me.ckEt_flspinc.Size = New System.Drawing.Size(148, 19)
        Me.ckEt_flspinc.TabIndex = 1
        '
        'ckEt_flboll
        '
        Me.ckEt_flboll.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flboll.Location = New System.Drawing.Point(10, 23)
        Me.ckEt_flboll.Name = "ckEt_flboll"
        Me.ckEt_flboll.NTSCheckValue = "S"
        Me.ckEt_flboll.NTSUnCheckValue = "N"
        Me.ckEt_flboll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flboll.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flboll.Properties.AutoHeight = False
        Me.ckEt_flboll.Properties.Caption = "&Addebito &Bolli"
        Me.ckEt_flboll.Size = New System.Drawing.Size(98, 19)
        Me.ckEt_flboll.TabIndex = 2
        '
        'ckEt_proforma
        '
        Me.ckEt_proforma.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_proforma.Location = New System.Drawing.Point(10, 41)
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
        'edEt_codese
        '
        Me.edEt_codese.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codese.EditValue = "0"
        Me.edEt_codese.Location = New System.Drawing.Point(97, 141)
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
        Me.edEt_codese.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_codese.Properties.MaxLength = 65536
        Me.edEt_codese.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codese.Size = New System.Drawing.Size(52, 20)
        Me.edEt_codese.TabIndex = 52
        '
        'edEt_causale
        '
        Me.edEt_causale.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_causale.EditValue = "0"
        Me.edEt_causale.Location = New System.Drawing.Point(97, 185)
        Me.edEt_causale.Name = "edEt_causale"
        Me.edEt_causale.NTSDbField = ""
        Me.edEt_causale.NTSFormat = "0"
        Me.edEt_causale.NTSForzaVisZoom = False
        Me.edEt_causale.NTSOldValue = ""
        Me.edEt_causale.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_causale.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_causale.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_causale.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_causale.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_causale.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_causale.Properties.AutoHeight = False
        Me.edEt_causale.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_causale.Properties.MaxLength = 65536
        Me.edEt_causale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_causale.Size = New System.Drawing.Size(52, 20)
        Me.edEt_causale.TabIndex = 91
        '
        'edEt_cambio
        '
        Me.edEt_cambio.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_cambio.EditValue = "0"
        Me.edEt_cambio.Location = New System.Drawing.Point(296, 118)
        Me.edEt_cambio.Name = "edEt_cambio"
        Me.edEt_cambio.NTSDbField = ""
        Me.edEt_cambio.NTSFormat = "0"
        Me.edEt_cambio.NTSForzaVisZoom = False
        Me.edEt_cambio.NTSOldValue = ""
        Me.edEt_cambio.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_cambio.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_cambio.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_cambio.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_cambio.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_cambio.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_cambio.Properties.AutoHeight = False
        Me.edEt_cambio.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_cambio.Properties.MaxLength = 65536
        Me.edEt_cambio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_cambio.Size = New System.Drawing.Size(94, 20)
        Me.edEt_cambio.TabIndex = 57
        '
        'lbEt_codese
        '
        Me.lbEt_codese.AutoSize = True
        Me.lbEt_codese.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codese.Location = New System.Drawing.Point(7, 142)
        Me.lbEt_codese.Name = "lbEt_codese"
        Me.lbEt_codese.NTSDbField = ""
        Me.lbEt_codese.Size = New System.Drawing.Size(55, 13)
        Me.lbEt_codese.TabIndex = 3
        Me.lbEt_codese.Text = "Esenzione"
        Me.lbEt_codese.Tooltip = ""
        Me.lbEt_codese.UseMnemonic = False
        '
        'lbEt_causale
        '
        Me.lbEt_causale.AutoSize = True
        Me.lbEt_causale.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_causale.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_causale.Location = New System.Drawing.Point(7, 188)
        Me.lbEt_causale.Name = "lbEt_causale"
        Me.lbEt_causale.NTSDbField = ""
        Me.lbEt_causale.Size = New System.Drawing.Size(88, 13)
        Me.lbEt_causale.TabIndex = 90
        Me.lbEt_causale.Text = "Causale magazz."
        Me.lbEt_causale.Tooltip = ""
        Me.lbEt_causale.UseMnemonic = False
        '
        'lbXx_magaz2
        '
        Me.lbXx_magaz2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magaz2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_magaz2.Location = New System.Drawing.Point(153, 3)
        Me.lbXx_magaz2.Name = "lbXx_magaz2"
        Me.lbXx_magaz2.NTSDbField = ""
        Me.lbXx_magaz2.Size = New System.Drawing.Size(401, 20)
        Me.lbXx_magaz2.TabIndex = 63
        Me.lbXx_magaz2.Tooltip = ""
        Me.lbXx_magaz2.UseMnemonic = False
        '
        'lbXx_codese
        '
        Me.lbXx_codese.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codese.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codese.Location = New System.Drawing.Point(152, 141)
        Me.lbXx_codese.Name = "lbXx_codese"
        Me.lbXx_codese.NTSDbField = ""
        Me.lbXx_codese.Size = New System.Drawing.Size(403, 20)
        Me.lbXx_codese.TabIndex = 54
        Me.lbXx_codese.Tooltip = ""
        Me.lbXx_codese.UseMnemonic = False
        '
        'lbXx_valuta
        '
        Me.lbXx_valuta.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_valuta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_valuta.Location = New System.Drawing.Point(153, 118)
        Me.lbXx_valuta.Name = "lbXx_valuta"
        Me.lbXx_valuta.NTSDbField = ""
        Me.lbXx_valuta.Size = New System.Drawing.Size(137, 20)
        Me.lbXx_valuta.TabIndex = 55
        Me.lbXx_valuta.Tooltip = ""
        Me.lbXx_valuta.UseMnemonic = False
        '
        'edEt_controp
        '
        Me.edEt_controp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_controp.EditValue = "0"
        Me.edEt_controp.Location = New System.Drawing.Point(97, 163)
        Me.edEt_controp.Name = "edEt_controp"
        Me.edEt_controp.NTSDbField = ""
        Me.edEt_controp.NTSFormat = "0"
        Me.edEt_controp.NTSForzaVisZoom = False
        Me.edEt_controp.NTSOldValue = ""
        Me.edEt_controp.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_controp.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_controp.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_controp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_controp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_controp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_controp.Properties.AutoHeight = False
        Me.edEt_controp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_controp.Properties.MaxLength = 65536
        Me.edEt_controp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_controp.Size = New System.Drawing.Size(51, 20)
        Me.edEt_controp.TabIndex = 83
        '
        'lbEt_controp
        '
        Me.lbEt_controp.AutoSize = True
        Me.lbEt_controp.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_controp.Location = New System.Drawing.Point(6, 166)
        Me.lbEt_controp.Name = "lbEt_controp"
        Me.lbEt_controp.NTSDbField = ""
        Me.lbEt_controp.Size = New System.Drawing.Size(72, 13)
        Me.lbEt_controp.TabIndex = 84
        Me.lbEt_controp.Text = "Contropartita"
        Me.lbEt_controp.Tooltip = ""
        Me.lbEt_controp.UseMnemonic = False
        '
        'edEt_magaz2
        '
        Me.edEt_magaz2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_magaz2.EditValue = "0"
        Me.edEt_magaz2.Location = New System.Drawing.Point(97, 3)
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
        Me.edEt_magaz2.Size = New System.Drawing.Size(53, 20)
        Me.edEt_magaz2.TabIndex = 61
        '
        'lbXx_controp
        '
        Me.lbXx_controp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_controp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_controp.Location = New System.Drawing.Point(151, 163)
        Me.lbXx_controp.Name = "lbXx_controp"
        Me.lbXx_controp.NTSDbField = ""
        Me.lbXx_controp.Size = New System.Drawing.Size(403, 20)
        Me.lbXx_controp.TabIndex = 85
        Me.lbXx_controp.Tooltip = ""
        Me.lbXx_controp.UseMnemonic = False
        '
        'lbEt_magaz2
        '
        Me.lbEt_magaz2.AutoSize = True
        Me.lbEt_magaz2.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_magaz2.Location = New System.Drawing.Point(6, 6)
        Me.lbEt_magaz2.Name = "lbEt_magaz2"
        Me.lbEt_magaz2.NTSDbField = ""
        Me.lbEt_magaz2.Size = New System.Drawing.Size(66, 13)
        Me.lbEt_magaz2.TabIndex = 59
        Me.lbEt_magaz2.Text = "Magazzino 2"
        Me.lbEt_magaz2.Tooltip = ""
        Me.lbEt_magaz2.UseMnemonic = False
        '
        'pnDatiTesta1
        '
        Me.pnDatiTesta1.AllowDrop = True
        Me.pnDatiTesta1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDatiTesta1.Appearance.Options.UseBackColor = True
        Me.pnDatiTesta1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDatiTesta1.Controls.Add(Me.lbet_datdoc)
        Me.pnDatiTesta1.Controls.Add(Me.edet_datdoc)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_listino)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_listino)
        Me.pnDatiTesta1.Controls.Add(Me.lbXx_coddest)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_codpaga)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_conto)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_scopag)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_conto)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_datapag)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_coddest)
        Me.pnDatiTesta1.Controls.Add(Me.lbScontiTesta)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_coddest)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_codpaga)
        Me.pnDatiTesta1.Controls.Add(Me.lbXx_conto)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_scopag)
        Me.pnDatiTesta1.Controls.Add(Me.lbXx_tipobf)
        Me.pnDatiTesta1.Controls.Add(Me.lbXx_codpaga)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_tipobf)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_datapag)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_tipobf)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_scont2)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_riferim)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_scont1)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_riferim)
        Me.pnDatiTesta1.Controls.Add(Me.lbXx_codagen)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_magaz)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_codagen)
        Me.pnDatiTesta1.Controls.Add(Me.edEt_codagen)
        Me.pnDatiTesta1.Controls.Add(Me.lbEt_magaz)
        Me.pnDatiTesta1.Controls.Add(Me.lbXx_magaz)
        Me.pnDatiTesta1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDatiTesta1.Location = New System.Drawing.Point(0, 0)
        Me.pnDatiTesta1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnDatiTesta1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnDatiTesta1.Name = "pnDatiTesta1"
        Me.pnDatiTesta1.NTSActiveTrasparency = True
        Me.pnDatiTesta1.Size = New System.Drawing.Size(570, 248)
        Me.pnDatiTesta1.TabIndex = 68
        Me.pnDatiTesta1.Text = "NtsPanel1"
        '
        'edEt_listino
        '
        Me.edEt_listino.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_listino.EditValue = "0"
        Me.edEt_listino.Location = New System.Drawing.Point(106, 159)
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
        'lbEt_listino
        '
        Me.lbEt_listino.AutoSize = True
        Me.lbEt_listino.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_listino.Location = New System.Drawing.Point(7, 162)
        Me.lbEt_listino.Name = "lbEt_listino"
        Me.lbEt_listino.NTSDbField = ""
        Me.lbEt_listino.Size = New System.Drawing.Size(37, 13)
        Me.lbEt_listino.TabIndex = 1
        Me.lbEt_listino.Text = "Listino"
        Me.lbEt_listino.Tooltip = ""
        Me.lbEt_listino.UseMnemonic = False
        '
        'lbEt_codpaga
        '
        Me.lbEt_codpaga.AutoSize = True
        Me.lbEt_codpaga.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codpaga.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_codpaga.Location = New System.Drawing.Point(7, 184)
        Me.lbEt_codpaga.Name = "lbEt_codpaga"
        Me.lbEt_codpaga.NTSDbField = ""
        Me.lbEt_codpaga.Size = New System.Drawing.Size(72, 13)
        Me.lbEt_codpaga.TabIndex = 2
        Me.lbEt_codpaga.Text = "Pagamento"
        Me.lbEt_codpaga.Tooltip = ""
        Me.lbEt_codpaga.UseMnemonic = False
        '
        'lbEt_scopag
        '
        Me.lbEt_scopag.AutoSize = True
        Me.lbEt_scopag.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_scopag.Location = New System.Drawing.Point(7, 206)
        Me.lbEt_scopag.Name = "lbEt_scopag"
        Me.lbEt_scopag.NTSDbField = ""
        Me.lbEt_scopag.Size = New System.Drawing.Size(97, 13)
        Me.lbEt_scopag.TabIndex = 3
        Me.lbEt_scopag.Text = "Sconto Pagamento"
        Me.lbEt_scopag.Tooltip = ""
        Me.lbEt_scopag.UseMnemonic = False
        '
        'lbEt_datapag
        '
        Me.lbEt_datapag.AutoSize = True
        Me.lbEt_datapag.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_datapag.Location = New System.Drawing.Point(196, 206)
        Me.lbEt_datapag.Name = "lbEt_datapag"
        Me.lbEt_datapag.NTSDbField = ""
        Me.lbEt_datapag.Size = New System.Drawing.Size(101, 13)
        Me.lbEt_datapag.TabIndex = 4
        Me.lbEt_datapag.Text = "Data 1° pagamento"
        Me.lbEt_datapag.Tooltip = ""
        Me.lbEt_datapag.UseMnemonic = False
        '
        'lbScontiTesta
        '
        Me.lbScontiTesta.AutoSize = True
        Me.lbScontiTesta.BackColor = System.Drawing.Color.Transparent
        Me.lbScontiTesta.Location = New System.Drawing.Point(196, 162)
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
        Me.edEt_codpaga.Location = New System.Drawing.Point(106, 181)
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
        Me.edEt_scopag.Location = New System.Drawing.Point(106, 203)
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
        'lbXx_tipobf
        '
        Me.lbXx_tipobf.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_tipobf.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_tipobf.Location = New System.Drawing.Point(165, 93)
        Me.lbXx_tipobf.Name = "lbXx_tipobf"
        Me.lbXx_tipobf.NTSDbField = ""
        Me.lbXx_tipobf.Size = New System.Drawing.Size(395, 20)
        Me.lbXx_tipobf.TabIndex = 49
        Me.lbXx_tipobf.Tooltip = ""
        Me.lbXx_tipobf.UseMnemonic = False
        '
        'lbXx_codpaga
        '
        Me.lbXx_codpaga.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codpaga.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codpaga.Location = New System.Drawing.Point(162, 181)
        Me.lbXx_codpaga.Name = "lbXx_codpaga"
        Me.lbXx_codpaga.NTSDbField = ""
        Me.lbXx_codpaga.Size = New System.Drawing.Size(398, 20)
        Me.lbXx_codpaga.TabIndex = 52
        Me.lbXx_codpaga.Tooltip = ""
        Me.lbXx_codpaga.UseMnemonic = False
        '
        'lbEt_tipobf
        '
        Me.lbEt_tipobf.AutoSize = True
        Me.lbEt_tipobf.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_tipobf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_tipobf.Location = New System.Drawing.Point(7, 96)
        Me.lbEt_tipobf.Name = "lbEt_tipobf"
        Me.lbEt_tipobf.NTSDbField = ""
        Me.lbEt_tipobf.Size = New System.Drawing.Size(82, 13)
        Me.lbEt_tipobf.TabIndex = 0
        Me.lbEt_tipobf.Text = "Bolla/Fattura"
        Me.lbEt_tipobf.Tooltip = ""
        Me.lbEt_tipobf.UseMnemonic = False
        '
        'edEt_datapag
        '
        Me.edEt_datapag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datapag.EditValue = "01/01/1900"
        Me.edEt_datapag.Location = New System.Drawing.Point(303, 203)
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
        'edEt_tipobf
        '
        Me.edEt_tipobf.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_tipobf.EditValue = "0"
        Me.edEt_tipobf.Location = New System.Drawing.Point(106, 93)
        Me.edEt_tipobf.Name = "edEt_tipobf"
        Me.edEt_tipobf.NTSDbField = ""
        Me.edEt_tipobf.NTSFormat = "0"
        Me.edEt_tipobf.NTSForzaVisZoom = False
        Me.edEt_tipobf.NTSOldValue = ""
        Me.edEt_tipobf.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_tipobf.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_tipobf.Properties.Appearance.Options.UseTextOptions = True
    End Sub

End Class
