Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports SytaVan.CLS_STAMPA_GDI
Imports System.Data.SqlClient
Imports System.Math
Imports SytaVan.CLS_DOCUMENTO_BASE
Imports SytaVan.CLS_SCHEDADOC
Imports SytaVan.CLS_ORDINE
Imports SytaVan.CLS_VENDORD
Imports SytaVan.CLS_FORNFAX
Imports SytaVan.CLS_FROM_CRM
Imports SytaVan.FCR__MAIL
Imports SytaVan.CLS_ADOCOL
Imports SytaVan.CLS_QUOTARIGHE
Imports SytaVan.CLS_QUOTARIGHEEXP
Imports SytaVan.CLS__INV
Imports SytaVan.CLS_PIANI
Imports SytaVan.CLS_RIFIUTI

Partial Class FRMORGSOR
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart5()

        '
        'edEt_speincv
        '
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
        'lbImposta
        '
        Me.lbImposta.AutoSize = True
        Me.lbImposta.BackColor = System.Drawing.Color.Transparent
        Me.lbImposta.Location = New System.Drawing.Point(6, 194)
        Me.lbImposta.Name = "lbImposta"
        Me.lbImposta.NTSDbField = ""
        Me.lbImposta.Size = New System.Drawing.Size(46, 13)
        Me.lbImposta.TabIndex = 77
        Me.lbImposta.Text = "Imposta"
        Me.lbImposta.Tooltip = ""
        Me.lbImposta.UseMnemonic = False
        '
        'edEt_bolliv
        '
        Me.edEt_bolliv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_bolliv.EditValue = "0"
        Me.edEt_bolliv.Enabled = False
        Me.edEt_bolliv.Location = New System.Drawing.Point(77, 98)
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
        'edTotImponib
        '
        Me.edTotImponib.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotImponib.EditValue = "0"
        Me.edTotImponib.Enabled = False
        Me.edTotImponib.Location = New System.Drawing.Point(159, 169)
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
        'edEt_totomagv
        '
        Me.edEt_totomagv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totomagv.EditValue = "0"
        Me.edEt_totomagv.Enabled = False
        Me.edEt_totomagv.Location = New System.Drawing.Point(77, 235)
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
        'lbImponibile
        '
        Me.lbImponibile.AutoSize = True
        Me.lbImponibile.BackColor = System.Drawing.Color.Transparent
        Me.lbImponibile.Location = New System.Drawing.Point(6, 172)
        Me.lbImponibile.Name = "lbImponibile"
        Me.lbImponibile.NTSDbField = ""
        Me.lbImponibile.Size = New System.Drawing.Size(55, 13)
        Me.lbImponibile.TabIndex = 74
        Me.lbImponibile.Text = "Imponibile"
        Me.lbImponibile.Tooltip = ""
        Me.lbImponibile.UseMnemonic = False
        '
        'edEt_totmercev
        '
        Me.edEt_totmercev.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totmercev.EditValue = "0"
        Me.edEt_totmercev.Enabled = False
        Me.edEt_totmercev.Location = New System.Drawing.Point(77, 125)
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
        'edTotSpese
        '
        Me.edTotSpese.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotSpese.EditValue = "0"
        Me.edTotSpese.Enabled = False
        Me.edTotSpese.Location = New System.Drawing.Point(159, 147)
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
        'edTotSpesev
        '
        Me.edTotSpesev.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotSpesev.EditValue = "0"
        Me.edTotSpesev.Enabled = False
        Me.edTotSpesev.Location = New System.Drawing.Point(77, 147)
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
        'lbSpese
        '
        Me.lbSpese.AutoSize = True
        Me.lbSpese.BackColor = System.Drawing.Color.Transparent
        Me.lbSpese.Location = New System.Drawing.Point(6, 150)
        Me.lbSpese.Name = "lbSpese"
        Me.lbSpese.NTSDbField = ""
        Me.lbSpese.Size = New System.Drawing.Size(36, 13)
        Me.lbSpese.TabIndex = 71
        Me.lbSpese.Text = "Spese"
        Me.lbSpese.Tooltip = ""
        Me.lbSpese.UseMnemonic = False
        '
        'edTotImponibv
        '
        Me.edTotImponibv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotImponibv.EditValue = "0"
        Me.edTotImponibv.Enabled = False
        Me.edTotImponibv.Location = New System.Drawing.Point(77, 169)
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
        'edEt_totmerce
        '
        Me.edEt_totmerce.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totmerce.EditValue = "0"
        Me.edEt_totmerce.Enabled = False
        Me.edEt_totmerce.Location = New System.Drawing.Point(159, 125)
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
        'edEt_totdocv
        '
        Me.edEt_totdocv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totdocv.EditValue = "0"
        Me.edEt_totdocv.Enabled = False
        Me.edEt_totdocv.Location = New System.Drawing.Point(77, 213)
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
        'lbNetto
        '
        Me.lbNetto.AutoSize = True
        Me.lbNetto.BackColor = System.Drawing.Color.Transparent
        Me.lbNetto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNetto.Location = New System.Drawing.Point(6, 128)
        Me.lbNetto.Name = "lbNetto"
        Me.lbNetto.NTSDbField = ""
        Me.lbNetto.Size = New System.Drawing.Size(38, 13)
        Me.lbNetto.TabIndex = 68
        Me.lbNetto.Text = "Netto"
        Me.lbNetto.Tooltip = ""
        Me.lbNetto.UseMnemonic = False
        '
        'edTotIvav
        '
        Me.edTotIvav.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotIvav.EditValue = "0"
        Me.edTotIvav.Enabled = False
        Me.edTotIvav.Location = New System.Drawing.Point(77, 191)
        Me.edTotIvav.Name = "edTotIvav"
        Me.edTotIvav.NTSDbField = ""
        Me.edTotIvav.NTSFormat = "0"
        Me.edTotIvav.NTSForzaVisZoom = False
        Me.edTotIvav.NTSOldValue = ""
        Me.edTotIvav.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTotIvav.Properties.Appearance.Options.UseBackColor = True
        Me.edTotIvav.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotIvav.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotIvav.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotIvav.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotIvav.Properties.AutoHeight = False
        Me.edTotIvav.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotIvav.Properties.MaxLength = 65536
        Me.edTotIvav.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotIvav.Size = New System.Drawing.Size(77, 20)
        Me.edTotIvav.TabIndex = 79
        '
        'edEt_bolli
        '
        Me.edEt_bolli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_bolli.EditValue = "0"
        Me.edEt_bolli.Enabled = False
        Me.edEt_bolli.Location = New System.Drawing.Point(159, 98)
        Me.edEt_bolli.Name = "edEt_bolli"
        Me.edEt_bolli.NTSDbField = ""
        Me.edEt_bolli.NTSFormat = "0"
        Me.edEt_bolli.NTSForzaVisZoom = False
        Me.edEt_bolli.NTSOldValue = ""
        Me.edEt_bolli.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_bolli.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_bolli.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_bolli.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_bolli.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_bolli.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_bolli.Properties.AutoHeight = False
        Me.edEt_bolli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_bolli.Properties.MaxLength = 65536
        Me.edEt_bolli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_bolli.Size = New System.Drawing.Size(77, 20)
        Me.edEt_bolli.TabIndex = 66
        '
        'lbBolli
        '
        Me.lbBolli.AutoSize = True
        Me.lbBolli.BackColor = System.Drawing.Color.Transparent
        Me.lbBolli.Location = New System.Drawing.Point(6, 101)
        Me.lbBolli.Name = "lbBolli"
        Me.lbBolli.NTSDbField = ""
        Me.lbBolli.Size = New System.Drawing.Size(25, 13)
        Me.lbBolli.TabIndex = 65
        Me.lbBolli.Text = "Bolli"
        Me.lbBolli.Tooltip = ""
        Me.lbBolli.UseMnemonic = False
        '
        'edEt_speinc
        '
        Me.edEt_speinc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speinc.EditValue = "0"
        Me.edEt_speinc.Enabled = False
        Me.edEt_speinc.Location = New System.Drawing.Point(159, 76)
        Me.edEt_speinc.Name = "edEt_speinc"
        Me.edEt_speinc.NTSDbField = ""
        Me.edEt_speinc.NTSFormat = "0"
        Me.edEt_speinc.NTSForzaVisZoom = False
        Me.edEt_speinc.NTSOldValue = ""
        Me.edEt_speinc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speinc.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speinc.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speinc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speinc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speinc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speinc.Properties.AutoHeight = False
        Me.edEt_speinc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speinc.Properties.MaxLength = 65536
        Me.edEt_speinc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speinc.Size = New System.Drawing.Size(77, 20)
        Me.edEt_speinc.TabIndex = 63
        '
        'lbIncasso
        '
        Me.lbIncasso.AutoSize = True
        Me.lbIncasso.BackColor = System.Drawing.Color.Transparent
        Me.lbIncasso.Location = New System.Drawing.Point(5, 78)
        Me.lbIncasso.Name = "lbIncasso"
        Me.lbIncasso.NTSDbField = ""
        Me.lbIncasso.Size = New System.Drawing.Size(44, 13)
        Me.lbIncasso.TabIndex = 62
        Me.lbIncasso.Text = "Incasso"
        Me.lbIncasso.Tooltip = ""
        Me.lbIncasso.UseMnemonic = False
        '
        'edEt_speimb
        '
        Me.edEt_speimb.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speimb.EditValue = "0"
        Me.edEt_speimb.Location = New System.Drawing.Point(159, 54)
        Me.edEt_speimb.Name = "edEt_speimb"
        Me.edEt_speimb.NTSDbField = ""
        Me.edEt_speimb.NTSFormat = "0"
        Me.edEt_speimb.NTSForzaVisZoom = False
        Me.edEt_speimb.NTSOldValue = ""
        Me.edEt_speimb.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speimb.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speimb.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speimb.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speimb.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speimb.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speimb.Properties.AutoHeight = False
        Me.edEt_speimb.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speimb.Properties.MaxLength = 65536
        Me.edEt_speimb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speimb.Size = New System.Drawing.Size(77, 20)
        Me.edEt_speimb.TabIndex = 60
        '
        'lbImballo
        '
        Me.lbImballo.AutoSize = True
        Me.lbImballo.BackColor = System.Drawing.Color.Transparent
        Me.lbImballo.Location = New System.Drawing.Point(5, 57)
        Me.lbImballo.Name = "lbImballo"
        Me.lbImballo.NTSDbField = ""
        Me.lbImballo.Size = New System.Drawing.Size(41, 13)
        Me.lbImballo.TabIndex = 59
        Me.lbImballo.Text = "Imballo"
        Me.lbImballo.Tooltip = ""
        Me.lbImballo.UseMnemonic = False
        '
        'lbEur
        '
        Me.lbEur.AutoSize = True
        Me.lbEur.BackColor = System.Drawing.Color.Transparent
        Me.lbEur.Location = New System.Drawing.Point(185, 19)
        Me.lbEur.Name = "lbEur"
        Me.lbEur.NTSDbField = ""
        Me.lbEur.Size = New System.Drawing.Size(27, 13)
        Me.lbEur.TabIndex = 56
        Me.lbEur.Text = "EUR"
        Me.lbEur.Tooltip = ""
        Me.lbEur.UseMnemonic = False
        '
        'edEt_speacc
        '
        Me.edEt_speacc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_speacc.EditValue = "0"
        Me.edEt_speacc.Location = New System.Drawing.Point(159, 32)
        Me.edEt_speacc.Name = "edEt_speacc"
        Me.edEt_speacc.NTSDbField = ""
        Me.edEt_speacc.NTSFormat = "0"
        Me.edEt_speacc.NTSForzaVisZoom = False
        Me.edEt_speacc.NTSOldValue = ""
        Me.edEt_speacc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_speacc.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_speacc.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_speacc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_speacc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_speacc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_speacc.Properties.AutoHeight = False
        Me.edEt_speacc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_speacc.Properties.MaxLength = 65536
        Me.edEt_speacc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_speacc.Size = New System.Drawing.Size(77, 20)
        Me.edEt_speacc.TabIndex = 55
        '
        'lbTrasporto
        '
        Me.lbTrasporto.AutoSize = True
        Me.lbTrasporto.BackColor = System.Drawing.Color.Transparent
        Me.lbTrasporto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTrasporto.Location = New System.Drawing.Point(5, 35)
        Me.lbTrasporto.Name = "lbTrasporto"
        Me.lbTrasporto.NTSDbField = ""
        Me.lbTrasporto.Size = New System.Drawing.Size(52, 13)
        Me.lbTrasporto.TabIndex = 54
        Me.lbTrasporto.Text = "Trasporto"
        Me.lbTrasporto.Tooltip = ""
        Me.lbTrasporto.UseMnemonic = False
        '
        'TabPage2
        '
        Me.TabPage2.AllowDrop = True
        Me.TabPage2.Controls.Add(Me.pnGriglia)
        Me.TabPage2.Controls.Add(Me.pnTCO)
        Me.TabPage2.Controls.Add(Me.pnCorpo)
        Me.TabPage2.Enable = True
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(738, 367)
        Me.TabPage2.Text = "&2 - Corpo"
        '
        'pnGriglia
        '
        Me.pnGriglia.AllowDrop = True
        Me.pnGriglia.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGriglia.Appearance.Options.UseBackColor = True
        Me.pnGriglia.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGriglia.Controls.Add(Me.grRighe)
        Me.pnGriglia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGriglia.Location = New System.Drawing.Point(0, 41)
        Me.pnGriglia.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnGriglia.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnGriglia.Name = "pnGriglia"
        Me.pnGriglia.NTSActiveTrasparency = True
        Me.pnGriglia.Size = New System.Drawing.Size(738, 251)
        Me.pnGriglia.TabIndex = 2
        '
        'grRighe
        '
        Me.grRighe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grRighe.EmbeddedNavigator.Name = ""
        Me.grRighe.Location = New System.Drawing.Point(0, 0)
        Me.grRighe.MainView = Me.grvRighe
        Me.grRighe.Name = "grRighe"
        Me.grRighe.Size = New System.Drawing.Size(738, 251)
        Me.grRighe.TabIndex = 1
        Me.grRighe.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRighe})
        '
        'grvRighe
        '
        Me.grvRighe.ActiveFilterEnabled = False
        Me.xxo_prznet.AppearanceCell.Options.UseBackColor = True
        Me.xxo_prznet.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_prznet.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_prznet.Caption = "Prezzo netto"
        Me.xxo_prznet.Enabled = False
        Me.xxo_prznet.FieldName = "xxo_prznet"
        Me.xxo_prznet.Name = "xxo_prznet"
        Me.xxo_prznet.NTSRepositoryComboBox = Nothing
        Me.xxo_prznet.NTSRepositoryItemCheck = Nothing
        Me.xxo_prznet.NTSRepositoryItemMemo = Nothing
        Me.xxo_prznet.NTSRepositoryItemText = Nothing
        Me.xxo_prznet.OptionsColumn.AllowEdit = False
        Me.xxo_prznet.OptionsColumn.ReadOnly = True
        Me.xxo_prznet.Visible = True
        Me.xxo_prznet.VisibleIndex = 45
        Me.grvRighe.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_sel, Me.ec_riga, Me.ec_matric, Me.ec_codart, Me.ec_descr, Me.ec_desint, Me.ec_unmis, Me.ec_colli, Me.ec_colpre, Me.ec_coleva, Me.ec_ump, Me.ec_quant, Me.xxo_qtadaass, Me.xxo_flevasass, Me.ec_quapre, Me.ec_quaeva, Me.ec_flevapre, Me.ec_flevas, Me.ec_preziva, Me.ec_prezvalc, Me.ec_prezzo, Me.ec_scont1, Me.ec_scont2, Me.ec_scont3, Me.ec_scont4, Me.ec_scont5, Me.ec_scont6, Me.ec_scontp, Me.ec_magaz, Me.xxo_magaz, Me.ec_datcons, Me.ec_confermato, Me.ec_rilasciato, Me.ec_aperto, Me.ec_ricimp, Me.ec_provv, Me.ec_vprovv, Me.ec_provv2, Me.ec_vprovv2, Me.ec_controp, Me.xxo_controp, Me.ec_codiva, Me.xxo_codiva, Me.ec_stasino, Me.ec_codcfam, Me.xxo_codcfam, Me.ec_commeca, Me.xxo_commeca, Me.ec_subcommeca, Me.xxo_lottox, Me.ec_codcena, Me.xxo_codcena, Me.ec_note, Me.ec_magaz2, Me.xxo_magaz2, Me.ec_valore, Me.ec_contocontr, Me.xxo_contocon, Me.ec_datconsor, Me.ec_codclie, Me.xxo_codclie, Me.ec_misura1, Me.ec_misura2, Me.ec_misura3, Me.xxo_codarfo, Me.ec_perqta, Me.ec_valoremm, Me.ec_flkit, Me.ec_ktriga, Me.ec_oatipo, Me.ec_oaanno, Me.ec_oaserie, Me.ec_oanum, Me.ec_oariga, Me.ec_oaqtadis, Me.ec_oacoldis, Me.ec_oavaldis, Me.ec_oasalcon, Me.ec_umprz, Me.ec_fase, Me.xxo_fase, Me.ec_codlavo, Me.xxo_codlavo, Me.ec_pmtaskid, Me.xxo_pmtaskid, Me.xxo_pmqtares, Me.xxo_pmqtarim, Me.xxo_pmvalres, Me.xxo_pmvalrim, Me.ec_pmsalcon, Me.xxo_pmqtadisda, Me.xxo_pmvaldisda, Me.xxo_darave, Me.ec_ubicaz, Me.xxo_codtagl, Me.ec_flprznet, Me.ec_oqtipo, Me.ec_oqanno, Me.ec_oqserie, Me.ec_oqnum, Me.ec_oqvers, Me.ec_oqriga, Me.ec_oqsalcon, Me.ec_codtpro, Me.xxo_codtpro, Me.ec_datini, Me.ec_datfin, Me.ec_coddivi, Me.xxo_coddivi, Me.xxo_codalt, Me.ec_flprzmod, Me.ec_flsc1mod, Me.ec_flsc2mod, Me.ec_flsc3mod, Me.ec_flsc4mod, Me.ec_flsc5mod, Me.ec_flsc6mod, Me.ec_flprov1mod, Me.ec_flprov2mod, Me.ec_codrepr1, Me.ec_codrepr2, Me.ec_codrepr3, Me.ec_codrepr4, Me.ec_codrepr5, Me.ec_codrepr6, Me.ec_codrepr1out, Me.ec_codrepr2out, Me.ec_codrepr3out, Me.ec_codrepr4out, Me.ec_codrepr5out, Me.ec_codrepr6out, Me.ec_tiporiga, Me.ec_scpercdiff, Me.ec_prov1percdiff, Me.ec_prov2percdiff, Me.xxo_valoreiva, Me.xxo_percricarico, Me.xxo_percmargine, Me.xxo_marginevalore, Me.xxo_prznet})
        Me.grvRighe.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvRighe.Enabled = True
        Me.grvRighe.GridControl = Me.grRighe
        Me.grvRighe.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvRighe.MinRowHeight = 14
        Me.grvRighe.Name = "grvRighe"
        Me.grvRighe.NTSAllowDelete = True
        Me.grvRighe.NTSAllowInsert = True
        Me.grvRighe.NTSAllowUpdate = True
        Me.grvRighe.NTSMenuContext = Nothing
        Me.grvRighe.OptionsCustomization.AllowRowSizing = True
        Me.grvRighe.OptionsFilter.AllowFilterEditor = False
        Me.grvRighe.OptionsNavigation.EnterMoveNextColumn = True
    End Sub

End Class
