Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Graphics
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Globalization.NumberStyles
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CONN
Imports DevExpress.XtraEditors.Controls

Partial Public Class FRMCSSTAA

    Inherits SytaVan.FRM__CHIL
    Private Sub InitializeComponentPart4()

        Me.edNnc_Datadec1ini.TabIndex = 95
        Me.edNnc_Datadec1ini.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'lbNnc_Datastipini
        '
        Me.lbNnc_Datastipini.AutoSize = True
        Me.lbNnc_Datastipini.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_Datastipini.Location = New System.Drawing.Point(9, 54)
        Me.lbNnc_Datastipini.Name = "lbNnc_Datastipini"
        Me.lbNnc_Datastipini.NTSDbField = ""
        Me.lbNnc_Datastipini.Size = New System.Drawing.Size(79, 13)
        Me.lbNnc_Datastipini.TabIndex = 94
        Me.lbNnc_Datastipini.Text = "Da data stipula"
        Me.lbNnc_Datastipini.Tooltip = ""
        Me.lbNnc_Datastipini.UseMnemonic = False
        '
        'lbNnc_Datastipfin
        '
        Me.lbNnc_Datastipfin.AutoSize = True
        Me.lbNnc_Datastipfin.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_Datastipfin.Location = New System.Drawing.Point(298, 54)
        Me.lbNnc_Datastipfin.Name = "lbNnc_Datastipfin"
        Me.lbNnc_Datastipfin.NTSDbField = ""
        Me.lbNnc_Datastipfin.Size = New System.Drawing.Size(72, 13)
        Me.lbNnc_Datastipfin.TabIndex = 93
        Me.lbNnc_Datastipfin.Text = "a data stipula"
        Me.lbNnc_Datastipfin.Tooltip = ""
        Me.lbNnc_Datastipfin.UseMnemonic = False
        '
        'edNnc_Datastipfin
        '
        Me.edNnc_Datastipfin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_Datastipfin.Location = New System.Drawing.Point(481, 51)
        Me.edNnc_Datastipfin.Name = "edNnc_Datastipfin"
        Me.edNnc_Datastipfin.NTSDbField = ""
        Me.edNnc_Datastipfin.NTSForzaVisZoom = False
        Me.edNnc_Datastipfin.NTSOldValue = ""
        Me.edNnc_Datastipfin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_Datastipfin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_Datastipfin.Properties.AutoHeight = False
        Me.edNnc_Datastipfin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_Datastipfin.Properties.MaxLength = 65536
        Me.edNnc_Datastipfin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_Datastipfin.Size = New System.Drawing.Size(89, 20)
        Me.edNnc_Datastipfin.TabIndex = 92
        Me.edNnc_Datastipfin.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'edNnc_Datastipini
        '
        Me.edNnc_Datastipini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_Datastipini.Location = New System.Drawing.Point(202, 51)
        Me.edNnc_Datastipini.Name = "edNnc_Datastipini"
        Me.edNnc_Datastipini.NTSDbField = ""
        Me.edNnc_Datastipini.NTSForzaVisZoom = False
        Me.edNnc_Datastipini.NTSOldValue = ""
        Me.edNnc_Datastipini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_Datastipini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_Datastipini.Properties.AutoHeight = False
        Me.edNnc_Datastipini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_Datastipini.Properties.MaxLength = 65536
        Me.edNnc_Datastipini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_Datastipini.Size = New System.Drawing.Size(90, 20)
        Me.edNnc_Datastipini.TabIndex = 91
        Me.edNnc_Datastipini.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'lbXx_codnntc
        '
        Me.lbXx_codnntc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codnntc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codnntc.Location = New System.Drawing.Point(297, 27)
        Me.lbXx_codnntc.Name = "lbXx_codnntc"
        Me.lbXx_codnntc.NTSDbField = ""
        Me.lbXx_codnntc.Size = New System.Drawing.Size(273, 20)
        Me.lbXx_codnntc.TabIndex = 90
        Me.lbXx_codnntc.Tooltip = ""
        Me.lbXx_codnntc.UseMnemonic = False
        '
        'lbNnc_Codnntc
        '
        Me.lbNnc_Codnntc.AutoSize = True
        Me.lbNnc_Codnntc.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_Codnntc.Location = New System.Drawing.Point(9, 30)
        Me.lbNnc_Codnntc.Name = "lbNnc_Codnntc"
        Me.lbNnc_Codnntc.NTSDbField = ""
        Me.lbNnc_Codnntc.Size = New System.Drawing.Size(126, 13)
        Me.lbNnc_Codnntc.TabIndex = 8
        Me.lbNnc_Codnntc.Text = "Tipo contratto (0 = tutti)"
        Me.lbNnc_Codnntc.Tooltip = ""
        Me.lbNnc_Codnntc.UseMnemonic = False
        '
        'edNnc_Codnntc
        '
        Me.edNnc_Codnntc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_Codnntc.Location = New System.Drawing.Point(202, 27)
        Me.edNnc_Codnntc.Name = "edNnc_Codnntc"
        Me.edNnc_Codnntc.NTSDbField = ""
        Me.edNnc_Codnntc.NTSFormat = "0"
        Me.edNnc_Codnntc.NTSForzaVisZoom = False
        Me.edNnc_Codnntc.NTSOldValue = ""
        Me.edNnc_Codnntc.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_Codnntc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnc_Codnntc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_Codnntc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_Codnntc.Properties.AutoHeight = False
        Me.edNnc_Codnntc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_Codnntc.Properties.MaxLength = 65536
        Me.edNnc_Codnntc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_Codnntc.Size = New System.Drawing.Size(90, 20)
        Me.edNnc_Codnntc.TabIndex = 7
        Me.edNnc_Codnntc.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edNnc_Codnntc.TextInt = 0
        '
        'lbNnc_Numcontrfin
        '
        Me.lbNnc_Numcontrfin.AutoSize = True
        Me.lbNnc_Numcontrfin.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_Numcontrfin.Location = New System.Drawing.Point(298, 6)
        Me.lbNnc_Numcontrfin.Name = "lbNnc_Numcontrfin"
        Me.lbNnc_Numcontrfin.NTSDbField = ""
        Me.lbNnc_Numcontrfin.Size = New System.Drawing.Size(100, 13)
        Me.lbNnc_Numcontrfin.TabIndex = 6
        Me.lbNnc_Numcontrfin.Text = "a numero contratto"
        Me.lbNnc_Numcontrfin.Tooltip = ""
        Me.lbNnc_Numcontrfin.UseMnemonic = False
        '
        'edNnc_Numcontrfin
        '
        Me.edNnc_Numcontrfin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_Numcontrfin.Location = New System.Drawing.Point(481, 3)
        Me.edNnc_Numcontrfin.Name = "edNnc_Numcontrfin"
        Me.edNnc_Numcontrfin.NTSDbField = ""
        Me.edNnc_Numcontrfin.NTSFormat = "0"
        Me.edNnc_Numcontrfin.NTSForzaVisZoom = False
        Me.edNnc_Numcontrfin.NTSOldValue = ""
        Me.edNnc_Numcontrfin.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_Numcontrfin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnc_Numcontrfin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_Numcontrfin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_Numcontrfin.Properties.AutoHeight = False
        Me.edNnc_Numcontrfin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_Numcontrfin.Properties.MaxLength = 65536
        Me.edNnc_Numcontrfin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_Numcontrfin.Size = New System.Drawing.Size(89, 20)
        Me.edNnc_Numcontrfin.TabIndex = 5
        Me.edNnc_Numcontrfin.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edNnc_Numcontrfin.TextInt = 0
        '
        'lbNnc_Numcontrini
        '
        Me.lbNnc_Numcontrini.AutoSize = True
        Me.lbNnc_Numcontrini.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_Numcontrini.Location = New System.Drawing.Point(9, 6)
        Me.lbNnc_Numcontrini.Name = "lbNnc_Numcontrini"
        Me.lbNnc_Numcontrini.NTSDbField = ""
        Me.lbNnc_Numcontrini.Size = New System.Drawing.Size(107, 13)
        Me.lbNnc_Numcontrini.TabIndex = 4
        Me.lbNnc_Numcontrini.Text = "Da numero contratto"
        Me.lbNnc_Numcontrini.Tooltip = ""
        Me.lbNnc_Numcontrini.UseMnemonic = False
        '
        'edNnc_Numcontrini
        '
        Me.edNnc_Numcontrini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_Numcontrini.Location = New System.Drawing.Point(202, 3)
        Me.edNnc_Numcontrini.Name = "edNnc_Numcontrini"
        Me.edNnc_Numcontrini.NTSDbField = ""
        Me.edNnc_Numcontrini.NTSFormat = "0"
        Me.edNnc_Numcontrini.NTSForzaVisZoom = False
        Me.edNnc_Numcontrini.NTSOldValue = ""
        Me.edNnc_Numcontrini.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnc_Numcontrini.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnc_Numcontrini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_Numcontrini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_Numcontrini.Properties.AutoHeight = False
        Me.edNnc_Numcontrini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_Numcontrini.Properties.MaxLength = 65536
        Me.edNnc_Numcontrini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_Numcontrini.Size = New System.Drawing.Size(89, 20)
        Me.edNnc_Numcontrini.TabIndex = 0
        Me.edNnc_Numcontrini.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edNnc_Numcontrini.TextInt = 0
        '
        'NtsTabPage1
        '
        Me.NtsTabPage1.AllowDrop = True
        Me.NtsTabPage1.Controls.Add(Me.pnPag1)
        Me.NtsTabPage1.Enable = True
        Me.NtsTabPage1.Name = "NtsTabPage1"
        Me.NtsTabPage1.Size = New System.Drawing.Size(764, 456)
        Me.NtsTabPage1.Text = "&1- Principali"
        '
        'pnPag1
        '
        Me.pnPag1.AllowDrop = True
        Me.pnPag1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPag1.Appearance.Options.UseBackColor = True
        Me.pnPag1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPag1.Controls.Add(Me.cmdReset1)
        Me.pnPag1.Controls.Add(Me.ckCoddest)
        Me.pnPag1.Controls.Add(Me.lbConto)
        Me.pnPag1.Controls.Add(Me.lbCodchia)
        Me.pnPag1.Controls.Add(Me.lbCodlead)
        Me.pnPag1.Controls.Add(Me.lbXx_coddest)
        Me.pnPag1.Controls.Add(Me.lbXx_conto)
        Me.pnPag1.Controls.Add(Me.lbXx_codchia)
        Me.pnPag1.Controls.Add(Me.lbXx_codlead)
        Me.pnPag1.Controls.Add(Me.edCoddest)
        Me.pnPag1.Controls.Add(Me.edConto)
        Me.pnPag1.Controls.Add(Me.edCodchia)
        Me.pnPag1.Controls.Add(Me.edCodlead)
        Me.pnPag1.Controls.Add(Me.cmdFiltriLeads)
        Me.pnPag1.Controls.Add(Me.ckSelFiltriLeads)
        Me.pnPag1.Controls.Add(Me.fmTipoStampa)
        Me.pnPag1.Controls.Add(Me.lbStatus)
        Me.pnPag1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPag1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPag1.Location = New System.Drawing.Point(0, 0)
        Me.pnPag1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPag1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPag1.Name = "pnPag1"
        Me.pnPag1.NTSActiveTrasparency = True
        Me.pnPag1.Size = New System.Drawing.Size(764, 456)
        Me.pnPag1.TabIndex = 54
        Me.pnPag1.Text = "NtsPanel1"
        '
        'cmdReset1
        '
        Me.cmdReset1.ImageText = ""
        Me.cmdReset1.Location = New System.Drawing.Point(644, 427)
        Me.cmdReset1.Name = "cmdReset1"
        Me.cmdReset1.NTSContextMenu = Nothing
        Me.cmdReset1.Size = New System.Drawing.Size(115, 23)
        Me.cmdReset1.TabIndex = 51
        Me.cmdReset1.Text = "Reimposta filtri"
        '
        'ckCoddest
        '
        Me.ckCoddest.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckCoddest.Location = New System.Drawing.Point(12, 352)
        Me.ckCoddest.Name = "ckCoddest"
        Me.ckCoddest.NTSCheckValue = "S"
        Me.ckCoddest.NTSUnCheckValue = "N"
        Me.ckCoddest.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckCoddest.Properties.Appearance.Options.UseBackColor = True
        Me.ckCoddest.Properties.AutoHeight = False
        Me.ckCoddest.Properties.Caption = "Seleziona destinazione"
        Me.ckCoddest.Size = New System.Drawing.Size(136, 19)
        Me.ckCoddest.TabIndex = 50
        '
        'lbConto
        '
        Me.lbConto.AutoSize = True
        Me.lbConto.BackColor = System.Drawing.Color.Transparent
        Me.lbConto.Location = New System.Drawing.Point(9, 332)
        Me.lbConto.Name = "lbConto"
        Me.lbConto.NTSDbField = ""
        Me.lbConto.Size = New System.Drawing.Size(91, 13)
        Me.lbConto.TabIndex = 49
        Me.lbConto.Text = "Cliente (0 = tutti)"
        Me.lbConto.Tooltip = ""
        Me.lbConto.UseMnemonic = False
        '
        'lbCodchia
        '
        Me.lbCodchia.AutoSize = True
        Me.lbCodchia.BackColor = System.Drawing.Color.Transparent
        Me.lbCodchia.Location = New System.Drawing.Point(9, 306)
        Me.lbCodchia.Name = "lbCodchia"
        Me.lbCodchia.NTSDbField = ""
        Me.lbCodchia.Size = New System.Drawing.Size(117, 13)
        Me.lbCodchia.TabIndex = 48
        Me.lbCodchia.Text = "ID Chiamata (0 = tutti)"
        Me.lbCodchia.Tooltip = ""
        Me.lbCodchia.UseMnemonic = False
        '
        'lbCodlead
        '
        Me.lbCodlead.AutoSize = True
        Me.lbCodlead.BackColor = System.Drawing.Color.Transparent
        Me.lbCodlead.Location = New System.Drawing.Point(9, 284)
        Me.lbCodlead.Name = "lbCodlead"
        Me.lbCodlead.NTSDbField = ""
        Me.lbCodlead.Size = New System.Drawing.Size(95, 13)
        Me.lbCodlead.TabIndex = 47
        Me.lbCodlead.Text = "ID Lead (0 = tutti)"
        Me.lbCodlead.Tooltip = ""
        Me.lbCodlead.UseMnemonic = False
        '
        'lbXx_coddest
        '
        Me.lbXx_coddest.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_coddest.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_coddest.Location = New System.Drawing.Point(268, 353)
        Me.lbXx_coddest.Name = "lbXx_coddest"
        Me.lbXx_coddest.NTSDbField = ""
        Me.lbXx_coddest.Size = New System.Drawing.Size(478, 20)
        Me.lbXx_coddest.TabIndex = 46
        Me.lbXx_coddest.Tooltip = ""
        Me.lbXx_coddest.UseMnemonic = False
        '
        'lbXx_conto
        '
        Me.lbXx_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_conto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_conto.Location = New System.Drawing.Point(268, 329)
        Me.lbXx_conto.Name = "lbXx_conto"
        Me.lbXx_conto.NTSDbField = ""
        Me.lbXx_conto.Size = New System.Drawing.Size(478, 20)
        Me.lbXx_conto.TabIndex = 45
        Me.lbXx_conto.Tooltip = ""
        Me.lbXx_conto.UseMnemonic = False
        '
        'lbXx_codchia
        '
        Me.lbXx_codchia.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codchia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codchia.Location = New System.Drawing.Point(268, 305)
        Me.lbXx_codchia.Name = "lbXx_codchia"
        Me.lbXx_codchia.NTSDbField = ""
        Me.lbXx_codchia.Size = New System.Drawing.Size(478, 20)
        Me.lbXx_codchia.TabIndex = 44
        Me.lbXx_codchia.Tooltip = ""
        Me.lbXx_codchia.UseMnemonic = False
        '
        'lbXx_codlead
        '
        Me.lbXx_codlead.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codlead.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codlead.Location = New System.Drawing.Point(268, 281)
        Me.lbXx_codlead.Name = "lbXx_codlead"
        Me.lbXx_codlead.NTSDbField = ""
        Me.lbXx_codlead.Size = New System.Drawing.Size(478, 20)
        Me.lbXx_codlead.TabIndex = 43
        Me.lbXx_codlead.Tooltip = ""
        Me.lbXx_codlead.UseMnemonic = False
        '
        'edCoddest
        '
        Me.edCoddest.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCoddest.Location = New System.Drawing.Point(162, 353)
        Me.edCoddest.Name = "edCoddest"
        Me.edCoddest.NTSDbField = ""
        Me.edCoddest.NTSFormat = "0"
        Me.edCoddest.NTSForzaVisZoom = False
        Me.edCoddest.NTSOldValue = ""
        Me.edCoddest.Properties.Appearance.Options.UseTextOptions = True
        Me.edCoddest.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCoddest.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCoddest.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCoddest.Properties.AutoHeight = False
        Me.edCoddest.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCoddest.Properties.MaxLength = 65536
        Me.edCoddest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCoddest.Size = New System.Drawing.Size(100, 20)
        Me.edCoddest.TabIndex = 42
        Me.edCoddest.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edCoddest.TextInt = 0
        '
        'edConto
        '
        Me.edConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edConto.Location = New System.Drawing.Point(162, 329)
        Me.edConto.Name = "edConto"
        Me.edConto.NTSDbField = ""
        Me.edConto.NTSFormat = "0"
        Me.edConto.NTSForzaVisZoom = False
        Me.edConto.NTSOldValue = ""
        Me.edConto.Properties.Appearance.Options.UseTextOptions = True
        Me.edConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edConto.Properties.AutoHeight = False
        Me.edConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edConto.Properties.MaxLength = 65536
        Me.edConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edConto.Size = New System.Drawing.Size(100, 20)
        Me.edConto.TabIndex = 41
        Me.edConto.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edConto.TextInt = 0
        '
        'edCodchia
        '
        Me.edCodchia.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodchia.Location = New System.Drawing.Point(162, 305)
        Me.edCodchia.Name = "edCodchia"
        Me.edCodchia.NTSDbField = ""
        Me.edCodchia.NTSFormat = "0"
        Me.edCodchia.NTSForzaVisZoom = False
        Me.edCodchia.NTSOldValue = ""
        Me.edCodchia.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodchia.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodchia.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodchia.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodchia.Properties.AutoHeight = False
        Me.edCodchia.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodchia.Properties.MaxLength = 65536
        Me.edCodchia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodchia.Size = New System.Drawing.Size(100, 20)
        Me.edCodchia.TabIndex = 40
        Me.edCodchia.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edCodchia.TextInt = 0
        '
        'edCodlead
        '
        Me.edCodlead.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodlead.Location = New System.Drawing.Point(162, 281)
        Me.edCodlead.Name = "edCodlead"
        Me.edCodlead.NTSDbField = ""
        Me.edCodlead.NTSFormat = "0"
        Me.edCodlead.NTSForzaVisZoom = False
        Me.edCodlead.NTSOldValue = ""
        Me.edCodlead.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodlead.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodlead.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodlead.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodlead.Properties.AutoHeight = False
        Me.edCodlead.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodlead.Properties.MaxLength = 65536
        Me.edCodlead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodlead.Size = New System.Drawing.Size(100, 20)
        Me.edCodlead.TabIndex = 39
        Me.edCodlead.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edCodlead.TextInt = 0
        '
        'cmdFiltriLeads
        '
        Me.cmdFiltriLeads.ImageText = ""
        Me.cmdFiltriLeads.Location = New System.Drawing.Point(569, 22)
        Me.cmdFiltriLeads.Name = "cmdFiltriLeads"
        Me.cmdFiltriLeads.NTSContextMenu = Nothing
        Me.cmdFiltriLeads.Size = New System.Drawing.Size(128, 23)
        Me.cmdFiltriLeads.TabIndex = 38
        Me.cmdFiltriLeads.Text = "Filtri Leads..."
        '
        'ckSelFiltriLeads
        '
        Me.ckSelFiltriLeads.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckSelFiltriLeads.Location = New System.Drawing.Point(437, 26)
        Me.ckSelFiltriLeads.Name = "ckSelFiltriLeads"
        Me.ckSelFiltriLeads.NTSCheckValue = "S"
        Me.ckSelFiltriLeads.NTSUnCheckValue = "N"
        Me.ckSelFiltriLeads.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckSelFiltriLeads.Properties.Appearance.Options.UseBackColor = True
        Me.ckSelFiltriLeads.Properties.AutoHeight = False
        Me.ckSelFiltriLeads.Properties.Caption = "Seleziona filtri Leads"
        Me.ckSelFiltriLeads.Size = New System.Drawing.Size(126, 19)
        Me.ckSelFiltriLeads.TabIndex = 37
        '
        'fmTipoStampa
        '
        Me.fmTipoStampa.AllowDrop = True
        Me.fmTipoStampa.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTipoStampa.Appearance.Options.UseBackColor = True
        Me.fmTipoStampa.Controls.Add(Me.ckReportBSCSGCHI)
        Me.fmTipoStampa.Controls.Add(Me.opTipoStampa12)
        Me.fmTipoStampa.Controls.Add(Me.opTipoStampa11)
        Me.fmTipoStampa.Controls.Add(Me.opTipoStampa10)
        Me.fmTipoStampa.Controls.Add(Me.opTipoStampa9)
        Me.fmTipoStampa.Controls.Add(Me.opTipoStampa8)
        Me.fmTipoStampa.Controls.Add(Me.opTipoStampa7)
        Me.fmTipoStampa.Controls.Add(Me.opTipoStampa6)
        Me.fmTipoStampa.Controls.Add(Me.opTipoStampa5)
        Me.fmTipoStampa.Controls.Add(Me.opTipoStampa4)
        Me.fmTipoStampa.Controls.Add(Me.opTipoStampa3)
        Me.fmTipoStampa.Controls.Add(Me.opTipoStampa2)
        Me.fmTipoStampa.Controls.Add(Me.opTipoStampa1)
        Me.fmTipoStampa.Controls.Add(Me.opTipoStampa0)
        Me.fmTipoStampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTipoStampa.Location = New System.Drawing.Point(3, 3)
        Me.fmTipoStampa.Name = "fmTipoStampa"
        Me.fmTipoStampa.Size = New System.Drawing.Size(419, 272)
        Me.fmTipoStampa.TabIndex = 35
        Me.fmTipoStampa.Text = " Tipo di stampa:"
        '
        'ckReportBSCSGCHI
        '
        Me.ckReportBSCSGCHI.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckReportBSCSGCHI.Location = New System.Drawing.Point(277, 23)
        Me.ckReportBSCSGCHI.Name = "ckReportBSCSGCHI"
        Me.ckReportBSCSGCHI.NTSCheckValue = "S"
        Me.ckReportBSCSGCHI.NTSUnCheckValue = "N"
        Me.ckReportBSCSGCHI.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckReportBSCSGCHI.Properties.Appearance.Options.UseBackColor = True
        Me.ckReportBSCSGCHI.Properties.AutoHeight = False
        Me.ckReportBSCSGCHI.Properties.Caption = "Rapporto di intervento"
        Me.ckReportBSCSGCHI.Size = New System.Drawing.Size(136, 19)
        Me.ckReportBSCSGCHI.TabIndex = 36
        '
        'opTipoStampa12
        '
        Me.opTipoStampa12.Cursor = System.Windows.Forms.Cursors.Default
        Me.opTipoStampa12.Location = New System.Drawing.Point(9, 239)
        Me.opTipoStampa12.Name = "opTipoStampa12"
        Me.opTipoStampa12.NTSCheckValue = "S"
        Me.opTipoStampa12.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opTipoStampa12.Properties.Appearance.Options.UseBackColor = True
        Me.opTipoStampa12.Properties.AutoHeight = False
        Me.opTipoStampa12.Properties.Caption = "&O Ricambi + Attività eseguite + Chiamate + Movimenti di magazzino"
        Me.opTipoStampa12.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opTipoStampa12.Size = New System.Drawing.Size(352, 19)
        Me.opTipoStampa12.TabIndex = 12
        '
        'opTipoStampa11
        '
        Me.opTipoStampa11.Cursor = System.Windows.Forms.Cursors.Default
        Me.opTipoStampa11.Location = New System.Drawing.Point(9, 221)
        Me.opTipoStampa11.Name = "opTipoStampa11"
        Me.opTipoStampa11.NTSCheckValue = "S"
        Me.opTipoStampa11.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opTipoStampa11.Properties.Appearance.Options.UseBackColor = True
        Me.opTipoStampa11.Properties.AutoHeight = False
        Me.opTipoStampa11.Properties.Caption = "&N Matricole + Contratti"
        Me.opTipoStampa11.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opTipoStampa11.Size = New System.Drawing.Size(139, 19)
        Me.opTipoStampa11.TabIndex = 11
        '
        'opTipoStampa10
        '
        Me.opTipoStampa10.Cursor = System.Windows.Forms.Cursors.Default
        Me.opTipoStampa10.Location = New System.Drawing.Point(9, 203)
        Me.opTipoStampa10.Name = "opTipoStampa10"
        Me.opTipoStampa10.NTSCheckValue = "S"
        Me.opTipoStampa10.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opTipoStampa10.Properties.Appearance.Options.UseBackColor = True
        Me.opTipoStampa10.Properties.AutoHeight = False
        Me.opTipoStampa10.Properties.Caption = "&M Contratti"
        Me.opTipoStampa10.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opTipoStampa10.Size = New System.Drawing.Size(83, 19)
        Me.opTipoStampa10.TabIndex = 10
        '
        'opTipoStampa9
        '
        Me.opTipoStampa9.Cursor = System.Windows.Forms.Cursors.Default
        Me.opTipoStampa9.Location = New System.Drawing.Point(9, 185)
        Me.opTipoStampa9.Name = "opTipoStampa9"
        Me.opTipoStampa9.NTSCheckValue = "S"
        Me.opTipoStampa9.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opTipoStampa9.Properties.Appearance.Options.UseBackColor = True
        Me.opTipoStampa9.Properties.AutoHeight = False
        Me.opTipoStampa9.Properties.Caption = "&L Matricole + Attività eseguite"
        Me.opTipoStampa9.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opTipoStampa9.Size = New System.Drawing.Size(176, 19)
        Me.opTipoStampa9.TabIndex = 9
        '
        'opTipoStampa8
        '
        Me.opTipoStampa8.Cursor = System.Windows.Forms.Cursors.Default
        Me.opTipoStampa8.Location = New System.Drawing.Point(9, 167)
        Me.opTipoStampa8.Name = "opTipoStampa8"
        Me.opTipoStampa8.NTSCheckValue = "S"
        Me.opTipoStampa8.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opTipoStampa8.Properties.Appearance.Options.UseBackColor = True
        Me.opTipoStampa8.Properties.AutoHeight = False
        Me.opTipoStampa8.Properties.Caption = "&K Matricole + Chiamate relative"
        Me.opTipoStampa8.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opTipoStampa8.Size = New System.Drawing.Size(176, 19)
        Me.opTipoStampa8.TabIndex = 8
        '
        'opTipoStampa7
        '
        Me.opTipoStampa7.Cursor = System.Windows.Forms.Cursors.Default
        Me.opTipoStampa7.Location = New System.Drawing.Point(9, 149)
        Me.opTipoStampa7.Name = "opTipoStampa7"
        Me.opTipoStampa7.NTSCheckValue = "S"
        Me.opTipoStampa7.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opTipoStampa7.Properties.Appearance.Options.UseBackColor = True
        Me.opTipoStampa7.Properties.AutoHeight = False
        Me.opTipoStampa7.Properties.Caption = "&J Matricole per cliente"
        Me.opTipoStampa7.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opTipoStampa7.Size = New System.Drawing.Size(130, 19)
        Me.opTipoStampa7.TabIndex = 7
        '
        'opTipoStampa6
        '
        Me.opTipoStampa6.Cursor = System.Windows.Forms.Cursors.Default
        Me.opTipoStampa6.Location = New System.Drawing.Point(9, 131)
        Me.opTipoStampa6.Name = "opTipoStampa6"
        Me.opTipoStampa6.NTSCheckValue = "S"
        Me.opTipoStampa6.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opTipoStampa6.Properties.Appearance.Options.UseBackColor = True
        Me.opTipoStampa6.Properties.AutoHeight = False
        Me.opTipoStampa6.Properties.Caption = "&H Matricole per articolo"
        Me.opTipoStampa6.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opTipoStampa6.Size = New System.Drawing.Size(139, 19)
        Me.opTipoStampa6.TabIndex = 6
        '
        'opTipoStampa5
        '
        Me.opTipoStampa5.Cursor = System.Windows.Forms.Cursors.Default
        Me.opTipoStampa5.Location = New System.Drawing.Point(9, 113)
        Me.opTipoStampa5.Name = "opTipoStampa5"
        Me.opTipoStampa5.NTSCheckValue = "S"
        Me.opTipoStampa5.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opTipoStampa5.Properties.Appearance.Options.UseBackColor = True
        Me.opTipoStampa5.Properties.AutoHeight = False
        Me.opTipoStampa5.Properties.Caption = "&G Chiamate + Attività eseguite + Ricambi"
        Me.opTipoStampa5.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opTipoStampa5.Size = New System.Drawing.Size(226, 19)
        Me.opTipoStampa5.TabIndex = 5
        '
        'opTipoStampa4
        '
        Me.opTipoStampa4.Cursor = System.Windows.Forms.Cursors.Default
        Me.opTipoStampa4.Location = New System.Drawing.Point(9, 95)
        Me.opTipoStampa4.Name = "opTipoStampa4"
        Me.opTipoStampa4.NTSCheckValue = "S"
        Me.opTipoStampa4.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opTipoStampa4.Properties.Appearance.Options.UseBackColor = True
        Me.opTipoStampa4.Properties.AutoHeight = False
        Me.opTipoStampa4.Properties.Caption = "&E Chiamate + Attività da svolgere + Ricambi"
        Me.opTipoStampa4.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opTipoStampa4.Size = New System.Drawing.Size(241, 19)
        Me.opTipoStampa4.TabIndex = 4
        '
        'opTipoStampa3
        '
        Me.opTipoStampa3.Cursor = System.Windows.Forms.Cursors.Default
        Me.opTipoStampa3.Location = New System.Drawing.Point(9, 77)
        Me.opTipoStampa3.Name = "opTipoStampa3"
        Me.opTipoStampa3.NTSCheckValue = "S"
        Me.opTipoStampa3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opTipoStampa3.Properties.Appearance.Options.UseBackColor = True
        Me.opTipoStampa3.Properties.AutoHeight = False
        Me.opTipoStampa3.Properties.Caption = "&D Chiamate + Attività eseguite + Dettagli"
        Me.opTipoStampa3.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opTipoStampa3.Size = New System.Drawing.Size(226, 19)
        Me.opTipoStampa3.TabIndex = 3
        '
        'opTipoStampa2
        '
        Me.opTipoStampa2.Cursor = System.Windows.Forms.Cursors.Default
        Me.opTipoStampa2.Location = New System.Drawing.Point(9, 59)
        Me.opTipoStampa2.Name = "opTipoStampa2"
        Me.opTipoStampa2.NTSCheckValue = "S"
        Me.opTipoStampa2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opTipoStampa2.Properties.Appearance.Options.UseBackColor = True
        Me.opTipoStampa2.Properties.AutoHeight = False
        Me.opTipoStampa2.Properties.Caption = "&C Chiamate + Attività da svolgere + Dettagli"
        Me.opTipoStampa2.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opTipoStampa2.Size = New System.Drawing.Size(241, 19)
        Me.opTipoStampa2.TabIndex = 2
        '
        'opTipoStampa1
        '
        Me.opTipoStampa1.Cursor = System.Windows.Forms.Cursors.Default
        Me.opTipoStampa1.Location = New System.Drawing.Point(9, 41)
        Me.opTipoStampa1.Name = "opTipoStampa1"
        Me.opTipoStampa1.NTSCheckValue = "S"
        Me.opTipoStampa1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    End Sub

End Class
