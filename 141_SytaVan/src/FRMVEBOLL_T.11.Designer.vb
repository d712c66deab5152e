Partial Class FRMVEBOLL_T
    Inherits FRM__CHIL

    'Nota: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponentPart5()
        '
        'edEt_abbuono
        '
        Me.edEt_abbuono.Location = New System.Drawing.Point(422, 147)
        Me.edEt_abbuono.Name = "edEt_abbuono"
        Me.edEt_abbuono.NTSDbField = ""
        Me.edEt_abbuono.NTSFormat = "0"
        Me.edEt_abbuono.NTSForzaVisZoom = False
        Me.edEt_abbuono.NTSOldValue = ""
        Me.edEt_abbuono.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_abbuono.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_abbuono.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_abbuono.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_abbuono.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_abbuono.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_abbuono.Properties.AutoHeight = False
        Me.edEt_abbuono.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_abbuono.Properties.MaxLength = 65536
        Me.edEt_abbuono.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_abbuono.Size = New System.Drawing.Size(77, 20)
        Me.edEt_abbuono.TabIndex = 90
        '
        'lbNetto
        '
        Me.lbNetto.AutoSize = True
        Me.lbNetto.BackColor = System.Drawing.Color.Transparent
        Me.lbNetto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNetto.Location = New System.Drawing.Point(6, 110)
        Me.lbNetto.Name = "lbNetto"
        Me.lbNetto.NTSDbField = ""
        Me.lbNetto.Size = New System.Drawing.Size(38, 13)
        Me.lbNetto.TabIndex = 68
        Me.lbNetto.Text = "Netto"
        Me.lbNetto.Tooltip = ""
        Me.lbNetto.UseMnemonic = False
        '
        'lbAbbuono
        '
        Me.lbAbbuono.AutoSize = True
        Me.lbAbbuono.BackColor = System.Drawing.Color.Transparent
        Me.lbAbbuono.Location = New System.Drawing.Point(268, 150)
        Me.lbAbbuono.Name = "lbAbbuono"
        Me.lbAbbuono.NTSDbField = ""
        Me.lbAbbuono.Size = New System.Drawing.Size(50, 13)
        Me.lbAbbuono.TabIndex = 89
        Me.lbAbbuono.Text = "Abbuono"
        Me.lbAbbuono.Tooltip = ""
        Me.lbAbbuono.UseMnemonic = False
        '
        'edEt_totmerce
        '
        Me.edEt_totmerce.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totmerce.EditValue = "0"
        Me.edEt_totmerce.Enabled = False
        Me.edEt_totmerce.Location = New System.Drawing.Point(160, 107)
        Me.edEt_totmerce.Name = "edEt_totmerce"
        Me.edEt_totmerce.NTSDbField = ""
        Me.edEt_totmerce.NTSFormat = "0"
        Me.edEt_totmerce.NTSForzaVisZoom = False
        Me.edEt_totmerce.NTSOldValue = ""
        Me.edEt_totmerce.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totmerce.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totmerce.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totmerce.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totmerce.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totmerce.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totmerce.Properties.AutoHeight = False
        Me.edEt_totmerce.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totmerce.Properties.MaxLength = 65536
        Me.edEt_totmerce.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totmerce.Size = New System.Drawing.Size(77, 20)
        Me.edEt_totmerce.TabIndex = 69
        '
        'edEt_pagato
        '
        Me.edEt_pagato.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_pagato.EditValue = "0"
        Me.edEt_pagato.Location = New System.Drawing.Point(422, 87)
        Me.edEt_pagato.Name = "edEt_pagato"
        Me.edEt_pagato.NTSDbField = ""
        Me.edEt_pagato.NTSFormat = "0"
        Me.edEt_pagato.NTSForzaVisZoom = False
        Me.edEt_pagato.NTSOldValue = ""
        Me.edEt_pagato.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_pagato.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_pagato.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_pagato.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_pagato.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_pagato.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_pagato.Properties.AutoHeight = False
        Me.edEt_pagato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_pagato.Properties.MaxLength = 65536
        Me.edEt_pagato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_pagato.Size = New System.Drawing.Size(77, 20)
        Me.edEt_pagato.TabIndex = 87
        '
        'edTotImponibv
        '
        Me.edTotImponibv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotImponibv.EditValue = "0"
        Me.edTotImponibv.Enabled = False
        Me.edTotImponibv.Location = New System.Drawing.Point(78, 147)
        Me.edTotImponibv.Name = "edTotImponibv"
        Me.edTotImponibv.NTSDbField = ""
        Me.edTotImponibv.NTSFormat = "0"
        Me.edTotImponibv.NTSForzaVisZoom = False
        Me.edTotImponibv.NTSOldValue = ""
        Me.edTotImponibv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotImponibv.Properties.Appearance.Options.UseBackColor = True
        Me.edTotImponibv.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotImponibv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotImponibv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotImponibv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotImponibv.Properties.AutoHeight = False
        Me.edTotImponibv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotImponibv.Properties.MaxLength = 65536
        Me.edTotImponibv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotImponibv.Size = New System.Drawing.Size(77, 20)
        Me.edTotImponibv.TabIndex = 76
        '
        'lbIncassato
        '
        Me.lbIncassato.AutoSize = True
        Me.lbIncassato.BackColor = System.Drawing.Color.Transparent
        Me.lbIncassato.Location = New System.Drawing.Point(268, 90)
        Me.lbIncassato.Name = "lbIncassato"
        Me.lbIncassato.NTSDbField = ""
        Me.lbIncassato.Size = New System.Drawing.Size(54, 13)
        Me.lbIncassato.TabIndex = 86
        Me.lbIncassato.Text = "Incassato"
        Me.lbIncassato.Tooltip = ""
        Me.lbIncassato.UseMnemonic = False
        '
        'lbSpese
        '
        Me.lbSpese.AutoSize = True
        Me.lbSpese.BackColor = System.Drawing.Color.Transparent
        Me.lbSpese.Location = New System.Drawing.Point(6, 130)
        Me.lbSpese.Name = "lbSpese"
        Me.lbSpese.NTSDbField = ""
        Me.lbSpese.Size = New System.Drawing.Size(68, 13)
        Me.lbSpese.TabIndex = 71
        Me.lbSpese.Text = "Totale spese"
        Me.lbSpese.Tooltip = ""
        Me.lbSpese.UseMnemonic = False
        '
        'edEt_abbuonov
        '
        Me.edEt_abbuonov.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_abbuonov.EditValue = "0"
        Me.edEt_abbuonov.Location = New System.Drawing.Point(340, 147)
        Me.edEt_abbuonov.Name = "edEt_abbuonov"
        Me.edEt_abbuonov.NTSDbField = ""
        Me.edEt_abbuonov.NTSFormat = "0"
        Me.edEt_abbuonov.NTSForzaVisZoom = False
        Me.edEt_abbuonov.NTSOldValue = ""
        Me.edEt_abbuonov.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_abbuonov.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_abbuonov.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_abbuonov.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_abbuonov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_abbuonov.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_abbuonov.Properties.AutoHeight = False
        Me.edEt_abbuonov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_abbuonov.Properties.MaxLength = 65536
        Me.edEt_abbuonov.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_abbuonov.Size = New System.Drawing.Size(77, 20)
        Me.edEt_abbuonov.TabIndex = 91
        '
        'edTotSpesev
        '
        Me.edTotSpesev.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotSpesev.EditValue = "0"
        Me.edTotSpesev.Enabled = False
        Me.edTotSpesev.Location = New System.Drawing.Point(78, 127)
        Me.edTotSpesev.Name = "edTotSpesev"
        Me.edTotSpesev.NTSDbField = ""
        Me.edTotSpesev.NTSFormat = "0"
        Me.edTotSpesev.NTSForzaVisZoom = False
        Me.edTotSpesev.NTSOldValue = ""
        Me.edTotSpesev.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotSpesev.Properties.Appearance.Options.UseBackColor = True
        Me.edTotSpesev.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotSpesev.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotSpesev.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotSpesev.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotSpesev.Properties.AutoHeight = False
        Me.edTotSpesev.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotSpesev.Properties.MaxLength = 65536
        Me.edTotSpesev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotSpesev.Size = New System.Drawing.Size(77, 20)
        Me.edTotSpesev.TabIndex = 73
        '
        'edEt_totomag
        '
        Me.edEt_totomag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totomag.EditValue = "0"
        Me.edEt_totomag.Enabled = False
        Me.edEt_totomag.Location = New System.Drawing.Point(422, 40)
        Me.edEt_totomag.Name = "edEt_totomag"
        Me.edEt_totomag.NTSDbField = ""
        Me.edEt_totomag.NTSFormat = "0"
        Me.edEt_totomag.NTSForzaVisZoom = False
        Me.edEt_totomag.NTSOldValue = ""
        Me.edEt_totomag.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totomag.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totomag.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totomag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totomag.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totomag.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totomag.Properties.AutoHeight = False
        Me.edEt_totomag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totomag.Properties.MaxLength = 65536
        Me.edEt_totomag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totomag.Size = New System.Drawing.Size(77, 20)
        Me.edEt_totomag.TabIndex = 84
        '
        'edTotSpese
        '
        Me.edTotSpese.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotSpese.EditValue = "0"
        Me.edTotSpese.Enabled = False
        Me.edTotSpese.Location = New System.Drawing.Point(160, 127)
        Me.edTotSpese.Name = "edTotSpese"
        Me.edTotSpese.NTSDbField = ""
        Me.edTotSpese.NTSFormat = "0"
        Me.edTotSpese.NTSForzaVisZoom = False
        Me.edTotSpese.NTSOldValue = ""
        Me.edTotSpese.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotSpese.Properties.Appearance.Options.UseBackColor = True
        Me.edTotSpese.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotSpese.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotSpese.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotSpese.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotSpese.Properties.AutoHeight = False
        Me.edTotSpese.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotSpese.Properties.MaxLength = 65536
        Me.edTotSpese.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotSpese.Size = New System.Drawing.Size(77, 20)
        Me.edTotSpese.TabIndex = 72
        '
        'lbOmaggi
        '
        Me.lbOmaggi.AutoSize = True
        Me.lbOmaggi.BackColor = System.Drawing.Color.Transparent
        Me.lbOmaggi.Location = New System.Drawing.Point(268, 43)
        Me.lbOmaggi.Name = "lbOmaggi"
        Me.lbOmaggi.NTSDbField = ""
        Me.lbOmaggi.Size = New System.Drawing.Size(43, 13)
        Me.lbOmaggi.TabIndex = 83
        Me.lbOmaggi.Text = "Omaggi"
        Me.lbOmaggi.Tooltip = ""
        Me.lbOmaggi.UseMnemonic = False
        '
        'edEt_totmercev
        '
        Me.edEt_totmercev.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totmercev.EditValue = "0"
        Me.edEt_totmercev.Enabled = False
        Me.edEt_totmercev.Location = New System.Drawing.Point(78, 107)
        Me.edEt_totmercev.Name = "edEt_totmercev"
        Me.edEt_totmercev.NTSDbField = ""
        Me.edEt_totmercev.NTSFormat = "0"
        Me.edEt_totmercev.NTSForzaVisZoom = False
        Me.edEt_totmercev.NTSOldValue = ""
        Me.edEt_totmercev.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totmercev.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totmercev.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totmercev.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totmercev.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totmercev.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totmercev.Properties.AutoHeight = False
        Me.edEt_totmercev.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totmercev.Properties.MaxLength = 65536
        Me.edEt_totmercev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totmercev.Size = New System.Drawing.Size(77, 20)
        Me.edEt_totmercev.TabIndex = 70
        '
        'edEt_totdoc
        '
        Me.edEt_totdoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totdoc.EditValue = "0"
        Me.edEt_totdoc.Enabled = False
        Me.edEt_totdoc.Location = New System.Drawing.Point(422, 20)
        Me.edEt_totdoc.Name = "edEt_totdoc"
        Me.edEt_totdoc.NTSDbField = ""
        Me.edEt_totdoc.NTSFormat = "0"
        Me.edEt_totdoc.NTSForzaVisZoom = False
        Me.edEt_totdoc.NTSOldValue = ""
        Me.edEt_totdoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totdoc.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totdoc.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totdoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totdoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totdoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totdoc.Properties.AutoHeight = False
        Me.edEt_totdoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totdoc.Properties.MaxLength = 65536
        Me.edEt_totdoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totdoc.Size = New System.Drawing.Size(77, 20)
        Me.edEt_totdoc.TabIndex = 81
        '
        'lbImponibile
        '
        Me.lbImponibile.AutoSize = True
        Me.lbImponibile.BackColor = System.Drawing.Color.Transparent
        Me.lbImponibile.Location = New System.Drawing.Point(6, 150)
        Me.lbImponibile.Name = "lbImponibile"
        Me.lbImponibile.NTSDbField = ""
        Me.lbImponibile.Size = New System.Drawing.Size(55, 13)
        Me.lbImponibile.TabIndex = 74
        Me.lbImponibile.Text = "Imponibile"
        Me.lbImponibile.Tooltip = ""
        Me.lbImponibile.UseMnemonic = False
        '
        'edEt_pagatov
        '
        Me.edEt_pagatov.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_pagatov.EditValue = "0"
        Me.edEt_pagatov.Location = New System.Drawing.Point(340, 87)
        Me.edEt_pagatov.Name = "edEt_pagatov"
        Me.edEt_pagatov.NTSDbField = ""
        Me.edEt_pagatov.NTSFormat = "0"
        Me.edEt_pagatov.NTSForzaVisZoom = False
        Me.edEt_pagatov.NTSOldValue = ""
        Me.edEt_pagatov.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_pagatov.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_pagatov.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_pagatov.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_pagatov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_pagatov.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_pagatov.Properties.AutoHeight = False
        Me.edEt_pagatov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_pagatov.Properties.MaxLength = 65536
        Me.edEt_pagatov.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_pagatov.Size = New System.Drawing.Size(77, 20)
        Me.edEt_pagatov.TabIndex = 88
        '
        'edTotImponib
        '
        Me.edTotImponib.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotImponib.EditValue = "0"
        Me.edTotImponib.Enabled = False
        Me.edTotImponib.Location = New System.Drawing.Point(160, 147)
        Me.edTotImponib.Name = "edTotImponib"
        Me.edTotImponib.NTSDbField = ""
        Me.edTotImponib.NTSFormat = "0"
        Me.edTotImponib.NTSForzaVisZoom = False
        Me.edTotImponib.NTSOldValue = ""
        Me.edTotImponib.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotImponib.Properties.Appearance.Options.UseBackColor = True
        Me.edTotImponib.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotImponib.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotImponib.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotImponib.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotImponib.Properties.AutoHeight = False
        Me.edTotImponib.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotImponib.Properties.MaxLength = 65536
        Me.edTotImponib.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotImponib.Size = New System.Drawing.Size(77, 20)
        Me.edTotImponib.TabIndex = 75
        '
        'lbDocumento
        '
        Me.lbDocumento.AutoSize = True
        Me.lbDocumento.BackColor = System.Drawing.Color.Transparent
        Me.lbDocumento.Location = New System.Drawing.Point(268, 23)
        Me.lbDocumento.Name = "lbDocumento"
        Me.lbDocumento.NTSDbField = ""
        Me.lbDocumento.Size = New System.Drawing.Size(61, 13)
        Me.lbDocumento.TabIndex = 80
        Me.lbDocumento.Text = "Documento"
        Me.lbDocumento.Tooltip = ""
        Me.lbDocumento.UseMnemonic = False
        '
        'edEt_bolliv
        '
        Me.edEt_bolliv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_bolliv.EditValue = "0"
        Me.edEt_bolliv.Enabled = False
        Me.edEt_bolliv.Location = New System.Drawing.Point(78, 80)
        Me.edEt_bolliv.Name = "edEt_bolliv"
        Me.edEt_bolliv.NTSDbField = ""
        Me.edEt_bolliv.NTSFormat = "0"
        Me.edEt_bolliv.NTSForzaVisZoom = False
        Me.edEt_bolliv.NTSOldValue = ""
        Me.edEt_bolliv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_bolliv.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_bolliv.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_bolliv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_bolliv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_bolliv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_bolliv.Properties.AutoHeight = False
        Me.edEt_bolliv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_bolliv.Properties.MaxLength = 65536
        Me.edEt_bolliv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_bolliv.Size = New System.Drawing.Size(77, 20)
        Me.edEt_bolliv.TabIndex = 67
        '
        'edEt_totomagv
        '
        Me.edEt_totomagv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totomagv.EditValue = "0"
        Me.edEt_totomagv.Enabled = False
        Me.edEt_totomagv.Location = New System.Drawing.Point(340, 40)
        Me.edEt_totomagv.Name = "edEt_totomagv"
        Me.edEt_totomagv.NTSDbField = ""
        Me.edEt_totomagv.NTSFormat = "0"
        Me.edEt_totomagv.NTSForzaVisZoom = False
        Me.edEt_totomagv.NTSOldValue = ""
        Me.edEt_totomagv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totomagv.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totomagv.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totomagv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totomagv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totomagv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totomagv.Properties.AutoHeight = False
        Me.edEt_totomagv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totomagv.Properties.MaxLength = 65536
        Me.edEt_totomagv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totomagv.Size = New System.Drawing.Size(77, 20)
        Me.edEt_totomagv.TabIndex = 85
        '
        'edEt_speaccv
        '
        Me.edEt_speaccv.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edEt_speaccv.EditValue = "0"
        Me.edEt_speaccv.Location = New System.Drawing.Point(78, 20)
        Me.edEt_speaccv.Name = "edEt_speaccv"
        Me.edEt_speaccv.NTSDbField = ""
        Me.edEt_speaccv.NTSFormat = "0"
        Me.edEt_speaccv.NTSForzaVisZoom = False
        Me.edEt_speaccv.NTSOldValue = ""
        Me.edEt_speaccv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speaccv.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speaccv.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speaccv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speaccv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speaccv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speaccv.Properties.AutoHeight = False
        Me.edEt_speaccv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speaccv.Properties.MaxLength = 65536
        Me.edEt_speaccv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speaccv.Size = New System.Drawing.Size(77, 20)
        Me.edEt_speaccv.TabIndex = 58
        '
        'edEt_totdocv
        '
        Me.edEt_totdocv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totdocv.EditValue = "0"
        Me.edEt_totdocv.Enabled = False
        Me.edEt_totdocv.Location = New System.Drawing.Point(340, 20)
        Me.edEt_totdocv.Name = "edEt_totdocv"
        Me.edEt_totdocv.NTSDbField = ""
        Me.edEt_totdocv.NTSFormat = "0"
        Me.edEt_totdocv.NTSForzaVisZoom = False
        Me.edEt_totdocv.NTSOldValue = ""
        Me.edEt_totdocv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totdocv.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_totdocv.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_totdocv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_totdocv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_totdocv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_totdocv.Properties.AutoHeight = False
        Me.edEt_totdocv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_totdocv.Properties.MaxLength = 65536
        Me.edEt_totdocv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_totdocv.Size = New System.Drawing.Size(77, 20)
        Me.edEt_totdocv.TabIndex = 82
        '
        'lbImposta
        '
        Me.lbImposta.AutoSize = True
        Me.lbImposta.BackColor = System.Drawing.Color.Transparent
        Me.lbImposta.Location = New System.Drawing.Point(6, 170)
        Me.lbImposta.Name = "lbImposta"
        Me.lbImposta.NTSDbField = ""
        Me.lbImposta.Size = New System.Drawing.Size(46, 13)
        Me.lbImposta.TabIndex = 77
        Me.lbImposta.Text = "Imposta"
        Me.lbImposta.Tooltip = ""
        Me.lbImposta.UseMnemonic = False
        '
        'edEt_speincv
        '
        Me.edEt_speincv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speincv.EditValue = "0"
        Me.edEt_speincv.Enabled = False
        Me.edEt_speincv.Location = New System.Drawing.Point(78, 60)
        Me.edEt_speincv.Name = "edEt_speincv"
        Me.edEt_speincv.NTSDbField = ""
        Me.edEt_speincv.NTSFormat = "0"
        Me.edEt_speincv.NTSForzaVisZoom = False
        Me.edEt_speincv.NTSOldValue = ""
        Me.edEt_speincv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speincv.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speincv.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speincv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speincv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speincv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speincv.Properties.AutoHeight = False
        Me.edEt_speincv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speincv.Properties.MaxLength = 65536
        Me.edEt_speincv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speincv.Size = New System.Drawing.Size(77, 20)
        Me.edEt_speincv.TabIndex = 64
        '
        'edTotIva
        '
        Me.edTotIva.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotIva.EditValue = "0"
        Me.edTotIva.Enabled = False
        Me.edTotIva.Location = New System.Drawing.Point(160, 167)
        Me.edTotIva.Name = "edTotIva"
        Me.edTotIva.NTSDbField = ""
        Me.edTotIva.NTSFormat = "0"
        Me.edTotIva.NTSForzaVisZoom = False
        Me.edTotIva.NTSOldValue = ""
        Me.edTotIva.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotIva.Properties.Appearance.Options.UseBackColor = True
        Me.edTotIva.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotIva.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotIva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotIva.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotIva.Properties.AutoHeight = False
        Me.edTotIva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotIva.Properties.MaxLength = 65536
        Me.edTotIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotIva.Size = New System.Drawing.Size(77, 20)
        Me.edTotIva.TabIndex = 78
        '
        'edEt_speimbv
        '
        Me.edEt_speimbv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speimbv.EditValue = "0"
        Me.edEt_speimbv.Location = New System.Drawing.Point(78, 40)
        Me.edEt_speimbv.Name = "edEt_speimbv"
        Me.edEt_speimbv.NTSDbField = ""
        Me.edEt_speimbv.NTSFormat = "0"
        Me.edEt_speimbv.NTSForzaVisZoom = False
        Me.edEt_speimbv.NTSOldValue = ""
        Me.edEt_speimbv.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speimbv.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speimbv.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speimbv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speimbv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speimbv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speimbv.Properties.AutoHeight = False
        Me.edEt_speimbv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speimbv.Properties.MaxLength = 65536
        Me.edEt_speimbv.RightToLeft = System.Windows.Forms.RightToLeft.No
    End Sub

End Class
