Partial Class FRMVELAVC
    Inherits SytaVan.FRM__CHIL


    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVELAVC))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem()
        Me.tlbSalva = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbCancella = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbDettaglioLav = New SytaVan.NTSBarButtonItem()
        Me.tlbMaccineAlt = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.grRighe = New SytaVan.NTSGrid()
        Me.grvRighe = New SytaVan.NTSGridView()
        Me.lce_rigaa = New SytaVan.NTSGridColumn()
        Me.lce_codart = New SytaVan.NTSGridColumn()
        Me.xx_codart = New SytaVan.NTSGridColumn()
        Me.lce_codcent = New SytaVan.NTSGridColumn()
        Me.xx_codcent = New SytaVan.NTSGridColumn()
        Me.xx_predomcent = New SytaVan.NTSGridColumn()
        Me.xx_magterz = New SytaVan.NTSGridColumn()
        Me.lce_codlavo = New SytaVan.NTSGridColumn()
        Me.xx_codlavo = New SytaVan.NTSGridColumn()
        Me.lce_qtaes = New SytaVan.NTSGridColumn()
        Me.lce_qtascart = New SytaVan.NTSGridColumn()
        Me.xx_tempatteu = New SytaVan.NTSGridColumn()
        Me.xx_tempatte = New SytaVan.NTSGridColumn()
        Me.lce_operatte = New SytaVan.NTSGridColumn()
        Me.xx_tempeseu = New SytaVan.NTSGridColumn()
        Me.xx_tempese = New SytaVan.NTSGridColumn()
        Me.lce_operese = New SytaVan.NTSGridColumn()
        Me.lce_valore = New SytaVan.NTSGridColumn()
        Me.lce_valmo = New SytaVan.NTSGridColumn()
        Me.lce_oranno = New SytaVan.NTSGridColumn()
        Me.lce_orserie = New SytaVan.NTSGridColumn()
        Me.lce_ornum = New SytaVan.NTSGridColumn()
        Me.lce_orriga = New SytaVan.NTSGridColumn()
        Me.lce_orfase = New SytaVan.NTSGridColumn()
        Me.lce_flevas = New SytaVan.NTSGridColumn()
        Me.lce_start = New SytaVan.NTSGridColumn()
        Me.lce_stop = New SytaVan.NTSGridColumn()
        Me.lce_cmacora = New SytaVan.NTSGridColumn()
        Me.lce_pagaora = New SytaVan.NTSGridColumn()
        Me.lce_cmacoratt = New SytaVan.NTSGridColumn()
        Me.lce_pagaoratt = New SytaVan.NTSGridColumn()
        Me.lce_commeca = New SytaVan.NTSGridColumn()
        Me.xx_commeca = New SytaVan.NTSGridColumn()
        Me.lce_subcommeca = New SytaVan.NTSGridColumn()
        Me.lce_controp = New SytaVan.NTSGridColumn()
        Me.xx_controp = New SytaVan.NTSGridColumn()
        Me.lce_contocontr = New SytaVan.NTSGridColumn()
        Me.lce_codcena = New SytaVan.NTSGridColumn()
        Me.xx_codcena = New SytaVan.NTSGridColumn()
        Me.lce_codcfam = New SytaVan.NTSGridColumn()
        Me.xx_codcfam = New SytaVan.NTSGridColumn()
        Me.lce_ganno = New SytaVan.NTSGridColumn()
        Me.lce_gserie = New SytaVan.NTSGridColumn()
        Me.lce_gnumdoc = New SytaVan.NTSGridColumn()
        Me.lce_grigaa = New SytaVan.NTSGridColumn()
        Me.lce_note = New SytaVan.NTSGridColumn()
        Me.lce_valorev = New SytaVan.NTSGridColumn()
        Me.lce_codcope = New SytaVan.NTSGridColumn()
        Me.xx_codcope = New SytaVan.NTSGridColumn()
        Me.xx_tempatteum = New SytaVan.NTSGridColumn()
        Me.xx_tempattem = New SytaVan.NTSGridColumn()
        Me.xx_tempeseum = New SytaVan.NTSGridColumn()
        Me.xx_tempesem = New SytaVan.NTSGridColumn()
        Me.lce_ciclo = New SytaVan.NTSGridColumn()
        Me.lce_cicloriga = New SytaVan.NTSGridColumn()
        Me.lce_flrip = New SytaVan.NTSGridColumn()
        Me.lce_codmacc = New SytaVan.NTSGridColumn()
        Me.xx_codmacc = New SytaVan.NTSGridColumn()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbEsci, Me.tlbZoom, Me.tlbStrumenti, Me.tlbDettaglioLav, Me.tlbMaccineAlt})
        Me.NtsBarManager1.MaxItemId = 25
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbNuovo
        '
        Me.tlbNuovo.Caption = "Nuovo"
        Me.tlbNuovo.Glyph = CType(resources.GetObject("tlbNuovo.Glyph"), System.Drawing.Image)
        Me.tlbNuovo.Id = 0
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.Id = 1
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 3
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.Id = 2
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 13
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 22
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDettaglioLav), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbMaccineAlt)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbDettaglioLav
        '
        Me.tlbDettaglioLav.Caption = "Dettaglio lavorazioni eseguite"
        Me.tlbDettaglioLav.Id = 23
        Me.tlbDettaglioLav.Name = "tlbDettaglioLav"
        Me.tlbDettaglioLav.Visible = True
        '
        'tlbMaccineAlt
        '
        Me.tlbMaccineAlt.Caption = "Macchine alternative"
        Me.tlbMaccineAlt.Id = 24
        Me.tlbMaccineAlt.Name = "tlbMaccineAlt"
        Me.tlbMaccineAlt.Visible = True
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
        Me.barDockControlTop.Size = New System.Drawing.Size(740, 35)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 442)
        Me.barDockControlBottom.Size = New System.Drawing.Size(740, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 35)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 407)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(740, 35)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 407)
        '
        'grRighe
        '
        Me.grRighe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grRighe.Location = New System.Drawing.Point(0, 35)
        Me.grRighe.MainView = Me.grvRighe
        Me.grRighe.Name = "grRighe"
        Me.grRighe.Size = New System.Drawing.Size(740, 407)
        Me.grRighe.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRighe})
        '
        'grvRighe
        '
        Me.grvRighe.ActiveFilterEnabled = False
        Me.grvRighe.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.lce_rigaa, Me.lce_codart, Me.xx_codart, Me.lce_codcent, Me.xx_codcent, Me.xx_predomcent, Me.xx_magterz, Me.lce_codlavo, Me.xx_codlavo, Me.lce_qtaes, Me.lce_qtascart, Me.xx_tempatteu, Me.xx_tempatte, Me.lce_operatte, Me.xx_tempeseu, Me.xx_tempese, Me.lce_operese, Me.lce_valore, Me.lce_valmo, Me.lce_oranno, Me.lce_orserie, Me.lce_ornum, Me.lce_orriga, Me.lce_orfase, Me.lce_flevas, Me.lce_start, Me.lce_stop, Me.lce_cmacora, Me.lce_pagaora, Me.lce_cmacoratt, Me.lce_pagaoratt, Me.lce_commeca, Me.xx_commeca, Me.lce_subcommeca, Me.lce_controp, Me.xx_controp, Me.lce_contocontr, Me.lce_codcena, Me.xx_codcena, Me.lce_codcfam, Me.xx_codcfam, Me.lce_ganno, Me.lce_gserie, Me.lce_gnumdoc, Me.lce_grigaa, Me.lce_note, Me.lce_valorev, Me.lce_codcope, Me.xx_codcope, Me.xx_tempatteum, Me.xx_tempattem, Me.xx_tempeseum, Me.xx_tempesem, Me.lce_ciclo, Me.lce_cicloriga, Me.lce_flrip, Me.lce_codmacc, Me.xx_codmacc})
        Me.grvRighe.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvRighe.Enabled = True
        Me.grvRighe.GridControl = Me.grRighe
        Me.grvRighe.Name = "grvRighe"
        Me.grvRighe.OptionsCustomization.AllowRowSizing = True
        Me.grvRighe.OptionsFilter.AllowFilterEditor = False
        Me.grvRighe.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvRighe.OptionsNavigation.UseTabKey = False
        Me.grvRighe.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvRighe.OptionsView.ColumnAutoWidth = False
        Me.grvRighe.OptionsView.EnableAppearanceEvenRow = True
        Me.grvRighe.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvRighe.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvRighe.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvRighe.OptionsView.ShowGroupPanel = False
        '
        'lce_rigaa
        '
        Me.lce_rigaa.AppearanceCell.Options.UseBackColor = True
        Me.lce_rigaa.AppearanceCell.Options.UseTextOptions = True
        Me.lce_rigaa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_rigaa.Caption = "Riga"
        Me.lce_rigaa.Enabled = True
        Me.lce_rigaa.FieldName = "lce_rigaa"
        Me.lce_rigaa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_rigaa.Name = "lce_rigaa"
        Me.lce_rigaa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_rigaa.OptionsFilter.AllowFilter = False
        Me.lce_rigaa.Visible = True
        Me.lce_rigaa.VisibleIndex = 0
        '
        'lce_codart
        '
        Me.lce_codart.AppearanceCell.Options.UseBackColor = True
        Me.lce_codart.AppearanceCell.Options.UseTextOptions = True
        Me.lce_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_codart.Caption = "Articolo"
        Me.lce_codart.Enabled = False
        Me.lce_codart.FieldName = "lce_codart"
        Me.lce_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_codart.Name = "lce_codart"
        Me.lce_codart.OptionsColumn.AllowEdit = False
        Me.lce_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_codart.OptionsColumn.ReadOnly = True
        Me.lce_codart.OptionsFilter.AllowFilter = False
        '
        'xx_codart
        '
        Me.xx_codart.AppearanceCell.Options.UseBackColor = True
        Me.xx_codart.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codart.Caption = "Descr. art."
        Me.xx_codart.Enabled = False
        Me.xx_codart.FieldName = "xx_codart"
        Me.xx_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codart.Name = "xx_codart"
        Me.xx_codart.OptionsColumn.AllowEdit = False
        Me.xx_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codart.OptionsColumn.ReadOnly = True
        Me.xx_codart.OptionsFilter.AllowFilter = False
        '
        'lce_codcent
        '
        Me.lce_codcent.AppearanceCell.Options.UseBackColor = True
        Me.lce_codcent.AppearanceCell.Options.UseTextOptions = True
        Me.lce_codcent.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_codcent.Caption = "Centro di lavoro"
        Me.lce_codcent.Enabled = True
        Me.lce_codcent.FieldName = "lce_codcent"
        Me.lce_codcent.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_codcent.Name = "lce_codcent"
        Me.lce_codcent.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_codcent.OptionsFilter.AllowFilter = False
        Me.lce_codcent.Visible = True
        Me.lce_codcent.VisibleIndex = 1
        '
        'xx_codcent
        '
        Me.xx_codcent.AppearanceCell.Options.UseBackColor = True
        Me.xx_codcent.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codcent.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codcent.Caption = "Descr. centro di lavoro"
        Me.xx_codcent.Enabled = False
        Me.xx_codcent.FieldName = "xx_codcent"
        Me.xx_codcent.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codcent.Name = "xx_codcent"
        Me.xx_codcent.OptionsColumn.AllowEdit = False
        Me.xx_codcent.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codcent.OptionsColumn.ReadOnly = True
        Me.xx_codcent.OptionsFilter.AllowFilter = False
        Me.xx_codcent.Visible = True
        Me.xx_codcent.VisibleIndex = 2
        '
        'xx_predomcent
        '
        Me.xx_predomcent.AppearanceCell.Options.UseBackColor = True
        Me.xx_predomcent.AppearanceCell.Options.UseTextOptions = True
        Me.xx_predomcent.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_predomcent.Caption = "Predomin. centro"
        Me.xx_predomcent.Enabled = False
        Me.xx_predomcent.FieldName = "xx_predomcent"
        Me.xx_predomcent.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_predomcent.Name = "xx_predomcent"
        Me.xx_predomcent.OptionsColumn.AllowEdit = False
        Me.xx_predomcent.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_predomcent.OptionsColumn.ReadOnly = True
        Me.xx_predomcent.OptionsFilter.AllowFilter = False
        Me.xx_predomcent.Visible = True
        Me.xx_predomcent.VisibleIndex = 3
        '
        'xx_magterz
        '
        Me.xx_magterz.AppearanceCell.Options.UseBackColor = True
        Me.xx_magterz.AppearanceCell.Options.UseTextOptions = True
        Me.xx_magterz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_magterz.Caption = "Mag. centro"
        Me.xx_magterz.Enabled = False
        Me.xx_magterz.FieldName = "xx_magterz"
        Me.xx_magterz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_magterz.Name = "xx_magterz"
        Me.xx_magterz.OptionsColumn.AllowEdit = False
        Me.xx_magterz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_magterz.OptionsColumn.ReadOnly = True
        Me.xx_magterz.OptionsFilter.AllowFilter = False
        Me.xx_magterz.Visible = True
        Me.xx_magterz.VisibleIndex = 5
        '
        'lce_codlavo
        '
        Me.lce_codlavo.AppearanceCell.Options.UseBackColor = True
        Me.lce_codlavo.AppearanceCell.Options.UseTextOptions = True
        Me.lce_codlavo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_codlavo.Caption = "Lavoraz."
        Me.lce_codlavo.Enabled = True
        Me.lce_codlavo.FieldName = "lce_codlavo"
        Me.lce_codlavo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_codlavo.Name = "lce_codlavo"
        Me.lce_codlavo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_codlavo.OptionsFilter.AllowFilter = False
        Me.lce_codlavo.Visible = True
        Me.lce_codlavo.VisibleIndex = 4
        '
        'xx_codlavo
        '
        Me.xx_codlavo.AppearanceCell.Options.UseBackColor = True
        Me.xx_codlavo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codlavo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codlavo.Caption = "Descr. lav."
        Me.xx_codlavo.Enabled = False
        Me.xx_codlavo.FieldName = "xx_codlavo"
        Me.xx_codlavo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codlavo.Name = "xx_codlavo"
        Me.xx_codlavo.OptionsColumn.AllowEdit = False
        Me.xx_codlavo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codlavo.OptionsColumn.ReadOnly = True
        Me.xx_codlavo.OptionsFilter.AllowFilter = False
        Me.xx_codlavo.Visible = True
        Me.xx_codlavo.VisibleIndex = 6
        '
        'lce_qtaes
        '
        Me.lce_qtaes.AppearanceCell.Options.UseBackColor = True
        Me.lce_qtaes.AppearanceCell.Options.UseTextOptions = True
        Me.lce_qtaes.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_qtaes.Caption = "Qta eseg."
        Me.lce_qtaes.Enabled = True
        Me.lce_qtaes.FieldName = "lce_qtaes"
        Me.lce_qtaes.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_qtaes.Name = "lce_qtaes"
        Me.lce_qtaes.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_qtaes.OptionsFilter.AllowFilter = False
        Me.lce_qtaes.Visible = True
        Me.lce_qtaes.VisibleIndex = 7
        '
        'lce_qtascart
        '
        Me.lce_qtascart.AppearanceCell.Options.UseBackColor = True
        Me.lce_qtascart.AppearanceCell.Options.UseTextOptions = True
        Me.lce_qtascart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_qtascart.Caption = "Qta scart."
        Me.lce_qtascart.Enabled = True
        Me.lce_qtascart.FieldName = "lce_qtascart"
        Me.lce_qtascart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_qtascart.Name = "lce_qtascart"
        Me.lce_qtascart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_qtascart.OptionsFilter.AllowFilter = False
        Me.lce_qtascart.Visible = True
        Me.lce_qtascart.VisibleIndex = 8
        '
        'xx_tempatteu
        '
        Me.xx_tempatteu.AppearanceCell.Options.UseBackColor = True
        Me.xx_tempatteu.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tempatteu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tempatteu.Caption = "Tempo uomo att."
        Me.xx_tempatteu.Enabled = True
        Me.xx_tempatteu.FieldName = "xx_tempatteu"
        Me.xx_tempatteu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tempatteu.Name = "xx_tempatteu"
        Me.xx_tempatteu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tempatteu.OptionsFilter.AllowFilter = False
        Me.xx_tempatteu.Visible = True
        Me.xx_tempatteu.VisibleIndex = 9
        '
        'xx_tempatte
        '
        Me.xx_tempatte.AppearanceCell.Options.UseBackColor = True
        Me.xx_tempatte.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tempatte.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tempatte.Caption = "Tempo att."
        Me.xx_tempatte.Enabled = True
        Me.xx_tempatte.FieldName = "xx_tempatte"
        Me.xx_tempatte.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tempatte.Name = "xx_tempatte"
        Me.xx_tempatte.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tempatte.OptionsFilter.AllowFilter = False
        Me.xx_tempatte.Visible = True
        Me.xx_tempatte.VisibleIndex = 10
        '
        'lce_operatte
        '
        Me.lce_operatte.AppearanceCell.Options.UseBackColor = True
        Me.lce_operatte.AppearanceCell.Options.UseTextOptions = True
        Me.lce_operatte.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_operatte.Caption = "N.Ope. att."
        Me.lce_operatte.Enabled = True
        Me.lce_operatte.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_operatte.Name = "lce_operatte"
        Me.lce_operatte.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_operatte.OptionsFilter.AllowFilter = False
        Me.lce_operatte.Visible = True
        Me.lce_operatte.VisibleIndex = 11
        '
        'xx_tempeseu
        '
        Me.xx_tempeseu.AppearanceCell.Options.UseBackColor = True
        Me.xx_tempeseu.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tempeseu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tempeseu.Caption = "Tempo uomo esec."
        Me.xx_tempeseu.Enabled = True
        Me.xx_tempeseu.FieldName = "xx_tempeseu"
        Me.xx_tempeseu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tempeseu.Name = "xx_tempeseu"
        Me.xx_tempeseu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tempeseu.OptionsFilter.AllowFilter = False
        Me.xx_tempeseu.Visible = True
        Me.xx_tempeseu.VisibleIndex = 12
        '
        'xx_tempese
        '
        Me.xx_tempese.AppearanceCell.Options.UseBackColor = True
        Me.xx_tempese.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tempese.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tempese.Caption = "Tempo esec."
        Me.xx_tempese.Enabled = True
        Me.xx_tempese.FieldName = "xx_tempese"
        Me.xx_tempese.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tempese.Name = "xx_tempese"
        Me.xx_tempese.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tempese.OptionsFilter.AllowFilter = False
        Me.xx_tempese.Visible = True
        Me.xx_tempese.VisibleIndex = 13
        '
        'lce_operese
        '
        Me.lce_operese.AppearanceCell.Options.UseBackColor = True
        Me.lce_operese.AppearanceCell.Options.UseTextOptions = True
        Me.lce_operese.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_operese.Caption = "N.Ope. esec."
        Me.lce_operese.Enabled = True
        Me.lce_operese.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_operese.Name = "lce_operese"
        Me.lce_operese.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_operese.OptionsFilter.AllowFilter = False
        Me.lce_operese.Visible = True
        Me.lce_operese.VisibleIndex = 14
        '
        'lce_valore
        '
        Me.lce_valore.AppearanceCell.Options.UseBackColor = True
        Me.lce_valore.AppearanceCell.Options.UseTextOptions = True
        Me.lce_valore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_valore.Caption = "COSTO TOT. macchina"
        Me.lce_valore.Enabled = False
        Me.lce_valore.FieldName = "lce_valore"
        Me.lce_valore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_valore.Name = "lce_valore"
        Me.lce_valore.OptionsColumn.AllowEdit = False
        Me.lce_valore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_valore.OptionsColumn.ReadOnly = True
        Me.lce_valore.OptionsFilter.AllowFilter = False
        Me.lce_valore.Visible = True
        Me.lce_valore.VisibleIndex = 15
        '
        'lce_valmo
        '
        Me.lce_valmo.AppearanceCell.Options.UseBackColor = True
        Me.lce_valmo.AppearanceCell.Options.UseTextOptions = True
        Me.lce_valmo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_valmo.Caption = "COSTO TOT. manod."
        Me.lce_valmo.Enabled = False
        Me.lce_valmo.FieldName = "lce_valmo"
        Me.lce_valmo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_valmo.Name = "lce_valmo"
        Me.lce_valmo.OptionsColumn.AllowEdit = False
        Me.lce_valmo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_valmo.OptionsColumn.ReadOnly = True
        Me.lce_valmo.OptionsFilter.AllowFilter = False
        Me.lce_valmo.Visible = True
        Me.lce_valmo.VisibleIndex = 16
        '
        'lce_oranno
        '
        Me.lce_oranno.AppearanceCell.Options.UseBackColor = True
        Me.lce_oranno.AppearanceCell.Options.UseTextOptions = True
        Me.lce_oranno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_oranno.Caption = "Ord. Anno"
        Me.lce_oranno.Enabled = False
        Me.lce_oranno.FieldName = "lce_oranno"
        Me.lce_oranno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_oranno.Name = "lce_oranno"
        Me.lce_oranno.OptionsColumn.AllowEdit = False
        Me.lce_oranno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_oranno.OptionsColumn.ReadOnly = True
        Me.lce_oranno.OptionsFilter.AllowFilter = False
        Me.lce_oranno.Visible = True
        Me.lce_oranno.VisibleIndex = 17
        '
        'lce_orserie
        '
        Me.lce_orserie.AppearanceCell.Options.UseBackColor = True
        Me.lce_orserie.AppearanceCell.Options.UseTextOptions = True
        Me.lce_orserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_orserie.Caption = "Ord. Serie"
        Me.lce_orserie.Enabled = False
        Me.lce_orserie.FieldName = "lce_orserie"
        Me.lce_orserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_orserie.Name = "lce_orserie"
        Me.lce_orserie.OptionsColumn.AllowEdit = False
        Me.lce_orserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_orserie.OptionsColumn.ReadOnly = True
        Me.lce_orserie.OptionsFilter.AllowFilter = False
        Me.lce_orserie.Visible = True
        Me.lce_orserie.VisibleIndex = 18
        '
        'lce_ornum
        '
        Me.lce_ornum.AppearanceCell.Options.UseBackColor = True
        Me.lce_ornum.AppearanceCell.Options.UseTextOptions = True
        Me.lce_ornum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_ornum.Caption = "Ord. Num."
        Me.lce_ornum.Enabled = False
        Me.lce_ornum.FieldName = "lce_ornum"
        Me.lce_ornum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_ornum.Name = "lce_ornum"
        Me.lce_ornum.OptionsColumn.AllowEdit = False
        Me.lce_ornum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_ornum.OptionsColumn.ReadOnly = True
        Me.lce_ornum.OptionsFilter.AllowFilter = False
        Me.lce_ornum.Visible = True
        Me.lce_ornum.VisibleIndex = 19
        '
        'lce_orriga
        '
        Me.lce_orriga.AppearanceCell.Options.UseBackColor = True
        Me.lce_orriga.AppearanceCell.Options.UseTextOptions = True
        Me.lce_orriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_orriga.Caption = "Ord. Riga"
        Me.lce_orriga.Enabled = False
        Me.lce_orriga.FieldName = "lce_orriga"
        Me.lce_orriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_orriga.Name = "lce_orriga"
        Me.lce_orriga.OptionsColumn.AllowEdit = False
        Me.lce_orriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_orriga.OptionsColumn.ReadOnly = True
        Me.lce_orriga.OptionsFilter.AllowFilter = False
        Me.lce_orriga.Visible = True
        Me.lce_orriga.VisibleIndex = 20
        '
        'lce_orfase
        '
        Me.lce_orfase.AppearanceCell.Options.UseBackColor = True
        Me.lce_orfase.AppearanceCell.Options.UseTextOptions = True
        Me.lce_orfase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_orfase.Caption = "Ord. Fase"
        Me.lce_orfase.Enabled = False
        Me.lce_orfase.FieldName = "lce_orfase"
        Me.lce_orfase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_orfase.Name = "lce_orfase"
        Me.lce_orfase.OptionsColumn.AllowEdit = False
        Me.lce_orfase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_orfase.OptionsColumn.ReadOnly = True
        Me.lce_orfase.OptionsFilter.AllowFilter = False
        Me.lce_orfase.Visible = True
        Me.lce_orfase.VisibleIndex = 21
        '
        'lce_flevas
        '
        Me.lce_flevas.AppearanceCell.Options.UseBackColor = True
        Me.lce_flevas.AppearanceCell.Options.UseTextOptions = True
        Me.lce_flevas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_flevas.Caption = "A saldo"
        Me.lce_flevas.Enabled = False
        Me.lce_flevas.FieldName = "lce_flevas"
        Me.lce_flevas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_flevas.Name = "lce_flevas"
        Me.lce_flevas.OptionsColumn.AllowEdit = False
        Me.lce_flevas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_flevas.OptionsColumn.ReadOnly = True
        Me.lce_flevas.OptionsFilter.AllowFilter = False
        Me.lce_flevas.Visible = True
        Me.lce_flevas.VisibleIndex = 22
        '
        'lce_start
        '
        Me.lce_start.AppearanceCell.Options.UseBackColor = True
        Me.lce_start.AppearanceCell.Options.UseTextOptions = True
        Me.lce_start.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_start.Caption = "Inizio"
        Me.lce_start.Enabled = False
        Me.lce_start.FieldName = "lce_start"
        Me.lce_start.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_start.Name = "lce_start"
        Me.lce_start.OptionsColumn.AllowEdit = False
        Me.lce_start.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_start.OptionsColumn.ReadOnly = True
        Me.lce_start.OptionsFilter.AllowFilter = False
        '
        'lce_stop
        '
        Me.lce_stop.AppearanceCell.Options.UseBackColor = True
        Me.lce_stop.AppearanceCell.Options.UseTextOptions = True
        Me.lce_stop.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_stop.Caption = "Fine"
        Me.lce_stop.Enabled = False
        Me.lce_stop.FieldName = "lce_stop"
        Me.lce_stop.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_stop.Name = "lce_stop"
        Me.lce_stop.OptionsColumn.AllowEdit = False
        Me.lce_stop.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_stop.OptionsColumn.ReadOnly = True
        Me.lce_stop.OptionsFilter.AllowFilter = False
        '
        'lce_cmacora
        '
        Me.lce_cmacora.AppearanceCell.Options.UseBackColor = True
        Me.lce_cmacora.AppearanceCell.Options.UseTextOptions = True
        Me.lce_cmacora.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_cmacora.Caption = "Costo orario macchina"
        Me.lce_cmacora.Enabled = True
        Me.lce_cmacora.FieldName = "lce_cmacora"
        Me.lce_cmacora.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_cmacora.Name = "lce_cmacora"
        Me.lce_cmacora.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_cmacora.OptionsFilter.AllowFilter = False
        Me.lce_cmacora.Visible = True
        Me.lce_cmacora.VisibleIndex = 23
        '
        'lce_pagaora
        '
        Me.lce_pagaora.AppearanceCell.Options.UseBackColor = True
        Me.lce_pagaora.AppearanceCell.Options.UseTextOptions = True
        Me.lce_pagaora.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_pagaora.Caption = "Costo orario manod."
        Me.lce_pagaora.Enabled = True
        Me.lce_pagaora.FieldName = "lce_pagaora"
        Me.lce_pagaora.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_pagaora.Name = "lce_pagaora"
        Me.lce_pagaora.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_pagaora.OptionsFilter.AllowFilter = False
        Me.lce_pagaora.Visible = True
        Me.lce_pagaora.VisibleIndex = 24
        '
        'lce_cmacoratt
        '
        Me.lce_cmacoratt.AppearanceCell.Options.UseBackColor = True
        Me.lce_cmacoratt.AppearanceCell.Options.UseTextOptions = True
        Me.lce_cmacoratt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_cmacoratt.Caption = "Costo or. macchina attr."
        Me.lce_cmacoratt.Enabled = True
        Me.lce_cmacoratt.FieldName = "lce_cmacoratt"
        Me.lce_cmacoratt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_cmacoratt.Name = "lce_cmacoratt"
        Me.lce_cmacoratt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_cmacoratt.OptionsFilter.AllowFilter = False
        Me.lce_cmacoratt.Visible = True
        Me.lce_cmacoratt.VisibleIndex = 25
        '
        'lce_pagaoratt
        '
        Me.lce_pagaoratt.AppearanceCell.Options.UseBackColor = True
        Me.lce_pagaoratt.AppearanceCell.Options.UseTextOptions = True
        Me.lce_pagaoratt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_pagaoratt.Caption = "Costo or. manod. attr."
        Me.lce_pagaoratt.Enabled = True
        Me.lce_pagaoratt.FieldName = "lce_pagaoratt"
        Me.lce_pagaoratt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_pagaoratt.Name = "lce_pagaoratt"
        Me.lce_pagaoratt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_pagaoratt.OptionsFilter.AllowFilter = False
        Me.lce_pagaoratt.Visible = True
        Me.lce_pagaoratt.VisibleIndex = 26
        '
        'lce_commeca
        '
        Me.lce_commeca.AppearanceCell.Options.UseBackColor = True
        Me.lce_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.lce_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_commeca.Caption = "Commessa"
        Me.lce_commeca.Enabled = True
        Me.lce_commeca.FieldName = "lce_commeca"
        Me.lce_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_commeca.Name = "lce_commeca"
        Me.lce_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_commeca.OptionsFilter.AllowFilter = False
        Me.lce_commeca.Visible = True
        Me.lce_commeca.VisibleIndex = 27
        '
        'xx_commeca
        '
        Me.xx_commeca.AppearanceCell.Options.UseBackColor = True
        Me.xx_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.xx_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_commeca.Caption = "Descr. commessa"
        Me.xx_commeca.Enabled = False
        Me.xx_commeca.FieldName = "xx_commeca"
        Me.xx_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_commeca.Name = "xx_commeca"
        Me.xx_commeca.OptionsColumn.AllowEdit = False
        Me.xx_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_commeca.OptionsColumn.ReadOnly = True
        Me.xx_commeca.OptionsFilter.AllowFilter = False
        Me.xx_commeca.Visible = True
        Me.xx_commeca.VisibleIndex = 28
        '
        'lce_subcommeca
        '
        Me.lce_subcommeca.AppearanceCell.Options.UseBackColor = True
        Me.lce_subcommeca.AppearanceCell.Options.UseTextOptions = True
        Me.lce_subcommeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_subcommeca.Caption = "Subcomm."
        Me.lce_subcommeca.Enabled = True
        Me.lce_subcommeca.FieldName = "lce_subcommeca"
        Me.lce_subcommeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_subcommeca.Name = "lce_subcommeca"
        Me.lce_subcommeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_subcommeca.OptionsFilter.AllowFilter = False
        Me.lce_subcommeca.Visible = True
        Me.lce_subcommeca.VisibleIndex = 29
        '
        'lce_controp
        '
        Me.lce_controp.AppearanceCell.Options.UseBackColor = True
        Me.lce_controp.AppearanceCell.Options.UseTextOptions = True
        Me.lce_controp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_controp.Caption = "Contropartita"
        Me.lce_controp.Enabled = True
        Me.lce_controp.FieldName = "lce_controp"
        Me.lce_controp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_controp.Name = "lce_controp"
        Me.lce_controp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_controp.OptionsFilter.AllowFilter = False
        Me.lce_controp.Visible = True
        Me.lce_controp.VisibleIndex = 30
        '
        'xx_controp
        '
        Me.xx_controp.AppearanceCell.Options.UseBackColor = True
        Me.xx_controp.AppearanceCell.Options.UseTextOptions = True
        Me.xx_controp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_controp.Caption = "Descr. controp."
        Me.xx_controp.Enabled = False
        Me.xx_controp.FieldName = "xx_controp"
        Me.xx_controp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_controp.Name = "xx_controp"
        Me.xx_controp.OptionsColumn.AllowEdit = False
        Me.xx_controp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_controp.OptionsColumn.ReadOnly = True
        Me.xx_controp.OptionsFilter.AllowFilter = False
        Me.xx_controp.Visible = True
        Me.xx_controp.VisibleIndex = 31
        '
        'lce_contocontr
        '
        Me.lce_contocontr.AppearanceCell.Options.UseBackColor = True
        Me.lce_contocontr.AppearanceCell.Options.UseTextOptions = True
        Me.lce_contocontr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_contocontr.Caption = "Conto controp."
        Me.lce_contocontr.Enabled = False
        Me.lce_contocontr.FieldName = "lce_contocontr"
        Me.lce_contocontr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_contocontr.Name = "lce_contocontr"
        Me.lce_contocontr.OptionsColumn.AllowEdit = False
        Me.lce_contocontr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_contocontr.OptionsColumn.ReadOnly = True
        Me.lce_contocontr.OptionsFilter.AllowFilter = False
        '
        'lce_codcena
        '
        Me.lce_codcena.AppearanceCell.Options.UseBackColor = True
        Me.lce_codcena.AppearanceCell.Options.UseTextOptions = True
        Me.lce_codcena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_codcena.Caption = "Centro di costo"
        Me.lce_codcena.Enabled = True
        Me.lce_codcena.FieldName = "lce_codcena"
        Me.lce_codcena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_codcena.Name = "lce_codcena"
        Me.lce_codcena.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_codcena.OptionsFilter.AllowFilter = False
        Me.lce_codcena.Visible = True
        Me.lce_codcena.VisibleIndex = 32
        '
        'xx_codcena
        '
        Me.xx_codcena.AppearanceCell.Options.UseBackColor = True
        Me.xx_codcena.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codcena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codcena.Caption = "Descr. centro di costo"
        Me.xx_codcena.Enabled = False
        Me.xx_codcena.FieldName = "xx_codcena"
        Me.xx_codcena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codcena.Name = "xx_codcena"
        Me.xx_codcena.OptionsColumn.AllowEdit = False
        Me.xx_codcena.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codcena.OptionsColumn.ReadOnly = True
        Me.xx_codcena.OptionsFilter.AllowFilter = False
        Me.xx_codcena.Visible = True
        Me.xx_codcena.VisibleIndex = 33
        '
        'lce_codcfam
        '
        Me.lce_codcfam.AppearanceCell.Options.UseBackColor = True
        Me.lce_codcfam.AppearanceCell.Options.UseTextOptions = True
        Me.lce_codcfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_codcfam.Caption = "Linea/fam."
        Me.lce_codcfam.Enabled = True
        Me.lce_codcfam.FieldName = "lce_codcfam"
        Me.lce_codcfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_codcfam.Name = "lce_codcfam"
        Me.lce_codcfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_codcfam.OptionsFilter.AllowFilter = False
        Me.lce_codcfam.Visible = True
        Me.lce_codcfam.VisibleIndex = 34
        '
        'xx_codcfam
        '
        Me.xx_codcfam.AppearanceCell.Options.UseBackColor = True
        Me.xx_codcfam.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codcfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codcfam.Caption = "Descr. linea/fam."
        Me.xx_codcfam.Enabled = False
        Me.xx_codcfam.FieldName = "xx_codcfam"
        Me.xx_codcfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codcfam.Name = "xx_codcfam"
        Me.xx_codcfam.OptionsColumn.AllowEdit = False
        Me.xx_codcfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codcfam.OptionsColumn.ReadOnly = True
        Me.xx_codcfam.OptionsFilter.AllowFilter = False
        Me.xx_codcfam.Visible = True
        Me.xx_codcfam.VisibleIndex = 35
        '
        'lce_ganno
        '
        Me.lce_ganno.AppearanceCell.Options.UseBackColor = True
        Me.lce_ganno.AppearanceCell.Options.UseTextOptions = True
        Me.lce_ganno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_ganno.Caption = "Anno avanz. lavor."
        Me.lce_ganno.Enabled = False
        Me.lce_ganno.FieldName = "lce_ganno"
        Me.lce_ganno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_ganno.Name = "lce_ganno"
        Me.lce_ganno.OptionsColumn.AllowEdit = False
        Me.lce_ganno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_ganno.OptionsColumn.ReadOnly = True
        Me.lce_ganno.OptionsFilter.AllowFilter = False
        '
        'lce_gserie
        '
        Me.lce_gserie.AppearanceCell.Options.UseBackColor = True
        Me.lce_gserie.AppearanceCell.Options.UseTextOptions = True
        Me.lce_gserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_gserie.Caption = "Sere avanz. lavor."
        Me.lce_gserie.Enabled = False
        Me.lce_gserie.FieldName = "lce_gserie"
        Me.lce_gserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_gserie.Name = "lce_gserie"
        Me.lce_gserie.OptionsColumn.AllowEdit = False
        Me.lce_gserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_gserie.OptionsColumn.ReadOnly = True
        Me.lce_gserie.OptionsFilter.AllowFilter = False
        '
        'lce_gnumdoc
        '
        Me.lce_gnumdoc.AppearanceCell.Options.UseBackColor = True
        Me.lce_gnumdoc.AppearanceCell.Options.UseTextOptions = True
        Me.lce_gnumdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_gnumdoc.Caption = "Num. avanz. lavor."
        Me.lce_gnumdoc.Enabled = False
        Me.lce_gnumdoc.FieldName = "lce_gnumdoc"
        Me.lce_gnumdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_gnumdoc.Name = "lce_gnumdoc"
        Me.lce_gnumdoc.OptionsColumn.AllowEdit = False
        Me.lce_gnumdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_gnumdoc.OptionsColumn.ReadOnly = True
        Me.lce_gnumdoc.OptionsFilter.AllowFilter = False
        '
        'lce_grigaa
        '
        Me.lce_grigaa.AppearanceCell.Options.UseBackColor = True
        Me.lce_grigaa.AppearanceCell.Options.UseTextOptions = True
        Me.lce_grigaa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_grigaa.Caption = "Riga avanz. lavor."
        Me.lce_grigaa.Enabled = False
        Me.lce_grigaa.FieldName = "lce_grigaa"
        Me.lce_grigaa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_grigaa.Name = "lce_grigaa"
        Me.lce_grigaa.OptionsColumn.AllowEdit = False
        Me.lce_grigaa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_grigaa.OptionsColumn.ReadOnly = True
        Me.lce_grigaa.OptionsFilter.AllowFilter = False
        '
        'lce_note
        '
        Me.lce_note.AppearanceCell.Options.UseBackColor = True
        Me.lce_note.AppearanceCell.Options.UseTextOptions = True
        Me.lce_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_note.Caption = "Note"
        Me.lce_note.Enabled = True
        Me.lce_note.FieldName = "lce_note"
        Me.lce_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_note.Name = "lce_note"
        Me.lce_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_note.OptionsFilter.AllowFilter = False
        '
        'lce_valorev
        '
        Me.lce_valorev.AppearanceCell.Options.UseBackColor = True
        Me.lce_valorev.AppearanceCell.Options.UseTextOptions = True
        Me.lce_valorev.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_valorev.Caption = "COSTO TOT. in valuta"
        Me.lce_valorev.Enabled = False
        Me.lce_valorev.FieldName = "lce_valorev"
        Me.lce_valorev.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_valorev.Name = "lce_valorev"
        Me.lce_valorev.OptionsColumn.AllowEdit = False
        Me.lce_valorev.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_valorev.OptionsColumn.ReadOnly = True
        Me.lce_valorev.OptionsFilter.AllowFilter = False
        '
        'lce_codcope
        '
        Me.lce_codcope.AppearanceCell.Options.UseBackColor = True
        Me.lce_codcope.AppearanceCell.Options.UseTextOptions = True
        Me.lce_codcope.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_codcope.Caption = "Operatore"
        Me.lce_codcope.Enabled = True
        Me.lce_codcope.FieldName = "lce_codcope"
        Me.lce_codcope.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_codcope.Name = "lce_codcope"
        Me.lce_codcope.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lce_codcope.OptionsFilter.AllowFilter = False
        Me.lce_codcope.Visible = True
        Me.lce_codcope.VisibleIndex = 36
        '
        'xx_codcope
        '
        Me.xx_codcope.AppearanceCell.Options.UseBackColor = True
        Me.xx_codcope.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codcope.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codcope.Caption = "Descr. operatore"
        Me.xx_codcope.Enabled = False
        Me.xx_codcope.FieldName = "xx_codcope"
        Me.xx_codcope.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codcope.Name = "xx_codcope"
        Me.xx_codcope.OptionsColumn.AllowEdit = False
        Me.xx_codcope.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codcope.OptionsColumn.ReadOnly = True
        Me.xx_codcope.OptionsFilter.AllowFilter = False
        Me.xx_codcope.Visible = True
        Me.xx_codcope.VisibleIndex = 37
        '
        'xx_tempatteum
        '
        Me.xx_tempatteum.AppearanceCell.Options.UseBackColor = True
        Me.xx_tempatteum.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tempatteum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tempatteum.Caption = "Tempo u. attr. minuti"
        Me.xx_tempatteum.Enabled = True
        Me.xx_tempatteum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tempatteum.Name = "xx_tempatteum"
        Me.xx_tempatteum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tempatteum.OptionsFilter.AllowFilter = False
        '
        'xx_tempattem
        '
        Me.xx_tempattem.AppearanceCell.Options.UseBackColor = True
        Me.xx_tempattem.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tempattem.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tempattem.Caption = "Tempo attr. minuti"
        Me.xx_tempattem.Enabled = True
        Me.xx_tempattem.FieldName = "xx_tempattem"
        Me.xx_tempattem.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tempattem.Name = "xx_tempattem"
        Me.xx_tempattem.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tempattem.OptionsFilter.AllowFilter = False
        '
        'xx_tempeseum
        '
        Me.xx_tempeseum.AppearanceCell.Options.UseBackColor = True
        Me.xx_tempeseum.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tempeseum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tempeseum.Caption = "Tempo u. esec. minuti"
        Me.xx_tempeseum.Enabled = True
        Me.xx_tempeseum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tempeseum.Name = "xx_tempeseum"
        Me.xx_tempeseum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tempeseum.OptionsFilter.AllowFilter = False
        '
        'xx_tempesem
        '
        Me.xx_tempesem.AppearanceCell.Options.UseBackColor = True
        Me.xx_tempesem.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tempesem.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tempesem.Caption = "Tempo esec. minuti"
        Me.xx_tempesem.Enabled = True
        Me.xx_tempesem.FieldName = "xx_tempesem"
        Me.xx_tempesem.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tempesem.Name = "xx_tempesem"
        Me.xx_tempesem.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tempesem.OptionsFilter.AllowFilter = False
        '
        'lce_ciclo
        '
        Me.lce_ciclo.AppearanceCell.Options.UseBackColor = True
        Me.lce_ciclo.AppearanceCell.Options.UseTextOptions = True
        Me.lce_ciclo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_ciclo.Caption = "Ciclo"
        Me.lce_ciclo.Enabled = False
        Me.lce_ciclo.FieldName = "lce_ciclo"
        Me.lce_ciclo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_ciclo.Name = "lce_ciclo"
        Me.lce_ciclo.OptionsColumn.AllowEdit = False
        Me.lce_ciclo.OptionsColumn.ReadOnly = True
        Me.lce_ciclo.Visible = True
        Me.lce_ciclo.VisibleIndex = 38
        '
        'lce_cicloriga
        '
        Me.lce_cicloriga.AppearanceCell.Options.UseBackColor = True
        Me.lce_cicloriga.AppearanceCell.Options.UseTextOptions = True
        Me.lce_cicloriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_cicloriga.Caption = "Riga Ciclo"
        Me.lce_cicloriga.Enabled = False
        Me.lce_cicloriga.FieldName = "lce_cicloriga"
        Me.lce_cicloriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_cicloriga.Name = "lce_cicloriga"
        Me.lce_cicloriga.OptionsColumn.AllowEdit = False
        Me.lce_cicloriga.OptionsColumn.ReadOnly = True
        Me.lce_cicloriga.Visible = True
        Me.lce_cicloriga.VisibleIndex = 39
        '
        'lce_flrip
        '
        Me.lce_flrip.AppearanceCell.Options.UseBackColor = True
        Me.lce_flrip.AppearanceCell.Options.UseTextOptions = True
        Me.lce_flrip.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_flrip.Caption = "Costo ripartito"
        Me.lce_flrip.Enabled = True
        Me.lce_flrip.FieldName = "lce_flrip"
        Me.lce_flrip.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_flrip.Name = "lce_flrip"
        Me.lce_flrip.Visible = True
        Me.lce_flrip.VisibleIndex = 40
        '
        'lce_codmacc
        '
        Me.lce_codmacc.AppearanceCell.Options.UseBackColor = True
        Me.lce_codmacc.AppearanceCell.Options.UseTextOptions = True
        Me.lce_codmacc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lce_codmacc.Caption = "Cod. Macchina"
        Me.lce_codmacc.Enabled = False
        Me.lce_codmacc.FieldName = "lce_codmacc"
        Me.lce_codmacc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lce_codmacc.Name = "lce_codmacc"
        Me.lce_codmacc.OptionsColumn.AllowEdit = False
        Me.lce_codmacc.OptionsColumn.ReadOnly = True
        Me.lce_codmacc.Visible = True
        Me.lce_codmacc.VisibleIndex = 41
        '
        'xx_codmacc
        '
        Me.xx_codmacc.AppearanceCell.Options.UseBackColor = True
        Me.xx_codmacc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codmacc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codmacc.Caption = "Des. Macchina"
        Me.xx_codmacc.Enabled = False
        Me.xx_codmacc.FieldName = "xx_codmacc"
        Me.xx_codmacc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codmacc.Name = "xx_codmacc"
        Me.xx_codmacc.OptionsColumn.AllowEdit = False
        Me.xx_codmacc.OptionsColumn.ReadOnly = True
        Me.xx_codmacc.Visible = True
        Me.xx_codmacc.VisibleIndex = 42
        '
        'FRMVELAVC
        '
        Me.ClientSize = New System.Drawing.Size(740, 442)
        Me.Controls.Add(Me.grRighe)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMVELAVC"
        Me.Text = "LAVORAZIONI COLLEGATE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grRighe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
