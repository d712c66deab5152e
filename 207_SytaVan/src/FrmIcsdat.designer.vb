Partial Class FRMICSDAT
    Inherits FRM__CHIL

#Region "Windows Form Designer generated code "
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMICSDAT))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbApri = New SytaVan.NTSBarButtonItem
        Me.tlbRecordNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbRecordSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRecordRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbRecordCancella = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbCambioDitta = New SytaVan.NTSBarButtonItem
        Me.tlbZoomArtico = New SytaVan.NTSBarMenuItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.grSdat = New SytaVan.NTSGrid
        Me.grvSdat = New SytaVan.NTSGridView
        Me.ik_progr = New SytaVan.NTSGridColumn
        Me.ik_rettif = New SytaVan.NTSGridColumn
        Me.ik_conto = New SytaVan.NTSGridColumn
        Me.xx_stato = New SytaVan.NTSGridColumn
        Me.xx_pariva = New SytaVan.NTSGridColumn
        Me.ik_codnomc = New SytaVan.NTSGridColumn
        Me.ik_codntra = New SytaVan.NTSGridColumn
        Me.ik_codvalu = New SytaVan.NTSGridColumn
        Me.xx_codvalu = New SytaVan.NTSGridColumn
        Me.ik_cambio = New SytaVan.NTSGridColumn
        Me.ik_impval = New SytaVan.NTSGridColumn
        Me.ik_importo = New SytaVan.NTSGridColumn
        Me.ik_massakg = New SytaVan.NTSGridColumn
        Me.ik_massaum2 = New SytaVan.NTSGridColumn
        Me.ik_valstat = New SytaVan.NTSGridColumn
        Me.ik_codrsta = New SytaVan.NTSGridColumn
        Me.ik_codmpor = New SytaVan.NTSGridColumn
        Me.ik_paedest = New SytaVan.NTSGridColumn
        Me.ik_proorig = New SytaVan.NTSGridColumn
        Me.ik_paeprov = New SytaVan.NTSGridColumn
        Me.ik_paeorig = New SytaVan.NTSGridColumn
        Me.ik_prodest = New SytaVan.NTSGridColumn
        Me.ik_annpar = New SytaVan.NTSGridColumn
        Me.ik_alfpar = New SytaVan.NTSGridColumn
        Me.ik_numpar = New SytaVan.NTSGridColumn
        Me.ik_annoel = New SytaVan.NTSGridColumn
        Me.ik_numel = New SytaVan.NTSGridColumn
        Me.ik_sezdog = New SytaVan.NTSGridColumn
        Me.ik_annopres = New SytaVan.NTSGridColumn
        Me.ik_trimpres = New SytaVan.NTSGridColumn
        Me.ik_mesepres = New SytaVan.NTSGridColumn
        Me.ik_prog3pres = New SytaVan.NTSGridColumn
        Me.ik_solovalstat = New SytaVan.NTSGridColumn
        Me.ik_numfat = New SytaVan.NTSGridColumn
        Me.ik_alffat = New SytaVan.NTSGridColumn
        Me.ik_datfat = New SytaVan.NTSGridColumn
        Me.ik_coderog = New SytaVan.NTSGridColumn
        Me.ik_codmodi = New SytaVan.NTSGridColumn
        Me.ik_paepag = New SytaVan.NTSGridColumn
        Me.ik_annorif = New SytaVan.NTSGridColumn
        Me.ik_trimrif = New SytaVan.NTSGridColumn
        Me.ik_meserif = New SytaVan.NTSGridColumn
        Me.ik_sezdogrif = New SytaVan.NTSGridColumn
        Me.ik_protrif = New SytaVan.NTSGridColumn
        Me.ik_sez3rif = New SytaVan.NTSGridColumn
        Me.ik_pndatreg = New SytaVan.NTSGridColumn
        Me.ik_pnnumreg = New SytaVan.NTSGridColumn
        Me.ik_tmtipork = New SytaVan.NTSGridColumn
        Me.ik_tmanno = New SytaVan.NTSGridColumn
        Me.ik_tmserie = New SytaVan.NTSGridColumn
        Me.ik_tmnumdoc = New SytaVan.NTSGridColumn
        Me.tm_tiporkfat = New SytaVan.NTSGridColumn
        Me.tm_annfat = New SytaVan.NTSGridColumn
        Me.tm_alffat = New SytaVan.NTSGridColumn
        Me.tm_numfat = New SytaVan.NTSGridColumn
        Me.pnMain = New SytaVan.NTSPanel
        Me.pnGrid = New SytaVan.NTSPanel
        Me.pnBottom = New SytaVan.NTSPanel
        Me.lbXx_codnomc = New SytaVan.NTSLabel
        Me.lbXx_codntra = New SytaVan.NTSLabel
        Me.lbXx_codmpor = New SytaVan.NTSLabel
        Me.lbXx_codrsta = New SytaVan.NTSLabel
        Me.lbXx_conto = New SytaVan.NTSLabel
        Me.lbModalitaLabel = New SytaVan.NTSLabel
        Me.lbRegimeLabel = New SytaVan.NTSLabel
        Me.lbNomenclaturaLabel = New SytaVan.NTSLabel
        Me.lbClifornLabel = New SytaVan.NTSLabel
        Me.lbNaturaLabel = New SytaVan.NTSLabel
        Me.lbPeriodo = New SytaVan.NTSLabel
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grSdat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvSdat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMain.SuspendLayout()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGrid.SuspendLayout()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        '
        'frmAuto
        '
        Me.frmAuto.Appearance.BackColor = System.Drawing.SystemColors.GradientActiveCaption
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbRecordSalva, Me.tlbRecordCancella, Me.tlbRecordRipristina, Me.tlbRecordNuovo, Me.tlbApri, Me.tlbGuida, Me.tlbEsci, Me.tlbZoom, Me.tlbStrumenti, Me.tlbCambioDitta, Me.tlbZoomArtico})
        Me.NtsBarManager1.MaxItemId = 18
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordNuovo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        'tlbApri
        '
        Me.tlbApri.Caption = "Apri"
        Me.tlbApri.Glyph = CType(resources.GetObject("tlbApri.Glyph"), System.Drawing.Image)
        Me.tlbApri.Id = 5
        Me.tlbApri.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
        Me.tlbApri.Name = "tlbApri"
        Me.tlbApri.Visible = True
        '
        'tlbRecordNuovo
        '
        Me.tlbRecordNuovo.Caption = "Nuovo"
        Me.tlbRecordNuovo.Glyph = CType(resources.GetObject("tlbRecordNuovo.Glyph"), System.Drawing.Image)
        Me.tlbRecordNuovo.Id = 4
        Me.tlbRecordNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys))
        Me.tlbRecordNuovo.Name = "tlbRecordNuovo"
        Me.tlbRecordNuovo.Visible = True
        '
        'tlbRecordSalva
        '
        Me.tlbRecordSalva.Caption = "Salva"
        Me.tlbRecordSalva.Glyph = CType(resources.GetObject("tlbRecordSalva.Glyph"), System.Drawing.Image)
        Me.tlbRecordSalva.Id = 1
        Me.tlbRecordSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys))
        Me.tlbRecordSalva.Name = "tlbRecordSalva"
        Me.tlbRecordSalva.Visible = True
        '
        'tlbRecordRipristina
        '
        Me.tlbRecordRipristina.Caption = "Ripristina"
        Me.tlbRecordRipristina.Glyph = CType(resources.GetObject("tlbRecordRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRecordRipristina.Id = 2
        Me.tlbRecordRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys))
        Me.tlbRecordRipristina.Name = "tlbRecordRipristina"
        Me.tlbRecordRipristina.Visible = True
        '
        'tlbRecordCancella
        '
        Me.tlbRecordCancella.Caption = "Cancella"
        Me.tlbRecordCancella.Glyph = CType(resources.GetObject("tlbRecordCancella.Glyph"), System.Drawing.Image)
        Me.tlbRecordCancella.Id = 3
        Me.tlbRecordCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys))
        Me.tlbRecordCancella.Name = "tlbRecordCancella"
        Me.tlbRecordCancella.Visible = True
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
        Me.tlbStrumenti.Id = 15
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCambioDitta), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoomArtico)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbCambioDitta
        '
        Me.tlbCambioDitta.Caption = "Cambio ditta"
        Me.tlbCambioDitta.Id = 16
        Me.tlbCambioDitta.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys))
        Me.tlbCambioDitta.Name = "tlbCambioDitta"
        Me.tlbCambioDitta.Visible = True
        '
        'tlbZoomArtico
        '
        Me.tlbZoomArtico.Caption = "Selez. cod. nom. combinata da articolo"
        Me.tlbZoomArtico.Id = 17
        Me.tlbZoomArtico.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys))
        Me.tlbZoomArtico.Name = "tlbZoomArtico"
        Me.tlbZoomArtico.NTSIsCheckBox = False
        Me.tlbZoomArtico.Visible = True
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
        'grSdat
        '
        Me.grSdat.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grSdat.EmbeddedNavigator
        '
        Me.grSdat.EmbeddedNavigator.Name = ""
        Me.grSdat.Location = New System.Drawing.Point(0, 0)
        Me.grSdat.MainView = Me.grvSdat
        Me.grSdat.Name = "grSdat"
        Me.grSdat.Size = New System.Drawing.Size(648, 281)
        Me.grSdat.TabIndex = 5
        Me.grSdat.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvSdat})
        '
        'grvSdat
        '
        Me.grvSdat.ActiveFilterEnabled = False
        Me.grvSdat.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ik_progr, Me.ik_rettif, Me.ik_conto, Me.xx_stato, Me.xx_pariva, Me.ik_codnomc, Me.ik_codntra, Me.ik_codvalu, Me.xx_codvalu, Me.ik_cambio, Me.ik_impval, Me.ik_importo, Me.ik_massakg, Me.ik_massaum2, Me.ik_valstat, Me.ik_codrsta, Me.ik_codmpor, Me.ik_paedest, Me.ik_proorig, Me.ik_paeprov, Me.ik_paeorig, Me.ik_prodest, Me.ik_annpar, Me.ik_alfpar, Me.ik_numpar, Me.ik_annoel, Me.ik_numel, Me.ik_sezdog, Me.ik_annopres, Me.ik_trimpres, Me.ik_mesepres, Me.ik_prog3pres, Me.ik_solovalstat, Me.ik_numfat, Me.ik_alffat, Me.ik_datfat, Me.ik_coderog, Me.ik_codmodi, Me.ik_paepag, Me.ik_annorif, Me.ik_trimrif, Me.ik_meserif, Me.ik_sezdogrif, Me.ik_protrif, Me.ik_sez3rif, Me.ik_pndatreg, Me.ik_pnnumreg, Me.ik_tmtipork, Me.ik_tmanno, Me.ik_tmserie, Me.ik_tmnumdoc, Me.tm_tiporkfat, Me.tm_annfat, Me.tm_alffat, Me.tm_numfat})
        Me.grvSdat.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvSdat.Enabled = True
        Me.grvSdat.GridControl = Me.grSdat
        Me.grvSdat.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvSdat.Name = "grvSdat"
        Me.grvSdat.NTSAllowDelete = True
        Me.grvSdat.NTSAllowInsert = True
        Me.grvSdat.NTSAllowUpdate = True
        Me.grvSdat.NTSMenuContext = Nothing
        Me.grvSdat.OptionsCustomization.AllowRowSizing = True
        Me.grvSdat.OptionsFilter.AllowFilterEditor = False
        Me.grvSdat.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvSdat.OptionsNavigation.UseTabKey = False
        Me.grvSdat.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvSdat.OptionsView.ColumnAutoWidth = False
        Me.grvSdat.OptionsView.EnableAppearanceEvenRow = True
        Me.grvSdat.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvSdat.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvSdat.OptionsView.ShowGroupPanel = False
        Me.grvSdat.RowHeight = 16
        '
        'ik_progr
        '
        Me.ik_progr.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.ik_progr.AppearanceCell.Options.UseBackColor = True
        Me.ik_progr.AppearanceCell.Options.UseTextOptions = True
        Me.ik_progr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_progr.Caption = "Progr"
        Me.ik_progr.Enabled = False
        Me.ik_progr.FieldName = "ik_progr"
        Me.ik_progr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_progr.Name = "ik_progr"
        Me.ik_progr.NTSRepositoryComboBox = Nothing
        Me.ik_progr.NTSRepositoryItemCheck = Nothing
        Me.ik_progr.NTSRepositoryItemMemo = Nothing
        Me.ik_progr.NTSRepositoryItemText = Nothing
        Me.ik_progr.OptionsColumn.AllowEdit = False
        Me.ik_progr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_progr.OptionsColumn.ReadOnly = True
        Me.ik_progr.OptionsFilter.AllowFilter = False
        Me.ik_progr.Visible = True
        Me.ik_progr.VisibleIndex = 0
        Me.ik_progr.Width = 70
        '
        'ik_rettif
        '
        Me.ik_rettif.AppearanceCell.Options.UseBackColor = True
        Me.ik_rettif.AppearanceCell.Options.UseTextOptions = True
        Me.ik_rettif.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_rettif.Caption = "Rettifica"
        Me.ik_rettif.Enabled = True
        Me.ik_rettif.FieldName = "ik_rettif"
        Me.ik_rettif.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_rettif.Name = "ik_rettif"
        Me.ik_rettif.NTSRepositoryComboBox = Nothing
        Me.ik_rettif.NTSRepositoryItemCheck = Nothing
        Me.ik_rettif.NTSRepositoryItemMemo = Nothing
        Me.ik_rettif.NTSRepositoryItemText = Nothing
        Me.ik_rettif.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_rettif.OptionsFilter.AllowFilter = False
        Me.ik_rettif.Visible = True
        Me.ik_rettif.VisibleIndex = 1
        '
        'ik_conto
        '
        Me.ik_conto.AppearanceCell.Options.UseBackColor = True
        Me.ik_conto.AppearanceCell.Options.UseTextOptions = True
        Me.ik_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_conto.Caption = "Cli/Forn"
        Me.ik_conto.Enabled = True
        Me.ik_conto.FieldName = "ik_conto"
        Me.ik_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_conto.Name = "ik_conto"
        Me.ik_conto.NTSRepositoryComboBox = Nothing
        Me.ik_conto.NTSRepositoryItemCheck = Nothing
        Me.ik_conto.NTSRepositoryItemMemo = Nothing
        Me.ik_conto.NTSRepositoryItemText = Nothing
        Me.ik_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_conto.OptionsFilter.AllowFilter = False
        Me.ik_conto.Visible = True
        Me.ik_conto.VisibleIndex = 2
        Me.ik_conto.Width = 70
        '
        'xx_stato
        '
        Me.xx_stato.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.xx_stato.AppearanceCell.Options.UseBackColor = True
        Me.xx_stato.AppearanceCell.Options.UseTextOptions = True
        Me.xx_stato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_stato.Caption = "Stato"
        Me.xx_stato.Enabled = False
        Me.xx_stato.FieldName = "xx_stato"
        Me.xx_stato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_stato.Name = "xx_stato"
        Me.xx_stato.NTSRepositoryComboBox = Nothing
        Me.xx_stato.NTSRepositoryItemCheck = Nothing
        Me.xx_stato.NTSRepositoryItemMemo = Nothing
        Me.xx_stato.NTSRepositoryItemText = Nothing
        Me.xx_stato.OptionsColumn.AllowEdit = False
        Me.xx_stato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_stato.OptionsColumn.ReadOnly = True
        Me.xx_stato.OptionsFilter.AllowFilter = False
        Me.xx_stato.Visible = True
        Me.xx_stato.VisibleIndex = 3
        Me.xx_stato.Width = 70
        '
        'xx_pariva
        '
        Me.xx_pariva.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.xx_pariva.AppearanceCell.Options.UseBackColor = True
        Me.xx_pariva.AppearanceCell.Options.UseTextOptions = True
        Me.xx_pariva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_pariva.Caption = "Codice IVA"
        Me.xx_pariva.Enabled = False
        Me.xx_pariva.FieldName = "xx_pariva"
        Me.xx_pariva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_pariva.Name = "xx_pariva"
        Me.xx_pariva.NTSRepositoryComboBox = Nothing
        Me.xx_pariva.NTSRepositoryItemCheck = Nothing
        Me.xx_pariva.NTSRepositoryItemMemo = Nothing
        Me.xx_pariva.NTSRepositoryItemText = Nothing
        Me.xx_pariva.OptionsColumn.AllowEdit = False
        Me.xx_pariva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_pariva.OptionsColumn.ReadOnly = True
        Me.xx_pariva.OptionsFilter.AllowFilter = False
        Me.xx_pariva.Visible = True
        Me.xx_pariva.VisibleIndex = 4
        Me.xx_pariva.Width = 70
        '
        'ik_codnomc
        '
        Me.ik_codnomc.AppearanceCell.Options.UseBackColor = True
        Me.ik_codnomc.AppearanceCell.Options.UseTextOptions = True
        Me.ik_codnomc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_codnomc.Caption = "Cod. nom. comb."
        Me.ik_codnomc.Enabled = True
        Me.ik_codnomc.FieldName = "ik_codnomc"
        Me.ik_codnomc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_codnomc.Name = "ik_codnomc"
        Me.ik_codnomc.NTSRepositoryComboBox = Nothing
        Me.ik_codnomc.NTSRepositoryItemCheck = Nothing
        Me.ik_codnomc.NTSRepositoryItemMemo = Nothing
        Me.ik_codnomc.NTSRepositoryItemText = Nothing
        Me.ik_codnomc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_codnomc.OptionsFilter.AllowFilter = False
        Me.ik_codnomc.Visible = True
        Me.ik_codnomc.VisibleIndex = 5
        Me.ik_codnomc.Width = 70
        '
        'ik_codntra
        '
        Me.ik_codntra.AppearanceCell.Options.UseBackColor = True
        Me.ik_codntra.AppearanceCell.Options.UseTextOptions = True
        Me.ik_codntra.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_codntra.Caption = "Natura transaz."
        Me.ik_codntra.Enabled = True
        Me.ik_codntra.FieldName = "ik_codntra"
        Me.ik_codntra.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_codntra.Name = "ik_codntra"
        Me.ik_codntra.NTSRepositoryComboBox = Nothing
        Me.ik_codntra.NTSRepositoryItemCheck = Nothing
        Me.ik_codntra.NTSRepositoryItemMemo = Nothing
        Me.ik_codntra.NTSRepositoryItemText = Nothing
        Me.ik_codntra.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_codntra.OptionsFilter.AllowFilter = False
        Me.ik_codntra.Visible = True
        Me.ik_codntra.VisibleIndex = 6
        Me.ik_codntra.Width = 70
        '
        'ik_codvalu
        '
        Me.ik_codvalu.AppearanceCell.Options.UseBackColor = True
        Me.ik_codvalu.AppearanceCell.Options.UseTextOptions = True
        Me.ik_codvalu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_codvalu.Caption = "Valuta"
        Me.ik_codvalu.Enabled = True
        Me.ik_codvalu.FieldName = "ik_codvalu"
        Me.ik_codvalu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_codvalu.Name = "ik_codvalu"
        Me.ik_codvalu.NTSRepositoryComboBox = Nothing
        Me.ik_codvalu.NTSRepositoryItemCheck = Nothing
        Me.ik_codvalu.NTSRepositoryItemMemo = Nothing
        Me.ik_codvalu.NTSRepositoryItemText = Nothing
        Me.ik_codvalu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_codvalu.OptionsFilter.AllowFilter = False
        Me.ik_codvalu.Visible = True
        Me.ik_codvalu.VisibleIndex = 7
        Me.ik_codvalu.Width = 70
        '
        'xx_codvalu
        '
        Me.xx_codvalu.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.xx_codvalu.AppearanceCell.Options.UseBackColor = True
        Me.xx_codvalu.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codvalu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codvalu.Caption = "Descr. valuta"
        Me.xx_codvalu.Enabled = False
        Me.xx_codvalu.FieldName = "xx_codvalu"
        Me.xx_codvalu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codvalu.Name = "xx_codvalu"
        Me.xx_codvalu.NTSRepositoryComboBox = Nothing
        Me.xx_codvalu.NTSRepositoryItemCheck = Nothing
        Me.xx_codvalu.NTSRepositoryItemMemo = Nothing
        Me.xx_codvalu.NTSRepositoryItemText = Nothing
        Me.xx_codvalu.OptionsColumn.AllowEdit = False
        Me.xx_codvalu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codvalu.OptionsColumn.ReadOnly = True
        Me.xx_codvalu.OptionsFilter.AllowFilter = False
        Me.xx_codvalu.Visible = True
        Me.xx_codvalu.VisibleIndex = 8
        Me.xx_codvalu.Width = 70
        '
        'ik_cambio
        '
        Me.ik_cambio.AppearanceCell.Options.UseBackColor = True
        Me.ik_cambio.AppearanceCell.Options.UseTextOptions = True
        Me.ik_cambio.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_cambio.Caption = "Cambio"
        Me.ik_cambio.Enabled = True
        Me.ik_cambio.FieldName = "ik_cambio"
        Me.ik_cambio.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_cambio.Name = "ik_cambio"
        Me.ik_cambio.NTSRepositoryComboBox = Nothing
        Me.ik_cambio.NTSRepositoryItemCheck = Nothing
        Me.ik_cambio.NTSRepositoryItemMemo = Nothing
        Me.ik_cambio.NTSRepositoryItemText = Nothing
        Me.ik_cambio.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_cambio.OptionsFilter.AllowFilter = False
        Me.ik_cambio.Visible = True
        Me.ik_cambio.VisibleIndex = 9
        Me.ik_cambio.Width = 70
        '
        'ik_impval
        '
        Me.ik_impval.AppearanceCell.Options.UseBackColor = True
        Me.ik_impval.AppearanceCell.Options.UseTextOptions = True
        Me.ik_impval.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_impval.Caption = "Imp. valuta"
        Me.ik_impval.Enabled = True
        Me.ik_impval.FieldName = "ik_impval"
        Me.ik_impval.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_impval.Name = "ik_impval"
        Me.ik_impval.NTSRepositoryComboBox = Nothing
        Me.ik_impval.NTSRepositoryItemCheck = Nothing
        Me.ik_impval.NTSRepositoryItemMemo = Nothing
        Me.ik_impval.NTSRepositoryItemText = Nothing
        Me.ik_impval.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_impval.OptionsFilter.AllowFilter = False
        Me.ik_impval.Visible = True
        Me.ik_impval.VisibleIndex = 10
        Me.ik_impval.Width = 70
        '
        'ik_importo
        '
        Me.ik_importo.AppearanceCell.Options.UseBackColor = True
        Me.ik_importo.AppearanceCell.Options.UseTextOptions = True
        Me.ik_importo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_importo.Caption = "Importo"
        Me.ik_importo.Enabled = True
        Me.ik_importo.FieldName = "ik_importo"
        Me.ik_importo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_importo.Name = "ik_importo"
        Me.ik_importo.NTSRepositoryComboBox = Nothing
        Me.ik_importo.NTSRepositoryItemCheck = Nothing
        Me.ik_importo.NTSRepositoryItemMemo = Nothing
        Me.ik_importo.NTSRepositoryItemText = Nothing
        Me.ik_importo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_importo.OptionsFilter.AllowFilter = False
        Me.ik_importo.Visible = True
        Me.ik_importo.VisibleIndex = 11
        Me.ik_importo.Width = 70
        '
        'ik_massakg
        '
        Me.ik_massakg.AppearanceCell.Options.UseBackColor = True
        Me.ik_massakg.AppearanceCell.Options.UseTextOptions = True
        Me.ik_massakg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_massakg.Caption = "Massa netta"
        Me.ik_massakg.Enabled = True
        Me.ik_massakg.FieldName = "ik_massakg"
        Me.ik_massakg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_massakg.Name = "ik_massakg"
        Me.ik_massakg.NTSRepositoryComboBox = Nothing
        Me.ik_massakg.NTSRepositoryItemCheck = Nothing
        Me.ik_massakg.NTSRepositoryItemMemo = Nothing
        Me.ik_massakg.NTSRepositoryItemText = Nothing
        Me.ik_massakg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_massakg.OptionsFilter.AllowFilter = False
        Me.ik_massakg.Visible = True
        Me.ik_massakg.VisibleIndex = 12
        Me.ik_massakg.Width = 70
        '
        'ik_massaum2
        '
        Me.ik_massaum2.AppearanceCell.Options.UseBackColor = True
        Me.ik_massaum2.AppearanceCell.Options.UseTextOptions = True
        Me.ik_massaum2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_massaum2.Caption = "Unita suppl."
        Me.ik_massaum2.Enabled = True
        Me.ik_massaum2.FieldName = "ik_massaum2"
        Me.ik_massaum2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_massaum2.Name = "ik_massaum2"
        Me.ik_massaum2.NTSRepositoryComboBox = Nothing
        Me.ik_massaum2.NTSRepositoryItemCheck = Nothing
        Me.ik_massaum2.NTSRepositoryItemMemo = Nothing
        Me.ik_massaum2.NTSRepositoryItemText = Nothing
        Me.ik_massaum2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_massaum2.OptionsFilter.AllowFilter = False
        Me.ik_massaum2.Visible = True
        Me.ik_massaum2.VisibleIndex = 13
        Me.ik_massaum2.Width = 70
        '
        'ik_valstat
        '
        Me.ik_valstat.AppearanceCell.Options.UseBackColor = True
        Me.ik_valstat.AppearanceCell.Options.UseTextOptions = True
        Me.ik_valstat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_valstat.Caption = "Valore stat."
        Me.ik_valstat.Enabled = True
        Me.ik_valstat.FieldName = "ik_valstat"
        Me.ik_valstat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_valstat.Name = "ik_valstat"
        Me.ik_valstat.NTSRepositoryComboBox = Nothing
        Me.ik_valstat.NTSRepositoryItemCheck = Nothing
        Me.ik_valstat.NTSRepositoryItemMemo = Nothing
        Me.ik_valstat.NTSRepositoryItemText = Nothing
        Me.ik_valstat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_valstat.OptionsFilter.AllowFilter = False
        Me.ik_valstat.Visible = True
        Me.ik_valstat.VisibleIndex = 14
        Me.ik_valstat.Width = 70
        '
        'ik_codrsta
        '
        Me.ik_codrsta.AppearanceCell.Options.UseBackColor = True
        Me.ik_codrsta.AppearanceCell.Options.UseTextOptions = True
        Me.ik_codrsta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_codrsta.Caption = "Regime stat."
        Me.ik_codrsta.Enabled = True
        Me.ik_codrsta.FieldName = "ik_codrsta"
        Me.ik_codrsta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_codrsta.Name = "ik_codrsta"
        Me.ik_codrsta.NTSRepositoryComboBox = Nothing
        Me.ik_codrsta.NTSRepositoryItemCheck = Nothing
        Me.ik_codrsta.NTSRepositoryItemMemo = Nothing
        Me.ik_codrsta.NTSRepositoryItemText = Nothing
        Me.ik_codrsta.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_codrsta.OptionsFilter.AllowFilter = False
        Me.ik_codrsta.Visible = True
        Me.ik_codrsta.VisibleIndex = 15
        Me.ik_codrsta.Width = 70
        '
        'ik_codmpor
        '
        Me.ik_codmpor.AppearanceCell.Options.UseBackColor = True
        Me.ik_codmpor.AppearanceCell.Options.UseTextOptions = True
        Me.ik_codmpor.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_codmpor.Caption = "Mod. trasp."
        Me.ik_codmpor.Enabled = True
        Me.ik_codmpor.FieldName = "ik_codmpor"
        Me.ik_codmpor.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_codmpor.Name = "ik_codmpor"
        Me.ik_codmpor.NTSRepositoryComboBox = Nothing
        Me.ik_codmpor.NTSRepositoryItemCheck = Nothing
        Me.ik_codmpor.NTSRepositoryItemMemo = Nothing
        Me.ik_codmpor.NTSRepositoryItemText = Nothing
        Me.ik_codmpor.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_codmpor.OptionsFilter.AllowFilter = False
        Me.ik_codmpor.Visible = True
        Me.ik_codmpor.VisibleIndex = 16
        Me.ik_codmpor.Width = 70
        '
        'ik_paedest
        '
        Me.ik_paedest.AppearanceCell.Options.UseBackColor = True
        Me.ik_paedest.AppearanceCell.Options.UseTextOptions = True
        Me.ik_paedest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_paedest.Caption = "Paese destin."
        Me.ik_paedest.Enabled = True
        Me.ik_paedest.FieldName = "ik_paedest"
        Me.ik_paedest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_paedest.Name = "ik_paedest"
        Me.ik_paedest.NTSRepositoryComboBox = Nothing
        Me.ik_paedest.NTSRepositoryItemCheck = Nothing
        Me.ik_paedest.NTSRepositoryItemMemo = Nothing
        Me.ik_paedest.NTSRepositoryItemText = Nothing
        Me.ik_paedest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_paedest.OptionsFilter.AllowFilter = False
        Me.ik_paedest.Visible = True
        Me.ik_paedest.VisibleIndex = 17
        Me.ik_paedest.Width = 70
        '
        'ik_proorig
        '
        Me.ik_proorig.AppearanceCell.Options.UseBackColor = True
        Me.ik_proorig.AppearanceCell.Options.UseTextOptions = True
        Me.ik_proorig.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_proorig.Caption = "Prov.orig."
        Me.ik_proorig.Enabled = True
        Me.ik_proorig.FieldName = "ik_proorig"
        Me.ik_proorig.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_proorig.Name = "ik_proorig"
        Me.ik_proorig.NTSRepositoryComboBox = Nothing
        Me.ik_proorig.NTSRepositoryItemCheck = Nothing
        Me.ik_proorig.NTSRepositoryItemMemo = Nothing
        Me.ik_proorig.NTSRepositoryItemText = Nothing
        Me.ik_proorig.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_proorig.OptionsFilter.AllowFilter = False
        Me.ik_proorig.Visible = True
        Me.ik_proorig.VisibleIndex = 18
        Me.ik_proorig.Width = 70
        '
        'ik_paeprov
        '
        Me.ik_paeprov.AppearanceCell.Options.UseBackColor = True
        Me.ik_paeprov.AppearanceCell.Options.UseTextOptions = True
        Me.ik_paeprov.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_paeprov.Caption = "Paese proven."
        Me.ik_paeprov.Enabled = True
        Me.ik_paeprov.FieldName = "ik_paeprov"
        Me.ik_paeprov.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_paeprov.Name = "ik_paeprov"
        Me.ik_paeprov.NTSRepositoryComboBox = Nothing
        Me.ik_paeprov.NTSRepositoryItemCheck = Nothing
        Me.ik_paeprov.NTSRepositoryItemMemo = Nothing
        Me.ik_paeprov.NTSRepositoryItemText = Nothing
        Me.ik_paeprov.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_paeprov.OptionsFilter.AllowFilter = False
        Me.ik_paeprov.Visible = True
        Me.ik_paeprov.VisibleIndex = 19
        Me.ik_paeprov.Width = 70
        '
        'ik_paeorig
        '
        Me.ik_paeorig.AppearanceCell.Options.UseBackColor = True
        Me.ik_paeorig.AppearanceCell.Options.UseTextOptions = True
        Me.ik_paeorig.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_paeorig.Caption = "Paese origine"
        Me.ik_paeorig.Enabled = True
        Me.ik_paeorig.FieldName = "ik_paeorig"
        Me.ik_paeorig.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_paeorig.Name = "ik_paeorig"
        Me.ik_paeorig.NTSRepositoryComboBox = Nothing
        Me.ik_paeorig.NTSRepositoryItemCheck = Nothing
        Me.ik_paeorig.NTSRepositoryItemMemo = Nothing
        Me.ik_paeorig.NTSRepositoryItemText = Nothing
        Me.ik_paeorig.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_paeorig.OptionsFilter.AllowFilter = False
        Me.ik_paeorig.Visible = True
        Me.ik_paeorig.VisibleIndex = 20
        Me.ik_paeorig.Width = 70
        '
        'ik_prodest
        '
        Me.ik_prodest.AppearanceCell.Options.UseBackColor = True
        Me.ik_prodest.AppearanceCell.Options.UseTextOptions = True
        Me.ik_prodest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_prodest.Caption = "Prov. destin."
        Me.ik_prodest.Enabled = True
        Me.ik_prodest.FieldName = "ik_prodest"
        Me.ik_prodest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_prodest.Name = "ik_prodest"
        Me.ik_prodest.NTSRepositoryComboBox = Nothing
        Me.ik_prodest.NTSRepositoryItemCheck = Nothing
        Me.ik_prodest.NTSRepositoryItemMemo = Nothing
        Me.ik_prodest.NTSRepositoryItemText = Nothing
        Me.ik_prodest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_prodest.OptionsFilter.AllowFilter = False
        Me.ik_prodest.Visible = True
        Me.ik_prodest.VisibleIndex = 21
        Me.ik_prodest.Width = 70
        '
        'ik_annpar
        '
        Me.ik_annpar.AppearanceCell.Options.UseBackColor = True
        Me.ik_annpar.AppearanceCell.Options.UseTextOptions = True
        Me.ik_annpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_annpar.Caption = "Anno doc."
        Me.ik_annpar.Enabled = True
        Me.ik_annpar.FieldName = "ik_annpar"
        Me.ik_annpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_annpar.Name = "ik_annpar"
        Me.ik_annpar.NTSRepositoryComboBox = Nothing
        Me.ik_annpar.NTSRepositoryItemCheck = Nothing
        Me.ik_annpar.NTSRepositoryItemMemo = Nothing
        Me.ik_annpar.NTSRepositoryItemText = Nothing
        Me.ik_annpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_annpar.OptionsFilter.AllowFilter = False
        Me.ik_annpar.Visible = True
        Me.ik_annpar.VisibleIndex = 22
        Me.ik_annpar.Width = 70
        '
        'ik_alfpar
        '
        Me.ik_alfpar.AppearanceCell.Options.UseBackColor = True
        Me.ik_alfpar.AppearanceCell.Options.UseTextOptions = True
        Me.ik_alfpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_alfpar.Caption = "Serie doc"
        Me.ik_alfpar.Enabled = True
        Me.ik_alfpar.FieldName = "ik_alfpar"
        Me.ik_alfpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_alfpar.Name = "ik_alfpar"
        Me.ik_alfpar.NTSRepositoryComboBox = Nothing
        Me.ik_alfpar.NTSRepositoryItemCheck = Nothing
        Me.ik_alfpar.NTSRepositoryItemMemo = Nothing
        Me.ik_alfpar.NTSRepositoryItemText = Nothing
        Me.ik_alfpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_alfpar.OptionsFilter.AllowFilter = False
        Me.ik_alfpar.Visible = True
        Me.ik_alfpar.VisibleIndex = 23
        Me.ik_alfpar.Width = 70
        '
        'ik_numpar
        '
        Me.ik_numpar.AppearanceCell.Options.UseBackColor = True
        Me.ik_numpar.AppearanceCell.Options.UseTextOptions = True
        Me.ik_numpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_numpar.Caption = "Numero doc"
        Me.ik_numpar.Enabled = True
        Me.ik_numpar.FieldName = "ik_numpar"
        Me.ik_numpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_numpar.Name = "ik_numpar"
        Me.ik_numpar.NTSRepositoryComboBox = Nothing
        Me.ik_numpar.NTSRepositoryItemCheck = Nothing
        Me.ik_numpar.NTSRepositoryItemMemo = Nothing
        Me.ik_numpar.NTSRepositoryItemText = Nothing
        Me.ik_numpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_numpar.OptionsFilter.AllowFilter = False
        Me.ik_numpar.Visible = True
        Me.ik_numpar.VisibleIndex = 24
        Me.ik_numpar.Width = 70
        '
        'ik_annoel
        '
        Me.ik_annoel.AppearanceCell.Options.UseBackColor = True
        Me.ik_annoel.AppearanceCell.Options.UseTextOptions = True
        Me.ik_annoel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_annoel.Caption = "Anno elenco pres."
        Me.ik_annoel.Enabled = False
        Me.ik_annoel.FieldName = "ik_annoel"
        Me.ik_annoel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_annoel.Name = "ik_annoel"
        Me.ik_annoel.NTSRepositoryComboBox = Nothing
        Me.ik_annoel.NTSRepositoryItemCheck = Nothing
        Me.ik_annoel.NTSRepositoryItemMemo = Nothing
        Me.ik_annoel.NTSRepositoryItemText = Nothing
        Me.ik_annoel.OptionsColumn.AllowEdit = False
        Me.ik_annoel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_annoel.OptionsColumn.ReadOnly = True
        Me.ik_annoel.OptionsFilter.AllowFilter = False
        Me.ik_annoel.Visible = True
        Me.ik_annoel.VisibleIndex = 25
        Me.ik_annoel.Width = 70
        '
        'ik_numel
        '
        Me.ik_numel.AppearanceCell.Options.UseBackColor = True
        Me.ik_numel.AppearanceCell.Options.UseTextOptions = True
        Me.ik_numel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_numel.Caption = "Num. elenco pres."
        Me.ik_numel.Enabled = False
        Me.ik_numel.FieldName = "ik_numel"
        Me.ik_numel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_numel.Name = "ik_numel"
        Me.ik_numel.NTSRepositoryComboBox = Nothing
        Me.ik_numel.NTSRepositoryItemCheck = Nothing
        Me.ik_numel.NTSRepositoryItemMemo = Nothing
        Me.ik_numel.NTSRepositoryItemText = Nothing
        Me.ik_numel.OptionsColumn.AllowEdit = False
        Me.ik_numel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_numel.OptionsColumn.ReadOnly = True
        Me.ik_numel.OptionsFilter.AllowFilter = False
        Me.ik_numel.Visible = True
        Me.ik_numel.VisibleIndex = 26
        Me.ik_numel.Width = 70
        '
        'ik_sezdog
        '
        Me.ik_sezdog.AppearanceCell.Options.UseBackColor = True
        Me.ik_sezdog.AppearanceCell.Options.UseTextOptions = True
        Me.ik_sezdog.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_sezdog.Caption = "Sez.dog. pres."
        Me.ik_sezdog.Enabled = False
        Me.ik_sezdog.FieldName = "ik_sezdog"
        Me.ik_sezdog.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_sezdog.Name = "ik_sezdog"
        Me.ik_sezdog.NTSRepositoryComboBox = Nothing
        Me.ik_sezdog.NTSRepositoryItemCheck = Nothing
        Me.ik_sezdog.NTSRepositoryItemMemo = Nothing
        Me.ik_sezdog.NTSRepositoryItemText = Nothing
        Me.ik_sezdog.OptionsColumn.AllowEdit = False
        Me.ik_sezdog.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_sezdog.OptionsColumn.ReadOnly = True
        Me.ik_sezdog.OptionsFilter.AllowFilter = False
        '
        'ik_annopres
        '
        Me.ik_annopres.AppearanceCell.Options.UseBackColor = True
        Me.ik_annopres.AppearanceCell.Options.UseTextOptions = True
        Me.ik_annopres.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_annopres.Caption = "Anno pres"
        Me.ik_annopres.Enabled = False
        Me.ik_annopres.FieldName = "ik_annopres"
        Me.ik_annopres.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_annopres.Name = "ik_annopres"
        Me.ik_annopres.NTSRepositoryComboBox = Nothing
        Me.ik_annopres.NTSRepositoryItemCheck = Nothing
        Me.ik_annopres.NTSRepositoryItemMemo = Nothing
        Me.ik_annopres.NTSRepositoryItemText = Nothing
        Me.ik_annopres.OptionsColumn.AllowEdit = False
        Me.ik_annopres.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_annopres.OptionsColumn.ReadOnly = True
        Me.ik_annopres.OptionsFilter.AllowFilter = False
        Me.ik_annopres.Width = 70
        '
        'ik_trimpres
        '
        Me.ik_trimpres.AppearanceCell.Options.UseBackColor = True
        Me.ik_trimpres.AppearanceCell.Options.UseTextOptions = True
        Me.ik_trimpres.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_trimpres.Caption = "Trim. pres"
        Me.ik_trimpres.Enabled = False
        Me.ik_trimpres.FieldName = "ik_trimpres"
        Me.ik_trimpres.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_trimpres.Name = "ik_trimpres"
        Me.ik_trimpres.NTSRepositoryComboBox = Nothing
        Me.ik_trimpres.NTSRepositoryItemCheck = Nothing
        Me.ik_trimpres.NTSRepositoryItemMemo = Nothing
        Me.ik_trimpres.NTSRepositoryItemText = Nothing
        Me.ik_trimpres.OptionsColumn.AllowEdit = False
        Me.ik_trimpres.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_trimpres.OptionsColumn.ReadOnly = True
        Me.ik_trimpres.OptionsFilter.AllowFilter = False
        Me.ik_trimpres.Width = 70
        '
        'ik_mesepres
        '
        Me.ik_mesepres.AppearanceCell.Options.UseBackColor = True
        Me.ik_mesepres.AppearanceCell.Options.UseTextOptions = True
        Me.ik_mesepres.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_mesepres.Caption = "Mese pres"
        Me.ik_mesepres.Enabled = False
        Me.ik_mesepres.FieldName = "ik_mesepres"
        Me.ik_mesepres.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_mesepres.Name = "ik_mesepres"
        Me.ik_mesepres.NTSRepositoryComboBox = Nothing
        Me.ik_mesepres.NTSRepositoryItemCheck = Nothing
        Me.ik_mesepres.NTSRepositoryItemMemo = Nothing
        Me.ik_mesepres.NTSRepositoryItemText = Nothing
        Me.ik_mesepres.OptionsColumn.AllowEdit = False
        Me.ik_mesepres.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_mesepres.OptionsColumn.ReadOnly = True
        Me.ik_mesepres.OptionsFilter.AllowFilter = False
        Me.ik_mesepres.Width = 70
        '
        'ik_prog3pres
        '
        Me.ik_prog3pres.AppearanceCell.Options.UseBackColor = True
        Me.ik_prog3pres.AppearanceCell.Options.UseTextOptions = True
        Me.ik_prog3pres.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_prog3pres.Caption = "Prg.sez.3 pres"
        Me.ik_prog3pres.Enabled = False
        Me.ik_prog3pres.FieldName = "ik_prog3pres"
        Me.ik_prog3pres.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_prog3pres.Name = "ik_prog3pres"
        Me.ik_prog3pres.NTSRepositoryComboBox = Nothing
        Me.ik_prog3pres.NTSRepositoryItemCheck = Nothing
        Me.ik_prog3pres.NTSRepositoryItemMemo = Nothing
        Me.ik_prog3pres.NTSRepositoryItemText = Nothing
        Me.ik_prog3pres.OptionsColumn.AllowEdit = False
        Me.ik_prog3pres.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_prog3pres.OptionsColumn.ReadOnly = True
        Me.ik_prog3pres.OptionsFilter.AllowFilter = False
        '
        'ik_solovalstat
        '
        Me.ik_solovalstat.AppearanceCell.Options.UseBackColor = True
        Me.ik_solovalstat.AppearanceCell.Options.UseTextOptions = True
        Me.ik_solovalstat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_solovalstat.Caption = "Solo val stat."
        Me.ik_solovalstat.Enabled = False
        Me.ik_solovalstat.FieldName = "ik_solovalstat"
        Me.ik_solovalstat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_solovalstat.Name = "ik_solovalstat"
        Me.ik_solovalstat.NTSRepositoryComboBox = Nothing
        Me.ik_solovalstat.NTSRepositoryItemCheck = Nothing
        Me.ik_solovalstat.NTSRepositoryItemMemo = Nothing
        Me.ik_solovalstat.NTSRepositoryItemText = Nothing
        Me.ik_solovalstat.OptionsColumn.AllowEdit = False
        Me.ik_solovalstat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_solovalstat.OptionsColumn.ReadOnly = True
        Me.ik_solovalstat.OptionsFilter.AllowFilter = False
        Me.ik_solovalstat.Width = 70
        '
        'ik_numfat
        '
        Me.ik_numfat.AppearanceCell.Options.UseBackColor = True
        Me.ik_numfat.AppearanceCell.Options.UseTextOptions = True
        Me.ik_numfat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_numfat.Caption = "S: Num. fatt."
        Me.ik_numfat.Enabled = True
        Me.ik_numfat.FieldName = "ik_numfat"
        Me.ik_numfat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_numfat.Name = "ik_numfat"
        Me.ik_numfat.NTSRepositoryComboBox = Nothing
        Me.ik_numfat.NTSRepositoryItemCheck = Nothing
        Me.ik_numfat.NTSRepositoryItemMemo = Nothing
        Me.ik_numfat.NTSRepositoryItemText = Nothing
        Me.ik_numfat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_numfat.OptionsFilter.AllowFilter = False
        Me.ik_numfat.Visible = True
        Me.ik_numfat.VisibleIndex = 27
        '
        'ik_alffat
        '
        Me.ik_alffat.AppearanceCell.Options.UseBackColor = True
        Me.ik_alffat.AppearanceCell.Options.UseTextOptions = True
        Me.ik_alffat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_alffat.Caption = "S: Serie fatt."
        Me.ik_alffat.Enabled = True
        Me.ik_alffat.FieldName = "ik_alffat"
        Me.ik_alffat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_alffat.Name = "ik_alffat"
        Me.ik_alffat.NTSRepositoryComboBox = Nothing
        Me.ik_alffat.NTSRepositoryItemCheck = Nothing
        Me.ik_alffat.NTSRepositoryItemMemo = Nothing
        Me.ik_alffat.NTSRepositoryItemText = Nothing
        Me.ik_alffat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_alffat.OptionsFilter.AllowFilter = False
        Me.ik_alffat.Visible = True
        Me.ik_alffat.VisibleIndex = 28
        '
        'ik_datfat
        '
        Me.ik_datfat.AppearanceCell.Options.UseBackColor = True
        Me.ik_datfat.AppearanceCell.Options.UseTextOptions = True
        Me.ik_datfat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_datfat.Caption = "S: Data fatt."
        Me.ik_datfat.Enabled = True
        Me.ik_datfat.FieldName = "ik_datfat"
        Me.ik_datfat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_datfat.Name = "ik_datfat"
        Me.ik_datfat.NTSRepositoryComboBox = Nothing
        Me.ik_datfat.NTSRepositoryItemCheck = Nothing
        Me.ik_datfat.NTSRepositoryItemMemo = Nothing
        Me.ik_datfat.NTSRepositoryItemText = Nothing
        Me.ik_datfat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_datfat.OptionsFilter.AllowFilter = False
        Me.ik_datfat.Visible = True
        Me.ik_datfat.VisibleIndex = 29
        '
        'ik_coderog
        '
        Me.ik_coderog.AppearanceCell.Options.UseBackColor = True
        Me.ik_coderog.AppearanceCell.Options.UseTextOptions = True
        Me.ik_coderog.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_coderog.Caption = "S: Mod. erogaz."
        Me.ik_coderog.Enabled = True
        Me.ik_coderog.FieldName = "ik_coderog"
        Me.ik_coderog.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_coderog.Name = "ik_coderog"
        Me.ik_coderog.NTSRepositoryComboBox = Nothing
        Me.ik_coderog.NTSRepositoryItemCheck = Nothing
        Me.ik_coderog.NTSRepositoryItemMemo = Nothing
        Me.ik_coderog.NTSRepositoryItemText = Nothing
        Me.ik_coderog.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_coderog.OptionsFilter.AllowFilter = False
        Me.ik_coderog.Visible = True
        Me.ik_coderog.VisibleIndex = 30
        '
        'ik_codmodi
        '
        Me.ik_codmodi.AppearanceCell.Options.UseBackColor = True
        Me.ik_codmodi.AppearanceCell.Options.UseTextOptions = True
        Me.ik_codmodi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_codmodi.Caption = "S: Mod. incasso"
        Me.ik_codmodi.Enabled = True
        Me.ik_codmodi.FieldName = "ik_codmodi"
        Me.ik_codmodi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_codmodi.Name = "ik_codmodi"
        Me.ik_codmodi.NTSRepositoryComboBox = Nothing
        Me.ik_codmodi.NTSRepositoryItemCheck = Nothing
        Me.ik_codmodi.NTSRepositoryItemMemo = Nothing
        Me.ik_codmodi.NTSRepositoryItemText = Nothing
        Me.ik_codmodi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_codmodi.OptionsFilter.AllowFilter = False
        Me.ik_codmodi.Visible = True
        Me.ik_codmodi.VisibleIndex = 31
        '
        'ik_paepag
        '
        Me.ik_paepag.AppearanceCell.Options.UseBackColor = True
        Me.ik_paepag.AppearanceCell.Options.UseTextOptions = True
        Me.ik_paepag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_paepag.Caption = "S: Paese pagam."
        Me.ik_paepag.Enabled = True
        Me.ik_paepag.FieldName = "ik_paepag"
        Me.ik_paepag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_paepag.Name = "ik_paepag"
        Me.ik_paepag.NTSRepositoryComboBox = Nothing
        Me.ik_paepag.NTSRepositoryItemCheck = Nothing
        Me.ik_paepag.NTSRepositoryItemMemo = Nothing
        Me.ik_paepag.NTSRepositoryItemText = Nothing
        Me.ik_paepag.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_paepag.OptionsFilter.AllowFilter = False
        Me.ik_paepag.Visible = True
        Me.ik_paepag.VisibleIndex = 32
        '
        'ik_annorif
        '
        Me.ik_annorif.AppearanceCell.Options.UseBackColor = True
        Me.ik_annorif.AppearanceCell.Options.UseTextOptions = True
        Me.ik_annorif.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_annorif.Caption = "Anno riferim."
        Me.ik_annorif.Enabled = True
        Me.ik_annorif.FieldName = "ik_annorif"
        Me.ik_annorif.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_annorif.Name = "ik_annorif"
        Me.ik_annorif.NTSRepositoryComboBox = Nothing
        Me.ik_annorif.NTSRepositoryItemCheck = Nothing
        Me.ik_annorif.NTSRepositoryItemMemo = Nothing
        Me.ik_annorif.NTSRepositoryItemText = Nothing
        Me.ik_annorif.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_annorif.OptionsFilter.AllowFilter = False
        Me.ik_annorif.Visible = True
        Me.ik_annorif.VisibleIndex = 33
        Me.ik_annorif.Width = 70
        '
        'ik_trimrif
        '
        Me.ik_trimrif.AppearanceCell.Options.UseBackColor = True
        Me.ik_trimrif.AppearanceCell.Options.UseTextOptions = True
        Me.ik_trimrif.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_trimrif.Caption = "Trim. riferim."
        Me.ik_trimrif.Enabled = True
        Me.ik_trimrif.FieldName = "ik_trimrif"
        Me.ik_trimrif.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_trimrif.Name = "ik_trimrif"
        Me.ik_trimrif.NTSRepositoryComboBox = Nothing
        Me.ik_trimrif.NTSRepositoryItemCheck = Nothing
        Me.ik_trimrif.NTSRepositoryItemMemo = Nothing
        Me.ik_trimrif.NTSRepositoryItemText = Nothing
        Me.ik_trimrif.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_trimrif.OptionsFilter.AllowFilter = False
        Me.ik_trimrif.Visible = True
        Me.ik_trimrif.VisibleIndex = 34
        Me.ik_trimrif.Width = 70
        '
        'ik_meserif
        '
        Me.ik_meserif.AppearanceCell.Options.UseBackColor = True
        Me.ik_meserif.AppearanceCell.Options.UseTextOptions = True
        Me.ik_meserif.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_meserif.Caption = "Mese riferim."
        Me.ik_meserif.Enabled = True
        Me.ik_meserif.FieldName = "ik_meserif"
        Me.ik_meserif.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_meserif.Name = "ik_meserif"
        Me.ik_meserif.NTSRepositoryComboBox = Nothing
        Me.ik_meserif.NTSRepositoryItemCheck = Nothing
        Me.ik_meserif.NTSRepositoryItemMemo = Nothing
        Me.ik_meserif.NTSRepositoryItemText = Nothing
        Me.ik_meserif.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_meserif.OptionsFilter.AllowFilter = False
        Me.ik_meserif.Visible = True
        Me.ik_meserif.VisibleIndex = 35
        Me.ik_meserif.Width = 70
        '
        'ik_sezdogrif
        '
        Me.ik_sezdogrif.AppearanceCell.Options.UseBackColor = True
        Me.ik_sezdogrif.AppearanceCell.Options.UseTextOptions = True
        Me.ik_sezdogrif.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_sezdogrif.Caption = "S: Sez. doganale riferim."
        Me.ik_sezdogrif.Enabled = True
        Me.ik_sezdogrif.FieldName = "ik_sezdogrif"
        Me.ik_sezdogrif.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_sezdogrif.Name = "ik_sezdogrif"
        Me.ik_sezdogrif.NTSRepositoryComboBox = Nothing
        Me.ik_sezdogrif.NTSRepositoryItemCheck = Nothing
        Me.ik_sezdogrif.NTSRepositoryItemMemo = Nothing
        Me.ik_sezdogrif.NTSRepositoryItemText = Nothing
        Me.ik_sezdogrif.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_sezdogrif.OptionsFilter.AllowFilter = False
        Me.ik_sezdogrif.Visible = True
        Me.ik_sezdogrif.VisibleIndex = 36
        '
        'ik_protrif
        '
        Me.ik_protrif.AppearanceCell.Options.UseBackColor = True
        Me.ik_protrif.AppearanceCell.Options.UseTextOptions = True
        Me.ik_protrif.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_protrif.Caption = "S: Num. elenco riferim."
        Me.ik_protrif.Enabled = True
        Me.ik_protrif.FieldName = "ik_protrif"
        Me.ik_protrif.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_protrif.Name = "ik_protrif"
        Me.ik_protrif.NTSRepositoryComboBox = Nothing
        Me.ik_protrif.NTSRepositoryItemCheck = Nothing
        Me.ik_protrif.NTSRepositoryItemMemo = Nothing
        Me.ik_protrif.NTSRepositoryItemText = Nothing
        Me.ik_protrif.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_protrif.OptionsFilter.AllowFilter = False
        Me.ik_protrif.Visible = True
        Me.ik_protrif.VisibleIndex = 37
        '
        'ik_sez3rif
        '
        Me.ik_sez3rif.AppearanceCell.Options.UseBackColor = True
        Me.ik_sez3rif.AppearanceCell.Options.UseTextOptions = True
        Me.ik_sez3rif.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_sez3rif.Caption = "S: Prg.sez.3 riferim."
        Me.ik_sez3rif.Enabled = True
        Me.ik_sez3rif.FieldName = "ik_sez3rif"
        Me.ik_sez3rif.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_sez3rif.Name = "ik_sez3rif"
        Me.ik_sez3rif.NTSRepositoryComboBox = Nothing
        Me.ik_sez3rif.NTSRepositoryItemCheck = Nothing
        Me.ik_sez3rif.NTSRepositoryItemMemo = Nothing
        Me.ik_sez3rif.NTSRepositoryItemText = Nothing
        Me.ik_sez3rif.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_sez3rif.OptionsFilter.AllowFilter = False
        Me.ik_sez3rif.Visible = True
        Me.ik_sez3rif.VisibleIndex = 38
        '
        'ik_pndatreg
        '
        Me.ik_pndatreg.AppearanceCell.Options.UseBackColor = True
        Me.ik_pndatreg.AppearanceCell.Options.UseTextOptions = True
        Me.ik_pndatreg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_pndatreg.Caption = "Data reg CG"
        Me.ik_pndatreg.Enabled = False
        Me.ik_pndatreg.FieldName = "ik_pndatreg"
        Me.ik_pndatreg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_pndatreg.Name = "ik_pndatreg"
        Me.ik_pndatreg.NTSRepositoryComboBox = Nothing
        Me.ik_pndatreg.NTSRepositoryItemCheck = Nothing
        Me.ik_pndatreg.NTSRepositoryItemMemo = Nothing
        Me.ik_pndatreg.NTSRepositoryItemText = Nothing
        Me.ik_pndatreg.OptionsColumn.AllowEdit = False
        Me.ik_pndatreg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_pndatreg.OptionsColumn.ReadOnly = True
        Me.ik_pndatreg.OptionsFilter.AllowFilter = False
        Me.ik_pndatreg.Visible = True
        Me.ik_pndatreg.VisibleIndex = 39
        '
        'ik_pnnumreg
        '
        Me.ik_pnnumreg.AppearanceCell.Options.UseBackColor = True
        Me.ik_pnnumreg.AppearanceCell.Options.UseTextOptions = True
        Me.ik_pnnumreg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_pnnumreg.Caption = "Num. reg CG"
        Me.ik_pnnumreg.Enabled = False
        Me.ik_pnnumreg.FieldName = "ik_pnnumreg"
        Me.ik_pnnumreg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_pnnumreg.Name = "ik_pnnumreg"
        Me.ik_pnnumreg.NTSRepositoryComboBox = Nothing
        Me.ik_pnnumreg.NTSRepositoryItemCheck = Nothing
        Me.ik_pnnumreg.NTSRepositoryItemMemo = Nothing
        Me.ik_pnnumreg.NTSRepositoryItemText = Nothing
        Me.ik_pnnumreg.OptionsColumn.AllowEdit = False
        Me.ik_pnnumreg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_pnnumreg.OptionsColumn.ReadOnly = True
        Me.ik_pnnumreg.OptionsFilter.AllowFilter = False
        Me.ik_pnnumreg.Visible = True
        Me.ik_pnnumreg.VisibleIndex = 40
        '
        'ik_tmtipork
        '
        Me.ik_tmtipork.AppearanceCell.Options.UseBackColor = True
        Me.ik_tmtipork.AppearanceCell.Options.UseTextOptions = True
        Me.ik_tmtipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_tmtipork.Caption = "Tipo doc. magaz."
        Me.ik_tmtipork.Enabled = False
        Me.ik_tmtipork.FieldName = "ik_tmtipork"
        Me.ik_tmtipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_tmtipork.Name = "ik_tmtipork"
        Me.ik_tmtipork.NTSRepositoryComboBox = Nothing
        Me.ik_tmtipork.NTSRepositoryItemCheck = Nothing
        Me.ik_tmtipork.NTSRepositoryItemMemo = Nothing
        Me.ik_tmtipork.NTSRepositoryItemText = Nothing
        Me.ik_tmtipork.OptionsColumn.AllowEdit = False
        Me.ik_tmtipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_tmtipork.OptionsColumn.ReadOnly = True
        Me.ik_tmtipork.OptionsFilter.AllowFilter = False
        Me.ik_tmtipork.Visible = True
        Me.ik_tmtipork.VisibleIndex = 41
        '
        'ik_tmanno
        '
        Me.ik_tmanno.AppearanceCell.Options.UseBackColor = True
        Me.ik_tmanno.AppearanceCell.Options.UseTextOptions = True
        Me.ik_tmanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_tmanno.Caption = "Anno doc. magaz."
        Me.ik_tmanno.Enabled = False
        Me.ik_tmanno.FieldName = "ik_tmanno"
        Me.ik_tmanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_tmanno.Name = "ik_tmanno"
        Me.ik_tmanno.NTSRepositoryComboBox = Nothing
        Me.ik_tmanno.NTSRepositoryItemCheck = Nothing
        Me.ik_tmanno.NTSRepositoryItemMemo = Nothing
        Me.ik_tmanno.NTSRepositoryItemText = Nothing
        Me.ik_tmanno.OptionsColumn.AllowEdit = False
        Me.ik_tmanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_tmanno.OptionsColumn.ReadOnly = True
        Me.ik_tmanno.OptionsFilter.AllowFilter = False
        Me.ik_tmanno.Visible = True
        Me.ik_tmanno.VisibleIndex = 42
        '
        'ik_tmserie
        '
        Me.ik_tmserie.AppearanceCell.Options.UseBackColor = True
        Me.ik_tmserie.AppearanceCell.Options.UseTextOptions = True
        Me.ik_tmserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_tmserie.Caption = "Serie doc. magaz."
        Me.ik_tmserie.Enabled = False
        Me.ik_tmserie.FieldName = "ik_tmserie"
        Me.ik_tmserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_tmserie.Name = "ik_tmserie"
        Me.ik_tmserie.NTSRepositoryComboBox = Nothing
        Me.ik_tmserie.NTSRepositoryItemCheck = Nothing
        Me.ik_tmserie.NTSRepositoryItemMemo = Nothing
        Me.ik_tmserie.NTSRepositoryItemText = Nothing
        Me.ik_tmserie.OptionsColumn.AllowEdit = False
        Me.ik_tmserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_tmserie.OptionsColumn.ReadOnly = True
        Me.ik_tmserie.OptionsFilter.AllowFilter = False
        Me.ik_tmserie.Visible = True
        Me.ik_tmserie.VisibleIndex = 43
        '
        'ik_tmnumdoc
        '
        Me.ik_tmnumdoc.AppearanceCell.Options.UseBackColor = True
        Me.ik_tmnumdoc.AppearanceCell.Options.UseTextOptions = True
        Me.ik_tmnumdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ik_tmnumdoc.Caption = "Num. doc. magaz."
        Me.ik_tmnumdoc.Enabled = False
        Me.ik_tmnumdoc.FieldName = "ik_tmnumdoc"
        Me.ik_tmnumdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ik_tmnumdoc.Name = "ik_tmnumdoc"
        Me.ik_tmnumdoc.NTSRepositoryComboBox = Nothing
        Me.ik_tmnumdoc.NTSRepositoryItemCheck = Nothing
        Me.ik_tmnumdoc.NTSRepositoryItemMemo = Nothing
        Me.ik_tmnumdoc.NTSRepositoryItemText = Nothing
        Me.ik_tmnumdoc.OptionsColumn.AllowEdit = False
        Me.ik_tmnumdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ik_tmnumdoc.OptionsColumn.ReadOnly = True
        Me.ik_tmnumdoc.OptionsFilter.AllowFilter = False
        Me.ik_tmnumdoc.Visible = True
        Me.ik_tmnumdoc.VisibleIndex = 44
        '
        'tm_tiporkfat
        '
        Me.tm_tiporkfat.AppearanceCell.Options.UseBackColor = True
        Me.tm_tiporkfat.AppearanceCell.Options.UseTextOptions = True
        Me.tm_tiporkfat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_tiporkfat.Caption = "Fatt diff. tipo"
        Me.tm_tiporkfat.Enabled = False
        Me.tm_tiporkfat.FieldName = "tm_tiporkfat"
        Me.tm_tiporkfat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_tiporkfat.Name = "tm_tiporkfat"
        Me.tm_tiporkfat.NTSRepositoryComboBox = Nothing
        Me.tm_tiporkfat.NTSRepositoryItemCheck = Nothing
        Me.tm_tiporkfat.NTSRepositoryItemMemo = Nothing
        Me.tm_tiporkfat.NTSRepositoryItemText = Nothing
        Me.tm_tiporkfat.OptionsColumn.AllowEdit = False
        Me.tm_tiporkfat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_tiporkfat.OptionsColumn.ReadOnly = True
        Me.tm_tiporkfat.OptionsFilter.AllowFilter = False
        '
        'tm_annfat
        '
        Me.tm_annfat.AppearanceCell.Options.UseBackColor = True
        Me.tm_annfat.AppearanceCell.Options.UseTextOptions = True
        Me.tm_annfat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_annfat.Caption = "Fatt diff. anno"
        Me.tm_annfat.Enabled = False
        Me.tm_annfat.FieldName = "tm_annfat"
        Me.tm_annfat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_annfat.Name = "tm_annfat"
        Me.tm_annfat.NTSRepositoryComboBox = Nothing
        Me.tm_annfat.NTSRepositoryItemCheck = Nothing
        Me.tm_annfat.NTSRepositoryItemMemo = Nothing
        Me.tm_annfat.NTSRepositoryItemText = Nothing
        Me.tm_annfat.OptionsColumn.AllowEdit = False
        Me.tm_annfat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_annfat.OptionsColumn.ReadOnly = True
        Me.tm_annfat.OptionsFilter.AllowFilter = False
        '
        'tm_alffat
        '
        Me.tm_alffat.AppearanceCell.Options.UseBackColor = True
        Me.tm_alffat.AppearanceCell.Options.UseTextOptions = True
        Me.tm_alffat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_alffat.Caption = "Fatt diff. serie"
        Me.tm_alffat.Enabled = False
        Me.tm_alffat.FieldName = "tm_alffat"
        Me.tm_alffat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_alffat.Name = "tm_alffat"
        Me.tm_alffat.NTSRepositoryComboBox = Nothing
        Me.tm_alffat.NTSRepositoryItemCheck = Nothing
        Me.tm_alffat.NTSRepositoryItemMemo = Nothing
        Me.tm_alffat.NTSRepositoryItemText = Nothing
        Me.tm_alffat.OptionsColumn.AllowEdit = False
        Me.tm_alffat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_alffat.OptionsColumn.ReadOnly = True
        Me.tm_alffat.OptionsFilter.AllowFilter = False
        '
        'tm_numfat
        '
        Me.tm_numfat.AppearanceCell.Options.UseBackColor = True
        Me.tm_numfat.AppearanceCell.Options.UseTextOptions = True
        Me.tm_numfat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_numfat.Caption = "Fatt diff. num"
        Me.tm_numfat.Enabled = False
        Me.tm_numfat.FieldName = "tm_numfat"
        Me.tm_numfat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_numfat.Name = "tm_numfat"
        Me.tm_numfat.NTSRepositoryComboBox = Nothing
        Me.tm_numfat.NTSRepositoryItemCheck = Nothing
        Me.tm_numfat.NTSRepositoryItemMemo = Nothing
        Me.tm_numfat.NTSRepositoryItemText = Nothing
        Me.tm_numfat.OptionsColumn.AllowEdit = False
        Me.tm_numfat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_numfat.OptionsColumn.ReadOnly = True
        Me.tm_numfat.OptionsFilter.AllowFilter = False
        '
        'pnMain
        '
        Me.pnMain.AllowDrop = True
        Me.pnMain.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnMain.Appearance.Options.UseBackColor = True
        Me.pnMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMain.Controls.Add(Me.pnGrid)
        Me.pnMain.Controls.Add(Me.pnBottom)
        Me.pnMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnMain.Location = New System.Drawing.Point(0, 30)
        Me.pnMain.Name = "pnMain"
        Me.pnMain.Size = New System.Drawing.Size(648, 402)
        Me.pnMain.TabIndex = 6
        Me.pnMain.Text = "NtsPanel1"
        '
        'pnGrid
        '
        Me.pnGrid.AllowDrop = True
        Me.pnGrid.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGrid.Appearance.Options.UseBackColor = True
        Me.pnGrid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGrid.Controls.Add(Me.grSdat)
        Me.pnGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGrid.Location = New System.Drawing.Point(0, 0)
        Me.pnGrid.Name = "pnGrid"
        Me.pnGrid.Size = New System.Drawing.Size(648, 281)
        Me.pnGrid.TabIndex = 7
        Me.pnGrid.Text = "NtsPanel1"
        '
        'pnBottom
        '
        Me.pnBottom.AllowDrop = True
        Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottom.Appearance.Options.UseBackColor = True
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.lbXx_codnomc)
        Me.pnBottom.Controls.Add(Me.lbXx_codntra)
        Me.pnBottom.Controls.Add(Me.lbXx_codmpor)
        Me.pnBottom.Controls.Add(Me.lbXx_codrsta)
        Me.pnBottom.Controls.Add(Me.lbXx_conto)
        Me.pnBottom.Controls.Add(Me.lbModalitaLabel)
        Me.pnBottom.Controls.Add(Me.lbRegimeLabel)
        Me.pnBottom.Controls.Add(Me.lbNomenclaturaLabel)
        Me.pnBottom.Controls.Add(Me.lbClifornLabel)
        Me.pnBottom.Controls.Add(Me.lbNaturaLabel)
        Me.pnBottom.Controls.Add(Me.lbPeriodo)
        Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(0, 281)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.Size = New System.Drawing.Size(648, 121)
        Me.pnBottom.TabIndex = 6
        Me.pnBottom.Text = "NtsPanel1"
        '
        'lbXx_codnomc
        '
        Me.lbXx_codnomc.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codnomc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codnomc.Location = New System.Drawing.Point(144, 91)
        Me.lbXx_codnomc.Name = "lbXx_codnomc"
        Me.lbXx_codnomc.NTSDbField = ""
        Me.lbXx_codnomc.Size = New System.Drawing.Size(190, 19)
        Me.lbXx_codnomc.TabIndex = 13
        Me.lbXx_codnomc.Text = "lbXx_codnomc"
        Me.lbXx_codnomc.Tooltip = ""
        Me.lbXx_codnomc.UseMnemonic = False
        '
        'lbXx_codntra
        '
        Me.lbXx_codntra.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codntra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codntra.Location = New System.Drawing.Point(144, 63)
        Me.lbXx_codntra.Name = "lbXx_codntra"
        Me.lbXx_codntra.NTSDbField = ""
        Me.lbXx_codntra.Size = New System.Drawing.Size(190, 19)
        Me.lbXx_codntra.TabIndex = 12
        Me.lbXx_codntra.Text = "lbXx_codntra"
        Me.lbXx_codntra.Tooltip = ""
        Me.lbXx_codntra.UseMnemonic = False
        '
        'lbXx_codmpor
        '
        Me.lbXx_codmpor.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codmpor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codmpor.Location = New System.Drawing.Point(446, 63)
        Me.lbXx_codmpor.Name = "lbXx_codmpor"
        Me.lbXx_codmpor.NTSDbField = ""
        Me.lbXx_codmpor.Size = New System.Drawing.Size(190, 19)
        Me.lbXx_codmpor.TabIndex = 11
        Me.lbXx_codmpor.Text = "lbXx_codmpor"
        Me.lbXx_codmpor.Tooltip = ""
        Me.lbXx_codmpor.UseMnemonic = False
        '
        'lbXx_codrsta
        '
        Me.lbXx_codrsta.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codrsta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codrsta.Location = New System.Drawing.Point(446, 37)
        Me.lbXx_codrsta.Name = "lbXx_codrsta"
        Me.lbXx_codrsta.NTSDbField = ""
        Me.lbXx_codrsta.Size = New System.Drawing.Size(190, 19)
        Me.lbXx_codrsta.TabIndex = 9
        Me.lbXx_codrsta.Text = "lbXx_codrsta"
        Me.lbXx_codrsta.Tooltip = ""
        Me.lbXx_codrsta.UseMnemonic = False
        '
        'lbXx_conto
        '
        Me.lbXx_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_conto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_conto.Location = New System.Drawing.Point(144, 37)
        Me.lbXx_conto.Name = "lbXx_conto"
        Me.lbXx_conto.NTSDbField = ""
        Me.lbXx_conto.Size = New System.Drawing.Size(190, 19)
        Me.lbXx_conto.TabIndex = 8
        Me.lbXx_conto.Text = "lbXx_conto"
        Me.lbXx_conto.Tooltip = ""
        Me.lbXx_conto.UseMnemonic = False
        '
        'lbModalitaLabel
        '
        Me.lbModalitaLabel.AutoSize = True
        Me.lbModalitaLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbModalitaLabel.Location = New System.Drawing.Point(345, 64)
        Me.lbModalitaLabel.Name = "lbModalitaLabel"
        Me.lbModalitaLabel.NTSDbField = ""
        Me.lbModalitaLabel.Size = New System.Drawing.Size(95, 13)
        Me.lbModalitaLabel.TabIndex = 5
        Me.lbModalitaLabel.Text = "Modalità trasporto"
        Me.lbModalitaLabel.Tooltip = ""
        Me.lbModalitaLabel.UseMnemonic = False
        '
        'lbRegimeLabel
        '
        Me.lbRegimeLabel.AutoSize = True
        Me.lbRegimeLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbRegimeLabel.Location = New System.Drawing.Point(345, 38)
        Me.lbRegimeLabel.Name = "lbRegimeLabel"
        Me.lbRegimeLabel.NTSDbField = ""
        Me.lbRegimeLabel.Size = New System.Drawing.Size(88, 13)
        Me.lbRegimeLabel.TabIndex = 4
        Me.lbRegimeLabel.Text = "Regime statistico"
        Me.lbRegimeLabel.Tooltip = ""
        Me.lbRegimeLabel.UseMnemonic = False
        '
        'lbNomenclaturaLabel
        '
        Me.lbNomenclaturaLabel.AutoSize = True
        Me.lbNomenclaturaLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbNomenclaturaLabel.Location = New System.Drawing.Point(12, 92)
        Me.lbNomenclaturaLabel.Name = "lbNomenclaturaLabel"
        Me.lbNomenclaturaLabel.NTSDbField = ""
        Me.lbNomenclaturaLabel.Size = New System.Drawing.Size(125, 13)
        Me.lbNomenclaturaLabel.TabIndex = 3
        Me.lbNomenclaturaLabel.Text = "Nomenclatura combinata"
        Me.lbNomenclaturaLabel.Tooltip = ""
        Me.lbNomenclaturaLabel.UseMnemonic = False
        '
        'lbClifornLabel
        '
        Me.lbClifornLabel.AutoSize = True
        Me.lbClifornLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbClifornLabel.Location = New System.Drawing.Point(12, 38)
        Me.lbClifornLabel.Name = "lbClifornLabel"
        Me.lbClifornLabel.NTSDbField = ""
        Me.lbClifornLabel.Size = New System.Drawing.Size(86, 13)
        Me.lbClifornLabel.TabIndex = 2
        Me.lbClifornLabel.Text = "Cliente/fornitore"
        Me.lbClifornLabel.Tooltip = ""
        Me.lbClifornLabel.UseMnemonic = False
        '
        'lbNaturaLabel
        '
        Me.lbNaturaLabel.AutoSize = True
        Me.lbNaturaLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbNaturaLabel.Location = New System.Drawing.Point(12, 64)
        Me.lbNaturaLabel.Name = "lbNaturaLabel"
        Me.lbNaturaLabel.NTSDbField = ""
        Me.lbNaturaLabel.Size = New System.Drawing.Size(99, 13)
        Me.lbNaturaLabel.TabIndex = 1
        Me.lbNaturaLabel.Text = "Natura transazione"
        Me.lbNaturaLabel.Tooltip = ""
        Me.lbNaturaLabel.UseMnemonic = False
        '
        'lbPeriodo
        '
        Me.lbPeriodo.AutoSize = True
        Me.lbPeriodo.BackColor = System.Drawing.Color.Transparent
        Me.lbPeriodo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPeriodo.Location = New System.Drawing.Point(12, 12)
        Me.lbPeriodo.Name = "lbPeriodo"
        Me.lbPeriodo.NTSDbField = ""
        Me.lbPeriodo.Size = New System.Drawing.Size(264, 13)
        Me.lbPeriodo.TabIndex = 0
        Me.lbPeriodo.Text = "Operazioni eseguite nel periodo ..... in rettifica"
        Me.lbPeriodo.Tooltip = ""
        Me.lbPeriodo.UseMnemonic = False
        '
        'FRMICSDAT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(648, 432)
        Me.Controls.Add(Me.pnMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMICSDAT"
        Me.NTSLastControlFocussed = Me.grSdat
        Me.Text = "ARCHIVIO MOVIMENTI INTRASTAT"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grSdat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvSdat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMain.ResumeLayout(False)
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGrid.ResumeLayout(False)
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        Me.pnBottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
