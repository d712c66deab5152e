Imports BusinessLogicLayer
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.Common
Imports System.Windows.Forms
Imports DataLayer
Imports SytaVan.CLI__STD
Imports System.ComponentModel
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraTab
Imports SytaVan.CLI__LAYOUT
Imports System.Drawing
Imports SytaVan.CLI__CLASS
Imports SytaVan.CLI__FUNZ
Imports SytaVan.global
Imports SytaVan.CLS_STATISTICA
Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL
#Region " Codice Generato da Progettazione Maschere "
    Private Sub InitializeComponentPart10()
        Me.xxo_valoreiva.OptionsColumn.ReadOnly = True
        Me.xxo_valoreiva.OptionsFilter.AllowFilter = False
        Me.pnCorpo.AllowDrop = True
        Me.pnCorpo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCorpo.Appearance.Options.UseBackColor = True
        Me.pnCorpo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCorpo.Controls.Add(Me.lbOrdinImpegn)
        Me.pnCorpo.Controls.Add(Me.edOrdinato)
        Me.pnCorpo.Controls.Add(Me.edImpegnato)
        Me.pnCorpo.Controls.Add(Me.lbSconto)
        Me.pnCorpo.Controls.Add(Me.edSconto)
        Me.pnCorpo.Controls.Add(Me.edUltCost)
        Me.pnCorpo.Controls.Add(Me.edPreList)
        Me.pnCorpo.Controls.Add(Me.edDispNetta)
        Me.pnCorpo.Controls.Add(Me.edDispon)
        Me.pnCorpo.Controls.Add(Me.lbDispon)
        Me.pnCorpo.Controls.Add(Me.lbPreList)
        Me.pnCorpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCorpo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnCorpo.Location = New System.Drawing.Point(0, 0)
        Me.pnCorpo.Name = "pnCorpo"
        Me.pnCorpo.NTSActiveTrasparency = True
        Me.pnCorpo.Size = New System.Drawing.Size(723, 43)
        Me.pnCorpo.TabIndex = 1
        '
        'lbOrdinImpegn
        '
        Me.lbOrdinImpegn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbOrdinImpegn.AutoSize = True
        Me.lbOrdinImpegn.BackColor = System.Drawing.Color.Transparent
        Me.lbOrdinImpegn.Location = New System.Drawing.Point(392, 24)
        Me.lbOrdinImpegn.Name = "lbOrdinImpegn"
        Me.lbOrdinImpegn.NTSDbField = ""
        Me.lbOrdinImpegn.Size = New System.Drawing.Size(109, 13)
        Me.lbOrdinImpegn.TabIndex = 53
        Me.lbOrdinImpegn.Text = "Impegnato / ordinato"
        Me.lbOrdinImpegn.Tooltip = ""
        Me.lbOrdinImpegn.UseMnemonic = False
        '
        'edOrdinato
        '
        Me.edOrdinato.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edOrdinato.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOrdinato.EditValue = "0"
        Me.edOrdinato.Enabled = False
        Me.edOrdinato.Location = New System.Drawing.Point(618, 21)
        Me.edOrdinato.Name = "edOrdinato"
        Me.edOrdinato.NTSDbField = ""
        Me.edOrdinato.NTSFormat = "0"
        Me.edOrdinato.NTSForzaVisZoom = False
        Me.edOrdinato.NTSOldValue = ""
        Me.edOrdinato.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edOrdinato.Properties.Appearance.Options.UseBackColor = True
        Me.edOrdinato.Properties.Appearance.Options.UseTextOptions = True
        Me.edOrdinato.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edOrdinato.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOrdinato.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOrdinato.Properties.AutoHeight = False
        Me.edOrdinato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edOrdinato.Properties.MaxLength = 65536
        Me.edOrdinato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOrdinato.Size = New System.Drawing.Size(99, 20)
        Me.edOrdinato.TabIndex = 52
        '
        'edImpegnato
        '
        Me.edImpegnato.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edImpegnato.Cursor = System.Windows.Forms.Cursors.Default
        Me.edImpegnato.EditValue = "0"
        Me.edImpegnato.Enabled = False
        Me.edImpegnato.Location = New System.Drawing.Point(508, 21)
        Me.edImpegnato.Name = "edImpegnato"
        Me.edImpegnato.NTSDbField = ""
        Me.edImpegnato.NTSFormat = "0"
        Me.edImpegnato.NTSForzaVisZoom = False
        Me.edImpegnato.NTSOldValue = ""
        Me.edImpegnato.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edImpegnato.Properties.Appearance.Options.UseBackColor = True
        Me.edImpegnato.Properties.Appearance.Options.UseTextOptions = True
        Me.edImpegnato.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edImpegnato.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edImpegnato.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edImpegnato.Properties.AutoHeight = False
        Me.edImpegnato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edImpegnato.Properties.MaxLength = 65536
        Me.edImpegnato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edImpegnato.Size = New System.Drawing.Size(104, 20)
        Me.edImpegnato.TabIndex = 51
        '
        'lbSconto
        '
        Me.lbSconto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSconto.AutoSize = True
        Me.lbSconto.BackColor = System.Drawing.Color.Transparent
        Me.lbSconto.Location = New System.Drawing.Point(264, 14)
        Me.lbSconto.Name = "lbSconto"
        Me.lbSconto.NTSDbField = ""
        Me.lbSconto.Size = New System.Drawing.Size(64, 13)
        Me.lbSconto.TabIndex = 50
        Me.lbSconto.Text = "Sc.Effettivo"
        Me.lbSconto.Tooltip = ""
        Me.lbSconto.UseMnemonic = False
        '
        'edSconto
        '
        Me.edSconto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edSconto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSconto.EditValue = "0"
        Me.edSconto.Enabled = False
        Me.edSconto.Location = New System.Drawing.Point(329, 11)
        Me.edSconto.Name = "edSconto"
        Me.edSconto.NTSDbField = ""
        Me.edSconto.NTSFormat = "0"
        Me.edSconto.NTSForzaVisZoom = False
        Me.edSconto.NTSOldValue = ""
        Me.edSconto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edSconto.Properties.Appearance.Options.UseBackColor = True
        Me.edSconto.Properties.Appearance.Options.UseTextOptions = True
        Me.edSconto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edSconto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSconto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSconto.Properties.AutoHeight = False
        Me.edSconto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edSconto.Properties.MaxLength = 65536
        Me.edSconto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSconto.Size = New System.Drawing.Size(57, 20)
        Me.edSconto.TabIndex = 49
        '
        'edUltCost
        '
        Me.edUltCost.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edUltCost.Cursor = System.Windows.Forms.Cursors.Default
        Me.edUltCost.EditValue = "0"
        Me.edUltCost.Enabled = False
        Me.edUltCost.Location = New System.Drawing.Point(178, 11)
        Me.edUltCost.Name = "edUltCost"
        Me.edUltCost.NTSDbField = ""
        Me.edUltCost.NTSFormat = "0"
        Me.edUltCost.NTSForzaVisZoom = False
        Me.edUltCost.NTSOldValue = ""
        Me.edUltCost.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edUltCost.Properties.Appearance.Options.UseBackColor = True
        Me.edUltCost.Properties.Appearance.Options.UseTextOptions = True
        Me.edUltCost.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edUltCost.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edUltCost.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edUltCost.Properties.AutoHeight = False
        Me.edUltCost.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edUltCost.Properties.MaxLength = 65536
        Me.edUltCost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edUltCost.Size = New System.Drawing.Size(80, 20)
        Me.edUltCost.TabIndex = 48
        '
        'edPreList
        '
        Me.edPreList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edPreList.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPreList.EditValue = "0"
        Me.edPreList.Enabled = False
        Me.edPreList.Location = New System.Drawing.Point(96, 11)
        Me.edPreList.Name = "edPreList"
        Me.edPreList.NTSDbField = ""
        Me.edPreList.NTSFormat = "0"
        Me.edPreList.NTSForzaVisZoom = False
        Me.edPreList.NTSOldValue = ""
        Me.edPreList.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPreList.Properties.Appearance.Options.UseBackColor = True
        Me.edPreList.Properties.Appearance.Options.UseTextOptions = True
        Me.edPreList.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edPreList.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPreList.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPreList.Properties.AutoHeight = False
        Me.edPreList.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPreList.Properties.MaxLength = 65536
        Me.edPreList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPreList.Size = New System.Drawing.Size(76, 20)
        Me.edPreList.TabIndex = 47
        '
        'edDispNetta
        '
        Me.edDispNetta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDispNetta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDispNetta.EditValue = "0"
        Me.edDispNetta.Enabled = False
        Me.edDispNetta.Location = New System.Drawing.Point(618, 1)
        Me.edDispNetta.Name = "edDispNetta"
        Me.edDispNetta.NTSDbField = ""
        Me.edDispNetta.NTSFormat = "0"
        Me.edDispNetta.NTSForzaVisZoom = False
        Me.edDispNetta.NTSOldValue = ""
        Me.edDispNetta.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edDispNetta.Properties.Appearance.Options.UseBackColor = True
        Me.edDispNetta.Properties.Appearance.Options.UseTextOptions = True
        Me.edDispNetta.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDispNetta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDispNetta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDispNetta.Properties.AutoHeight = False
        Me.edDispNetta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDispNetta.Properties.MaxLength = 65536
        Me.edDispNetta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDispNetta.Size = New System.Drawing.Size(99, 20)
        Me.edDispNetta.TabIndex = 46
        '
        'edDispon
        '
        Me.edDispon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDispon.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDispon.EditValue = "0"
        Me.edDispon.Enabled = False
        Me.edDispon.Location = New System.Drawing.Point(508, 1)
        Me.edDispon.Name = "edDispon"
        Me.edDispon.NTSDbField = ""
        Me.edDispon.NTSFormat = "0"
        Me.edDispon.NTSForzaVisZoom = False
        Me.edDispon.NTSOldValue = ""
        Me.edDispon.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edDispon.Properties.Appearance.Options.UseBackColor = True
        Me.edDispon.Properties.Appearance.Options.UseTextOptions = True
        Me.edDispon.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDispon.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDispon.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDispon.Properties.AutoHeight = False
        Me.edDispon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDispon.Properties.MaxLength = 65536
        Me.edDispon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDispon.Size = New System.Drawing.Size(104, 20)
        Me.edDispon.TabIndex = 45
        '
        'lbDispon
        '
        Me.lbDispon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDispon.AutoSize = True
        Me.lbDispon.BackColor = System.Drawing.Color.Transparent
        Me.lbDispon.Location = New System.Drawing.Point(392, 3)
        Me.lbDispon.Name = "lbDispon"
        Me.lbDispon.NTSDbField = ""
        Me.lbDispon.Size = New System.Drawing.Size(110, 13)
        Me.lbDispon.TabIndex = 5
        Me.lbDispon.Text = "Disponib./ disp. netta"
        Me.lbDispon.Tooltip = ""
        Me.lbDispon.UseMnemonic = False
        '
        'lbPreList
        '
        Me.lbPreList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbPreList.AutoSize = True
        Me.lbPreList.BackColor = System.Drawing.Color.Transparent
        Me.lbPreList.Location = New System.Drawing.Point(4, 14)
        Me.lbPreList.Name = "lbPreList"
        Me.lbPreList.NTSDbField = ""
        Me.lbPreList.Size = New System.Drawing.Size(86, 13)
        Me.lbPreList.TabIndex = 3
        Me.lbPreList.Text = "Listino/ult. costo"
        Me.lbPreList.Tooltip = ""
        Me.lbPreList.UseMnemonic = False
        '
        'TabPage1
        '
        Me.TabPage1.AllowDrop = True
        Me.TabPage1.Controls.Add(Me.pnTestataDx)
        Me.TabPage1.Controls.Add(Me.pnTestataSx)
        Me.TabPage1.Enable = True
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(723, 649)
        Me.TabPage1.Text = "&1 - Testata"
        '
        'pnTestataDx
        '
        Me.pnTestataDx.AllowDrop = True
        Me.pnTestataDx.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTestataDx.Appearance.Options.UseBackColor = True
        Me.pnTestataDx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTestataDx.Controls.Add(Me.pnDatiTesta2)
        Me.pnTestataDx.Controls.Add(Me.pnDatiTesta1)
        Me.pnTestataDx.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTestataDx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTestataDx.Location = New System.Drawing.Point(149, 0)
        Me.pnTestataDx.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTestataDx.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTestataDx.Name = "pnTestataDx"
        Me.pnTestataDx.NTSActiveTrasparency = True
        Me.pnTestataDx.Size = New System.Drawing.Size(574, 649)
        Me.pnTestataDx.TabIndex = 1
        '
        'pnDatiTesta2
        '
        Me.pnDatiTesta2.AllowDrop = True
        Me.pnDatiTesta2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDatiTesta2.Appearance.Options.UseBackColor = True
        Me.pnDatiTesta2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDatiTesta2.Controls.Add(Me.fmPa)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_valuta)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_valuta)
        Me.pnDatiTesta2.Controls.Add(Me.fmBanca)
        Me.pnDatiTesta2.Controls.Add(Me.lbXx_causale)
        Me.pnDatiTesta2.Controls.Add(Me.fmOpzioni)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_codese)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_causale)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_cambio)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_codese)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_causale)
        Me.pnDatiTesta2.Controls.Add(Me.lbXx_magaz2)
        Me.pnDatiTesta2.Controls.Add(Me.lbXx_codese)
        Me.pnDatiTesta2.Controls.Add(Me.lbXx_valuta)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_controp)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_controp)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_magaz2)
        Me.pnDatiTesta2.Controls.Add(Me.lbXx_controp)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_magaz2)
        Me.pnDatiTesta2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDatiTesta2.Location = New System.Drawing.Point(0, 252)
        Me.pnDatiTesta2.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnDatiTesta2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnDatiTesta2.Name = "pnDatiTesta2"
        Me.pnDatiTesta2.NTSActiveTrasparency = True
        Me.pnDatiTesta2.Size = New System.Drawing.Size(573, 312)
        Me.pnDatiTesta2.TabIndex = 69
        Me.pnDatiTesta2.Text = "NtsPanel1"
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
        Me.fmPa.Location = New System.Drawing.Point(9, 208)
        Me.fmPa.Name = "fmPa"
        Me.fmPa.Size = New System.Drawing.Size(279, 100)
        Me.fmPa.TabIndex = 112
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
        Me.edEt_riferimpa.Size = New System.Drawing.Size(159, 20)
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
        Me.edEt_cig.Size = New System.Drawing.Size(159, 20)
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
        Me.edEt_cup.Size = New System.Drawing.Size(159, 20)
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
        'edEt_valuta
        '
        Me.edEt_valuta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_valuta.EditValue = "0"
        Me.edEt_valuta.Location = New System.Drawing.Point(97, 119)
        Me.edEt_valuta.Name = "edEt_valuta"
        Me.edEt_valuta.NTSDbField = ""
        Me.edEt_valuta.NTSFormat = "0"
        Me.edEt_valuta.NTSForzaVisZoom = False
        Me.edEt_valuta.NTSOldValue = ""
        Me.edEt_valuta.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_valuta.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_valuta.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_valuta.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_valuta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_valuta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_valuta.Properties.AutoHeight = False
        Me.edEt_valuta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_valuta.Properties.MaxLength = 65536
        Me.edEt_valuta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_valuta.Size = New System.Drawing.Size(53, 20)
        Me.edEt_valuta.TabIndex = 54
        '
        'lbEt_valuta
        '
        Me.lbEt_valuta.AutoSize = True
        Me.lbEt_valuta.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_valuta.Location = New System.Drawing.Point(6, 121)
        Me.lbEt_valuta.Name = "lbEt_valuta"
        Me.lbEt_valuta.NTSDbField = ""
        Me.lbEt_valuta.Size = New System.Drawing.Size(74, 13)
        Me.lbEt_valuta.TabIndex = 53
        Me.lbEt_valuta.Text = "Valuta/cambio"
        Me.lbEt_valuta.Tooltip = ""
        Me.lbEt_valuta.UseMnemonic = False
        '
        'fmBanca
        '
        Me.fmBanca.AllowDrop = True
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
        Me.fmBanca.Location = New System.Drawing.Point(9, 26)
        Me.fmBanca.Name = "fmBanca"
        Me.fmBanca.Size = New System.Drawing.Size(550, 90)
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
        Me.lbXx_codbanc.Size = New System.Drawing.Size(321, 20)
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
        Me.edEt_codbanc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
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
        Me.lbEt_codbanc.Size = New System.Drawing.Size(71, 13)
        Me.lbEt_codbanc.TabIndex = 51
        Me.lbEt_codbanc.Text = "Nostra Banca"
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
        Me.edEt_banc2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_banc2.Properties.MaxLength = 65536
        Me.edEt_banc2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_banc2.Size = New System.Drawing.Size(401, 20)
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
        Me.edEt_banc1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEt_banc1.Properties.MaxLength = 65536
        Me.edEt_banc1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_banc1.Size = New System.Drawing.Size(401, 20)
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
    End Sub

#End Region
End Class
