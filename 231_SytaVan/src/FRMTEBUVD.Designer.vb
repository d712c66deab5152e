Partial Class FRMTEBUVD
    Inherits FRM__CHIL

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbRecordNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbEsplodiSottocommessa As SytaVan.NTSBarMenuItem
    Public WithEvents tlbCalcolaPreventivo As SytaVan.NTSBarMenuItem
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents lbAnno As SytaVan.NTSLabel
    Public WithEvents lbBvd_anno As SytaVan.NTSLabel
    Public WithEvents lbTipork As SytaVan.NTSLabel
    Public WithEvents lbBvd_tipork As SytaVan.NTSLabel
    Public WithEvents lbXx_codgmer As SytaVan.NTSLabel
    Public WithEvents lbCodgmer As SytaVan.NTSLabel
    Public WithEvents lbBvd_codgmer As SytaVan.NTSLabel
    Public WithEvents lbXx_conto As SytaVan.NTSLabel
    Public WithEvents lbConto As SytaVan.NTSLabel
    Public WithEvents lbBvd_conto As SytaVan.NTSLabel
    Public WithEvents lbXx_codcfam As SytaVan.NTSLabel
    Public WithEvents lbCodcfam As SytaVan.NTSLabel
    Public WithEvents lbBvd_codcfam As SytaVan.NTSLabel
    Public WithEvents lbXx_codage As SytaVan.NTSLabel
    Public WithEvents lbCodage As SytaVan.NTSLabel
    Public WithEvents lbBvd_codage As SytaVan.NTSLabel
    Public WithEvents lbXx_magaz As SytaVan.NTSLabel
    Public WithEvents lbMagaz As SytaVan.NTSLabel
    Public WithEvents lbBvd_magaz As SytaVan.NTSLabel
    Public WithEvents grBuvd As SytaVan.NTSGrid
    Public WithEvents grvBuvd As SytaVan.NTSGridView
    Public WithEvents codditt As SytaVan.NTSGridColumn
    Public WithEvents bvd_tipork As SytaVan.NTSGridColumn
    Public WithEvents bvd_anno As SytaVan.NTSGridColumn
    Public WithEvents bvd_magaz As SytaVan.NTSGridColumn
    Public WithEvents bvd_codage As SytaVan.NTSGridColumn
    Public WithEvents bvd_codcfam As SytaVan.NTSGridColumn
    Public WithEvents bvd_conto As SytaVan.NTSGridColumn
    Public WithEvents bvd_codgmer As SytaVan.NTSGridColumn
    Public WithEvents bvd_mese As SytaVan.NTSGridColumn
    Public WithEvents bvd_settim As SytaVan.NTSGridColumn
    Public WithEvents bvd_qtaini As SytaVan.NTSGridColumn
    Public WithEvents bvd_valini As SytaVan.NTSGridColumn
    Public WithEvents bvd_qtarev As SytaVan.NTSGridColumn
    Public WithEvents bvd_valrev As SytaVan.NTSGridColumn
    Public WithEvents bvd_codart As SytaVan.NTSGridColumn
    Public WithEvents xx_codart As SytaVan.NTSGridColumn
    Public WithEvents lbMeseSett As SytaVan.NTSLabel
    Public WithEvents lbBvd_mesesett As SytaVan.NTSLabel
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMTEBUVD))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbRecordNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbRecordSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRecordRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbRecordCancella = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.tlbEsplodiSottocommessa = New SytaVan.NTSBarMenuItem
        Me.tlbCalcolaPreventivo = New SytaVan.NTSBarMenuItem
        Me.pnTop = New SytaVan.NTSPanel
        Me.lbMeseSett = New SytaVan.NTSLabel
        Me.lbBvd_mesesett = New SytaVan.NTSLabel
        Me.lbXx_codgmer = New SytaVan.NTSLabel
        Me.lbCodgmer = New SytaVan.NTSLabel
        Me.lbBvd_codgmer = New SytaVan.NTSLabel
        Me.lbXx_conto = New SytaVan.NTSLabel
        Me.lbConto = New SytaVan.NTSLabel
        Me.lbBvd_conto = New SytaVan.NTSLabel
        Me.lbXx_codcfam = New SytaVan.NTSLabel
        Me.lbCodcfam = New SytaVan.NTSLabel
        Me.lbBvd_codcfam = New SytaVan.NTSLabel
        Me.lbXx_codage = New SytaVan.NTSLabel
        Me.lbCodage = New SytaVan.NTSLabel
        Me.lbBvd_codage = New SytaVan.NTSLabel
        Me.lbXx_magaz = New SytaVan.NTSLabel
        Me.lbMagaz = New SytaVan.NTSLabel
        Me.lbBvd_magaz = New SytaVan.NTSLabel
        Me.lbAnno = New SytaVan.NTSLabel
        Me.lbBvd_anno = New SytaVan.NTSLabel
        Me.lbTipork = New SytaVan.NTSLabel
        Me.lbBvd_tipork = New SytaVan.NTSLabel
        Me.grBuvd = New SytaVan.NTSGrid
        Me.grvBuvd = New SytaVan.NTSGridView
        Me.codditt = New SytaVan.NTSGridColumn
        Me.bvd_tipork = New SytaVan.NTSGridColumn
        Me.bvd_anno = New SytaVan.NTSGridColumn
        Me.bvd_mese = New SytaVan.NTSGridColumn
        Me.bvd_settim = New SytaVan.NTSGridColumn
        Me.bvd_magaz = New SytaVan.NTSGridColumn
        Me.bvd_codage = New SytaVan.NTSGridColumn
        Me.bvd_codcfam = New SytaVan.NTSGridColumn
        Me.bvd_conto = New SytaVan.NTSGridColumn
        Me.bvd_codgmer = New SytaVan.NTSGridColumn
        Me.bvd_codart = New SytaVan.NTSGridColumn
        Me.xx_codart = New SytaVan.NTSGridColumn
        Me.bvd_qtaini = New SytaVan.NTSGridColumn
        Me.bvd_valini = New SytaVan.NTSGridColumn
        Me.bvd_qtarev = New SytaVan.NTSGridColumn
        Me.bvd_valrev = New SytaVan.NTSGridColumn
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.grBuvd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvBuvd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        '
        'frmAuto
        '
        Me.frmAuto.Appearance.BackColor = System.Drawing.Color.Black
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbGuida, Me.tlbEsci, Me.tlbRecordNuovo, Me.tlbRecordSalva, Me.tlbRecordRipristina, Me.tlbRecordCancella, Me.tlbEsplodiSottocommessa, Me.tlbCalcolaPreventivo, Me.tlbZoom})
        Me.NtsBarManager1.MaxItemId = 30
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordNuovo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbRecordNuovo
        '
        Me.tlbRecordNuovo.Caption = "Record nuovo"
        Me.tlbRecordNuovo.Glyph = CType(resources.GetObject("tlbRecordNuovo.Glyph"), System.Drawing.Image)
        Me.tlbRecordNuovo.Id = 17
        Me.tlbRecordNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys))
        Me.tlbRecordNuovo.Name = "tlbRecordNuovo"
        Me.tlbRecordNuovo.Visible = True
        '
        'tlbRecordSalva
        '
        Me.tlbRecordSalva.Caption = "Record salva"
        Me.tlbRecordSalva.Glyph = CType(resources.GetObject("tlbRecordSalva.Glyph"), System.Drawing.Image)
        Me.tlbRecordSalva.Id = 18
        Me.tlbRecordSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys))
        Me.tlbRecordSalva.Name = "tlbRecordSalva"
        Me.tlbRecordSalva.Visible = True
        '
        'tlbRecordRipristina
        '
        Me.tlbRecordRipristina.Caption = "Record ripristina"
        Me.tlbRecordRipristina.Glyph = CType(resources.GetObject("tlbRecordRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRecordRipristina.Id = 19
        Me.tlbRecordRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys))
        Me.tlbRecordRipristina.Name = "tlbRecordRipristina"
        Me.tlbRecordRipristina.Visible = True
        '
        'tlbRecordCancella
        '
        Me.tlbRecordCancella.Caption = "Record cancella"
        Me.tlbRecordCancella.Glyph = CType(resources.GetObject("tlbRecordCancella.Glyph"), System.Drawing.Image)
        Me.tlbRecordCancella.Id = 20
        Me.tlbRecordCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys))
        Me.tlbRecordCancella.Name = "tlbRecordCancella"
        Me.tlbRecordCancella.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 11
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'tlbEsplodiSottocommessa
        '
        Me.tlbEsplodiSottocommessa.Caption = "Esplodi per sottocommessa"
        Me.tlbEsplodiSottocommessa.Id = 23
        Me.tlbEsplodiSottocommessa.Name = "tlbEsplodiSottocommessa"
        Me.tlbEsplodiSottocommessa.NTSIsCheckBox = False
        Me.tlbEsplodiSottocommessa.Visible = True
        '
        'tlbCalcolaPreventivo
        '
        Me.tlbCalcolaPreventivo.Caption = "Calcola preventivo a riga"
        Me.tlbCalcolaPreventivo.Id = 24
        Me.tlbCalcolaPreventivo.Name = "tlbCalcolaPreventivo"
        Me.tlbCalcolaPreventivo.NTSIsCheckBox = False
        Me.tlbCalcolaPreventivo.Visible = True
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.lbMeseSett)
        Me.pnTop.Controls.Add(Me.lbBvd_mesesett)
        Me.pnTop.Controls.Add(Me.lbXx_codgmer)
        Me.pnTop.Controls.Add(Me.lbCodgmer)
        Me.pnTop.Controls.Add(Me.lbBvd_codgmer)
        Me.pnTop.Controls.Add(Me.lbXx_conto)
        Me.pnTop.Controls.Add(Me.lbConto)
        Me.pnTop.Controls.Add(Me.lbBvd_conto)
        Me.pnTop.Controls.Add(Me.lbXx_codcfam)
        Me.pnTop.Controls.Add(Me.lbCodcfam)
        Me.pnTop.Controls.Add(Me.lbBvd_codcfam)
        Me.pnTop.Controls.Add(Me.lbXx_codage)
        Me.pnTop.Controls.Add(Me.lbCodage)
        Me.pnTop.Controls.Add(Me.lbBvd_codage)
        Me.pnTop.Controls.Add(Me.lbXx_magaz)
        Me.pnTop.Controls.Add(Me.lbMagaz)
        Me.pnTop.Controls.Add(Me.lbBvd_magaz)
        Me.pnTop.Controls.Add(Me.lbAnno)
        Me.pnTop.Controls.Add(Me.lbBvd_anno)
        Me.pnTop.Controls.Add(Me.lbTipork)
        Me.pnTop.Controls.Add(Me.lbBvd_tipork)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 30)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(794, 123)
        Me.pnTop.TabIndex = 11
        Me.pnTop.Text = "NtsPanel1"
        '
        'lbMeseSett
        '
        Me.lbMeseSett.AutoSize = True
        Me.lbMeseSett.BackColor = System.Drawing.Color.Transparent
        Me.lbMeseSett.Location = New System.Drawing.Point(25, 56)
        Me.lbMeseSett.Name = "lbMeseSett"
        Me.lbMeseSett.NTSDbField = ""
        Me.lbMeseSett.Size = New System.Drawing.Size(55, 13)
        Me.lbMeseSett.TabIndex = 41
        Me.lbMeseSett.Text = "Settimana"
        Me.lbMeseSett.Tooltip = ""
        Me.lbMeseSett.UseMnemonic = False
        '
        'lbBvd_mesesett
        '
        Me.lbBvd_mesesett.BackColor = System.Drawing.Color.Transparent
        Me.lbBvd_mesesett.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbBvd_mesesett.Location = New System.Drawing.Point(90, 54)
        Me.lbBvd_mesesett.Name = "lbBvd_mesesett"
        Me.lbBvd_mesesett.NTSDbField = ""
        Me.lbBvd_mesesett.Size = New System.Drawing.Size(103, 20)
        Me.lbBvd_mesesett.TabIndex = 40
        Me.lbBvd_mesesett.Tooltip = ""
        Me.lbBvd_mesesett.UseMnemonic = False
        '
        'lbXx_codgmer
        '
        Me.lbXx_codgmer.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codgmer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codgmer.Location = New System.Drawing.Point(457, 95)
        Me.lbXx_codgmer.Name = "lbXx_codgmer"
        Me.lbXx_codgmer.NTSDbField = ""
        Me.lbXx_codgmer.Size = New System.Drawing.Size(303, 20)
        Me.lbXx_codgmer.TabIndex = 39
        Me.lbXx_codgmer.Tooltip = ""
        Me.lbXx_codgmer.UseMnemonic = False
        '
        'lbCodgmer
        '
        Me.lbCodgmer.AutoSize = True
        Me.lbCodgmer.BackColor = System.Drawing.Color.Transparent
        Me.lbCodgmer.Location = New System.Drawing.Point(268, 97)
        Me.lbCodgmer.Name = "lbCodgmer"
        Me.lbCodgmer.NTSDbField = ""
        Me.lbCodgmer.Size = New System.Drawing.Size(107, 13)
        Me.lbCodgmer.TabIndex = 38
        Me.lbCodgmer.Text = "Gruppo Merceologico"
        Me.lbCodgmer.Tooltip = ""
        Me.lbCodgmer.UseMnemonic = False
        '
        'lbBvd_codgmer
        '
        Me.lbBvd_codgmer.BackColor = System.Drawing.Color.Transparent
        Me.lbBvd_codgmer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbBvd_codgmer.Location = New System.Drawing.Point(395, 96)
        Me.lbBvd_codgmer.Name = "lbBvd_codgmer"
        Me.lbBvd_codgmer.NTSDbField = ""
        Me.lbBvd_codgmer.Size = New System.Drawing.Size(56, 20)
        Me.lbBvd_codgmer.TabIndex = 37
        Me.lbBvd_codgmer.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbBvd_codgmer.Tooltip = ""
        Me.lbBvd_codgmer.UseMnemonic = False
        '
        'lbXx_conto
        '
        Me.lbXx_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_conto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_conto.Location = New System.Drawing.Point(457, 75)
        Me.lbXx_conto.Name = "lbXx_conto"
        Me.lbXx_conto.NTSDbField = ""
        Me.lbXx_conto.Size = New System.Drawing.Size(303, 20)
        Me.lbXx_conto.TabIndex = 36
        Me.lbXx_conto.Tooltip = ""
        Me.lbXx_conto.UseMnemonic = False
        '
        'lbConto
        '
        Me.lbConto.AutoSize = True
        Me.lbConto.BackColor = System.Drawing.Color.Transparent
        Me.lbConto.Location = New System.Drawing.Point(268, 76)
        Me.lbConto.Name = "lbConto"
        Me.lbConto.NTSDbField = ""
        Me.lbConto.Size = New System.Drawing.Size(36, 13)
        Me.lbConto.TabIndex = 35
        Me.lbConto.Text = "Conto"
        Me.lbConto.Tooltip = ""
        Me.lbConto.UseMnemonic = False
        '
        'lbBvd_conto
        '
        Me.lbBvd_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbBvd_conto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbBvd_conto.Location = New System.Drawing.Point(395, 75)
        Me.lbBvd_conto.Name = "lbBvd_conto"
        Me.lbBvd_conto.NTSDbField = ""
        Me.lbBvd_conto.Size = New System.Drawing.Size(56, 20)
        Me.lbBvd_conto.TabIndex = 34
        Me.lbBvd_conto.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbBvd_conto.Tooltip = ""
        Me.lbBvd_conto.UseMnemonic = False
        '
        'lbXx_codcfam
        '
        Me.lbXx_codcfam.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcfam.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcfam.Location = New System.Drawing.Point(457, 54)
        Me.lbXx_codcfam.Name = "lbXx_codcfam"
        Me.lbXx_codcfam.NTSDbField = ""
        Me.lbXx_codcfam.Size = New System.Drawing.Size(303, 20)
        Me.lbXx_codcfam.TabIndex = 33
        Me.lbXx_codcfam.Tooltip = ""
        Me.lbXx_codcfam.UseMnemonic = False
        '
        'lbCodcfam
        '
        Me.lbCodcfam.AutoSize = True
        Me.lbCodcfam.BackColor = System.Drawing.Color.Transparent
        Me.lbCodcfam.Location = New System.Drawing.Point(268, 55)
        Me.lbCodcfam.Name = "lbCodcfam"
        Me.lbCodcfam.NTSDbField = ""
        Me.lbCodcfam.Size = New System.Drawing.Size(45, 13)
        Me.lbCodcfam.TabIndex = 32
        Me.lbCodcfam.Text = "Famiglia"
        Me.lbCodcfam.Tooltip = ""
        Me.lbCodcfam.UseMnemonic = False
        '
        'lbBvd_codcfam
        '
        Me.lbBvd_codcfam.BackColor = System.Drawing.Color.Transparent
        Me.lbBvd_codcfam.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbBvd_codcfam.Location = New System.Drawing.Point(395, 54)
        Me.lbBvd_codcfam.Name = "lbBvd_codcfam"
        Me.lbBvd_codcfam.NTSDbField = ""
        Me.lbBvd_codcfam.Size = New System.Drawing.Size(56, 20)
        Me.lbBvd_codcfam.TabIndex = 31
        Me.lbBvd_codcfam.Tooltip = ""
        Me.lbBvd_codcfam.UseMnemonic = False
        '
        'lbXx_codage
        '
        Me.lbXx_codage.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codage.Location = New System.Drawing.Point(457, 33)
        Me.lbXx_codage.Name = "lbXx_codage"
        Me.lbXx_codage.NTSDbField = ""
        Me.lbXx_codage.Size = New System.Drawing.Size(303, 20)
        Me.lbXx_codage.TabIndex = 30
        Me.lbXx_codage.Tooltip = ""
        Me.lbXx_codage.UseMnemonic = False
        '
        'lbCodage
        '
        Me.lbCodage.AutoSize = True
        Me.lbCodage.BackColor = System.Drawing.Color.Transparent
        Me.lbCodage.Location = New System.Drawing.Point(268, 34)
        Me.lbCodage.Name = "lbCodage"
        Me.lbCodage.NTSDbField = ""
        Me.lbCodage.Size = New System.Drawing.Size(42, 13)
        Me.lbCodage.TabIndex = 29
        Me.lbCodage.Text = "Agente"
        Me.lbCodage.Tooltip = ""
        Me.lbCodage.UseMnemonic = False
        '
        'lbBvd_codage
        '
        Me.lbBvd_codage.BackColor = System.Drawing.Color.Transparent
        Me.lbBvd_codage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbBvd_codage.Location = New System.Drawing.Point(395, 33)
        Me.lbBvd_codage.Name = "lbBvd_codage"
        Me.lbBvd_codage.NTSDbField = ""
        Me.lbBvd_codage.Size = New System.Drawing.Size(56, 20)
        Me.lbBvd_codage.TabIndex = 28
        Me.lbBvd_codage.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbBvd_codage.Tooltip = ""
        Me.lbBvd_codage.UseMnemonic = False
        '
        'lbXx_magaz
        '
        Me.lbXx_magaz.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_magaz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_magaz.Location = New System.Drawing.Point(457, 11)
        Me.lbXx_magaz.Name = "lbXx_magaz"
        Me.lbXx_magaz.NTSDbField = ""
        Me.lbXx_magaz.Size = New System.Drawing.Size(303, 20)
        Me.lbXx_magaz.TabIndex = 27
        Me.lbXx_magaz.Tooltip = ""
        Me.lbXx_magaz.UseMnemonic = False
        '
        'lbMagaz
        '
        Me.lbMagaz.AutoSize = True
        Me.lbMagaz.BackColor = System.Drawing.Color.Transparent
        Me.lbMagaz.Location = New System.Drawing.Point(268, 14)
        Me.lbMagaz.Name = "lbMagaz"
        Me.lbMagaz.NTSDbField = ""
        Me.lbMagaz.Size = New System.Drawing.Size(57, 13)
        Me.lbMagaz.TabIndex = 26
        Me.lbMagaz.Text = "Magazzino"
        Me.lbMagaz.Tooltip = ""
        Me.lbMagaz.UseMnemonic = False
        '
        'lbBvd_magaz
        '
        Me.lbBvd_magaz.BackColor = System.Drawing.Color.Transparent
        Me.lbBvd_magaz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbBvd_magaz.Location = New System.Drawing.Point(395, 12)
        Me.lbBvd_magaz.Name = "lbBvd_magaz"
        Me.lbBvd_magaz.NTSDbField = ""
        Me.lbBvd_magaz.Size = New System.Drawing.Size(56, 20)
        Me.lbBvd_magaz.TabIndex = 25
        Me.lbBvd_magaz.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbBvd_magaz.Tooltip = ""
        Me.lbBvd_magaz.UseMnemonic = False
        '
        'lbAnno
        '
        Me.lbAnno.AutoSize = True
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(25, 34)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.NTSDbField = ""
        Me.lbAnno.Size = New System.Drawing.Size(32, 13)
        Me.lbAnno.TabIndex = 24
        Me.lbAnno.Text = "Anno"
        Me.lbAnno.Tooltip = ""
        Me.lbAnno.UseMnemonic = False
        '
        'lbBvd_anno
        '
        Me.lbBvd_anno.BackColor = System.Drawing.Color.Transparent
        Me.lbBvd_anno.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbBvd_anno.Location = New System.Drawing.Point(90, 33)
        Me.lbBvd_anno.Name = "lbBvd_anno"
        Me.lbBvd_anno.NTSDbField = ""
        Me.lbBvd_anno.Size = New System.Drawing.Size(54, 20)
        Me.lbBvd_anno.TabIndex = 23
        Me.lbBvd_anno.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbBvd_anno.Tooltip = ""
        Me.lbBvd_anno.UseMnemonic = False
        '
        'lbTipork
        '
        Me.lbTipork.AutoSize = True
        Me.lbTipork.BackColor = System.Drawing.Color.Transparent
        Me.lbTipork.Location = New System.Drawing.Point(25, 14)
        Me.lbTipork.Name = "lbTipork"
        Me.lbTipork.NTSDbField = ""
        Me.lbTipork.Size = New System.Drawing.Size(41, 13)
        Me.lbTipork.TabIndex = 20
        Me.lbTipork.Text = "Budget"
        Me.lbTipork.Tooltip = ""
        Me.lbTipork.UseMnemonic = False
        '
        'lbBvd_tipork
        '
        Me.lbBvd_tipork.BackColor = System.Drawing.Color.Transparent
        Me.lbBvd_tipork.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbBvd_tipork.Location = New System.Drawing.Point(90, 12)
        Me.lbBvd_tipork.Name = "lbBvd_tipork"
        Me.lbBvd_tipork.NTSDbField = ""
        Me.lbBvd_tipork.Size = New System.Drawing.Size(103, 20)
        Me.lbBvd_tipork.TabIndex = 19
        Me.lbBvd_tipork.Tooltip = ""
        Me.lbBvd_tipork.UseMnemonic = False
        '
        'grBuvd
        '
        Me.grBuvd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grBuvd.EmbeddedNavigator.Name = ""
        Me.grBuvd.Location = New System.Drawing.Point(0, 153)
        Me.grBuvd.MainView = Me.grvBuvd
        Me.grBuvd.Name = "grBuvd"
        Me.grBuvd.Size = New System.Drawing.Size(794, 275)
        Me.grBuvd.TabIndex = 13
        Me.grBuvd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvBuvd})
        '
        'grvBuvd
        '
        Me.grvBuvd.ActiveFilterEnabled = False
        Me.grvBuvd.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codditt, Me.bvd_tipork, Me.bvd_anno, Me.bvd_mese, Me.bvd_settim, Me.bvd_magaz, Me.bvd_codage, Me.bvd_codcfam, Me.bvd_conto, Me.bvd_codgmer, Me.bvd_codart, Me.xx_codart, Me.bvd_qtaini, Me.bvd_valini, Me.bvd_qtarev, Me.bvd_valrev})
        Me.grvBuvd.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvBuvd.Enabled = True
        Me.grvBuvd.GridControl = Me.grBuvd
        Me.grvBuvd.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvBuvd.Name = "grvBuvd"
        Me.grvBuvd.NTSAllowDelete = True
        Me.grvBuvd.NTSAllowInsert = True
        Me.grvBuvd.NTSAllowUpdate = True
        Me.grvBuvd.NTSMenuContext = Nothing
        Me.grvBuvd.OptionsCustomization.AllowRowSizing = True
        Me.grvBuvd.OptionsFilter.AllowFilterEditor = False
        Me.grvBuvd.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvBuvd.OptionsNavigation.UseTabKey = False
        Me.grvBuvd.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvBuvd.OptionsView.ColumnAutoWidth = False
        Me.grvBuvd.OptionsView.EnableAppearanceEvenRow = True
        Me.grvBuvd.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvBuvd.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvBuvd.OptionsView.ShowGroupPanel = False
        Me.grvBuvd.RowHeight = 16
        '
        'codditt
        '
        Me.codditt.AppearanceCell.Options.UseBackColor = True
        Me.codditt.AppearanceCell.Options.UseTextOptions = True
        Me.codditt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.codditt.Enabled = False
        Me.codditt.FieldName = "codditt"
        Me.codditt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.codditt.Name = "codditt"
        Me.codditt.NTSRepositoryComboBox = Nothing
        Me.codditt.NTSRepositoryItemCheck = Nothing
        Me.codditt.NTSRepositoryItemMemo = Nothing
        Me.codditt.NTSRepositoryItemText = Nothing
        Me.codditt.OptionsColumn.AllowEdit = False
        Me.codditt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.codditt.OptionsColumn.ReadOnly = True
        Me.codditt.OptionsFilter.AllowFilter = False
        '
        'bvd_tipork
        '
        Me.bvd_tipork.AppearanceCell.Options.UseBackColor = True
        Me.bvd_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.bvd_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bvd_tipork.Enabled = False
        Me.bvd_tipork.FieldName = "bvd_tipork"
        Me.bvd_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bvd_tipork.Name = "bvd_tipork"
        Me.bvd_tipork.NTSRepositoryComboBox = Nothing
        Me.bvd_tipork.NTSRepositoryItemCheck = Nothing
        Me.bvd_tipork.NTSRepositoryItemMemo = Nothing
        Me.bvd_tipork.NTSRepositoryItemText = Nothing
        Me.bvd_tipork.OptionsColumn.AllowEdit = False
        Me.bvd_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bvd_tipork.OptionsColumn.ReadOnly = True
        Me.bvd_tipork.OptionsFilter.AllowFilter = False
        '
        'bvd_anno
        '
        Me.bvd_anno.AppearanceCell.Options.UseBackColor = True
        Me.bvd_anno.AppearanceCell.Options.UseTextOptions = True
        Me.bvd_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bvd_anno.Enabled = False
        Me.bvd_anno.FieldName = "bvd_anno"
        Me.bvd_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bvd_anno.Name = "bvd_anno"
        Me.bvd_anno.NTSRepositoryComboBox = Nothing
        Me.bvd_anno.NTSRepositoryItemCheck = Nothing
        Me.bvd_anno.NTSRepositoryItemMemo = Nothing
        Me.bvd_anno.NTSRepositoryItemText = Nothing
        Me.bvd_anno.OptionsColumn.AllowEdit = False
        Me.bvd_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bvd_anno.OptionsColumn.ReadOnly = True
        Me.bvd_anno.OptionsFilter.AllowFilter = False
        '
        'bvd_mese
        '
        Me.bvd_mese.AppearanceCell.Options.UseBackColor = True
        Me.bvd_mese.AppearanceCell.Options.UseTextOptions = True
        Me.bvd_mese.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bvd_mese.Enabled = False
        Me.bvd_mese.FieldName = "bvd_mese"
        Me.bvd_mese.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bvd_mese.Name = "bvd_mese"
        Me.bvd_mese.NTSRepositoryComboBox = Nothing
        Me.bvd_mese.NTSRepositoryItemCheck = Nothing
        Me.bvd_mese.NTSRepositoryItemMemo = Nothing
        Me.bvd_mese.NTSRepositoryItemText = Nothing
        Me.bvd_mese.OptionsColumn.AllowEdit = False
        Me.bvd_mese.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bvd_mese.OptionsColumn.ReadOnly = True
        Me.bvd_mese.OptionsFilter.AllowFilter = False
        '
        'bvd_settim
        '
        Me.bvd_settim.AppearanceCell.Options.UseBackColor = True
        Me.bvd_settim.AppearanceCell.Options.UseTextOptions = True
        Me.bvd_settim.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bvd_settim.Enabled = False
        Me.bvd_settim.FieldName = "bvd_settim"
        Me.bvd_settim.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bvd_settim.Name = "bvd_settim"
        Me.bvd_settim.NTSRepositoryComboBox = Nothing
        Me.bvd_settim.NTSRepositoryItemCheck = Nothing
        Me.bvd_settim.NTSRepositoryItemMemo = Nothing
        Me.bvd_settim.NTSRepositoryItemText = Nothing
        Me.bvd_settim.OptionsColumn.AllowEdit = False
        Me.bvd_settim.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bvd_settim.OptionsColumn.ReadOnly = True
        Me.bvd_settim.OptionsFilter.AllowFilter = False
        '
        'bvd_magaz
        '
        Me.bvd_magaz.AppearanceCell.Options.UseBackColor = True
        Me.bvd_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.bvd_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bvd_magaz.Enabled = False
        Me.bvd_magaz.FieldName = "bvd_magaz"
        Me.bvd_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bvd_magaz.Name = "bvd_magaz"
        Me.bvd_magaz.NTSRepositoryComboBox = Nothing
        Me.bvd_magaz.NTSRepositoryItemCheck = Nothing
        Me.bvd_magaz.NTSRepositoryItemMemo = Nothing
        Me.bvd_magaz.NTSRepositoryItemText = Nothing
        Me.bvd_magaz.OptionsColumn.AllowEdit = False
        Me.bvd_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bvd_magaz.OptionsColumn.ReadOnly = True
        Me.bvd_magaz.OptionsFilter.AllowFilter = False
        '
        'bvd_codage
        '
        Me.bvd_codage.AppearanceCell.Options.UseBackColor = True
        Me.bvd_codage.AppearanceCell.Options.UseTextOptions = True
        Me.bvd_codage.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bvd_codage.Enabled = False
        Me.bvd_codage.FieldName = "bvd_codage"
        Me.bvd_codage.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bvd_codage.Name = "bvd_codage"
        Me.bvd_codage.NTSRepositoryComboBox = Nothing
        Me.bvd_codage.NTSRepositoryItemCheck = Nothing
        Me.bvd_codage.NTSRepositoryItemMemo = Nothing
        Me.bvd_codage.NTSRepositoryItemText = Nothing
        Me.bvd_codage.OptionsColumn.AllowEdit = False
        Me.bvd_codage.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bvd_codage.OptionsColumn.ReadOnly = True
        Me.bvd_codage.OptionsFilter.AllowFilter = False
        '
        'bvd_codcfam
        '
        Me.bvd_codcfam.AppearanceCell.Options.UseBackColor = True
        Me.bvd_codcfam.AppearanceCell.Options.UseTextOptions = True
        Me.bvd_codcfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bvd_codcfam.Enabled = False
        Me.bvd_codcfam.FieldName = "bvd_codcfam"
        Me.bvd_codcfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bvd_codcfam.Name = "bvd_codcfam"
        Me.bvd_codcfam.NTSRepositoryComboBox = Nothing
        Me.bvd_codcfam.NTSRepositoryItemCheck = Nothing
        Me.bvd_codcfam.NTSRepositoryItemMemo = Nothing
        Me.bvd_codcfam.NTSRepositoryItemText = Nothing
        Me.bvd_codcfam.OptionsColumn.AllowEdit = False
        Me.bvd_codcfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bvd_codcfam.OptionsColumn.ReadOnly = True
        Me.bvd_codcfam.OptionsFilter.AllowFilter = False
        '
        'bvd_conto
        '
        Me.bvd_conto.AppearanceCell.Options.UseBackColor = True
        Me.bvd_conto.AppearanceCell.Options.UseTextOptions = True
        Me.bvd_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bvd_conto.Enabled = False
        Me.bvd_conto.FieldName = "bvd_conto"
        Me.bvd_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bvd_conto.Name = "bvd_conto"
        Me.bvd_conto.NTSRepositoryComboBox = Nothing
        Me.bvd_conto.NTSRepositoryItemCheck = Nothing
        Me.bvd_conto.NTSRepositoryItemMemo = Nothing
        Me.bvd_conto.NTSRepositoryItemText = Nothing
        Me.bvd_conto.OptionsColumn.AllowEdit = False
        Me.bvd_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bvd_conto.OptionsColumn.ReadOnly = True
        Me.bvd_conto.OptionsFilter.AllowFilter = False
        '
        'bvd_codgmer
        '
        Me.bvd_codgmer.AppearanceCell.Options.UseBackColor = True
        Me.bvd_codgmer.AppearanceCell.Options.UseTextOptions = True
        Me.bvd_codgmer.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bvd_codgmer.Enabled = False
        Me.bvd_codgmer.FieldName = "bvd_codgmer"
        Me.bvd_codgmer.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bvd_codgmer.Name = "bvd_codgmer"
        Me.bvd_codgmer.NTSRepositoryComboBox = Nothing
        Me.bvd_codgmer.NTSRepositoryItemCheck = Nothing
        Me.bvd_codgmer.NTSRepositoryItemMemo = Nothing
        Me.bvd_codgmer.NTSRepositoryItemText = Nothing
        Me.bvd_codgmer.OptionsColumn.AllowEdit = False
        Me.bvd_codgmer.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bvd_codgmer.OptionsColumn.ReadOnly = True
        Me.bvd_codgmer.OptionsFilter.AllowFilter = False
        '
        'bvd_codart
        '
        Me.bvd_codart.AppearanceCell.Options.UseBackColor = True
        Me.bvd_codart.AppearanceCell.Options.UseTextOptions = True
        Me.bvd_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bvd_codart.Caption = "Articolo"
        Me.bvd_codart.Enabled = True
        Me.bvd_codart.FieldName = "bvd_codart"
        Me.bvd_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bvd_codart.Name = "bvd_codart"
        Me.bvd_codart.NTSRepositoryComboBox = Nothing
        Me.bvd_codart.NTSRepositoryItemCheck = Nothing
        Me.bvd_codart.NTSRepositoryItemMemo = Nothing
        Me.bvd_codart.NTSRepositoryItemText = Nothing
        Me.bvd_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bvd_codart.OptionsFilter.AllowFilter = False
        Me.bvd_codart.Visible = True
        Me.bvd_codart.VisibleIndex = 0
        '
        'xx_codart
        '
        Me.xx_codart.AppearanceCell.Options.UseBackColor = True
        Me.xx_codart.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codart.Caption = "Descr. articolo"
        Me.xx_codart.Enabled = False
        Me.xx_codart.FieldName = "xx_codart"
        Me.xx_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codart.Name = "xx_codart"
        Me.xx_codart.NTSRepositoryComboBox = Nothing
        Me.xx_codart.NTSRepositoryItemCheck = Nothing
        Me.xx_codart.NTSRepositoryItemMemo = Nothing
        Me.xx_codart.NTSRepositoryItemText = Nothing
        Me.xx_codart.OptionsColumn.AllowEdit = False
        Me.xx_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codart.OptionsColumn.ReadOnly = True
        Me.xx_codart.OptionsFilter.AllowFilter = False
        Me.xx_codart.Visible = True
        Me.xx_codart.VisibleIndex = 1
        '
        'bvd_qtaini
        '
        Me.bvd_qtaini.AppearanceCell.Options.UseBackColor = True
        Me.bvd_qtaini.AppearanceCell.Options.UseTextOptions = True
        Me.bvd_qtaini.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bvd_qtaini.Caption = "Qtà iniziale"
        Me.bvd_qtaini.Enabled = True
        Me.bvd_qtaini.FieldName = "bvd_qtaini"
        Me.bvd_qtaini.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bvd_qtaini.Name = "bvd_qtaini"
        Me.bvd_qtaini.NTSRepositoryComboBox = Nothing
        Me.bvd_qtaini.NTSRepositoryItemCheck = Nothing
        Me.bvd_qtaini.NTSRepositoryItemMemo = Nothing
        Me.bvd_qtaini.NTSRepositoryItemText = Nothing
        Me.bvd_qtaini.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bvd_qtaini.OptionsFilter.AllowFilter = False
        Me.bvd_qtaini.Visible = True
        Me.bvd_qtaini.VisibleIndex = 2
        '
        'bvd_valini
        '
        Me.bvd_valini.AppearanceCell.Options.UseBackColor = True
        Me.bvd_valini.AppearanceCell.Options.UseTextOptions = True
        Me.bvd_valini.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bvd_valini.Caption = "Valore iniziale"
        Me.bvd_valini.Enabled = True
        Me.bvd_valini.FieldName = "bvd_valini"
        Me.bvd_valini.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bvd_valini.Name = "bvd_valini"
        Me.bvd_valini.NTSRepositoryComboBox = Nothing
        Me.bvd_valini.NTSRepositoryItemCheck = Nothing
        Me.bvd_valini.NTSRepositoryItemMemo = Nothing
        Me.bvd_valini.NTSRepositoryItemText = Nothing
        Me.bvd_valini.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bvd_valini.OptionsFilter.AllowFilter = False
        Me.bvd_valini.Visible = True
        Me.bvd_valini.VisibleIndex = 3
        '
        'bvd_qtarev
        '
        Me.bvd_qtarev.AppearanceCell.Options.UseBackColor = True
        Me.bvd_qtarev.AppearanceCell.Options.UseTextOptions = True
        Me.bvd_qtarev.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bvd_qtarev.Caption = "Qtà revis."
        Me.bvd_qtarev.Enabled = True
        Me.bvd_qtarev.FieldName = "bvd_qtarev"
        Me.bvd_qtarev.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bvd_qtarev.Name = "bvd_qtarev"
        Me.bvd_qtarev.NTSRepositoryComboBox = Nothing
        Me.bvd_qtarev.NTSRepositoryItemCheck = Nothing
        Me.bvd_qtarev.NTSRepositoryItemMemo = Nothing
        Me.bvd_qtarev.NTSRepositoryItemText = Nothing
        Me.bvd_qtarev.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bvd_qtarev.OptionsFilter.AllowFilter = False
        Me.bvd_qtarev.Visible = True
        Me.bvd_qtarev.VisibleIndex = 4
        '
        'bvd_valrev
        '
        Me.bvd_valrev.AppearanceCell.Options.UseBackColor = True
        Me.bvd_valrev.AppearanceCell.Options.UseTextOptions = True
        Me.bvd_valrev.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.bvd_valrev.Caption = "Valore revis."
        Me.bvd_valrev.Enabled = True
        Me.bvd_valrev.FieldName = "bvd_valrev"
        Me.bvd_valrev.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bvd_valrev.Name = "bvd_valrev"
        Me.bvd_valrev.NTSRepositoryComboBox = Nothing
        Me.bvd_valrev.NTSRepositoryItemCheck = Nothing
        Me.bvd_valrev.NTSRepositoryItemMemo = Nothing
        Me.bvd_valrev.NTSRepositoryItemText = Nothing
        Me.bvd_valrev.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bvd_valrev.OptionsFilter.AllowFilter = False
        Me.bvd_valrev.Visible = True
        Me.bvd_valrev.VisibleIndex = 5
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 29
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'FRMTEBUVD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(794, 428)
        Me.Controls.Add(Me.grBuvd)
        Me.Controls.Add(Me.pnTop)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.MinimizeBox = False
        Me.Name = "FRMTEBUVD"
        Me.Text = "DETTAGLIO ARTICOLI"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        CType(Me.grBuvd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvBuvd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
