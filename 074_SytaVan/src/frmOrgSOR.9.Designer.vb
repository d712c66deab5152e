Partial Class FRMORGSOR
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart11()
        Me.edDispNetta.NTSFormat = "0"
        CType(Me.edDispNetta, SytaVan.NTSTextBox).NTSForzaVisZoom = False
        CType(Me.edDispNetta, SytaVan.NTSTextBox).NTSOldValue = ""
        CType(Me.edDispNetta.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edDispNetta.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edDispNetta.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edDispNetta.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edDispNetta.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edDispNetta.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edDispNetta.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edDispNetta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edDispNetta.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edDispNetta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDispNetta.Size = New System.Drawing.Size(99, 20)
        Me.edDispNetta.TabIndex = 46
        'edImpegnato
        Me.edImpegnato.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edImpegnato.Cursor = System.Windows.Forms.Cursors.Default
        Me.edImpegnato.EditValue = "0"
        Me.edImpegnato.Enabled = False
        Me.edImpegnato.Location = New System.Drawing.Point(523, 20)
        Me.edImpegnato.Name = "edImpegnato"
        CType(Me.edImpegnato, SytaVan.NTSTextBox).NTSDbField = ""
        Me.edImpegnato.NTSFormat = "0"
        CType(Me.edImpegnato, SytaVan.NTSTextBox).NTSForzaVisZoom = False
        CType(Me.edImpegnato, SytaVan.NTSTextBox).NTSOldValue = ""
        CType(Me.edImpegnato.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edImpegnato.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edImpegnato.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edImpegnato.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edImpegnato.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edImpegnato.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edImpegnato.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edImpegnato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edImpegnato.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edImpegnato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edImpegnato.Size = New System.Drawing.Size(104, 20)
        Me.edImpegnato.TabIndex = 45
        'lbOrdinImpegn
        Me.lbOrdinImpegn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbOrdinImpegn.AutoSize = True
        Me.lbOrdinImpegn.BackColor = System.Drawing.Color.Transparent
        Me.lbOrdinImpegn.Location = New System.Drawing.Point(407, 23)
        Me.lbOrdinImpegn.Name = "lbOrdinImpegn"
        Me.lbOrdinImpegn.NTSDbField = ""
        Me.lbOrdinImpegn.Size = New System.Drawing.Size(109, 13)
        Me.lbOrdinImpegn.TabIndex = 5
        Me.lbOrdinImpegn.Text = "Impegnato / ordinato"
        Me.lbOrdinImpegn.Tooltip = ""
        Me.lbOrdinImpegn.UseMnemonic = False
        'edDispon
        Me.edDispon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDispon.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDispon.EditValue = "0"
        Me.edDispon.Enabled = False
        Me.edDispon.Location = New System.Drawing.Point(523, 0)
        Me.edDispon.Name = "edDispon"
        CType(Me.edDispon, SytaVan.NTSTextBox).NTSDbField = ""
        Me.edDispon.NTSFormat = "0"
        CType(Me.edDispon, SytaVan.NTSTextBox).NTSForzaVisZoom = False
        CType(Me.edDispon, SytaVan.NTSTextBox).NTSOldValue = ""
        CType(Me.edDispon.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edDispon.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edDispon.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edDispon.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edDispon.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edDispon.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edDispon.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edDispon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edDispon.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edDispon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDispon.Size = New System.Drawing.Size(104, 20)
        Me.edDispon.TabIndex = 45
        'lbDispon
        Me.lbDispon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDispon.AutoSize = True
        Me.lbDispon.BackColor = System.Drawing.Color.Transparent
        Me.lbDispon.Location = New System.Drawing.Point(407, 3)
        Me.lbDispon.Name = "lbDispon"
        Me.lbDispon.NTSDbField = ""
        Me.lbDispon.Size = New System.Drawing.Size(110, 13)
        Me.lbDispon.TabIndex = 5
        Me.lbDispon.Text = "Disponib./ disp. netta"
        Me.lbDispon.Tooltip = ""
        Me.lbDispon.UseMnemonic = False
        'lbPreList
        Me.lbPreList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbPreList.AutoSize = True
        Me.lbPreList.BackColor = System.Drawing.Color.Transparent
        Me.lbPreList.Location = New System.Drawing.Point(9, 14)
        Me.lbPreList.Name = "lbPreList"
        Me.lbPreList.NTSDbField = ""
        Me.lbPreList.Size = New System.Drawing.Size(92, 13)
        Me.lbPreList.TabIndex = 3
        Me.lbPreList.Text = "Listino / ult. costo"
        Me.lbPreList.Tooltip = ""
        Me.lbPreList.UseMnemonic = False
        'TabPage1
        Me.TabPage1.AllowDrop = True
        Me.TabPage1.Controls.Add(Me.pnTestataDx)
        Me.TabPage1.Controls.Add(Me.pnTestataSx)
        Me.TabPage1.Enable = True
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(738, 367)
        Me.TabPage1.Text = "&1 - Testata"
        'pnTestataDx
        Me.pnTestataDx.AllowDrop = True
        Me.pnTestataDx.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTestataDx.Appearance.Options.UseBackColor = True
        Me.pnTestataDx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTestataDx.Controls.Add(Me.lbXx_vettor)
        Me.pnTestataDx.Controls.Add(Me.edEt_cambio)
        Me.pnTestataDx.Controls.Add(Me.edEt_vettor)
        Me.pnTestataDx.Controls.Add(Me.lbXx_valuta)
        Me.pnTestataDx.Controls.Add(Me.edEt_valuta)
        Me.pnTestataDx.Controls.Add(Me.lbEt_valuta)
        Me.pnTestataDx.Controls.Add(Me.lbEt_datcons)
        Me.pnTestataDx.Controls.Add(Me.lbXx_codpaga)
        Me.pnTestataDx.Controls.Add(Me.edEt_scont2)
        Me.pnTestataDx.Controls.Add(Me.edEt_scont1)
        Me.pnTestataDx.Controls.Add(Me.edEt_datapag)
        Me.pnTestataDx.Controls.Add(Me.edEt_scopag)
        Me.pnTestataDx.Controls.Add(Me.edEt_codpaga)
        Me.pnTestataDx.Controls.Add(Me.lbEt_vettor)
        Me.pnTestataDx.Controls.Add(Me.edEt_listino)
        Me.pnTestataDx.Controls.Add(Me.fmCa)
        Me.pnTestataDx.Controls.Add(Me.lbScontiTesta)
        Me.pnTestataDx.Controls.Add(Me.edEt_datcons)
        Me.pnTestataDx.Controls.Add(Me.fmBanca)
        Me.pnTestataDx.Controls.Add(Me.lbEt_datapag)
        Me.pnTestataDx.Controls.Add(Me.lbEt_scopag)
        Me.pnTestataDx.Controls.Add(Me.lbEt_codpaga)
        Me.pnTestataDx.Controls.Add(Me.lbEt_listino)
        Me.pnTestataDx.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTestataDx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTestataDx.Location = New System.Drawing.Point(367, 0)
        Me.pnTestataDx.Name = "pnTestataDx"
        Me.pnTestataDx.NTSActiveTrasparency = True
        Me.pnTestataDx.Size = New System.Drawing.Size(371, 367)
        Me.pnTestataDx.TabIndex = 1
        'lbXx_vettor
        Me.lbXx_vettor.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_vettor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_vettor.Location = New System.Drawing.Point(150, 95)
        Me.lbXx_vettor.Name = "lbXx_vettor"
        Me.lbXx_vettor.NTSDbField = ""
        Me.lbXx_vettor.Size = New System.Drawing.Size(210, 20)
        Me.lbXx_vettor.TabIndex = 67
        Me.lbXx_vettor.Tooltip = ""
        Me.lbXx_vettor.UseMnemonic = False
        'edEt_cambio
        Me.edEt_cambio.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_cambio.EditValue = "0"
        Me.edEt_cambio.Location = New System.Drawing.Point(266, 117)
        Me.edEt_cambio.Name = "edEt_cambio"
        CType(Me.edEt_cambio, SytaVan.NTSTextBox).NTSDbField = ""
        Me.edEt_cambio.NTSFormat = "0"
        CType(Me.edEt_cambio, SytaVan.NTSTextBox).NTSForzaVisZoom = False
        CType(Me.edEt_cambio, SytaVan.NTSTextBox).NTSOldValue = ""
        CType(Me.edEt_cambio.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_cambio.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_cambio.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_cambio.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_cambio.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_cambio.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_cambio.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_cambio.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_cambio.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_cambio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_cambio.Size = New System.Drawing.Size(94, 20)
        Me.edEt_cambio.TabIndex = 57
        'edEt_vettor
        Me.edEt_vettor.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_vettor.EditValue = "0"
        Me.edEt_vettor.Location = New System.Drawing.Point(94, 95)
        Me.edEt_vettor.Name = "edEt_vettor"
        CType(Me.edEt_vettor, SytaVan.NTSTextBox).NTSDbField = ""
        Me.edEt_vettor.NTSFormat = "0"
        CType(Me.edEt_vettor, SytaVan.NTSTextBox).NTSForzaVisZoom = False
        CType(Me.edEt_vettor, SytaVan.NTSTextBox).NTSOldValue = ""
        CType(Me.edEt_vettor.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_vettor.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_vettor.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_vettor.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_vettor.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_vettor.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_vettor.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_vettor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_vettor.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_vettor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_vettor.Size = New System.Drawing.Size(53, 20)
        Me.edEt_vettor.TabIndex = 66
        'lbXx_valuta
        Me.lbXx_valuta.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_valuta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_valuta.Location = New System.Drawing.Point(150, 117)
        Me.lbXx_valuta.Name = "lbXx_valuta"
        Me.lbXx_valuta.NTSDbField = ""
        Me.lbXx_valuta.Size = New System.Drawing.Size(112, 20)
        Me.lbXx_valuta.TabIndex = 55
        Me.lbXx_valuta.Tooltip = ""
        Me.lbXx_valuta.UseMnemonic = False
        'edEt_valuta
        Me.edEt_valuta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_valuta.EditValue = "0"
        Me.edEt_valuta.Location = New System.Drawing.Point(94, 117)
        Me.edEt_valuta.Name = "edEt_valuta"
        CType(Me.edEt_valuta, SytaVan.NTSTextBox).NTSDbField = ""
        Me.edEt_valuta.NTSFormat = "0"
        CType(Me.edEt_valuta, SytaVan.NTSTextBox).NTSForzaVisZoom = False
        CType(Me.edEt_valuta, SytaVan.NTSTextBox).NTSOldValue = ""
        CType(Me.edEt_valuta.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_valuta.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_valuta.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_valuta.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_valuta.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_valuta.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_valuta.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_valuta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_valuta.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_valuta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_valuta.Size = New System.Drawing.Size(53, 20)
        Me.edEt_valuta.TabIndex = 54
        'lbEt_valuta
        Me.lbEt_valuta.AutoSize = True
        Me.lbEt_valuta.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_valuta.Location = New System.Drawing.Point(2, 119)
        Me.lbEt_valuta.Name = "lbEt_valuta"
        Me.lbEt_valuta.NTSDbField = ""
        Me.lbEt_valuta.Size = New System.Drawing.Size(74, 13)
        Me.lbEt_valuta.TabIndex = 53
        Me.lbEt_valuta.Text = "Valuta/cambio"
        Me.lbEt_valuta.Tooltip = ""
        Me.lbEt_valuta.UseMnemonic = False
        'lbEt_datcons
        Me.lbEt_datcons.AutoSize = True
        Me.lbEt_datcons.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_datcons.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_datcons.Location = New System.Drawing.Point(2, 76)
        Me.lbEt_datcons.Name = "lbEt_datcons"
        Me.lbEt_datcons.NTSDbField = ""
        Me.lbEt_datcons.Size = New System.Drawing.Size(92, 13)
        Me.lbEt_datcons.TabIndex = 65
        Me.lbEt_datcons.Text = "Data Consegna"
        Me.lbEt_datcons.Tooltip = ""
        Me.lbEt_datcons.UseMnemonic = False
        'lbXx_codpaga
        Me.lbXx_codpaga.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codpaga.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codpaga.Location = New System.Drawing.Point(150, 29)
        Me.lbXx_codpaga.Name = "lbXx_codpaga"
        Me.lbXx_codpaga.NTSDbField = ""
        Me.lbXx_codpaga.Size = New System.Drawing.Size(210, 20)
        Me.lbXx_codpaga.TabIndex = 52
        Me.lbXx_codpaga.Tooltip = ""
        Me.lbXx_codpaga.UseMnemonic = False
        'edEt_scont2
        Me.edEt_scont2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_scont2.EditValue = "0"
        Me.edEt_scont2.Location = New System.Drawing.Point(316, 7)
        Me.edEt_scont2.Name = "edEt_scont2"
        CType(Me.edEt_scont2, SytaVan.NTSTextBox).NTSDbField = ""
        Me.edEt_scont2.NTSFormat = "0"
        CType(Me.edEt_scont2, SytaVan.NTSTextBox).NTSForzaVisZoom = False
        CType(Me.edEt_scont2, SytaVan.NTSTextBox).NTSOldValue = ""
        CType(Me.edEt_scont2.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_scont2.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_scont2.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_scont2.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_scont2.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_scont2.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_scont2.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_scont2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_scont2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_scont2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scont2.Size = New System.Drawing.Size(44, 20)
        Me.edEt_scont2.TabIndex = 51
        'edEt_scont1
        Me.edEt_scont1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_scont1.EditValue = "0"
        Me.edEt_scont1.Location = New System.Drawing.Point(266, 7)
        Me.edEt_scont1.Name = "edEt_scont1"
        CType(Me.edEt_scont1, SytaVan.NTSTextBox).NTSDbField = ""
        Me.edEt_scont1.NTSFormat = "0"
        CType(Me.edEt_scont1, SytaVan.NTSTextBox).NTSForzaVisZoom = False
        CType(Me.edEt_scont1, SytaVan.NTSTextBox).NTSOldValue = ""
        CType(Me.edEt_scont1.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_scont1.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_scont1.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_scont1.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_scont1.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_scont1.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_scont1.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_scont1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_scont1.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_scont1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scont1.Size = New System.Drawing.Size(43, 20)
        Me.edEt_scont1.TabIndex = 50
        'edEt_datapag
        Me.edEt_datapag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datapag.EditValue = "01/01/1900"
        Me.edEt_datapag.Location = New System.Drawing.Point(266, 51)
        Me.edEt_datapag.Name = "edEt_datapag"
        CType(Me.edEt_datapag, SytaVan.NTSTextBox).NTSDbField = ""
        CType(Me.edEt_datapag, SytaVan.NTSTextBox).NTSForzaVisZoom = False
        CType(Me.edEt_datapag, SytaVan.NTSTextBox).NTSOldValue = ""
        CType(Me.edEt_datapag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_datapag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_datapag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_datapag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_datapag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_datapag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_datapag.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_datapag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datapag.Size = New System.Drawing.Size(94, 20)
        Me.edEt_datapag.TabIndex = 49
        'edEt_scopag
        Me.edEt_scopag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_scopag.EditValue = "0"
        Me.edEt_scopag.Location = New System.Drawing.Point(94, 51)
        Me.edEt_scopag.Name = "edEt_scopag"
        CType(Me.edEt_scopag, SytaVan.NTSTextBox).NTSDbField = ""
        Me.edEt_scopag.NTSFormat = "0"
        CType(Me.edEt_scopag, SytaVan.NTSTextBox).NTSForzaVisZoom = False
        CType(Me.edEt_scopag, SytaVan.NTSTextBox).NTSOldValue = ""
        CType(Me.edEt_scopag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_scopag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_scopag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_scopag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_scopag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_scopag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_scopag.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_scopag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_scopag.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_scopag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_scopag.Size = New System.Drawing.Size(53, 20)
        Me.edEt_scopag.TabIndex = 48
        'edEt_codpaga
        Me.edEt_codpaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codpaga.EditValue = "0"
        Me.edEt_codpaga.Location = New System.Drawing.Point(94, 29)
        Me.edEt_codpaga.Name = "edEt_codpaga"
        CType(Me.edEt_codpaga, SytaVan.NTSTextBox).NTSDbField = ""
        Me.edEt_codpaga.NTSFormat = "0"
        CType(Me.edEt_codpaga, SytaVan.NTSTextBox).NTSForzaVisZoom = False
        CType(Me.edEt_codpaga, SytaVan.NTSTextBox).NTSOldValue = ""
        CType(Me.edEt_codpaga.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_codpaga.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_codpaga.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_codpaga.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_codpaga.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_codpaga.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_codpaga.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_codpaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_codpaga.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_codpaga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codpaga.Size = New System.Drawing.Size(53, 20)
        Me.edEt_codpaga.TabIndex = 47
        'lbEt_vettor
        Me.lbEt_vettor.AutoSize = True
        Me.lbEt_vettor.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_vettor.Location = New System.Drawing.Point(2, 98)
        Me.lbEt_vettor.Name = "lbEt_vettor"
        Me.lbEt_vettor.NTSDbField = ""
        Me.lbEt_vettor.Size = New System.Drawing.Size(43, 13)
        Me.lbEt_vettor.TabIndex = 55
        Me.lbEt_vettor.Text = "Vettore"
        Me.lbEt_vettor.Tooltip = ""
        Me.lbEt_vettor.UseMnemonic = False
        'edEt_listino
        Me.edEt_listino.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_listino.EditValue = "0"
        Me.edEt_listino.Location = New System.Drawing.Point(94, 7)
        Me.edEt_listino.Name = "edEt_listino"
        CType(Me.edEt_listino, SytaVan.NTSTextBox).NTSDbField = ""
        Me.edEt_listino.NTSFormat = "0"
        CType(Me.edEt_listino, SytaVan.NTSTextBox).NTSForzaVisZoom = False
        CType(Me.edEt_listino, SytaVan.NTSTextBox).NTSOldValue = ""
        CType(Me.edEt_listino.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_listino.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_listino.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_listino.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_listino.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_listino.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_listino.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_listino.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_listino.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_listino.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_listino.Size = New System.Drawing.Size(53, 20)
        Me.edEt_listino.TabIndex = 46
        'fmCa
        Me.fmCa.AllowDrop = True
        Me.fmCa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.fmCa.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmCa.Location = New System.Drawing.Point(6, 252)
        Me.fmCa.Name = "fmCa"
        Me.fmCa.Size = New System.Drawing.Size(359, 113)
        Me.fmCa.TabIndex = 8
        Me.fmCa.Text = "Contabilità industriale"
        'lbXx_codcli
        Me.lbXx_codcli.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_codcli.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcli.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcli.Location = New System.Drawing.Point(173, 87)
        Me.lbXx_codcli.Name = "lbXx_codcli"
        Me.lbXx_codcli.NTSDbField = ""
        Me.lbXx_codcli.Size = New System.Drawing.Size(180, 20)
        Me.lbXx_codcli.TabIndex = 69
        Me.lbXx_codcli.Tooltip = ""
        Me.lbXx_codcli.UseMnemonic = False
        'edEt_codcli
        Me.edEt_codcli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codcli.EditValue = "0"
        Me.edEt_codcli.Location = New System.Drawing.Point(88, 87)
        Me.edEt_codcli.Name = "edEt_codcli"
        CType(Me.edEt_codcli, SytaVan.NTSTextBox).NTSDbField = ""
        Me.edEt_codcli.NTSFormat = "0"
        CType(Me.edEt_codcli, SytaVan.NTSTextBox).NTSForzaVisZoom = False
        CType(Me.edEt_codcli, SytaVan.NTSTextBox).NTSOldValue = ""
        CType(Me.edEt_codcli.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_codcli.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_codcli.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_codcli.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_codcli.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_codcli.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_codcli.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_codcli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_codcli.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_codcli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codcli.Size = New System.Drawing.Size(83, 20)
        Me.edEt_codcli.TabIndex = 68
        'lbEt_codcli
        Me.lbEt_codcli.AutoSize = True
        Me.lbEt_codcli.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codcli.Location = New System.Drawing.Point(6, 88)
        Me.lbEt_codcli.Name = "lbEt_codcli"
        Me.lbEt_codcli.NTSDbField = ""
        Me.lbEt_codcli.Size = New System.Drawing.Size(61, 13)
        Me.lbEt_codcli.TabIndex = 67
        Me.lbEt_codcli.Text = "Cliente C/A"
        Me.lbEt_codcli.Tooltip = ""
        Me.lbEt_codcli.UseMnemonic = False
        'lbXx_coddivi
        Me.lbXx_coddivi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_coddivi.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_coddivi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_coddivi.Location = New System.Drawing.Point(143, 65)
        Me.lbXx_coddivi.Name = "lbXx_coddivi"
        Me.lbXx_coddivi.NTSDbField = ""
        Me.lbXx_coddivi.Size = New System.Drawing.Size(210, 20)
        Me.lbXx_coddivi.TabIndex = 66
        Me.lbXx_coddivi.Tooltip = ""
        Me.lbXx_coddivi.UseMnemonic = False
        'edEt_coddivi
        Me.edEt_coddivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_coddivi.EditValue = "0"
        Me.edEt_coddivi.Location = New System.Drawing.Point(88, 65)
        Me.edEt_coddivi.Name = "edEt_coddivi"
        CType(Me.edEt_coddivi, SytaVan.NTSTextBox).NTSDbField = ""
        Me.edEt_coddivi.NTSFormat = "0"
        CType(Me.edEt_coddivi, SytaVan.NTSTextBox).NTSForzaVisZoom = False
        CType(Me.edEt_coddivi, SytaVan.NTSTextBox).NTSOldValue = ""
        CType(Me.edEt_coddivi.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_coddivi.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_coddivi.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.edEt_coddivi.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        CType(Me.edEt_coddivi.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_coddivi.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_coddivi.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_coddivi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_coddivi.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_coddivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_coddivi.Size = New System.Drawing.Size(53, 20)
        Me.edEt_coddivi.TabIndex = 65
        'lbEt_coddivi
        Me.lbEt_coddivi.AutoSize = True
        Me.lbEt_coddivi.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_coddivi.Location = New System.Drawing.Point(6, 66)
        Me.lbEt_coddivi.Name = "lbEt_coddivi"
        Me.lbEt_coddivi.NTSDbField = ""
        Me.lbEt_coddivi.Size = New System.Drawing.Size(49, 13)
        Me.lbEt_coddivi.TabIndex = 64
        Me.lbEt_coddivi.Text = "Divisione"
        Me.lbEt_coddivi.Tooltip = ""
        Me.lbEt_coddivi.UseMnemonic = False
        'edEt_subcommeca
        Me.edEt_subcommeca.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edEt_subcommeca.EditValue = ""
        Me.edEt_subcommeca.Location = New System.Drawing.Point(177, 21)
        Me.edEt_subcommeca.Name = "edEt_subcommeca"
        CType(Me.edEt_subcommeca, SytaVan.NTSTextBox).NTSDbField = ""
        CType(Me.edEt_subcommeca, SytaVan.NTSTextBox).NTSForzaVisZoom = False
        CType(Me.edEt_subcommeca, SytaVan.NTSTextBox).NTSOldValue = ""
        CType(Me.edEt_subcommeca.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.White
        CType(Me.edEt_subcommeca.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.edEt_subcommeca.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        CType(Me.edEt_subcommeca.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AppearanceDisabled.Options.UseForeColor = True
        CType(Me.edEt_subcommeca.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.edEt_subcommeca.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edEt_subcommeca.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edEt_subcommeca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_subcommeca.Size = New System.Drawing.Size(35, 20)
        Me.edEt_subcommeca.TabIndex = 57
        'lbXx_commeca
        Me.lbXx_commeca.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_commeca.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_commeca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_commeca.Location = New System.Drawing.Point(214, 21)
    End Sub

End Class
