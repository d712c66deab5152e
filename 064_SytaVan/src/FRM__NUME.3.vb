Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors

Partial Public Class FRM__NUME
    Inherits FRM__CHIL

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM__NUME))
        Me.SolnonexBarManager1 = New NTSBarManager()
        Me.tlbMain = New NTSBar()
        Me.tlbNuovo = New NTSBarButtonItem()
        Me.tlbSalva = New NTSBarButtonItem()
        Me.tlbRipristina = New NTSBarButtonItem()
        Me.tlbCancella = New NTSBarButtonItem()
        Me.tlbZoom = New NTSBarButtonItem()
        Me.tlbStrumenti = New NTSBarSubItem()
        Me.tlbInizAnno = New NTSBarMenuItem()
        Me.tlbCambioDitta = New NTSBarMenuItem()
        Me.tlbGuida = New NTSBarButtonItem()
        Me.tlbEsci = New NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.grDati = New NTSGrid()
        Me.grvDati = New NTSGridView()
        Me.xx_numserie3 = New NTSGridColumn()
        Me.tb_numtipo = New NTSGridColumn()
        Me.tb_numserie = New NTSGridColumn()
        Me.xx_numserie = New NTSGridColumn()
        Me.xx_numserie1 = New NTSGridColumn()
        Me.xx_codfam = New NTSGridColumn()
        Me.xx_codart = New NTSGridColumn()
        Me.xx_tipo = New NTSGridColumn()
        Me.xx_num = New NTSGridColumn()
        Me.xx_mastro = New NTSGridColumn()
        Me.tb_numcodl = New NTSGridColumn()
        Me.xx_numcodl = New NTSGridColumn()
        Me.tb_numprog = New NTSGridColumn()
        Me.tb_numdata = New NTSGridColumn()
        Me.tb_numprog2 = New NTSGridColumn()
        Me.tb_numdata2 = New NTSGridColumn()
        Me.tb_numval = New NTSGridColumn()
        Me.tb_numflag = New NTSGridColumn()
        Me.xx_numserie2 = New NTSGridColumn()
        Me.xx_codroot = New NTSGridColumn()
        Me.tb_alfpro = New NTSGridColumn()
        Me.tb_note = New NTSGridColumn()
        Me.liTipo = New NTSListBox()
        Me.fmTipo = New NTSGroupBox()
        Me.fmNumerazioni = New NTSGroupBox()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SolnonexBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grDati, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvDati, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.liTipo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmTipo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTipo.SuspendLayout()
        CType(Me.fmNumerazioni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmNumerazioni.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.Red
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
        'SolnonexBarManager1
        '
        Me.SolnonexBarManager1.AllowCustomization = False
        Me.SolnonexBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.SolnonexBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.SolnonexBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.SolnonexBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.SolnonexBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.SolnonexBarManager1.Form = Me
        Me.SolnonexBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbZoom, Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti, Me.tlbInizAnno, Me.tlbCambioDitta})
        Me.SolnonexBarManager1.MaxItemId = 16
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbZoom.Id = 4
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 13
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInizAnno), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCambioDitta, True)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbInizAnno
        '
        Me.tlbInizAnno.Caption = "Inizializza nuovo anno"
        Me.tlbInizAnno.Id = 14
        Me.tlbInizAnno.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F7)
        Me.tlbInizAnno.Name = "tlbInizAnno"
        Me.tlbInizAnno.NTSIsCheckBox = False
        Me.tlbInizAnno.Visible = True
        '
        'tlbCambioDitta
        '
        Me.tlbCambioDitta.Caption = "Cambio ditta"
        Me.tlbCambioDitta.Id = 15
        Me.tlbCambioDitta.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D))
        Me.tlbCambioDitta.Name = "tlbCambioDitta"
        Me.tlbCambioDitta.NTSIsCheckBox = False
        Me.tlbCambioDitta.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 9
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 10
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'grDati
        '
        Me.grDati.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grDati.EmbeddedNavigator.Name = ""
        Me.grDati.Location = New System.Drawing.Point(2, 20)
        Me.grDati.MainView = Me.grvDati
        Me.grDati.Name = "grDati"
        Me.grDati.Size = New System.Drawing.Size(532, 464)
        Me.grDati.TabIndex = 4
        Me.grDati.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvDati})
        '
        'grvDati
        '
        Me.grvDati.ActiveFilterEnabled = False
        '
        'xx_numserie3
        '
        Me.xx_numserie3.AppearanceCell.Options.UseBackColor = True
        Me.xx_numserie3.AppearanceCell.Options.UseTextOptions = True
        Me.xx_numserie3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_numserie3.Caption = "Tipo (C/F)"
        Me.xx_numserie3.Enabled = True
        Me.xx_numserie3.FieldName = "xx_numserie3"
        Me.xx_numserie3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_numserie3.Name = "xx_numserie3"
        Me.xx_numserie3.NTSRepositoryComboBox = Nothing
        Me.xx_numserie3.NTSRepositoryItemCheck = Nothing
        Me.xx_numserie3.NTSRepositoryItemMemo = Nothing
        Me.xx_numserie3.NTSRepositoryItemText = Nothing
        Me.xx_numserie3.Visible = True
        Me.xx_numserie3.VisibleIndex = 21
        Me.grvDati.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tb_numtipo, Me.tb_numserie, Me.xx_numserie, Me.xx_numserie1, Me.xx_codfam, Me.xx_codart, Me.xx_tipo, Me.xx_num, Me.xx_mastro, Me.tb_numcodl, Me.xx_numcodl, Me.tb_numprog, Me.tb_numdata, Me.tb_numprog2, Me.tb_numdata2, Me.tb_numval, Me.tb_numflag, Me.xx_numserie2, Me.xx_codroot, Me.tb_alfpro, Me.tb_note, Me.xx_numserie3})
        Me.grvDati.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvDati.Enabled = True
        Me.grvDati.GridControl = Me.grDati
        Me.grvDati.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvDati.MinRowHeight = 14
        Me.grvDati.Name = "grvDati"
        Me.grvDati.NTSAllowDelete = True
        Me.grvDati.NTSAllowInsert = True
        Me.grvDati.NTSAllowUpdate = True
        Me.grvDati.NTSMenuContext = Nothing
        Me.grvDati.OptionsCustomization.AllowRowSizing = True
        Me.grvDati.OptionsFilter.AllowFilterEditor = False
        Me.grvDati.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvDati.OptionsNavigation.UseTabKey = False
        Me.grvDati.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvDati.OptionsView.ColumnAutoWidth = False
        Me.grvDati.OptionsView.EnableAppearanceEvenRow = True
        Me.grvDati.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvDati.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvDati.OptionsView.ShowGroupPanel = False
        Me.grvDati.RowHeight = 16
        '
        'tb_numtipo
        '
        Me.tb_numtipo.AppearanceCell.Options.UseBackColor = True
        Me.tb_numtipo.AppearanceCell.Options.UseTextOptions = True
        Me.tb_numtipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_numtipo.Caption = "Tipo"
        Me.tb_numtipo.Enabled = True
        Me.tb_numtipo.FieldName = "tb_numtipo"
        Me.tb_numtipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_numtipo.Name = "tb_numtipo"
        Me.tb_numtipo.NTSRepositoryComboBox = Nothing
        Me.tb_numtipo.NTSRepositoryItemCheck = Nothing
        Me.tb_numtipo.NTSRepositoryItemMemo = Nothing
        Me.tb_numtipo.NTSRepositoryItemText = Nothing
        Me.tb_numtipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_numtipo.OptionsFilter.AllowFilter = False
        Me.tb_numtipo.Visible = True
        Me.tb_numtipo.VisibleIndex = 13
        Me.tb_numtipo.Width = 127
        '
        'tb_numserie
        '
        Me.tb_numserie.AppearanceCell.Options.UseBackColor = True
        Me.tb_numserie.AppearanceCell.Options.UseTextOptions = True
        Me.tb_numserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_numserie.Caption = "Serie"
        Me.tb_numserie.Enabled = True
        Me.tb_numserie.FieldName = "tb_numserie"
        Me.tb_numserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_numserie.Name = "tb_numserie"
        Me.tb_numserie.NTSRepositoryComboBox = Nothing
        Me.tb_numserie.NTSRepositoryItemCheck = Nothing
        Me.tb_numserie.NTSRepositoryItemMemo = Nothing
        Me.tb_numserie.NTSRepositoryItemText = Nothing
        Me.tb_numserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_numserie.OptionsFilter.AllowFilter = False
        Me.tb_numserie.Visible = True
        Me.tb_numserie.VisibleIndex = 0
        Me.tb_numserie.Width = 42
        '
        'xx_numserie
        '
        Me.xx_numserie.AppearanceCell.Options.UseBackColor = True
        Me.xx_numserie.AppearanceCell.Options.UseTextOptions = True
        Me.xx_numserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_numserie.Caption = "Tipo Pagamento"
        Me.xx_numserie.Enabled = True
        Me.xx_numserie.FieldName = "xx_numserie"
        Me.xx_numserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_numserie.Name = "xx_numserie"
        Me.xx_numserie.NTSRepositoryComboBox = Nothing
        Me.xx_numserie.NTSRepositoryItemCheck = Nothing
        Me.xx_numserie.NTSRepositoryItemMemo = Nothing
        Me.xx_numserie.NTSRepositoryItemText = Nothing
        Me.xx_numserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_numserie.OptionsFilter.AllowFilter = False
        Me.xx_numserie.Visible = True
        Me.xx_numserie.VisibleIndex = 11
        Me.xx_numserie.Width = 131
        '
        'xx_numserie1
        '
        Me.xx_numserie1.AppearanceCell.Options.UseBackColor = True
        Me.xx_numserie1.AppearanceCell.Options.UseTextOptions = True
        Me.xx_numserie1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_numserie1.Caption = "Tipo"
        Me.xx_numserie1.Enabled = True
        Me.xx_numserie1.FieldName = "xx_numserie1"
        Me.xx_numserie1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_numserie1.Name = "xx_numserie1"
        Me.xx_numserie1.NTSRepositoryComboBox = Nothing
        Me.xx_numserie1.NTSRepositoryItemCheck = Nothing
        Me.xx_numserie1.NTSRepositoryItemMemo = Nothing
        Me.xx_numserie1.NTSRepositoryItemText = Nothing
        Me.xx_numserie1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_numserie1.OptionsFilter.AllowFilter = False
        Me.xx_numserie1.Visible = True
        Me.xx_numserie1.VisibleIndex = 12
        Me.xx_numserie1.Width = 135
        '
        'xx_codfam
        '
        Me.xx_codfam.AppearanceCell.Options.UseBackColor = True
        Me.xx_codfam.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codfam.Caption = "Codice Famiglia"
        Me.xx_codfam.Enabled = True
        Me.xx_codfam.FieldName = "xx_codfam"
        Me.xx_codfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codfam.Name = "xx_codfam"
        Me.xx_codfam.NTSRepositoryComboBox = Nothing
        Me.xx_codfam.NTSRepositoryItemCheck = Nothing
        Me.xx_codfam.NTSRepositoryItemMemo = Nothing
        Me.xx_codfam.NTSRepositoryItemText = Nothing
        Me.xx_codfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codfam.OptionsFilter.AllowFilter = False
        Me.xx_codfam.Visible = True
        Me.xx_codfam.VisibleIndex = 14
        Me.xx_codfam.Width = 86
        '
        'xx_codart
        '
        Me.xx_codart.AppearanceCell.Options.UseBackColor = True
        Me.xx_codart.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codart.Caption = "Codice Articolo"
        Me.xx_codart.Enabled = True
        Me.xx_codart.FieldName = "xx_codart"
        Me.xx_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codart.Name = "xx_codart"
        Me.xx_codart.NTSRepositoryComboBox = Nothing
        Me.xx_codart.NTSRepositoryItemCheck = Nothing
        Me.xx_codart.NTSRepositoryItemMemo = Nothing
        Me.xx_codart.NTSRepositoryItemText = Nothing
        Me.xx_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codart.OptionsFilter.AllowFilter = False
        Me.xx_codart.Visible = True
        Me.xx_codart.VisibleIndex = 15
        Me.xx_codart.Width = 88
        '
        'xx_tipo
        '
        Me.xx_tipo.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tipo.Caption = "Tipo registro"
        Me.xx_tipo.Enabled = True
        Me.xx_tipo.FieldName = "xx_tipo"
        Me.xx_tipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipo.Name = "xx_tipo"
        Me.xx_tipo.NTSRepositoryComboBox = Nothing
        Me.xx_tipo.NTSRepositoryItemCheck = Nothing
        Me.xx_tipo.NTSRepositoryItemMemo = Nothing
        Me.xx_tipo.NTSRepositoryItemText = Nothing
        Me.xx_tipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tipo.OptionsFilter.AllowFilter = False
        Me.xx_tipo.Visible = True
        Me.xx_tipo.VisibleIndex = 9
        Me.xx_tipo.Width = 123
        '
        'xx_num
        '
        Me.xx_num.AppearanceCell.Options.UseBackColor = True
        Me.xx_num.AppearanceCell.Options.UseTextOptions = True
        Me.xx_num.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_num.Caption = "Numero Registro"
        Me.xx_num.Enabled = True
        Me.xx_num.FieldName = "xx_num"
        Me.xx_num.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_num.Name = "xx_num"
        Me.xx_num.NTSRepositoryComboBox = Nothing
        Me.xx_num.NTSRepositoryItemCheck = Nothing
        Me.xx_num.NTSRepositoryItemMemo = Nothing
        Me.xx_num.NTSRepositoryItemText = Nothing
        Me.xx_num.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_num.OptionsFilter.AllowFilter = False
        Me.xx_num.Visible = True
        Me.xx_num.VisibleIndex = 10
        Me.xx_num.Width = 92
        '
        'xx_mastro
        '
        Me.xx_mastro.AppearanceCell.Options.UseBackColor = True
        Me.xx_mastro.AppearanceCell.Options.UseTextOptions = True
        Me.xx_mastro.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_mastro.Caption = "Mastro"
        Me.xx_mastro.Enabled = True
        Me.xx_mastro.FieldName = "xx_mastro"
        Me.xx_mastro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_mastro.Name = "xx_mastro"
        Me.xx_mastro.NTSRepositoryComboBox = Nothing
        Me.xx_mastro.NTSRepositoryItemCheck = Nothing
        Me.xx_mastro.NTSRepositoryItemMemo = Nothing
        Me.xx_mastro.NTSRepositoryItemText = Nothing
        Me.xx_mastro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_mastro.OptionsFilter.AllowFilter = False
        Me.xx_mastro.Visible = True
        Me.xx_mastro.VisibleIndex = 16
        '
        'tb_numcodl
        '
        Me.tb_numcodl.AppearanceCell.Options.UseBackColor = True
        Me.tb_numcodl.AppearanceCell.Options.UseTextOptions = True
        Me.tb_numcodl.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_numcodl.Caption = "Anno"
        Me.tb_numcodl.Enabled = True
        Me.tb_numcodl.FieldName = "tb_numcodl"
        Me.tb_numcodl.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_numcodl.Name = "tb_numcodl"
        Me.tb_numcodl.NTSRepositoryComboBox = Nothing
        Me.tb_numcodl.NTSRepositoryItemCheck = Nothing
        Me.tb_numcodl.NTSRepositoryItemMemo = Nothing
        Me.tb_numcodl.NTSRepositoryItemText = Nothing
        Me.tb_numcodl.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_numcodl.OptionsFilter.AllowFilter = False
        Me.tb_numcodl.Visible = True
        Me.tb_numcodl.VisibleIndex = 1
        Me.tb_numcodl.Width = 60
        '
        'xx_numcodl
        '
        Me.xx_numcodl.AppearanceCell.Options.UseBackColor = True
        Me.xx_numcodl.AppearanceCell.Options.UseTextOptions = True
        Me.xx_numcodl.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_numcodl.Caption = "Descrizione"
        Me.xx_numcodl.Enabled = True
        Me.xx_numcodl.FieldName = "xx_numcodl"
        Me.xx_numcodl.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_numcodl.Name = "xx_numcodl"
        Me.xx_numcodl.NTSRepositoryComboBox = Nothing
        Me.xx_numcodl.NTSRepositoryItemCheck = Nothing
        Me.xx_numcodl.NTSRepositoryItemMemo = Nothing
        Me.xx_numcodl.NTSRepositoryItemText = Nothing
        Me.xx_numcodl.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_numcodl.OptionsFilter.AllowFilter = False
        Me.xx_numcodl.Visible = True
        Me.xx_numcodl.VisibleIndex = 2
        Me.xx_numcodl.Width = 225
        '
        'tb_numprog
        '
        Me.tb_numprog.AppearanceCell.Options.UseBackColor = True
        Me.tb_numprog.AppearanceCell.Options.UseTextOptions = True
        Me.tb_numprog.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_numprog.Caption = "N°Pro."
        Me.tb_numprog.Enabled = True
        Me.tb_numprog.FieldName = "tb_numprog"
        Me.tb_numprog.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_numprog.Name = "tb_numprog"
        Me.tb_numprog.NTSRepositoryComboBox = Nothing
        Me.tb_numprog.NTSRepositoryItemCheck = Nothing
        Me.tb_numprog.NTSRepositoryItemMemo = Nothing
        Me.tb_numprog.NTSRepositoryItemText = Nothing
        Me.tb_numprog.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_numprog.OptionsFilter.AllowFilter = False
        Me.tb_numprog.Visible = True
        Me.tb_numprog.VisibleIndex = 3
        Me.tb_numprog.Width = 56
        '
        'tb_numdata
        '
        Me.tb_numdata.AppearanceCell.Options.UseBackColor = True
        Me.tb_numdata.AppearanceCell.Options.UseTextOptions = True
        Me.tb_numdata.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_numdata.Caption = "Data Ult.Em."
        Me.tb_numdata.Enabled = True
        Me.tb_numdata.FieldName = "tb_numdata"
        Me.tb_numdata.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_numdata.Name = "tb_numdata"
        Me.tb_numdata.NTSRepositoryComboBox = Nothing
        Me.tb_numdata.NTSRepositoryItemCheck = Nothing
        Me.tb_numdata.NTSRepositoryItemMemo = Nothing
        Me.tb_numdata.NTSRepositoryItemText = Nothing
        Me.tb_numdata.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_numdata.OptionsFilter.AllowFilter = False
        Me.tb_numdata.Visible = True
        Me.tb_numdata.VisibleIndex = 4
        Me.tb_numdata.Width = 71
        '
        'tb_numprog2
        '
        Me.tb_numprog2.AppearanceCell.Options.UseBackColor = True
        Me.tb_numprog2.AppearanceCell.Options.UseTextOptions = True
        Me.tb_numprog2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_numprog2.Caption = "N°Ult.Tr."
        Me.tb_numprog2.Enabled = True
        Me.tb_numprog2.FieldName = "tb_numprog2"
        Me.tb_numprog2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_numprog2.Name = "tb_numprog2"
        Me.tb_numprog2.NTSRepositoryComboBox = Nothing
        Me.tb_numprog2.NTSRepositoryItemCheck = Nothing
        Me.tb_numprog2.NTSRepositoryItemMemo = Nothing
        Me.tb_numprog2.NTSRepositoryItemText = Nothing
        Me.tb_numprog2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_numprog2.OptionsFilter.AllowFilter = False
        Me.tb_numprog2.Visible = True
        Me.tb_numprog2.VisibleIndex = 5
        Me.tb_numprog2.Width = 53
        '
        'tb_numdata2
        '
        Me.tb_numdata2.AppearanceCell.Options.UseBackColor = True
        Me.tb_numdata2.AppearanceCell.Options.UseTextOptions = True
        Me.tb_numdata2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_numdata2.Caption = "Data Ult.Tr."
        Me.tb_numdata2.Enabled = True
        Me.tb_numdata2.FieldName = "tb_numdata2"
        Me.tb_numdata2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_numdata2.Name = "tb_numdata2"
        Me.tb_numdata2.NTSRepositoryComboBox = Nothing
        Me.tb_numdata2.NTSRepositoryItemCheck = Nothing
        Me.tb_numdata2.NTSRepositoryItemMemo = Nothing
        Me.tb_numdata2.NTSRepositoryItemText = Nothing
        Me.tb_numdata2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_numdata2.OptionsFilter.AllowFilter = False
        Me.tb_numdata2.Visible = True
        Me.tb_numdata2.VisibleIndex = 6
        Me.tb_numdata2.Width = 72
        '
        'tb_numval
        '
        Me.tb_numval.AppearanceCell.Options.UseBackColor = True
        Me.tb_numval.AppearanceCell.Options.UseTextOptions = True
        Me.tb_numval.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_numval.Caption = "N°Reg.IVA"
        Me.tb_numval.Enabled = True
        Me.tb_numval.FieldName = "tb_numval"
        Me.tb_numval.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_numval.Name = "tb_numval"
        Me.tb_numval.NTSRepositoryComboBox = Nothing
        Me.tb_numval.NTSRepositoryItemCheck = Nothing
        Me.tb_numval.NTSRepositoryItemMemo = Nothing
        Me.tb_numval.NTSRepositoryItemText = Nothing
        Me.tb_numval.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_numval.OptionsFilter.AllowFilter = False
        Me.tb_numval.Visible = True
        Me.tb_numval.VisibleIndex = 7
        Me.tb_numval.Width = 65
        '
        'tb_numflag
        '
        Me.tb_numflag.AppearanceCell.Options.UseBackColor = True
        Me.tb_numflag.AppearanceCell.Options.UseTextOptions = True
        Me.tb_numflag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_numflag.Caption = "Tipo Registr."
        Me.tb_numflag.Enabled = True
        Me.tb_numflag.FieldName = "tb_numflag"
        Me.tb_numflag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_numflag.Name = "tb_numflag"
        Me.tb_numflag.NTSRepositoryComboBox = Nothing
        Me.tb_numflag.NTSRepositoryItemCheck = Nothing
        Me.tb_numflag.NTSRepositoryItemMemo = Nothing
        Me.tb_numflag.NTSRepositoryItemText = Nothing
        Me.tb_numflag.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_numflag.OptionsFilter.AllowFilter = False
        Me.tb_numflag.Visible = True
        Me.tb_numflag.VisibleIndex = 8
        Me.tb_numflag.Width = 76
        '
        'xx_numserie2
        '
        Me.xx_numserie2.AppearanceCell.Options.UseBackColor = True
        Me.xx_numserie2.AppearanceCell.Options.UseTextOptions = True
        Me.xx_numserie2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_numserie2.Caption = "Serie"
        Me.xx_numserie2.Enabled = True
        Me.xx_numserie2.FieldName = "xx_numserie2"
        Me.xx_numserie2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_numserie2.Name = "xx_numserie2"
        Me.xx_numserie2.NTSRepositoryComboBox = Nothing
        Me.xx_numserie2.NTSRepositoryItemCheck = Nothing
        Me.xx_numserie2.NTSRepositoryItemMemo = Nothing
        Me.xx_numserie2.NTSRepositoryItemText = Nothing
        Me.xx_numserie2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_numserie2.OptionsFilter.AllowFilter = False
        Me.xx_numserie2.Visible = True
        Me.xx_numserie2.VisibleIndex = 17
        Me.xx_numserie2.Width = 42
        '
        'xx_codroot
        '
        Me.xx_codroot.AppearanceCell.Options.UseBackColor = True
        Me.xx_codroot.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codroot.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codroot.Caption = "Codice Root"
        Me.xx_codroot.Enabled = True
        Me.xx_codroot.FieldName = "xx_codroot"
        Me.xx_codroot.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codroot.Name = "xx_codroot"
        Me.xx_codroot.NTSRepositoryComboBox = Nothing
        Me.xx_codroot.NTSRepositoryItemCheck = Nothing
        Me.xx_codroot.NTSRepositoryItemMemo = Nothing
        Me.xx_codroot.NTSRepositoryItemText = Nothing
        Me.xx_codroot.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codroot.OptionsFilter.AllowFilter = False
        Me.xx_codroot.Visible = True
        Me.xx_codroot.VisibleIndex = 18
        '
        'tb_alfpro
        '
        Me.tb_alfpro.AppearanceCell.Options.UseBackColor = True
        Me.tb_alfpro.AppearanceCell.Options.UseTextOptions = True
        Me.tb_alfpro.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_alfpro.Caption = "Serie Pro."
        Me.tb_alfpro.Enabled = True
        Me.tb_alfpro.FieldName = "tb_alfpro"
        Me.tb_alfpro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_alfpro.Name = "tb_alfpro"
        Me.tb_alfpro.NTSRepositoryComboBox = Nothing
        Me.tb_alfpro.NTSRepositoryItemCheck = Nothing
        Me.tb_alfpro.NTSRepositoryItemMemo = Nothing
        Me.tb_alfpro.NTSRepositoryItemText = Nothing
        Me.tb_alfpro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_alfpro.OptionsFilter.AllowFilter = False
        Me.tb_alfpro.Visible = True
        Me.tb_alfpro.VisibleIndex = 19
        '
        'tb_note
        '
        Me.tb_note.AppearanceCell.Options.UseBackColor = True
        Me.tb_note.AppearanceCell.Options.UseTextOptions = True
        Me.tb_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_note.Caption = "Note"
        Me.tb_note.Enabled = True
        Me.tb_note.FieldName = "tb_note"
        Me.tb_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_note.Name = "tb_note"
        Me.tb_note.NTSRepositoryComboBox = Nothing
        Me.tb_note.NTSRepositoryItemCheck = Nothing
        Me.tb_note.NTSRepositoryItemMemo = Nothing
        Me.tb_note.NTSRepositoryItemText = Nothing
        Me.tb_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_note.OptionsFilter.AllowFilter = False
        Me.tb_note.Visible = True
        Me.tb_note.VisibleIndex = 20
        '
        'liTipo
        '
        Me.liTipo.Cursor = System.Windows.Forms.Cursors.Default
        Me.liTipo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.liTipo.ItemHeight = 14
        Me.liTipo.Location = New System.Drawing.Point(2, 20)
        Me.liTipo.Name = "liTipo"
        Me.liTipo.NTSDbField = ""
        Me.liTipo.Size = New System.Drawing.Size(252, 464)
        Me.liTipo.TabIndex = 6
        '
        'fmTipo
        '
        Me.fmTipo.AllowDrop = True
        Me.fmTipo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTipo.Appearance.Options.UseBackColor = True
        Me.fmTipo.Controls.Add(Me.liTipo)
        Me.fmTipo.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTipo.Dock = System.Windows.Forms.DockStyle.Left
        Me.fmTipo.Location = New System.Drawing.Point(0, 30)
        Me.fmTipo.Name = "fmTipo"
        Me.fmTipo.Size = New System.Drawing.Size(256, 486)
        Me.fmTipo.TabIndex = 6
        Me.fmTipo.Text = "Tipo numerazione"
        '
        'fmNumerazioni
        '
        Me.fmNumerazioni.AllowDrop = True
        Me.fmNumerazioni.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmNumerazioni.Appearance.Options.UseBackColor = True
        Me.fmNumerazioni.Controls.Add(Me.grDati)
        Me.fmNumerazioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmNumerazioni.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmNumerazioni.Location = New System.Drawing.Point(256, 30)
        Me.fmNumerazioni.Name = "fmNumerazioni"
        Me.fmNumerazioni.Size = New System.Drawing.Size(536, 486)
        Me.fmNumerazioni.TabIndex = 7
        Me.fmNumerazioni.Text = "Numeratori"
        '
        'FRM__NUME
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 516)
        Me.Controls.Add(Me.fmNumerazioni)
        Me.Controls.Add(Me.fmTipo)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.HelpButton = True
        Me.Name = "FRM__NUME"
        Me.NTSLastControlFocussed = Me.grDati
        Me.Text = "NUMERAZIONI DITTA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SolnonexBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grDati, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvDati, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.liTipo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmTipo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTipo.ResumeLayout(False)
        CType(Me.fmNumerazioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmNumerazioni.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
