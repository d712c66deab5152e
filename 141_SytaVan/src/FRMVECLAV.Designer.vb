Partial Class FRMVECLAV
    Inherits FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents grDocu As SytaVan.NTSGrid
    Public WithEvents grvDocu As SytaVan.NTSGridView
    Public WithEvents mc_innum As SytaVan.NTSGridColumn
    Public WithEvents mc_inriga As SytaVan.NTSGridColumn
    Public WithEvents mc_inquant As SytaVan.NTSGridColumn
    Public WithEvents mc_flevas As SytaVan.NTSGridColumn
    Public WithEvents mc_note As SytaVan.NTSGridColumn
    Public WithEvents mc_inanno As SytaVan.NTSGridColumn
    Public WithEvents mc_inserie As SytaVan.NTSGridColumn
    Public WithEvents mc_intipo As SytaVan.NTSGridColumn
    Public WithEvents grArti As SytaVan.NTSGrid
    Public WithEvents grvArti As SytaVan.NTSGridView
    Public WithEvents xx_codart As SytaVan.NTSGridColumn
    Public WithEvents xx_desart As SytaVan.NTSGridColumn
    Public WithEvents xx_quant As SytaVan.NTSGridColumn
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbElimina As SytaVan.NTSBarButtonItem
    Public WithEvents xx_inquant As SytaVan.NTSGridColumn
    Public WithEvents tlbAnnulla As SytaVan.NTSBarButtonItem
    Public WithEvents xx_quantdiba As SytaVan.NTSGridColumn
    Public WithEvents SplitCliHoriz As SytaVan.NTSSplitter
    Public WithEvents spSplitter2 As SytaVan.NTSSplitter
    Public WithEvents fmArtNoCar As SytaVan.NTSGroupBox
    Public WithEvents grArti2 As SytaVan.NTSGrid
    Public WithEvents grvArti2 As SytaVan.NTSGridView
    Public WithEvents xx_codart2 As SytaVan.NTSGridColumn
    Public WithEvents xx_desart2 As SytaVan.NTSGridColumn
    Public WithEvents xx_quant2 As SytaVan.NTSGridColumn
    Public WithEvents xx_quantdiba2 As SytaVan.NTSGridColumn
    Public WithEvents xx_riferim As SytaVan.NTSGridColumn
    Public WithEvents xx_annpar As SytaVan.NTSGridColumn
    Public WithEvents xx_alfpar As SytaVan.NTSGridColumn
    Public WithEvents xx_numpar As SytaVan.NTSGridColumn
    Public WithEvents tlbRicalcolaDatiCLav As SytaVan.NTSBarButtonItem
    Public WithEvents xxo_lottox As SytaVan.NTSGridColumn

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVECLAV))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbAnnulla = New SytaVan.NTSBarButtonItem()
        Me.tlbRicalcolaDatiCLav = New SytaVan.NTSBarButtonItem()
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbElimina = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.grDocu = New SytaVan.NTSGrid()
        Me.grvDocu = New SytaVan.NTSGridView()
        Me.mc_intipo = New SytaVan.NTSGridColumn()
        Me.mc_inanno = New SytaVan.NTSGridColumn()
        Me.mc_inserie = New SytaVan.NTSGridColumn()
        Me.mc_innum = New SytaVan.NTSGridColumn()
        Me.mc_inriga = New SytaVan.NTSGridColumn()
        Me.mc_inquant = New SytaVan.NTSGridColumn()
        Me.xx_inquant = New SytaVan.NTSGridColumn()
        Me.xxo_lottox = New SytaVan.NTSGridColumn()
        Me.mc_flevas = New SytaVan.NTSGridColumn()
        Me.mc_note = New SytaVan.NTSGridColumn()
        Me.xx_riferim = New SytaVan.NTSGridColumn()
        Me.xx_annpar = New SytaVan.NTSGridColumn()
        Me.xx_alfpar = New SytaVan.NTSGridColumn()
        Me.xx_numpar = New SytaVan.NTSGridColumn()
        Me.grArti = New SytaVan.NTSGrid()
        Me.grvArti = New SytaVan.NTSGridView()
        Me.xx_codart = New SytaVan.NTSGridColumn()
        Me.xx_desart = New SytaVan.NTSGridColumn()
        Me.xx_quant = New SytaVan.NTSGridColumn()
        Me.xx_quantdiba = New SytaVan.NTSGridColumn()
        Me.SplitCliHoriz = New SytaVan.NTSSplitter()
        Me.spSplitter2 = New SytaVan.NTSSplitter()
        Me.fmArtNoCar = New SytaVan.NTSGroupBox()
        Me.grArti2 = New SytaVan.NTSGrid()
        Me.grvArti2 = New SytaVan.NTSGridView()
        Me.xx_codart2 = New SytaVan.NTSGridColumn()
        Me.xx_desart2 = New SytaVan.NTSGridColumn()
        Me.xx_quant2 = New SytaVan.NTSGridColumn()
        Me.xx_quantdiba2 = New SytaVan.NTSGridColumn()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grDocu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvDocu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grArti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvArti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmArtNoCar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmArtNoCar.SuspendLayout()
        CType(Me.grArti2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvArti2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbEsci, Me.tlbNuovo, Me.tlbRipristina, Me.tlbElimina, Me.tlbAnnulla, Me.tlbRicalcolaDatiCLav})
        Me.NtsBarManager1.MaxItemId = 22
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAnnulla, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRicalcolaDatiCLav), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbElimina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci, True)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbAnnulla
        '
        Me.tlbAnnulla.Caption = "Ripristina"
        Me.tlbAnnulla.Glyph = CType(resources.GetObject("tlbAnnulla.Glyph"), System.Drawing.Image)
        Me.tlbAnnulla.Id = 20
        Me.tlbAnnulla.Name = "tlbAnnulla"
        Me.tlbAnnulla.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbAnnulla.Visible = True
        '
        'tlbRicalcolaDatiCLav
        '
        Me.tlbRicalcolaDatiCLav.Caption = "Ricalcola i dati di conto lavoro"
        Me.tlbRicalcolaDatiCLav.Id = 21
        Me.tlbRicalcolaDatiCLav.Name = "tlbRicalcolaDatiCLav"
        Me.tlbRicalcolaDatiCLav.Visible = True
        '
        'tlbNuovo
        '
        Me.tlbNuovo.Caption = "Nuovo"
        Me.tlbNuovo.Glyph = CType(resources.GetObject("tlbNuovo.Glyph"), System.Drawing.Image)
        Me.tlbNuovo.Id = 17
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbNuovo.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 18
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbRipristina.Visible = True
        '
        'tlbElimina
        '
        Me.tlbElimina.Caption = "Elimina"
        Me.tlbElimina.Glyph = CType(resources.GetObject("tlbElimina.Glyph"), System.Drawing.Image)
        Me.tlbElimina.Id = 19
        Me.tlbElimina.Name = "tlbElimina"
        Me.tlbElimina.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbElimina.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(631, 35)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 416)
        Me.barDockControlBottom.Size = New System.Drawing.Size(631, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 35)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 381)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(631, 35)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 381)
        '
        'grDocu
        '
        Me.grDocu.Dock = System.Windows.Forms.DockStyle.Top
        Me.grDocu.Location = New System.Drawing.Point(0, 138)
        Me.grDocu.MainView = Me.grvDocu
        Me.grDocu.Name = "grDocu"
        Me.grDocu.Size = New System.Drawing.Size(631, 124)
        Me.grDocu.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvDocu})
        '
        'grvDocu
        '
        Me.grvDocu.ActiveFilterEnabled = False
        Me.grvDocu.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.mc_intipo, Me.mc_inanno, Me.mc_inserie, Me.mc_innum, Me.mc_inriga, Me.mc_inquant, Me.xx_inquant, Me.xxo_lottox, Me.mc_flevas, Me.mc_note, Me.xx_riferim, Me.xx_annpar, Me.xx_alfpar, Me.xx_numpar})
        Me.grvDocu.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvDocu.Enabled = True
        Me.grvDocu.GridControl = Me.grDocu
        Me.grvDocu.Name = "grvDocu"
        Me.grvDocu.OptionsCustomization.AllowRowSizing = True
        Me.grvDocu.OptionsFilter.AllowFilterEditor = False
        Me.grvDocu.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvDocu.OptionsNavigation.UseTabKey = False
        Me.grvDocu.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvDocu.OptionsView.ColumnAutoWidth = False
        Me.grvDocu.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvDocu.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvDocu.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvDocu.OptionsView.ShowGroupPanel = False
        '
        'mc_intipo
        '
        Me.mc_intipo.AppearanceCell.Options.UseBackColor = True
        Me.mc_intipo.AppearanceCell.Options.UseTextOptions = True
        Me.mc_intipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mc_intipo.Caption = "Tipo doc."
        Me.mc_intipo.Enabled = False
        Me.mc_intipo.FieldName = "mc_intipo"
        Me.mc_intipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_intipo.Name = "mc_intipo"
        Me.mc_intipo.OptionsColumn.AllowEdit = False
        Me.mc_intipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_intipo.OptionsColumn.ReadOnly = True
        Me.mc_intipo.OptionsFilter.AllowFilter = False
        Me.mc_intipo.Visible = True
        Me.mc_intipo.VisibleIndex = 0
        '
        'mc_inanno
        '
        Me.mc_inanno.AppearanceCell.Options.UseBackColor = True
        Me.mc_inanno.AppearanceCell.Options.UseTextOptions = True
        Me.mc_inanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mc_inanno.Caption = "Anno"
        Me.mc_inanno.Enabled = False
        Me.mc_inanno.FieldName = "mc_inanno"
        Me.mc_inanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_inanno.Name = "mc_inanno"
        Me.mc_inanno.OptionsColumn.AllowEdit = False
        Me.mc_inanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_inanno.OptionsColumn.ReadOnly = True
        Me.mc_inanno.OptionsFilter.AllowFilter = False
        Me.mc_inanno.Visible = True
        Me.mc_inanno.VisibleIndex = 1
        '
        'mc_inserie
        '
        Me.mc_inserie.AppearanceCell.Options.UseBackColor = True
        Me.mc_inserie.AppearanceCell.Options.UseTextOptions = True
        Me.mc_inserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mc_inserie.Caption = "Serie"
        Me.mc_inserie.Enabled = False
        Me.mc_inserie.FieldName = "mc_inserie"
        Me.mc_inserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_inserie.Name = "mc_inserie"
        Me.mc_inserie.OptionsColumn.AllowEdit = False
        Me.mc_inserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_inserie.OptionsColumn.ReadOnly = True
        Me.mc_inserie.OptionsFilter.AllowFilter = False
        Me.mc_inserie.Visible = True
        Me.mc_inserie.VisibleIndex = 2
        '
        'mc_innum
        '
        Me.mc_innum.AppearanceCell.Options.UseBackColor = True
        Me.mc_innum.AppearanceCell.Options.UseTextOptions = True
        Me.mc_innum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mc_innum.Caption = "Numero"
        Me.mc_innum.Enabled = False
        Me.mc_innum.FieldName = "mc_innum"
        Me.mc_innum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_innum.Name = "mc_innum"
        Me.mc_innum.OptionsColumn.AllowEdit = False
        Me.mc_innum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_innum.OptionsColumn.ReadOnly = True
        Me.mc_innum.OptionsFilter.AllowFilter = False
        Me.mc_innum.Visible = True
        Me.mc_innum.VisibleIndex = 3
        '
        'mc_inriga
        '
        Me.mc_inriga.AppearanceCell.Options.UseBackColor = True
        Me.mc_inriga.AppearanceCell.Options.UseTextOptions = True
        Me.mc_inriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mc_inriga.Caption = "Riga"
        Me.mc_inriga.Enabled = False
        Me.mc_inriga.FieldName = "mc_inriga"
        Me.mc_inriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_inriga.Name = "mc_inriga"
        Me.mc_inriga.OptionsColumn.AllowEdit = False
        Me.mc_inriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_inriga.OptionsColumn.ReadOnly = True
        Me.mc_inriga.OptionsFilter.AllowFilter = False
        Me.mc_inriga.Visible = True
        Me.mc_inriga.VisibleIndex = 4
        '
        'mc_inquant
        '
        Me.mc_inquant.AppearanceCell.Options.UseBackColor = True
        Me.mc_inquant.AppearanceCell.Options.UseTextOptions = True
        Me.mc_inquant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mc_inquant.Caption = "Quantità"
        Me.mc_inquant.Enabled = True
        Me.mc_inquant.FieldName = "mc_inquant"
        Me.mc_inquant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_inquant.Name = "mc_inquant"
        Me.mc_inquant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_inquant.OptionsFilter.AllowFilter = False
        Me.mc_inquant.Visible = True
        Me.mc_inquant.VisibleIndex = 5
        '
        'xx_inquant
        '
        Me.xx_inquant.AppearanceCell.Options.UseBackColor = True
        Me.xx_inquant.AppearanceCell.Options.UseTextOptions = True
        Me.xx_inquant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_inquant.Caption = "Qtà disponib."
        Me.xx_inquant.Enabled = False
        Me.xx_inquant.FieldName = "xx_inquant"
        Me.xx_inquant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_inquant.Name = "xx_inquant"
        Me.xx_inquant.OptionsColumn.AllowEdit = False
        Me.xx_inquant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_inquant.OptionsColumn.ReadOnly = True
        Me.xx_inquant.OptionsFilter.AllowFilter = False
        Me.xx_inquant.Visible = True
        Me.xx_inquant.VisibleIndex = 6
        '
        'xxo_lottox
        '
        Me.xxo_lottox.AppearanceCell.Options.UseBackColor = True
        Me.xxo_lottox.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_lottox.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_lottox.Caption = "Lotto"
        Me.xxo_lottox.Enabled = False
        Me.xxo_lottox.FieldName = "xxo_lottox"
        Me.xxo_lottox.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_lottox.Name = "xxo_lottox"
        Me.xxo_lottox.OptionsColumn.AllowEdit = False
        Me.xxo_lottox.OptionsColumn.ReadOnly = True
        Me.xxo_lottox.Visible = True
        Me.xxo_lottox.VisibleIndex = 7
        '
        'mc_flevas
        '
        Me.mc_flevas.AppearanceCell.Options.UseBackColor = True
        Me.mc_flevas.AppearanceCell.Options.UseTextOptions = True
        Me.mc_flevas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mc_flevas.Caption = "Evaso"
        Me.mc_flevas.Enabled = True
        Me.mc_flevas.FieldName = "mc_flevas"
        Me.mc_flevas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_flevas.Name = "mc_flevas"
        Me.mc_flevas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_flevas.OptionsFilter.AllowFilter = False
        Me.mc_flevas.Visible = True
        Me.mc_flevas.VisibleIndex = 8
        '
        'mc_note
        '
        Me.mc_note.AppearanceCell.Options.UseBackColor = True
        Me.mc_note.AppearanceCell.Options.UseTextOptions = True
        Me.mc_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mc_note.Caption = "Note"
        Me.mc_note.Enabled = True
        Me.mc_note.FieldName = "mc_note"
        Me.mc_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_note.Name = "mc_note"
        Me.mc_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_note.OptionsFilter.AllowFilter = False
        Me.mc_note.Visible = True
        Me.mc_note.VisibleIndex = 9
        '
        'xx_riferim
        '
        Me.xx_riferim.AppearanceCell.Options.UseBackColor = True
        Me.xx_riferim.AppearanceCell.Options.UseTextOptions = True
        Me.xx_riferim.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_riferim.Caption = "Riferimenti"
        Me.xx_riferim.Enabled = False
        Me.xx_riferim.FieldName = "xx_riferim"
        Me.xx_riferim.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_riferim.Name = "xx_riferim"
        Me.xx_riferim.OptionsColumn.AllowEdit = False
        Me.xx_riferim.OptionsColumn.ReadOnly = True
        Me.xx_riferim.Visible = True
        Me.xx_riferim.VisibleIndex = 10
        '
        'xx_annpar
        '
        Me.xx_annpar.AppearanceCell.Options.UseBackColor = True
        Me.xx_annpar.AppearanceCell.Options.UseTextOptions = True
        Me.xx_annpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_annpar.Caption = "Anno partita"
        Me.xx_annpar.Enabled = False
        Me.xx_annpar.FieldName = "xx_annpar"
        Me.xx_annpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_annpar.Name = "xx_annpar"
        Me.xx_annpar.OptionsColumn.AllowEdit = False
        Me.xx_annpar.OptionsColumn.ReadOnly = True
        Me.xx_annpar.Visible = True
        Me.xx_annpar.VisibleIndex = 11
        '
        'xx_alfpar
        '
        Me.xx_alfpar.AppearanceCell.Options.UseBackColor = True
        Me.xx_alfpar.AppearanceCell.Options.UseTextOptions = True
        Me.xx_alfpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_alfpar.Caption = "Serie partita"
        Me.xx_alfpar.Enabled = False
        Me.xx_alfpar.FieldName = "xx_alfpar"
        Me.xx_alfpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_alfpar.Name = "xx_alfpar"
        Me.xx_alfpar.OptionsColumn.AllowEdit = False
        Me.xx_alfpar.OptionsColumn.ReadOnly = True
        Me.xx_alfpar.Visible = True
        Me.xx_alfpar.VisibleIndex = 12
        '
        'xx_numpar
        '
        Me.xx_numpar.AppearanceCell.Options.UseBackColor = True
        Me.xx_numpar.AppearanceCell.Options.UseTextOptions = True
        Me.xx_numpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_numpar.Caption = "Numero partita"
        Me.xx_numpar.Enabled = False
        Me.xx_numpar.FieldName = "xx_numpar"
        Me.xx_numpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_numpar.Name = "xx_numpar"
        Me.xx_numpar.OptionsColumn.AllowEdit = False
        Me.xx_numpar.OptionsColumn.ReadOnly = True
        Me.xx_numpar.Visible = True
        Me.xx_numpar.VisibleIndex = 13
        '
        'grArti
        '
        Me.grArti.Dock = System.Windows.Forms.DockStyle.Top
        Me.grArti.Location = New System.Drawing.Point(0, 35)
        Me.grArti.MainView = Me.grvArti
        Me.grArti.Name = "grArti"
        Me.grArti.Size = New System.Drawing.Size(631, 100)
        Me.grArti.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvArti})
        '
        'grvArti
        '
        Me.grvArti.ActiveFilterEnabled = False
        Me.grvArti.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_codart, Me.xx_desart, Me.xx_quant, Me.xx_quantdiba})
        Me.grvArti.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvArti.Enabled = True
        Me.grvArti.GridControl = Me.grArti
        Me.grvArti.Name = "grvArti"
        Me.grvArti.OptionsCustomization.AllowRowSizing = True
        Me.grvArti.OptionsFilter.AllowFilterEditor = False
        Me.grvArti.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvArti.OptionsNavigation.UseTabKey = False
        Me.grvArti.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvArti.OptionsView.ColumnAutoWidth = False
        Me.grvArti.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvArti.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvArti.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvArti.OptionsView.ShowGroupPanel = False
        '
        'xx_codart
        '
        Me.xx_codart.AppearanceCell.Options.UseBackColor = True
        Me.xx_codart.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codart.Caption = "Codice"
        Me.xx_codart.Enabled = False
        Me.xx_codart.FieldName = "xx_codart"
        Me.xx_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codart.Name = "xx_codart"
        Me.xx_codart.OptionsColumn.AllowEdit = False
        Me.xx_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codart.OptionsColumn.ReadOnly = True
        Me.xx_codart.OptionsFilter.AllowFilter = False
        Me.xx_codart.Visible = True
        Me.xx_codart.VisibleIndex = 0
        '
        'xx_desart
        '
        Me.xx_desart.AppearanceCell.Options.UseBackColor = True
        Me.xx_desart.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_desart.Caption = "Descrizione"
        Me.xx_desart.Enabled = False
        Me.xx_desart.FieldName = "xx_desart"
        Me.xx_desart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desart.Name = "xx_desart"
        Me.xx_desart.OptionsColumn.AllowEdit = False
        Me.xx_desart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desart.OptionsColumn.ReadOnly = True
        Me.xx_desart.OptionsFilter.AllowFilter = False
        Me.xx_desart.Visible = True
        Me.xx_desart.VisibleIndex = 1
        '
        'xx_quant
        '
        Me.xx_quant.AppearanceCell.Options.UseBackColor = True
        Me.xx_quant.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quant.Caption = "Quantità"
        Me.xx_quant.Enabled = False
        Me.xx_quant.FieldName = "xx_quant"
        Me.xx_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quant.Name = "xx_quant"
        Me.xx_quant.OptionsColumn.AllowEdit = False
        Me.xx_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quant.OptionsColumn.ReadOnly = True
        Me.xx_quant.OptionsFilter.AllowFilter = False
        Me.xx_quant.Visible = True
        Me.xx_quant.VisibleIndex = 2
        '
        'xx_quantdiba
        '
        Me.xx_quantdiba.AppearanceCell.Options.UseBackColor = True
        Me.xx_quantdiba.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quantdiba.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quantdiba.Caption = "Qtà DIBA"
        Me.xx_quantdiba.Enabled = False
        Me.xx_quantdiba.FieldName = "xx_quantdiba"
        Me.xx_quantdiba.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quantdiba.Name = "xx_quantdiba"
        Me.xx_quantdiba.OptionsColumn.AllowEdit = False
        Me.xx_quantdiba.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quantdiba.OptionsColumn.ReadOnly = True
        Me.xx_quantdiba.OptionsFilter.AllowFilter = False
        Me.xx_quantdiba.Visible = True
        Me.xx_quantdiba.VisibleIndex = 3
        '
        'SplitCliHoriz
        '
        Me.SplitCliHoriz.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitCliHoriz.Location = New System.Drawing.Point(0, 135)
        Me.SplitCliHoriz.Name = "SplitCliHoriz"
        Me.SplitCliHoriz.Size = New System.Drawing.Size(631, 3)
        Me.SplitCliHoriz.TabIndex = 21
        Me.SplitCliHoriz.TabStop = False
        '
        'spSplitter2
        '
        Me.spSplitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.spSplitter2.Location = New System.Drawing.Point(0, 262)
        Me.spSplitter2.Name = "spSplitter2"
        Me.spSplitter2.Size = New System.Drawing.Size(631, 3)
        Me.spSplitter2.TabIndex = 22
        Me.spSplitter2.TabStop = False
        '
        'fmArtNoCar
        '
        Me.fmArtNoCar.AllowDrop = True
        Me.fmArtNoCar.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmArtNoCar.Appearance.Options.UseBackColor = True
        Me.fmArtNoCar.Controls.Add(Me.grArti2)
        Me.fmArtNoCar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmArtNoCar.Location = New System.Drawing.Point(0, 265)
        Me.fmArtNoCar.Name = "fmArtNoCar"
        Me.fmArtNoCar.Size = New System.Drawing.Size(631, 151)
        Me.fmArtNoCar.Text = "ARTICOLI PRESENTI IN DIBA SENZA CARICHI"
        '
        'grArti2
        '
        Me.grArti2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grArti2.Location = New System.Drawing.Point(2, 21)
        Me.grArti2.MainView = Me.grvArti2
        Me.grArti2.Name = "grArti2"
        Me.grArti2.Size = New System.Drawing.Size(627, 128)
        Me.grArti2.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvArti2})
        '
        'grvArti2
        '
        Me.grvArti2.ActiveFilterEnabled = False
        Me.grvArti2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_codart2, Me.xx_desart2, Me.xx_quant2, Me.xx_quantdiba2})
        Me.grvArti2.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvArti2.Enabled = True
        Me.grvArti2.GridControl = Me.grArti2
        Me.grvArti2.Name = "grvArti2"
        Me.grvArti2.OptionsCustomization.AllowRowSizing = True
        Me.grvArti2.OptionsFilter.AllowFilterEditor = False
        Me.grvArti2.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvArti2.OptionsNavigation.UseTabKey = False
        Me.grvArti2.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvArti2.OptionsView.ColumnAutoWidth = False
        Me.grvArti2.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvArti2.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvArti2.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvArti2.OptionsView.ShowGroupPanel = False
        '
        'xx_codart2
        '
        Me.xx_codart2.AppearanceCell.Options.UseBackColor = True
        Me.xx_codart2.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codart2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codart2.Caption = "Codice"
        Me.xx_codart2.Enabled = False
        Me.xx_codart2.FieldName = "xx_codart2"
        Me.xx_codart2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codart2.Name = "xx_codart2"
        Me.xx_codart2.OptionsColumn.AllowEdit = False
        Me.xx_codart2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codart2.OptionsColumn.ReadOnly = True
        Me.xx_codart2.OptionsFilter.AllowFilter = False
        Me.xx_codart2.Visible = True
        Me.xx_codart2.VisibleIndex = 0
        '
        'xx_desart2
        '
        Me.xx_desart2.AppearanceCell.Options.UseBackColor = True
        Me.xx_desart2.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desart2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_desart2.Caption = "Descrizione"
        Me.xx_desart2.Enabled = False
        Me.xx_desart2.FieldName = "xx_desart2"
        Me.xx_desart2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desart2.Name = "xx_desart2"
        Me.xx_desart2.OptionsColumn.AllowEdit = False
        Me.xx_desart2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desart2.OptionsColumn.ReadOnly = True
        Me.xx_desart2.OptionsFilter.AllowFilter = False
        Me.xx_desart2.Visible = True
        Me.xx_desart2.VisibleIndex = 1
        '
        'xx_quant2
        '
        Me.xx_quant2.AppearanceCell.Options.UseBackColor = True
        Me.xx_quant2.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quant2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quant2.Caption = "Quantità"
        Me.xx_quant2.Enabled = False
        Me.xx_quant2.FieldName = "xx_quant2"
        Me.xx_quant2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quant2.Name = "xx_quant2"
        Me.xx_quant2.OptionsColumn.AllowEdit = False
        Me.xx_quant2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quant2.OptionsColumn.ReadOnly = True
        Me.xx_quant2.OptionsFilter.AllowFilter = False
        Me.xx_quant2.Visible = True
        Me.xx_quant2.VisibleIndex = 2
        '
        'xx_quantdiba2
        '
        Me.xx_quantdiba2.AppearanceCell.Options.UseBackColor = True
        Me.xx_quantdiba2.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quantdiba2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quantdiba2.Caption = "Qtà DIBA"
        Me.xx_quantdiba2.Enabled = False
        Me.xx_quantdiba2.FieldName = "xx_quantdiba2"
        Me.xx_quantdiba2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quantdiba2.Name = "xx_quantdiba2"
        Me.xx_quantdiba2.OptionsColumn.AllowEdit = False
        Me.xx_quantdiba2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quantdiba2.OptionsColumn.ReadOnly = True
        Me.xx_quantdiba2.OptionsFilter.AllowFilter = False
        Me.xx_quantdiba2.Visible = True
        Me.xx_quantdiba2.VisibleIndex = 3
        '
        'FRMVECLAV
        '
        Me.ClientSize = New System.Drawing.Size(631, 416)
        Me.Controls.Add(Me.fmArtNoCar)
        Me.Controls.Add(Me.spSplitter2)
        Me.Controls.Add(Me.grDocu)
        Me.Controls.Add(Me.SplitCliHoriz)
        Me.Controls.Add(Me.grArti)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.MinimizeBox = False
        Me.Name = "FRMVECLAV"
        Me.Text = "DETTAGLIO CONTO LAVORO ATTIVO"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grDocu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvDocu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grArti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvArti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmArtNoCar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmArtNoCar.ResumeLayout(False)
        CType(Me.grArti2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvArti2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
