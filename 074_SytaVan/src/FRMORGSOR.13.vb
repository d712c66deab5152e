Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Math
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports SytaVan.BNXXFILT.FRMXXFILT
Imports SytaVan.BEVECOPA.MTVETTOP
Imports SytaVan.BEORGNNO.MTORGNNO
Imports SytaVan.BNXXFILT.CLXXFILT
Imports SytaVan.BELBMENU.MTREPORT
Imports SytaVan.BEMGDOCU.MT04DRVT
Imports SytaVan.BEMGDOCU.MTMAGTRA
Partial Public Class FRMORGSOR
    Inherits FRM__CHIL


#Region " Windows Form Designer generated code "
    Private Sub InitializeComponentPart12()
        '
        'lbXx_commeca
        '
        Me.lbXx_commeca.Name = "lbXx_commeca"
        Me.lbXx_commeca.NTSDbField = ""
        Me.lbXx_commeca.Size = New System.Drawing.Size(140, 20)
        Me.lbXx_commeca.TabIndex = 55
        Me.lbXx_commeca.Tooltip = ""
        Me.lbXx_commeca.UseMnemonic = False
        '
        'lbXx_codcena
        '
        Me.lbXx_codcena.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_codcena.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcena.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcena.Location = New System.Drawing.Point(143, 43)
        Me.lbXx_codcena.Name = "lbXx_codcena"
        Me.lbXx_codcena.NTSDbField = ""
        Me.lbXx_codcena.Size = New System.Drawing.Size(212, 20)
        Me.lbXx_codcena.TabIndex = 53
        Me.lbXx_codcena.Tooltip = ""
        Me.lbXx_codcena.UseMnemonic = False
        '
        'edEt_codcena
        '
        Me.edEt_codcena.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codcena.EditValue = "0"
        Me.edEt_codcena.Location = New System.Drawing.Point(88, 43)
        Me.edEt_codcena.Name = "edEt_codcena"
        Me.edEt_codcena.NTSDbField = ""
        Me.edEt_codcena.NTSFormat = "0"
        Me.edEt_codcena.NTSForzaVisZoom = False
        Me.edEt_codcena.NTSOldValue = ""
        Me.edEt_codcena.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codcena.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codcena.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codcena.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codcena.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codcena.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codcena.Properties.AutoHeight = False
        Me.edEt_codcena.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codcena.Properties.MaxLength = 65536
        Me.edEt_codcena.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codcena.Size = New System.Drawing.Size(52, 20)
        Me.edEt_codcena.TabIndex = 51
        '
        'edEt_commeca
        '
        Me.edEt_commeca.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_commeca.EditValue = "0"
        Me.edEt_commeca.Location = New System.Drawing.Point(88, 21)
        Me.edEt_commeca.Name = "edEt_commeca"
        Me.edEt_commeca.NTSDbField = ""
        Me.edEt_commeca.NTSFormat = "0"
        Me.edEt_commeca.NTSForzaVisZoom = False
        Me.edEt_commeca.NTSOldValue = ""
        Me.edEt_commeca.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_commeca.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_commeca.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_commeca.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_commeca.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_commeca.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_commeca.Properties.AutoHeight = False
        Me.edEt_commeca.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_commeca.Properties.MaxLength = 65536
        Me.edEt_commeca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_commeca.Size = New System.Drawing.Size(83, 20)
        Me.edEt_commeca.TabIndex = 47
        '
        'lbEt_codcena
        '
        Me.lbEt_codcena.AutoSize = True
        Me.lbEt_codcena.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codcena.Location = New System.Drawing.Point(6, 46)
        Me.lbEt_codcena.Name = "lbEt_codcena"
        Me.lbEt_codcena.NTSDbField = ""
        Me.lbEt_codcena.Size = New System.Drawing.Size(40, 13)
        Me.lbEt_codcena.TabIndex = 7
        Me.lbEt_codcena.Text = "Centro"
        Me.lbEt_codcena.Tooltip = ""
        Me.lbEt_codcena.UseMnemonic = False
        '
        'lbEt_commeca
        '
        Me.lbEt_commeca.AutoSize = True
        Me.lbEt_commeca.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_commeca.Location = New System.Drawing.Point(4, 24)
        Me.lbEt_commeca.Name = "lbEt_commeca"
        Me.lbEt_commeca.NTSDbField = ""
        Me.lbEt_commeca.Size = New System.Drawing.Size(88, 13)
        Me.lbEt_commeca.TabIndex = 6
        Me.lbEt_commeca.Text = "Commessa/subc."
        Me.lbEt_commeca.Tooltip = ""
        Me.lbEt_commeca.UseMnemonic = False
        '
        'lbScontiTesta
        '
        Me.lbScontiTesta.AutoSize = True
        Me.lbScontiTesta.BackColor = System.Drawing.Color.Transparent
        Me.lbScontiTesta.Location = New System.Drawing.Point(184, 10)
        Me.lbScontiTesta.Name = "lbScontiTesta"
        Me.lbScontiTesta.NTSDbField = ""
        Me.lbScontiTesta.Size = New System.Drawing.Size(77, 13)
        Me.lbScontiTesta.TabIndex = 7
        Me.lbScontiTesta.Text = "Sconti generali"
        Me.lbScontiTesta.Tooltip = ""
        Me.lbScontiTesta.UseMnemonic = False
        '
        'edEt_datcons
        '
        Me.edEt_datcons.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_datcons.EditValue = "01/01/1900"
        Me.edEt_datcons.Location = New System.Drawing.Point(94, 73)
        Me.edEt_datcons.Name = "edEt_datcons"
        Me.edEt_datcons.NTSDbField = ""
        Me.edEt_datcons.NTSForzaVisZoom = False
        Me.edEt_datcons.NTSOldValue = ""
        Me.edEt_datcons.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_datcons.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_datcons.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_datcons.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_datcons.Properties.AutoHeight = False
        Me.edEt_datcons.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_datcons.Properties.MaxLength = 65536
        Me.edEt_datcons.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_datcons.Size = New System.Drawing.Size(85, 20)
        Me.edEt_datcons.TabIndex = 56
        '
        'fmBanca
        '
        Me.fmBanca.AllowDrop = True
        Me.fmBanca.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fmBanca.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmBanca.Appearance.Options.UseBackColor = True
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
        Me.fmBanca.Location = New System.Drawing.Point(5, 159)
        Me.fmBanca.Name = "fmBanca"
        Me.fmBanca.Size = New System.Drawing.Size(359, 90)
        Me.fmBanca.TabIndex = 6
        Me.fmBanca.Text = "Banca d'appoggio"
        '
        'lbXx_codbanc
        '
        Me.lbXx_codbanc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_codbanc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codbanc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codbanc.Location = New System.Drawing.Point(144, 66)
        Me.lbXx_codbanc.Name = "lbXx_codbanc"
        Me.lbXx_codbanc.NTSDbField = ""
        Me.lbXx_codbanc.Size = New System.Drawing.Size(210, 20)
        Me.lbXx_codbanc.TabIndex = 53
        Me.lbXx_codbanc.Tooltip = ""
        Me.lbXx_codbanc.UseMnemonic = False
        '
        'edEt_codbanc
        '
        Me.edEt_codbanc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codbanc.EditValue = "0"
        Me.edEt_codbanc.Location = New System.Drawing.Point(88, 66)
        Me.edEt_codbanc.Name = "edEt_codbanc"
        Me.edEt_codbanc.NTSDbField = ""
        Me.edEt_codbanc.NTSFormat = "0"
        Me.edEt_codbanc.NTSForzaVisZoom = False
        Me.edEt_codbanc.NTSOldValue = ""
        Me.edEt_codbanc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codbanc.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_codbanc.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_codbanc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codbanc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codbanc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_codbanc.Properties.AutoHeight = False
        Me.edEt_codbanc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codbanc.Properties.MaxLength = 65536
        Me.edEt_codbanc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codbanc.Size = New System.Drawing.Size(52, 20)
        Me.edEt_codbanc.TabIndex = 52
        '
        'lbEt_codbanc
        '
        Me.lbEt_codbanc.AutoSize = True
        Me.lbEt_codbanc.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codbanc.Location = New System.Drawing.Point(7, 69)
        Me.lbEt_codbanc.Name = "lbEt_codbanc"
        Me.lbEt_codbanc.NTSDbField = ""
        Me.lbEt_codbanc.Size = New System.Drawing.Size(55, 13)
        Me.lbEt_codbanc.TabIndex = 51
        Me.lbEt_codbanc.Text = "Ns. Banca"
        Me.lbEt_codbanc.Tooltip = ""
        Me.lbEt_codbanc.UseMnemonic = False
        '
        'edEt_banc2
        '
        Me.edEt_banc2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edEt_banc2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_banc2.EditValue = ""
        Me.edEt_banc2.Location = New System.Drawing.Point(144, 44)
        Me.edEt_banc2.Name = "edEt_banc2"
        Me.edEt_banc2.NTSDbField = ""
        Me.edEt_banc2.NTSForzaVisZoom = False
        Me.edEt_banc2.NTSOldValue = ""
        Me.edEt_banc2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_banc2.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_banc2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_banc2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_banc2.Properties.AutoHeight = False
        Me.edEt_banc2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_banc2.Properties.MaxLength = 65536
        Me.edEt_banc2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_banc2.Size = New System.Drawing.Size(210, 20)
        Me.edEt_banc2.TabIndex = 50
        '
        'edEt_banc1
        '
        Me.edEt_banc1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edEt_banc1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_banc1.EditValue = ""
        Me.edEt_banc1.Location = New System.Drawing.Point(144, 22)
        Me.edEt_banc1.Name = "edEt_banc1"
        Me.edEt_banc1.NTSDbField = ""
        Me.edEt_banc1.NTSForzaVisZoom = False
        Me.edEt_banc1.NTSOldValue = ""
        Me.edEt_banc1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_banc1.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_banc1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_banc1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_banc1.Properties.AutoHeight = False
        Me.edEt_banc1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_banc1.Properties.MaxLength = 65536
        Me.edEt_banc1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_banc1.Size = New System.Drawing.Size(210, 20)
        Me.edEt_banc1.TabIndex = 49
        '
        'edEt_cab
        '
        Me.edEt_cab.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_cab.EditValue = "0"
        Me.edEt_cab.Location = New System.Drawing.Point(88, 44)
        Me.edEt_cab.Name = "edEt_cab"
        Me.edEt_cab.NTSDbField = ""
        Me.edEt_cab.NTSFormat = "0"
        Me.edEt_cab.NTSForzaVisZoom = False
        Me.edEt_cab.NTSOldValue = ""
        Me.edEt_cab.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_cab.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_cab.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_cab.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_cab.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_cab.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_cab.Properties.AutoHeight = False
        Me.edEt_cab.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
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
        Me.edEt_abi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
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
        Me.lbEt_cab.Size = New System.Drawing.Size(26, 13)
        Me.lbEt_cab.TabIndex = 6
        Me.lbEt_cab.Text = "Cab"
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
        Me.lbEt_abi.Size = New System.Drawing.Size(22, 13)
        Me.lbEt_abi.TabIndex = 5
        Me.lbEt_abi.Text = "Abi"
        Me.lbEt_abi.Tooltip = ""
        Me.lbEt_abi.UseMnemonic = False
        '
        'lbEt_datapag
        '
        Me.lbEt_datapag.AutoSize = True
        Me.lbEt_datapag.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_datapag.Location = New System.Drawing.Point(184, 54)
        Me.lbEt_datapag.Name = "lbEt_datapag"
        Me.lbEt_datapag.NTSDbField = ""
        Me.lbEt_datapag.Size = New System.Drawing.Size(64, 13)
        Me.lbEt_datapag.TabIndex = 4
        Me.lbEt_datapag.Text = "Data 1 pag."
        Me.lbEt_datapag.Tooltip = ""
        Me.lbEt_datapag.UseMnemonic = False
        '
        'lbEt_scopag
        '
        Me.lbEt_scopag.AutoSize = True
        Me.lbEt_scopag.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_scopag.Location = New System.Drawing.Point(2, 54)
        Me.lbEt_scopag.Name = "lbEt_scopag"
        Me.lbEt_scopag.NTSDbField = ""
        Me.lbEt_scopag.Size = New System.Drawing.Size(79, 13)
        Me.lbEt_scopag.TabIndex = 3
        Me.lbEt_scopag.Text = "Sconto Pagam."
        Me.lbEt_scopag.Tooltip = ""
        Me.lbEt_scopag.UseMnemonic = False
        '
        'lbEt_codpaga
        '
        Me.lbEt_codpaga.AutoSize = True
        Me.lbEt_codpaga.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codpaga.Location = New System.Drawing.Point(2, 32)
        Me.lbEt_codpaga.Name = "lbEt_codpaga"
        Me.lbEt_codpaga.NTSDbField = ""
        Me.lbEt_codpaga.Size = New System.Drawing.Size(87, 13)
        Me.lbEt_codpaga.TabIndex = 2
        Me.lbEt_codpaga.Text = "Cod. Pagamento"
        Me.lbEt_codpaga.Tooltip = ""
        Me.lbEt_codpaga.UseMnemonic = False
        '
        'lbEt_listino
        '
        Me.lbEt_listino.AutoSize = True
        Me.lbEt_listino.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_listino.Location = New System.Drawing.Point(2, 10)
        Me.lbEt_listino.Name = "lbEt_listino"
        Me.lbEt_listino.NTSDbField = ""
        Me.lbEt_listino.Size = New System.Drawing.Size(37, 13)
        Me.lbEt_listino.TabIndex = 1
        Me.lbEt_listino.Text = "Listino"
        Me.lbEt_listino.Tooltip = ""
        Me.lbEt_listino.UseMnemonic = False
        '
        'pnTestataSx
        '
        Me.pnTestataSx.AllowDrop = True
        Me.pnTestataSx.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTestataSx.Appearance.Options.UseBackColor = True
        Me.pnTestataSx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTestataSx.Controls.Add(Me.lbXx_organig)
        Me.pnTestataSx.Controls.Add(Me.edEt_organig)
        Me.pnTestataSx.Controls.Add(Me.lbReferente)
        Me.pnTestataSx.Controls.Add(Me.lbXx_contfatt)
        Me.pnTestataSx.Controls.Add(Me.edEt_contfatt)
        Me.pnTestataSx.Controls.Add(Me.ckEt_flstam)
        Me.pnTestataSx.Controls.Add(Me.cbEt_blocco)
        Me.pnTestataSx.Controls.Add(Me.lbEt_contfatt)
        Me.pnTestataSx.Controls.Add(Me.lbXx_controp)
        Me.pnTestataSx.Controls.Add(Me.lbEt_controp)
        Me.pnTestataSx.Controls.Add(Me.edEt_controp)
        Me.pnTestataSx.Controls.Add(Me.lbXx_magimp)
        Me.pnTestataSx.Controls.Add(Me.lbXx_magaz2)
        Me.pnTestataSx.Controls.Add(Me.edEt_magimp)
        Me.pnTestataSx.Controls.Add(Me.edEt_magaz2)
        Me.pnTestataSx.Controls.Add(Me.lbEt_magimp)
        Me.pnTestataSx.Controls.Add(Me.lbEt_magaz2)
        Me.pnTestataSx.Controls.Add(Me.fmStato)
        Me.pnTestataSx.Controls.Add(Me.edEt_riferim)
        Me.pnTestataSx.Controls.Add(Me.lbXx_codese)
        Me.pnTestataSx.Controls.Add(Me.lbXx_magaz)
        Me.pnTestataSx.Controls.Add(Me.edEt_codese)
        Me.pnTestataSx.Controls.Add(Me.edEt_magaz)
        Me.pnTestataSx.Controls.Add(Me.lbXx_codagen)
        Me.pnTestataSx.Controls.Add(Me.lbXx_tipobf)
        Me.pnTestataSx.Controls.Add(Me.edEt_codagen)
        Me.pnTestataSx.Controls.Add(Me.edEt_tipobf)
        Me.pnTestataSx.Controls.Add(Me.lbEt_riferim)
        Me.pnTestataSx.Controls.Add(Me.lbEt_codese)
        Me.pnTestataSx.Controls.Add(Me.lbEt_magaz)
        Me.pnTestataSx.Controls.Add(Me.lbEt_codagen)
        Me.pnTestataSx.Controls.Add(Me.lbEt_tipobf)
        Me.pnTestataSx.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTestataSx.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnTestataSx.Location = New System.Drawing.Point(0, 0)
        Me.pnTestataSx.Name = "pnTestataSx"
        Me.pnTestataSx.NTSActiveTrasparency = True
        Me.pnTestataSx.Size = New System.Drawing.Size(367, 367)
        Me.pnTestataSx.TabIndex = 0
        '
        'lbXx_organig
        '
        Me.lbXx_organig.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_organig.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_organig.Location = New System.Drawing.Point(179, 201)
        Me.lbXx_organig.Name = "lbXx_organig"
        Me.lbXx_organig.NTSDbField = ""
        Me.lbXx_organig.Size = New System.Drawing.Size(179, 20)
        Me.lbXx_organig.TabIndex = 92
        Me.lbXx_organig.Tooltip = ""
        Me.lbXx_organig.UseMnemonic = False
        '
        'edEt_organig
        '
        Me.edEt_organig.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_organig.EditValue = "0"
        Me.edEt_organig.Location = New System.Drawing.Point(98, 201)
        Me.edEt_organig.Name = "edEt_organig"
        Me.edEt_organig.NTSDbField = ""
        Me.edEt_organig.NTSFormat = "0"
        Me.edEt_organig.NTSForzaVisZoom = False
        Me.edEt_organig.NTSOldValue = ""
        Me.edEt_organig.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_organig.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_organig.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_organig.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_organig.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_organig.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_organig.Properties.AutoHeight = False
        Me.edEt_organig.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_organig.Properties.MaxLength = 65536
        Me.edEt_organig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_organig.Size = New System.Drawing.Size(80, 20)
        Me.edEt_organig.TabIndex = 91
        '
        'lbReferente
        '
        Me.lbReferente.AutoSize = True
        Me.lbReferente.BackColor = System.Drawing.Color.Transparent
        Me.lbReferente.Location = New System.Drawing.Point(5, 204)
        Me.lbReferente.Name = "lbReferente"
        Me.lbReferente.NTSDbField = ""
        Me.lbReferente.Size = New System.Drawing.Size(56, 13)
        Me.lbReferente.TabIndex = 90
        Me.lbReferente.Text = "Referente"
        Me.lbReferente.Tooltip = ""
        Me.lbReferente.UseMnemonic = False
        '
        'lbXx_contfatt
        '
        Me.lbXx_contfatt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_contfatt.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_contfatt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_contfatt.Location = New System.Drawing.Point(179, 223)
        Me.lbXx_contfatt.Name = "lbXx_contfatt"
        Me.lbXx_contfatt.NTSDbField = ""
        Me.lbXx_contfatt.Size = New System.Drawing.Size(179, 20)
        Me.lbXx_contfatt.TabIndex = 89
        Me.lbXx_contfatt.Tooltip = ""
        Me.lbXx_contfatt.UseMnemonic = False
        '
        'edEt_contfatt
        '
        Me.edEt_contfatt.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_contfatt.EditValue = "0"
        Me.edEt_contfatt.Location = New System.Drawing.Point(98, 223)
        Me.edEt_contfatt.Name = "edEt_contfatt"
        Me.edEt_contfatt.NTSDbField = ""
        Me.edEt_contfatt.NTSFormat = "0"
        Me.edEt_contfatt.NTSForzaVisZoom = False
        Me.edEt_contfatt.NTSOldValue = ""
        Me.edEt_contfatt.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_contfatt.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_contfatt.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_contfatt.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_contfatt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_contfatt.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_contfatt.Properties.AutoHeight = False
        Me.edEt_contfatt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_contfatt.Properties.MaxLength = 65536
        Me.edEt_contfatt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_contfatt.Size = New System.Drawing.Size(80, 20)
        Me.edEt_contfatt.TabIndex = 88
        '
        'ckEt_flstam
        '
        Me.ckEt_flstam.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEt_flstam.Location = New System.Drawing.Point(7, 245)
        Me.ckEt_flstam.Name = "ckEt_flstam"
        Me.ckEt_flstam.NTSCheckValue = "S"
        Me.ckEt_flstam.NTSUnCheckValue = "N"
        Me.ckEt_flstam.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEt_flstam.Properties.Appearance.Options.UseBackColor = True
        Me.ckEt_flstam.Properties.AutoHeight = False
        Me.ckEt_flstam.Properties.Caption = "Stampato"
        Me.ckEt_flstam.Size = New System.Drawing.Size(71, 19)
        Me.ckEt_flstam.TabIndex = 82
        '
        'cbEt_blocco
        '
        Me.cbEt_blocco.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEt_blocco.DataSource = Nothing
        Me.cbEt_blocco.DisplayMember = ""
        Me.cbEt_blocco.Location = New System.Drawing.Point(98, 245)
        Me.cbEt_blocco.Name = "cbEt_blocco"
        Me.cbEt_blocco.NTSDbField = ""
        Me.cbEt_blocco.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbEt_blocco.Properties.Appearance.Options.UseBackColor = True
        Me.cbEt_blocco.Properties.AutoHeight = False
        Me.cbEt_blocco.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEt_blocco.Properties.DropDownRows = 30
        Me.cbEt_blocco.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEt_blocco.SelectedValue = ""
        Me.cbEt_blocco.Size = New System.Drawing.Size(136, 20)
        Me.cbEt_blocco.TabIndex = 68
        Me.cbEt_blocco.ValueMember = ""
        '
        'lbEt_contfatt
        '
        Me.lbEt_contfatt.AutoSize = True
        Me.lbEt_contfatt.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_contfatt.Location = New System.Drawing.Point(5, 226)
        Me.lbEt_contfatt.Name = "lbEt_contfatt"
        Me.lbEt_contfatt.NTSDbField = ""
        Me.lbEt_contfatt.Size = New System.Drawing.Size(82, 13)
        Me.lbEt_contfatt.TabIndex = 87
        Me.lbEt_contfatt.Text = "Conto fatturaz."
        Me.lbEt_contfatt.Tooltip = ""
        Me.lbEt_contfatt.UseMnemonic = False
        '
        'lbXx_controp
        '
        Me.lbXx_controp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_controp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_controp.Location = New System.Drawing.Point(151, 73)
        Me.lbXx_controp.Name = "lbXx_controp"
        Me.lbXx_controp.NTSDbField = ""
        Me.lbXx_controp.Size = New System.Drawing.Size(207, 20)
        Me.lbXx_controp.TabIndex = 85
        Me.lbXx_controp.Tooltip = ""
        Me.lbXx_controp.UseMnemonic = False
        '
        'lbEt_controp
        '
        Me.lbEt_controp.AutoSize = True
        Me.lbEt_controp.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_controp.Location = New System.Drawing.Point(5, 76)
        Me.lbEt_controp.Name = "lbEt_controp"
        Me.lbEt_controp.NTSDbField = ""
        Me.lbEt_controp.Size = New System.Drawing.Size(76, 13)
        Me.lbEt_controp.TabIndex = 84
        Me.lbEt_controp.Text = "Cod. Controp."
        Me.lbEt_controp.Tooltip = ""
        Me.lbEt_controp.UseMnemonic = False
        '
        'edEt_controp
        '
        Me.edEt_controp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_controp.EditValue = "0"
        Me.edEt_controp.Location = New System.Drawing.Point(98, 73)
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
        Me.edEt_controp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_controp.Properties.MaxLength = 65536
        Me.edEt_controp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_controp.Size = New System.Drawing.Size(52, 20)
        Me.edEt_controp.TabIndex = 83
        '
        'lbXx_magimp
        '
        Me.lbXx_magimp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magimp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_magimp.Location = New System.Drawing.Point(151, 139)
        Me.lbXx_magimp.Name = "lbXx_magimp"
        Me.lbXx_magimp.NTSDbField = ""
        Me.lbXx_magimp.Size = New System.Drawing.Size(208, 20)
        Me.lbXx_magimp.TabIndex = 64
        Me.lbXx_magimp.Tooltip = ""
        Me.lbXx_magimp.UseMnemonic = False
        '
        'lbXx_magaz2
        '
        Me.lbXx_magaz2.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magaz2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_magaz2.Location = New System.Drawing.Point(151, 117)
        Me.lbXx_magaz2.Name = "lbXx_magaz2"
        Me.lbXx_magaz2.NTSDbField = ""
        Me.lbXx_magaz2.Size = New System.Drawing.Size(208, 20)
        Me.lbXx_magaz2.TabIndex = 63
        Me.lbXx_magaz2.Tooltip = ""
        Me.lbXx_magaz2.UseMnemonic = False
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
        Me.edEt_magimp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_magimp.Properties.MaxLength = 65536
        Me.edEt_magimp.RightToLeft = System.Windows.Forms.RightToLeft.No
    End Sub

#End Region

End Class
