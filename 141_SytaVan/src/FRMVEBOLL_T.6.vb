Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils.Drawing
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports DevExpress.LookAndFeel.Helpers
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList.Columns
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports BaseFlatMDI
Imports BaseFlatForm
Imports System.Drawing.Printing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports System.Drawing


Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL


    Private Sub InitializeComponentPart2()
        CType(Me.cbEt_vistato.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.edEt_idpick.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.edEt_rinnid.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.edEt_codchia.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.edEt_codattc.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.edEt_numcontr.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        Me.tpContratti.SuspendLayout
        CType(Me.pnContratti, System.ComponentModel.ISupportInitialize).BeginInit
        Me.pnContratti.SuspendLayout
        CType(Me.fmContratti, System.ComponentModel.ISupportInitialize).BeginInit
        Me.fmContratti.SuspendLayout
        CType(Me.edTm_codtes.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.pnPromoData, System.ComponentModel.ISupportInitialize).BeginInit
        Me.pnPromoData.SuspendLayout
        CType(Me.edTm_datpromo.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.edTm_orpromo.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.edTm_codtes2.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.edTm_codtes3.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.edTm_codtes4.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.edTm_codtes5.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.edTm_codtes6.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.fmPromozioni, System.ComponentModel.ISupportInitialize).BeginInit
        Me.fmPromozioni.SuspendLayout
        CType(Me.grPromo, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.grvPromo, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.pnPromoPulsanti, System.ComponentModel.ISupportInitialize).BeginInit
        Me.pnPromoPulsanti.SuspendLayout
        CType(Me.SolnonexBarManager1, System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.Red
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = true
        Me.frmPopup.Appearance.Options.UseImage = true
        '
        'frmAuto
        '
        Me.frmAuto.Appearance.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = true
        Me.frmAuto.Appearance.Options.UseImage = true
        '
        'pnTestataTop
        '
        Me.pnTestataTop.AllowDrop = true
        Me.pnTestataTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTestataTop.Appearance.Options.UseBackColor = true
        Me.pnTestataTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTestataTop.Controls.Add(Me.ceColl)
        Me.pnTestataTop.Controls.Add(Me.lbDoc)
        Me.pnTestataTop.Controls.Add(Me.cbTipoDoc)
        Me.pnTestataTop.Controls.Add(Me.edAnnoDoc)
        Me.pnTestataTop.Controls.Add(Me.edNumDoc)
        Me.pnTestataTop.Controls.Add(Me.edSerieDoc)
        Me.pnTestataTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTestataTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTestataTop.Location = New System.Drawing.Point(0, 30)
        Me.pnTestataTop.Name = "pnTestataTop"
        Me.pnTestataTop.NTSActiveTrasparency = true
        Me.pnTestataTop.Size = New System.Drawing.Size(731, 32)
        Me.pnTestataTop.TabIndex = 41
        '
        'ceColl
        '
        Me.ceColl.cmdApri = Nothing
        Me.ceColl.cmdNuovo = Nothing
        Me.ceColl.lbCounter = Nothing
        Me.ceColl.lbPost = Nothing
        Me.ceColl.Location = New System.Drawing.Point(614, 2)
        Me.ceColl.Name = "ceColl"
        Me.ceColl.pnAll = Nothing
        Me.ceColl.Size = New System.Drawing.Size(117, 28)
        Me.ceColl.strNomeCampo = ""
        Me.ceColl.TabIndex = 86
        Me.ceColl.Visible = false
        '
        'lbDoc
        '
        Me.lbDoc.AutoSize = true
        Me.lbDoc.BackColor = System.Drawing.Color.Transparent
        Me.lbDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbDoc.Location = New System.Drawing.Point(8, 9)
        Me.lbDoc.Name = "lbDoc"
        Me.lbDoc.NTSDbField = ""
        Me.lbDoc.Size = New System.Drawing.Size(219, 13)
        Me.lbDoc.TabIndex = 85
        Me.lbDoc.Text = "Tipo documento / Anno / serie / num."
        Me.lbDoc.Tooltip = ""
        Me.lbDoc.UseMnemonic = false
        '
        'cbTipoDoc
        '
        Me.cbTipoDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipoDoc.DataSource = Nothing
        Me.cbTipoDoc.DisplayMember = ""
        Me.cbTipoDoc.Location = New System.Drawing.Point(233, 6)
        Me.cbTipoDoc.Name = "cbTipoDoc"
        Me.cbTipoDoc.NTSDbField = ""
        Me.cbTipoDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTipoDoc.Properties.Appearance.Options.UseBackColor = true
        Me.cbTipoDoc.Properties.AutoHeight = false
        Me.cbTipoDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipoDoc.Properties.DropDownRows = 30
        Me.cbTipoDoc.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipoDoc.SelectedValue = ""
        Me.cbTipoDoc.Size = New System.Drawing.Size(191, 20)
        Me.cbTipoDoc.TabIndex = 0
        Me.cbTipoDoc.ValueMember = ""
        '
        'edAnnoDoc
        '
        Me.edAnnoDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnnoDoc.EditValue = "2008"
        Me.edAnnoDoc.Location = New System.Drawing.Point(426, 6)
        Me.edAnnoDoc.Name = "edAnnoDoc"
        Me.edAnnoDoc.NTSDbField = ""
        Me.edAnnoDoc.NTSFormat = "0"
        Me.edAnnoDoc.NTSForzaVisZoom = false
        Me.edAnnoDoc.NTSOldValue = "2008"
        Me.edAnnoDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edAnnoDoc.Properties.Appearance.Options.UseBackColor = true
        Me.edAnnoDoc.Properties.Appearance.Options.UseTextOptions = true
        Me.edAnnoDoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnnoDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnnoDoc.Properties.AppearanceDisabled.Options.UseForeColor = true
        Me.edAnnoDoc.Properties.AutoHeight = false
        Me.edAnnoDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnnoDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnnoDoc.Size = New System.Drawing.Size(54, 20)
        Me.edAnnoDoc.TabIndex = 42
        '
        'edNumDoc
        '
        Me.edNumDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumDoc.EditValue = "0"
        Me.edNumDoc.Location = New System.Drawing.Point(529, 6)
        Me.edNumDoc.Name = "edNumDoc"
        Me.edNumDoc.NTSDbField = ""
        Me.edNumDoc.NTSFormat = "0"
        Me.edNumDoc.NTSForzaVisZoom = false
        Me.edNumDoc.NTSOldValue = ""
        Me.edNumDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edNumDoc.Properties.Appearance.Options.UseBackColor = true
        Me.edNumDoc.Properties.Appearance.Options.UseTextOptions = true
        Me.edNumDoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumDoc.Properties.AppearanceDisabled.Options.UseForeColor = true
        Me.edNumDoc.Properties.AutoHeight = false
        Me.edNumDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNumDoc.Properties.MaxLength = 65536
        Me.edNumDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumDoc.Size = New System.Drawing.Size(80, 20)
        Me.edNumDoc.TabIndex = 4
        '
        'edSerieDoc
        '
        Me.edSerieDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSerieDoc.EditValue = " "
        Me.edSerieDoc.Location = New System.Drawing.Point(482, 6)
        Me.edSerieDoc.Name = "edSerieDoc"
        Me.edSerieDoc.NTSDbField = ""
        Me.edSerieDoc.NTSForzaVisZoom = false
        Me.edSerieDoc.NTSOldValue = " "
        Me.edSerieDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edSerieDoc.Properties.Appearance.Options.UseBackColor = true
        Me.edSerieDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSerieDoc.Properties.AppearanceDisabled.Options.UseForeColor = true
        Me.edSerieDoc.Properties.AutoHeight = false
        Me.edSerieDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edSerieDoc.Properties.MaxLength = 65536
        Me.edSerieDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSerieDoc.Size = New System.Drawing.Size(45, 20)
        Me.edSerieDoc.TabIndex = 2
        '
        'lbet_datdoc
        '
        Me.lbet_datdoc.AutoSize = true
        Me.lbet_datdoc.BackColor = System.Drawing.Color.Transparent
        Me.lbet_datdoc.Location = New System.Drawing.Point(7, 6)
        Me.lbet_datdoc.Name = "lbet_datdoc"
        Me.lbet_datdoc.NTSDbField = ""
        Me.lbet_datdoc.Size = New System.Drawing.Size(30, 13)
        Me.lbet_datdoc.TabIndex = 5
        Me.lbet_datdoc.Text = "Data"
        Me.lbet_datdoc.Tooltip = ""
        Me.lbet_datdoc.UseMnemonic = false
        '
        'lbXx_coddest
        '
        Me.lbXx_coddest.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_coddest.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_coddest.Location = New System.Drawing.Point(151, 55)
        Me.lbXx_coddest.Name = "lbXx_coddest"
        Me.lbXx_coddest.NTSDbField = ""
        Me.lbXx_coddest.Size = New System.Drawing.Size(371, 22)
        Me.lbXx_coddest.TabIndex = 47
        Me.lbXx_coddest.Tooltip = ""
        Me.lbXx_coddest.UseMnemonic = false
        '
        'edet_datdoc
        '
        Me.edet_datdoc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edet_datdoc.EditValue = "01/01/2008"
        Me.edet_datdoc.Location = New System.Drawing.Point(60, 3)
        Me.edet_datdoc.Name = "edet_datdoc"
        Me.edet_datdoc.NTSDbField = ""
        Me.edet_datdoc.NTSForzaVisZoom = false
        Me.edet_datdoc.NTSOldValue = ""
        Me.edet_datdoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edet_datdoc.Properties.Appearance.Options.UseBackColor = true
        Me.edet_datdoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edet_datdoc.Properties.AppearanceDisabled.Options.UseForeColor = true
        Me.edet_datdoc.Properties.AutoHeight = false
        Me.edet_datdoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edet_datdoc.Properties.MaxLength = 65536
        Me.edet_datdoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edet_datdoc.Size = New System.Drawing.Size(90, 20)
        Me.edet_datdoc.TabIndex = 6
        '
        'lbEt_coddest
        '
        Me.lbEt_coddest.AutoSize = true
        Me.lbEt_coddest.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_coddest.Location = New System.Drawing.Point(7, 58)
        Me.lbEt_coddest.Name = "lbEt_coddest"
        Me.lbEt_coddest.NTSDbField = ""
        Me.lbEt_coddest.Size = New System.Drawing.Size(52, 13)
        Me.lbEt_coddest.TabIndex = 46
        Me.lbEt_coddest.Text = "Destinaz."
        Me.lbEt_coddest.Tooltip = ""
        Me.lbEt_coddest.UseMnemonic = false
        '
        'lbXx_conto
        '
        Me.lbXx_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_conto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_conto.Location = New System.Drawing.Point(151, 3)
        Me.lbXx_conto.Name = "lbXx_conto"
        Me.lbXx_conto.NTSDbField = ""
        Me.lbXx_conto.Size = New System.Drawing.Size(371, 46)
        Me.lbXx_conto.TabIndex = 7
        Me.lbXx_conto.Tooltip = ""
        Me.lbXx_conto.UseMnemonic = false
        '
        'edEt_coddest
        '
        Me.edEt_coddest.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_coddest.EditValue = "0"
        Me.edEt_coddest.Location = New System.Drawing.Point(98, 55)
        Me.edEt_coddest.Name = "edEt_coddest"
        Me.edEt_coddest.NTSDbField = ""
        Me.edEt_coddest.NTSFormat = "0"
        Me.edEt_coddest.NTSForzaVisZoom = false
        Me.edEt_coddest.NTSOldValue = ""
        Me.edEt_coddest.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_coddest.Properties.Appearance.Options.UseBackColor = true
        Me.edEt_coddest.Properties.Appearance.Options.UseTextOptions = true
        Me.edEt_coddest.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_coddest.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_coddest.Properties.AppearanceDisabled.Options.UseForeColor = true
        Me.edEt_coddest.Properties.AutoHeight = false
        Me.edEt_coddest.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_coddest.Properties.MaxLength = 65536
        Me.edEt_coddest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_coddest.Size = New System.Drawing.Size(52, 20)
        Me.edEt_coddest.TabIndex = 45
        '
        'lbEt_conto
        '
        Me.lbEt_conto.AutoSize = true
        Me.lbEt_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_conto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbEt_conto.Location = New System.Drawing.Point(7, 32)
        Me.lbEt_conto.Name = "lbEt_conto"
        Me.lbEt_conto.NTSDbField = ""
        Me.lbEt_conto.Size = New System.Drawing.Size(57, 13)
        Me.lbEt_conto.TabIndex = 43
        Me.lbEt_conto.Text = "Cli./Forn."
        Me.lbEt_conto.Tooltip = ""
        Me.lbEt_conto.UseMnemonic = false
        '
        'edEt_conto
        '
        Me.edEt_conto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_conto.EditValue = "0"
        Me.edEt_conto.Location = New System.Drawing.Point(60, 29)
        Me.edEt_conto.Name = "edEt_conto"
        Me.edEt_conto.NTSDbField = ""
        Me.edEt_conto.NTSFormat = "0"
        Me.edEt_conto.NTSForzaVisZoom = false
        Me.edEt_conto.NTSOldValue = ""
        Me.edEt_conto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_conto.Properties.Appearance.Options.UseBackColor = true
        Me.edEt_conto.Properties.Appearance.Options.UseTextOptions = true
        Me.edEt_conto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_conto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_conto.Properties.AppearanceDisabled.Options.UseForeColor = true
        Me.edEt_conto.Properties.AutoHeight = false
        Me.edEt_conto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_conto.Properties.MaxLength = 65536
        Me.edEt_conto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_conto.Size = New System.Drawing.Size(90, 20)
        Me.edEt_conto.TabIndex = 44
        '
        'TabPage5
        '
        Me.TabPage5.AllowDrop = true
        Me.TabPage5.Controls.Add(Me.pnNote)
        Me.TabPage5.Enable = true
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(722, 600)
        Me.TabPage5.Text = "&5 - Note"
        '
        'pnNote
        '
        Me.pnNote.AllowDrop = true
        Me.pnNote.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnNote.Appearance.Options.UseBackColor = true
        Me.pnNote.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnNote.Controls.Add(Me.edEt_note)
        Me.pnNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnNote.Location = New System.Drawing.Point(0, 0)
        Me.pnNote.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnNote.LookAndFeel.UseDefaultLookAndFeel = false
        Me.pnNote.Name = "pnNote"
        Me.pnNote.NTSActiveTrasparency = true
        Me.pnNote.Size = New System.Drawing.Size(722, 600)
        Me.pnNote.TabIndex = 0
        '
        'edEt_note
        '
        Me.edEt_note.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_note.Dock = System.Windows.Forms.DockStyle.Fill
        Me.edEt_note.Location = New System.Drawing.Point(0, 0)
        Me.edEt_note.Name = "edEt_note"
        Me.edEt_note.NTSDbField = ""
        Me.edEt_note.Properties.Appearance.BackColor = System.Drawing.Color.LightYellow
        Me.edEt_note.Properties.Appearance.Options.UseBackColor = true
        Me.edEt_note.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_note.Size = New System.Drawing.Size(722, 600)
        Me.edEt_note.TabIndex = 1
        '
        'TabPage3
        '
        Me.TabPage3.AllowDrop = true
        Me.TabPage3.Controls.Add(Me.pnPage3)
        Me.TabPage3.Controls.Add(Me.pnPiedeSx)
        Me.TabPage3.Enable = true
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(722, 600)
        Me.TabPage3.Text = "&3 - Piede"
        '
        'pnPage3
        '
        Me.pnPage3.AllowDrop = true
        Me.pnPage3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPage3.Appearance.Options.UseBackColor = true
        Me.pnPage3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPage3.Controls.Add(Me.pnPiedeTrasporto)
        Me.pnPage3.Controls.Add(Me.pnPiedeAltro)
        Me.pnPage3.Controls.Add(Me.pnPiedeTotali)
        Me.pnPage3.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPage3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPage3.Location = New System.Drawing.Point(152, 0)
        Me.pnPage3.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPage3.LookAndFeel.UseDefaultLookAndFeel = false
        Me.pnPage3.Name = "pnPage3"
        Me.pnPage3.NTSActiveTrasparency = true
        Me.pnPage3.Size = New System.Drawing.Size(570, 600)
        Me.pnPage3.TabIndex = 84
        Me.pnPage3.Text = "NtsPanel1"
        '
        'pnPiedeTrasporto
        '
        Me.pnPiedeTrasporto.AllowDrop = true
        Me.pnPiedeTrasporto.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPiedeTrasporto.Appearance.Options.UseBackColor = true
        Me.pnPiedeTrasporto.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPiedeTrasporto.Controls.Add(Me.lbXx_totquant)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_caustra)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_acuradi)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_caustra)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_aspetto)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbXx_caustra)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_pesonetto)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_codaspe)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbPesoNettoLordo)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_codaspe)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_peso)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_coddest2)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_totcoll)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_coddest2)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_totcoll)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbXx_coddest2)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbXx_porto)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_vettor2)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_porto)
        Me.pnPiedeTrasporto.Controls.Add(Me.edEt_vettor2)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbEt_porto)
        Me.pnPiedeTrasporto.Controls.Add(Me.lbXx_vettor2)
        Me.pnPiedeTrasporto.Controls.Add(Me.cbEt_acuradi)
        Me.pnPiedeTrasporto.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPiedeTrasporto.Location = New System.Drawing.Point(0, 218)
        Me.pnPiedeTrasporto.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPiedeTrasporto.LookAndFeel.UseDefaultLookAndFeel = false
        Me.pnPiedeTrasporto.Name = "pnPiedeTrasporto"
        Me.pnPiedeTrasporto.NTSActiveTrasparency = true
        Me.pnPiedeTrasporto.Size = New System.Drawing.Size(567, 169)
        Me.pnPiedeTrasporto.TabIndex = 134
        Me.pnPiedeTrasporto.Text = "NtsPanel2"
        '
        'lbXx_totquant
        '
        Me.lbXx_totquant.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_totquant.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_totquant.Location = New System.Drawing.Point(151, 140)
        Me.lbXx_totquant.Name = "lbXx_totquant"
        Me.lbXx_totquant.NTSDbField = ""
        Me.lbXx_totquant.Size = New System.Drawing.Size(50, 19)
        Me.lbXx_totquant.TabIndex = 74
        Me.lbXx_totquant.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbXx_totquant.Tooltip = ""
        Me.lbXx_totquant.UseMnemonic = false
        '
        'edEt_caustra
        '
        Me.edEt_caustra.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_caustra.EditValue = "0"
        Me.edEt_caustra.Location = New System.Drawing.Point(97, 6)
        Me.edEt_caustra.Name = "edEt_caustra"
        Me.edEt_caustra.NTSDbField = ""
        Me.edEt_caustra.NTSFormat = "0"
        Me.edEt_caustra.NTSForzaVisZoom = false
        Me.edEt_caustra.NTSOldValue = ""
        Me.edEt_caustra.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_caustra.Properties.Appearance.Options.UseBackColor = true
        Me.edEt_caustra.Properties.Appearance.Options.UseTextOptions = true
        Me.edEt_caustra.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_caustra.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_caustra.Properties.AppearanceDisabled.Options.UseForeColor = true
        Me.edEt_caustra.Properties.AutoHeight = false
        Me.edEt_caustra.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_caustra.Properties.MaxLength = 65536
        Me.edEt_caustra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_caustra.Size = New System.Drawing.Size(52, 20)
        Me.edEt_caustra.TabIndex = 51
        '
        'lbEt_acuradi
        '
        Me.lbEt_acuradi.AutoSize = true
        Me.lbEt_acuradi.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_acuradi.Location = New System.Drawing.Point(6, 53)
        Me.lbEt_acuradi.Name = "lbEt_acuradi"
        Me.lbEt_acuradi.NTSDbField = ""
        Me.lbEt_acuradi.Size = New System.Drawing.Size(88, 13)
        Me.lbEt_acuradi.TabIndex = 73
        Me.lbEt_acuradi.Text = "Trasp. a cura del"
        Me.lbEt_acuradi.Tooltip = ""
        Me.lbEt_acuradi.UseMnemonic = false
        '
        'lbEt_caustra
        '
        Me.lbEt_caustra.AutoSize = true
        Me.lbEt_caustra.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_caustra.Location = New System.Drawing.Point(6, 9)
        Me.lbEt_caustra.Name = "lbEt_caustra"
        Me.lbEt_caustra.NTSDbField = ""
        Me.lbEt_caustra.Size = New System.Drawing.Size(45, 13)
        Me.lbEt_caustra.TabIndex = 50
        Me.lbEt_caustra.Text = "Causale"
        Me.lbEt_caustra.Tooltip = ""
        Me.lbEt_caustra.UseMnemonic = false
        '
        'edEt_aspetto
        '
        Me.edEt_aspetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_aspetto.EditValue = ""
        Me.edEt_aspetto.Location = New System.Drawing.Point(151, 28)
        Me.edEt_aspetto.Name = "edEt_aspetto"
        Me.edEt_aspetto.NTSDbField = ""
        Me.edEt_aspetto.NTSForzaVisZoom = false
        Me.edEt_aspetto.NTSOldValue = ""
        Me.edEt_aspetto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_aspetto.Properties.Appearance.Options.UseBackColor = true
        Me.edEt_aspetto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_aspetto.Properties.AppearanceDisabled.Options.UseForeColor = true
        Me.edEt_aspetto.Properties.AutoHeight = false
        Me.edEt_aspetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_aspetto.Properties.MaxLength = 65536
        Me.edEt_aspetto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_aspetto.Size = New System.Drawing.Size(261, 20)
        Me.edEt_aspetto.TabIndex = 72
        '
        'lbXx_caustra
        '
        Me.lbXx_caustra.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_caustra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_caustra.Location = New System.Drawing.Point(150, 6)
        Me.lbXx_caustra.Name = "lbXx_caustra"
        Me.lbXx_caustra.NTSDbField = ""
        Me.lbXx_caustra.Size = New System.Drawing.Size(262, 20)
        Me.lbXx_caustra.TabIndex = 52
        Me.lbXx_caustra.Tooltip = ""
        Me.lbXx_caustra.UseMnemonic = false
        '
        'edEt_pesonetto
        '
        Me.edEt_pesonetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_pesonetto.EditValue = "0"
        Me.edEt_pesonetto.Location = New System.Drawing.Point(291, 140)
        Me.edEt_pesonetto.Name = "edEt_pesonetto"
        Me.edEt_pesonetto.NTSDbField = ""
        Me.edEt_pesonetto.NTSFormat = "0"
        Me.edEt_pesonetto.NTSForzaVisZoom = false
        Me.edEt_pesonetto.NTSOldValue = ""
        Me.edEt_pesonetto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_pesonetto.Properties.Appearance.Options.UseBackColor = true
        Me.edEt_pesonetto.Properties.Appearance.Options.UseTextOptions = true
        Me.edEt_pesonetto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_pesonetto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_pesonetto.Properties.AppearanceDisabled.Options.UseForeColor = true
        Me.edEt_pesonetto.Properties.AutoHeight = false
        Me.edEt_pesonetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_pesonetto.Properties.MaxLength = 65536
        Me.edEt_pesonetto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_pesonetto.Size = New System.Drawing.Size(60, 20)
        Me.edEt_pesonetto.TabIndex = 71
        '
        'lbEt_codaspe
        '
        Me.lbEt_codaspe.AutoSize = true
        Me.lbEt_codaspe.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_codaspe.Location = New System.Drawing.Point(6, 31)
        Me.lbEt_codaspe.Name = "lbEt_codaspe"
        Me.lbEt_codaspe.NTSDbField = ""
        Me.lbEt_codaspe.Size = New System.Drawing.Size(85, 13)
        Me.lbEt_codaspe.TabIndex = 53
        Me.lbEt_codaspe.Text = "Aspetto dei beni"
        Me.lbEt_codaspe.Tooltip = ""
        Me.lbEt_codaspe.UseMnemonic = false
        '
        'lbPesoNettoLordo
        '
        Me.lbPesoNettoLordo.AutoSize = true
        Me.lbPesoNettoLordo.BackColor = System.Drawing.Color.Transparent
        Me.lbPesoNettoLordo.Location = New System.Drawing.Point(204, 143)
        Me.lbPesoNettoLordo.Name = "lbPesoNettoLordo"
        Me.lbPesoNettoLordo.NTSDbField = ""
        Me.lbPesoNettoLordo.Size = New System.Drawing.Size(87, 13)
        Me.lbPesoNettoLordo.TabIndex = 70
        Me.lbPesoNettoLordo.Text = "Peso netto/lordo"
        Me.lbPesoNettoLordo.Tooltip = ""
        Me.lbPesoNettoLordo.UseMnemonic = false
        '
        'edEt_codaspe
        '
        Me.edEt_codaspe.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_codaspe.EditValue = "0"
        Me.edEt_codaspe.Location = New System.Drawing.Point(97, 28)
        Me.edEt_codaspe.Name = "edEt_codaspe"
        Me.edEt_codaspe.NTSDbField = ""
        Me.edEt_codaspe.NTSFormat = "0"
        Me.edEt_codaspe.NTSForzaVisZoom = false
        Me.edEt_codaspe.NTSOldValue = ""
        Me.edEt_codaspe.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_codaspe.Properties.Appearance.Options.UseBackColor = true
        Me.edEt_codaspe.Properties.Appearance.Options.UseTextOptions = true
        Me.edEt_codaspe.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_codaspe.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_codaspe.Properties.AppearanceDisabled.Options.UseForeColor = true
        Me.edEt_codaspe.Properties.AutoHeight = false
        Me.edEt_codaspe.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_codaspe.Properties.MaxLength = 65536
        Me.edEt_codaspe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_codaspe.Size = New System.Drawing.Size(52, 20)
        Me.edEt_codaspe.TabIndex = 54
        '
        'edEt_peso
        '
        Me.edEt_peso.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_peso.EditValue = "0"
        Me.edEt_peso.Location = New System.Drawing.Point(352, 140)
        Me.edEt_peso.Name = "edEt_peso"
        Me.edEt_peso.NTSDbField = ""
        Me.edEt_peso.NTSFormat = "0"
        Me.edEt_peso.NTSForzaVisZoom = false
        Me.edEt_peso.NTSOldValue = ""
        Me.edEt_peso.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_peso.Properties.Appearance.Options.UseBackColor = true
        Me.edEt_peso.Properties.Appearance.Options.UseTextOptions = true
        Me.edEt_peso.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_peso.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_peso.Properties.AppearanceDisabled.Options.UseForeColor = true
        Me.edEt_peso.Properties.AutoHeight = false
        Me.edEt_peso.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_peso.Properties.MaxLength = 65536
        Me.edEt_peso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_peso.Size = New System.Drawing.Size(60, 20)
        Me.edEt_peso.TabIndex = 69
        '
        'lbEt_coddest2
        '
        Me.lbEt_coddest2.AutoSize = true
        Me.lbEt_coddest2.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_coddest2.Location = New System.Drawing.Point(6, 77)
        Me.lbEt_coddest2.Name = "lbEt_coddest2"
        Me.lbEt_coddest2.NTSDbField = ""
        Me.lbEt_coddest2.Size = New System.Drawing.Size(88, 13)
        Me.lbEt_coddest2.TabIndex = 56
        Me.lbEt_coddest2.Text = "Destin. diversa 2"
        Me.lbEt_coddest2.Tooltip = ""
        Me.lbEt_coddest2.UseMnemonic = false
        '
        'edEt_totcoll
        '
        Me.edEt_totcoll.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_totcoll.EditValue = "0"
        Me.edEt_totcoll.Location = New System.Drawing.Point(97, 140)
        Me.edEt_totcoll.Name = "edEt_totcoll"
        Me.edEt_totcoll.NTSDbField = ""
        Me.edEt_totcoll.NTSFormat = "0"
        Me.edEt_totcoll.NTSForzaVisZoom = false
        Me.edEt_totcoll.NTSOldValue = ""
        Me.edEt_totcoll.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_totcoll.Properties.Appearance.Options.UseBackColor = true
        Me.edEt_totcoll.Properties.Appearance.Options.UseTextOptions = true
        Me.edEt_totcoll.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    End Sub


End Class
