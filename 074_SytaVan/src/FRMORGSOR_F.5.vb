Partial Public Class FRMORGSOR_F
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "

    Private Sub InitializeComponentPart3()
        '
        'edEt_totmerce
        '
        edEt_totmerce.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edEt_totmerce.Properties.AppearanceDisabled.Options.UseForeColor = True
        edEt_totmerce.Properties.AutoHeight = False
        edEt_totmerce.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        edEt_totmerce.Properties.MaxLength = 65536
        edEt_totmerce.RightToLeft = System.Windows.Forms.RightToLeft.No
        edEt_totmerce.Size = New System.Drawing.Size(77, 20)
        edEt_totmerce.TabIndex = 69
        '
        'lbOmaggi
        '
        lbOmaggi.AutoSize = True
        lbOmaggi.BackColor = System.Drawing.Color.Transparent
        lbOmaggi.Location = New System.Drawing.Point(256, 44)
        lbOmaggi.Name = "lbOmaggi"
        lbOmaggi.NTSDbField = ""
        lbOmaggi.Size = New System.Drawing.Size(43, 13)
        lbOmaggi.TabIndex = 83
        lbOmaggi.Text = "Omaggi"
        lbOmaggi.Tooltip = ""
        lbOmaggi.UseMnemonic = False
        '
        'edEt_totmercev
        '
        edEt_totmercev.Cursor = System.Windows.Forms.Cursors.Default
        edEt_totmercev.Enabled = False
        edEt_totmercev.Location = New System.Drawing.Point(81, 112)
        edEt_totmercev.Name = "edEt_totmercev"
        edEt_totmercev.NTSDbField = ""
        edEt_totmercev.NTSFormat = "0"
        edEt_totmercev.NTSForzaVisZoom = False
        edEt_totmercev.NTSOldValue = ""
        edEt_totmercev.Properties.Appearance.BackColor = System.Drawing.Color.White
        edEt_totmercev.Properties.Appearance.Options.UseBackColor = True
        edEt_totmercev.Properties.Appearance.Options.UseTextOptions = True
        edEt_totmercev.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edEt_totmercev.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edEt_totmercev.Properties.AppearanceDisabled.Options.UseForeColor = True
        edEt_totmercev.Properties.AutoHeight = False
        edEt_totmercev.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        edEt_totmercev.Properties.MaxLength = 65536
        edEt_totmercev.RightToLeft = System.Windows.Forms.RightToLeft.No
        edEt_totmercev.Size = New System.Drawing.Size(77, 20)
        edEt_totmercev.TabIndex = 70
        '
        'edEt_totdoc
        '
        edEt_totdoc.Cursor = System.Windows.Forms.Cursors.Default
        edEt_totdoc.Enabled = False
        edEt_totdoc.Location = New System.Drawing.Point(410, 16)
        edEt_totdoc.Name = "edEt_totdoc"
        edEt_totdoc.NTSDbField = ""
        edEt_totdoc.NTSFormat = "0"
        edEt_totdoc.NTSForzaVisZoom = False
        edEt_totdoc.NTSOldValue = ""
        edEt_totdoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        edEt_totdoc.Properties.Appearance.Options.UseBackColor = True
        edEt_totdoc.Properties.Appearance.Options.UseTextOptions = True
        edEt_totdoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edEt_totdoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edEt_totdoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        edEt_totdoc.Properties.AutoHeight = False
        edEt_totdoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        edEt_totdoc.Properties.MaxLength = 65536
        edEt_totdoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        edEt_totdoc.Size = New System.Drawing.Size(77, 20)
        edEt_totdoc.TabIndex = 81
        '
        'edEt_bolliv
        '
        edEt_bolliv.Cursor = System.Windows.Forms.Cursors.Default
        edEt_bolliv.Enabled = False
        edEt_bolliv.Location = New System.Drawing.Point(81, 82)
        edEt_bolliv.Name = "edEt_bolliv"
        edEt_bolliv.NTSDbField = ""
        edEt_bolliv.NTSFormat = "0"
        edEt_bolliv.NTSForzaVisZoom = False
        edEt_bolliv.NTSOldValue = ""
        edEt_bolliv.Properties.Appearance.BackColor = System.Drawing.Color.White
        edEt_bolliv.Properties.Appearance.Options.UseBackColor = True
        edEt_bolliv.Properties.Appearance.Options.UseTextOptions = True
        edEt_bolliv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edEt_bolliv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edEt_bolliv.Properties.AppearanceDisabled.Options.UseForeColor = True
        edEt_bolliv.Properties.AutoHeight = False
        edEt_bolliv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        edEt_bolliv.Properties.MaxLength = 65536
        edEt_bolliv.RightToLeft = System.Windows.Forms.RightToLeft.No
        edEt_bolliv.Size = New System.Drawing.Size(77, 20)
        edEt_bolliv.TabIndex = 67
        '
        'edEt_pagatov
        '
        edEt_pagatov.Cursor = System.Windows.Forms.Cursors.Default
        edEt_pagatov.Location = New System.Drawing.Point(328, 92)
        edEt_pagatov.Name = "edEt_pagatov"
        edEt_pagatov.NTSDbField = ""
        edEt_pagatov.NTSFormat = "0"
        edEt_pagatov.NTSForzaVisZoom = False
        edEt_pagatov.NTSOldValue = ""
        edEt_pagatov.Properties.Appearance.BackColor = System.Drawing.Color.White
        edEt_pagatov.Properties.Appearance.Options.UseBackColor = True
        edEt_pagatov.Properties.Appearance.Options.UseTextOptions = True
        edEt_pagatov.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edEt_pagatov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edEt_pagatov.Properties.AppearanceDisabled.Options.UseForeColor = True
        edEt_pagatov.Properties.AutoHeight = False
        edEt_pagatov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        edEt_pagatov.Properties.MaxLength = 65536
        edEt_pagatov.RightToLeft = System.Windows.Forms.RightToLeft.No
        edEt_pagatov.Size = New System.Drawing.Size(77, 20)
        edEt_pagatov.TabIndex = 88
        '
        'lbValuta
        '
        lbValuta.AutoSize = True
        lbValuta.BackColor = System.Drawing.Color.Transparent
        lbValuta.Location = New System.Drawing.Point(107, 0)
        lbValuta.Name = "lbValuta"
        lbValuta.NTSDbField = ""
        lbValuta.Size = New System.Drawing.Size(37, 13)
        lbValuta.TabIndex = 57
        lbValuta.Text = "Valuta"
        lbValuta.Tooltip = ""
        lbValuta.UseMnemonic = False
        '
        'lbDocumento
        '
        lbDocumento.AutoSize = True
        lbDocumento.BackColor = System.Drawing.Color.Transparent
        lbDocumento.Location = New System.Drawing.Point(256, 19)
        lbDocumento.Name = "lbDocumento"
        lbDocumento.NTSDbField = ""
        lbDocumento.Size = New System.Drawing.Size(61, 13)
        lbDocumento.TabIndex = 80
        lbDocumento.Text = "Documento"
        lbDocumento.Tooltip = ""
        lbDocumento.UseMnemonic = False
        '
        'edEt_speincv
        '
        edEt_speincv.Cursor = System.Windows.Forms.Cursors.Default
        edEt_speincv.Enabled = False
        edEt_speincv.Location = New System.Drawing.Point(81, 59)
        edEt_speincv.Name = "edEt_speincv"
        edEt_speincv.NTSDbField = ""
        edEt_speincv.NTSFormat = "0"
        edEt_speincv.NTSForzaVisZoom = False
        edEt_speincv.NTSOldValue = ""
        edEt_speincv.Properties.Appearance.BackColor = System.Drawing.Color.White
        edEt_speincv.Properties.Appearance.Options.UseBackColor = True
        edEt_speincv.Properties.Appearance.Options.UseTextOptions = True
        edEt_speincv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edEt_speincv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edEt_speincv.Properties.AppearanceDisabled.Options.UseForeColor = True
        edEt_speincv.Properties.AutoHeight = False
        edEt_speincv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        edEt_speincv.Properties.MaxLength = 65536
        edEt_speincv.RightToLeft = System.Windows.Forms.RightToLeft.No
        edEt_speincv.Size = New System.Drawing.Size(77, 20)
        edEt_speincv.TabIndex = 64
        '
        'edEt_totomagv
        '
        edEt_totomagv.Cursor = System.Windows.Forms.Cursors.Default
        edEt_totomagv.Enabled = False
        edEt_totomagv.Location = New System.Drawing.Point(328, 41)
        edEt_totomagv.Name = "edEt_totomagv"
        edEt_totomagv.NTSDbField = ""
        edEt_totomagv.NTSFormat = "0"
        edEt_totomagv.NTSForzaVisZoom = False
        edEt_totomagv.NTSOldValue = ""
        edEt_totomagv.Properties.Appearance.BackColor = System.Drawing.Color.White
        edEt_totomagv.Properties.Appearance.Options.UseBackColor = True
        edEt_totomagv.Properties.Appearance.Options.UseTextOptions = True
        edEt_totomagv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edEt_totomagv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edEt_totomagv.Properties.AppearanceDisabled.Options.UseForeColor = True
        edEt_totomagv.Properties.AutoHeight = False
        edEt_totomagv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        edEt_totomagv.Properties.MaxLength = 65536
        edEt_totomagv.RightToLeft = System.Windows.Forms.RightToLeft.No
        edEt_totomagv.Size = New System.Drawing.Size(77, 20)
        edEt_totomagv.TabIndex = 85
        '
        'edEt_speimbv
        '
        edEt_speimbv.Cursor = System.Windows.Forms.Cursors.Default
        edEt_speimbv.Location = New System.Drawing.Point(81, 38)
        edEt_speimbv.Name = "edEt_speimbv"
        edEt_speimbv.NTSDbField = ""
        edEt_speimbv.NTSFormat = "0"
        edEt_speimbv.NTSForzaVisZoom = False
        edEt_speimbv.NTSOldValue = ""
        edEt_speimbv.Properties.Appearance.BackColor = System.Drawing.Color.White
        edEt_speimbv.Properties.Appearance.Options.UseBackColor = True
        edEt_speimbv.Properties.Appearance.Options.UseTextOptions = True
        edEt_speimbv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edEt_speimbv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edEt_speimbv.Properties.AppearanceDisabled.Options.UseForeColor = True
        edEt_speimbv.Properties.AutoHeight = False
        edEt_speimbv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        edEt_speimbv.Properties.MaxLength = 65536
        edEt_speimbv.RightToLeft = System.Windows.Forms.RightToLeft.No
        edEt_speimbv.Size = New System.Drawing.Size(77, 20)
        edEt_speimbv.TabIndex = 61
        '
        'edEt_totdocv
        '
        edEt_totdocv.Cursor = System.Windows.Forms.Cursors.Default
        edEt_totdocv.Enabled = False
        edEt_totdocv.Location = New System.Drawing.Point(328, 16)
        edEt_totdocv.Name = "edEt_totdocv"
        edEt_totdocv.NTSDbField = ""
        edEt_totdocv.NTSFormat = "0"
        edEt_totdocv.NTSForzaVisZoom = False
        edEt_totdocv.NTSOldValue = ""
        edEt_totdocv.Properties.Appearance.BackColor = System.Drawing.Color.White
        edEt_totdocv.Properties.Appearance.Options.UseBackColor = True
        edEt_totdocv.Properties.Appearance.Options.UseTextOptions = True
        edEt_totdocv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edEt_totdocv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edEt_totdocv.Properties.AppearanceDisabled.Options.UseForeColor = True
        edEt_totdocv.Properties.AutoHeight = False
        edEt_totdocv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        edEt_totdocv.Properties.MaxLength = 65536
        edEt_totdocv.RightToLeft = System.Windows.Forms.RightToLeft.No
        edEt_totdocv.Size = New System.Drawing.Size(77, 20)
        edEt_totdocv.TabIndex = 82
        '
        'edTotIva
        '
        edTotIva.Cursor = System.Windows.Forms.Cursors.Default
        edTotIva.Enabled = False
        edTotIva.Location = New System.Drawing.Point(163, 180)
        edTotIva.Name = "edTotIva"
        edTotIva.NTSDbField = ""
        edTotIva.NTSFormat = "0"
        edTotIva.NTSForzaVisZoom = False
        edTotIva.NTSOldValue = ""
        edTotIva.Properties.Appearance.BackColor = System.Drawing.Color.White
        edTotIva.Properties.Appearance.Options.UseBackColor = True
        edTotIva.Properties.Appearance.Options.UseTextOptions = True
        edTotIva.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edTotIva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edTotIva.Properties.AppearanceDisabled.Options.UseForeColor = True
        edTotIva.Properties.AutoHeight = False
        edTotIva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        edTotIva.Properties.MaxLength = 65536
        edTotIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        edTotIva.Size = New System.Drawing.Size(77, 20)
        edTotIva.TabIndex = 78
        '
        'lbImposta
        '
        lbImposta.AutoSize = True
        lbImposta.BackColor = System.Drawing.Color.Transparent
        lbImposta.Location = New System.Drawing.Point(9, 183)
        lbImposta.Name = "lbImposta"
        lbImposta.NTSDbField = ""
        lbImposta.Size = New System.Drawing.Size(46, 13)
        lbImposta.TabIndex = 77
        lbImposta.Text = "Imposta"
        lbImposta.Tooltip = ""
        lbImposta.UseMnemonic = False
        '
        'lbEur
        '
        lbEur.AutoSize = True
        lbEur.BackColor = System.Drawing.Color.Transparent
        lbEur.Location = New System.Drawing.Point(191, 0)
        lbEur.Name = "lbEur"
        lbEur.NTSDbField = ""
        lbEur.Size = New System.Drawing.Size(27, 13)
        lbEur.TabIndex = 56
        lbEur.Text = "EUR"
        lbEur.Tooltip = ""
        lbEur.UseMnemonic = False
        '
        'edTotImponib
        '
        edTotImponib.Cursor = System.Windows.Forms.Cursors.Default
        edTotImponib.Enabled = False
        edTotImponib.Location = New System.Drawing.Point(163, 158)
        edTotImponib.Name = "edTotImponib"
        edTotImponib.NTSDbField = ""
        edTotImponib.NTSFormat = "0"
        edTotImponib.NTSForzaVisZoom = False
        edTotImponib.NTSOldValue = ""
        edTotImponib.Properties.Appearance.BackColor = System.Drawing.Color.White
        edTotImponib.Properties.Appearance.Options.UseBackColor = True
        edTotImponib.Properties.Appearance.Options.UseTextOptions = True
        edTotImponib.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edTotImponib.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edTotImponib.Properties.AppearanceDisabled.Options.UseForeColor = True
        edTotImponib.Properties.AutoHeight = False
        edTotImponib.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        edTotImponib.Properties.MaxLength = 65536
        edTotImponib.RightToLeft = System.Windows.Forms.RightToLeft.No
        edTotImponib.Size = New System.Drawing.Size(77, 20)
        edTotImponib.TabIndex = 75
        '
        'edTotIvav
        '
        edTotIvav.Cursor = System.Windows.Forms.Cursors.Default
        edTotIvav.Enabled = False
        edTotIvav.Location = New System.Drawing.Point(81, 180)
        edTotIvav.Name = "edTotIvav"
        edTotIvav.NTSDbField = ""
        edTotIvav.NTSFormat = "0"
        edTotIvav.NTSForzaVisZoom = False
        edTotIvav.NTSOldValue = ""
        edTotIvav.Properties.Appearance.BackColor = System.Drawing.Color.White
        edTotIvav.Properties.Appearance.Options.UseBackColor = True
        edTotIvav.Properties.Appearance.Options.UseTextOptions = True
        edTotIvav.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edTotIvav.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edTotIvav.Properties.AppearanceDisabled.Options.UseForeColor = True
        edTotIvav.Properties.AutoHeight = False
        edTotIvav.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        edTotIvav.Properties.MaxLength = 65536
        edTotIvav.RightToLeft = System.Windows.Forms.RightToLeft.No
        edTotIvav.Size = New System.Drawing.Size(77, 20)
        edTotIvav.TabIndex = 79
        '
        'edTotImponibv
        '
        edTotImponibv.Cursor = System.Windows.Forms.Cursors.Default
        edTotImponibv.Enabled = False
        edTotImponibv.Location = New System.Drawing.Point(81, 158)
        edTotImponibv.Name = "edTotImponibv"
        edTotImponibv.NTSDbField = ""
        edTotImponibv.NTSFormat = "0"
        edTotImponibv.NTSForzaVisZoom = False
        edTotImponibv.NTSOldValue = ""
        edTotImponibv.Properties.Appearance.BackColor = System.Drawing.Color.White
        edTotImponibv.Properties.Appearance.Options.UseBackColor = True
        edTotImponibv.Properties.Appearance.Options.UseTextOptions = True
        edTotImponibv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edTotImponibv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edTotImponibv.Properties.AppearanceDisabled.Options.UseForeColor = True
        edTotImponibv.Properties.AutoHeight = False
        edTotImponibv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        edTotImponibv.Properties.MaxLength = 65536
        edTotImponibv.RightToLeft = System.Windows.Forms.RightToLeft.No
        edTotImponibv.Size = New System.Drawing.Size(77, 20)
        edTotImponibv.TabIndex = 76
        '
        'lbImponibile
        '
        lbImponibile.AutoSize = True
        lbImponibile.BackColor = System.Drawing.Color.Transparent
        lbImponibile.Location = New System.Drawing.Point(9, 161)
        lbImponibile.Name = "lbImponibile"
        lbImponibile.NTSDbField = ""
        lbImponibile.Size = New System.Drawing.Size(55, 13)
        lbImponibile.TabIndex = 74
        lbImponibile.Text = "Imponibile"
        lbImponibile.Tooltip = ""
        lbImponibile.UseMnemonic = False
        '
        'lbSpese
        '
        lbSpese.AutoSize = True
        lbSpese.BackColor = System.Drawing.Color.Transparent
        lbSpese.Location = New System.Drawing.Point(9, 139)
        lbSpese.Name = "lbSpese"
        lbSpese.NTSDbField = ""
        lbSpese.Size = New System.Drawing.Size(68, 13)
        lbSpese.TabIndex = 71
        lbSpese.Text = "Totale spese"
        lbSpese.Tooltip = ""
        lbSpese.UseMnemonic = False
        '
        'edTotSpese
        '
        edTotSpese.Cursor = System.Windows.Forms.Cursors.Default
        edTotSpese.Enabled = False
        edTotSpese.Location = New System.Drawing.Point(163, 136)
        edTotSpese.Name = "edTotSpese"
        edTotSpese.NTSDbField = ""
        edTotSpese.NTSFormat = "0"
        edTotSpese.NTSForzaVisZoom = False
        edTotSpese.NTSOldValue = ""
        edTotSpese.Properties.Appearance.BackColor = System.Drawing.Color.White
        edTotSpese.Properties.Appearance.Options.UseBackColor = True
        edTotSpese.Properties.Appearance.Options.UseTextOptions = True
        edTotSpese.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edTotSpese.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edTotSpese.Properties.AppearanceDisabled.Options.UseForeColor = True
        edTotSpese.Properties.AutoHeight = False
        edTotSpese.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        edTotSpese.Properties.MaxLength = 65536
        edTotSpese.RightToLeft = System.Windows.Forms.RightToLeft.No
        edTotSpese.Size = New System.Drawing.Size(77, 20)
        edTotSpese.TabIndex = 72
        '
        'edTotSpesev
        '
        edTotSpesev.Cursor = System.Windows.Forms.Cursors.Default
        edTotSpesev.Enabled = False
        edTotSpesev.Location = New System.Drawing.Point(81, 136)
        edTotSpesev.Name = "edTotSpesev"
        edTotSpesev.NTSDbField = ""
        edTotSpesev.NTSFormat = "0"
        edTotSpesev.NTSForzaVisZoom = False
        edTotSpesev.NTSOldValue = ""
        edTotSpesev.Properties.Appearance.BackColor = System.Drawing.Color.White
        edTotSpesev.Properties.Appearance.Options.UseBackColor = True
        edTotSpesev.Properties.Appearance.Options.UseTextOptions = True
        edTotSpesev.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edTotSpesev.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edTotSpesev.Properties.AppearanceDisabled.Options.UseForeColor = True
        edTotSpesev.Properties.AutoHeight = False
        edTotSpesev.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        edTotSpesev.Properties.MaxLength = 65536
        edTotSpesev.RightToLeft = System.Windows.Forms.RightToLeft.No
        edTotSpesev.Size = New System.Drawing.Size(77, 20)
        edTotSpesev.TabIndex = 73
        '
        'pnPiedeTrasporto
        '
        pnPiedeTrasporto.AllowDrop = True
        pnPiedeTrasporto.Appearance.BackColor = System.Drawing.Color.Transparent
        pnPiedeTrasporto.Appearance.Options.UseBackColor = True
        pnPiedeTrasporto.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        pnPiedeTrasporto.Controls.Add(fmPa)
        pnPiedeTrasporto.Controls.Add(lbXx_vettor)
        pnPiedeTrasporto.Controls.Add(fmProvvigioni)
        pnPiedeTrasporto.Controls.Add(lbEt_vettor)
        pnPiedeTrasporto.Controls.Add(edEt_vettor)
        pnPiedeTrasporto.Controls.Add(lbXx_totquant)
        pnPiedeTrasporto.Controls.Add(edEt_caustra)
        pnPiedeTrasporto.Controls.Add(lbEt_acuradi)
        pnPiedeTrasporto.Controls.Add(lbEt_caustra)
        pnPiedeTrasporto.Controls.Add(edEt_aspetto)
        pnPiedeTrasporto.Controls.Add(lbXx_caustra)
        pnPiedeTrasporto.Controls.Add(edEt_pesonetto)
        pnPiedeTrasporto.Controls.Add(lbEt_codaspe)
        pnPiedeTrasporto.Controls.Add(lbPesoNettoLordo)
        pnPiedeTrasporto.Controls.Add(edEt_codaspe)
        pnPiedeTrasporto.Controls.Add(edEt_peso)
        pnPiedeTrasporto.Controls.Add(lbEt_coddest2)
        pnPiedeTrasporto.Controls.Add(edEt_totcoll)
        pnPiedeTrasporto.Controls.Add(edEt_coddest2)
        pnPiedeTrasporto.Controls.Add(lbEt_totcoll)
        pnPiedeTrasporto.Controls.Add(lbXx_coddest2)
        pnPiedeTrasporto.Controls.Add(lbXx_porto)
        pnPiedeTrasporto.Controls.Add(lbEt_vettor2)
        pnPiedeTrasporto.Controls.Add(edEt_porto)
        pnPiedeTrasporto.Controls.Add(edEt_vettor2)
        pnPiedeTrasporto.Controls.Add(lbEt_porto)
        pnPiedeTrasporto.Controls.Add(lbXx_vettor2)
        pnPiedeTrasporto.Controls.Add(cbEt_acuradi)
        pnPiedeTrasporto.Cursor = System.Windows.Forms.Cursors.Default
        pnPiedeTrasporto.Location = New System.Drawing.Point(0, 0)
        pnPiedeTrasporto.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        pnPiedeTrasporto.LookAndFeel.UseDefaultLookAndFeel = False
        pnPiedeTrasporto.Name = "pnPiedeTrasporto"
        pnPiedeTrasporto.NTSActiveTrasparency = True
        pnPiedeTrasporto.Size = New System.Drawing.Size(570, 276)
        pnPiedeTrasporto.TabIndex = 87
        pnPiedeTrasporto.Text = "NtsPanel2"
        '
        'fmPa
        '
        fmPa.AllowDrop = True
        fmPa.Appearance.BackColor = System.Drawing.Color.Transparent
        fmPa.Appearance.Options.UseBackColor = True
        fmPa.Controls.Add(edEt_riferimpa)
        fmPa.Controls.Add(lbEt_riferimpa)
        fmPa.Controls.Add(edEt_cig)
        fmPa.Controls.Add(edEt_cup)
        fmPa.Controls.Add(lbEt_cig)
        fmPa.Controls.Add(lbEt_cup)
        fmPa.Cursor = System.Windows.Forms.Cursors.Default
        fmPa.Location = New System.Drawing.Point(246, 179)
        fmPa.Name = "fmPa"
        fmPa.Size = New System.Drawing.Size(279, 91)
        fmPa.TabIndex = 141
        fmPa.Text = "Pubblica amministrazione"
        '
        'edEt_riferimpa
        '
        edEt_riferimpa.Cursor = System.Windows.Forms.Cursors.Default
        edEt_riferimpa.Location = New System.Drawing.Point(111, 66)
        edEt_riferimpa.Name = "edEt_riferimpa"
        edEt_riferimpa.NTSDbField = ""
        edEt_riferimpa.NTSForzaVisZoom = False
        edEt_riferimpa.NTSOldValue = ""
        edEt_riferimpa.Properties.Appearance.BackColor = System.Drawing.Color.White
        edEt_riferimpa.Properties.Appearance.Options.UseBackColor = True
        edEt_riferimpa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edEt_riferimpa.Properties.AppearanceDisabled.Options.UseForeColor = True
        edEt_riferimpa.Properties.AutoHeight = False
        edEt_riferimpa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        edEt_riferimpa.Properties.MaxLength = 65536
        edEt_riferimpa.RightToLeft = System.Windows.Forms.RightToLeft.No
        edEt_riferimpa.Size = New System.Drawing.Size(159, 20)
        edEt_riferimpa.TabIndex = 52
        '
        'lbEt_riferimpa
        '
        lbEt_riferimpa.AutoSize = True
        lbEt_riferimpa.BackColor = System.Drawing.Color.Transparent
        lbEt_riferimpa.Location = New System.Drawing.Point(7, 69)
        lbEt_riferimpa.Name = "lbEt_riferimpa"
        lbEt_riferimpa.NTSDbField = ""
        lbEt_riferimpa.Size = New System.Drawing.Size(95, 13)
        lbEt_riferimpa.TabIndex = 51
        lbEt_riferimpa.Text = "Riferimento ordine"
        lbEt_riferimpa.Tooltip = ""
        lbEt_riferimpa.UseMnemonic = False
        '
        'edEt_cig
        '
        edEt_cig.Cursor = System.Windows.Forms.Cursors.Default
        edEt_cig.Location = New System.Drawing.Point(111, 44)
        edEt_cig.Name = "edEt_cig"
        edEt_cig.NTSDbField = ""
        edEt_cig.NTSForzaVisZoom = False
        edEt_cig.NTSOldValue = ""
        edEt_cig.Properties.Appearance.BackColor = System.Drawing.Color.White
        edEt_cig.Properties.Appearance.Options.UseBackColor = True
        edEt_cig.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edEt_cig.Properties.AppearanceDisabled.Options.UseForeColor = True
        edEt_cig.Properties.AutoHeight = False
        edEt_cig.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        edEt_cig.Properties.MaxLength = 65536
        edEt_cig.RightToLeft = System.Windows.Forms.RightToLeft.No
        edEt_cig.Size = New System.Drawing.Size(159, 20)
        edEt_cig.TabIndex = 50
        '
        'edEt_cup
        '
        edEt_cup.Cursor = System.Windows.Forms.Cursors.Default
        edEt_cup.Location = New System.Drawing.Point(111, 22)
        edEt_cup.Name = "edEt_cup"
        edEt_cup.NTSDbField = ""
        edEt_cup.NTSForzaVisZoom = False
        edEt_cup.NTSOldValue = ""
        edEt_cup.Properties.Appearance.BackColor = System.Drawing.Color.White
        edEt_cup.Properties.Appearance.Options.UseBackColor = True
        edEt_cup.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edEt_cup.Properties.AppearanceDisabled.Options.UseForeColor = True
        edEt_cup.Properties.AutoHeight = False
        edEt_cup.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        edEt_cup.Properties.MaxLength = 65536
        edEt_cup.RightToLeft = System.Windows.Forms.RightToLeft.No
        edEt_cup.Size = New System.Drawing.Size(159, 20)
        edEt_cup.TabIndex = 49
        '
        'lbEt_cig
        '
        lbEt_cig.BackColor = System.Drawing.Color.Transparent
        lbEt_cig.Location = New System.Drawing.Point(7, 47)
        lbEt_cig.Name = "lbEt_cig"
        lbEt_cig.NTSDbField = ""
    End Sub

#End Region

End Class
