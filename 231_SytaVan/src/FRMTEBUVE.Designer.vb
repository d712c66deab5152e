<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRMTEBUVE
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMTEBUVE))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbApri = New SytaVan.NTSBarButtonItem
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbCancella = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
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
        Me.pnForm = New SytaVan.NTSPanel
        Me.grBuve = New SytaVan.NTSGrid
        Me.grvBuve = New SytaVan.NTSGridView
        Me.codditt = New SytaVan.NTSGridColumn
        Me.bv_tipork = New SytaVan.NTSGridColumn
        Me.bv_anno = New SytaVan.NTSGridColumn
        Me.bv_magaz = New SytaVan.NTSGridColumn
        Me.xx_magaz = New SytaVan.NTSGridColumn
        Me.bv_codage = New SytaVan.NTSGridColumn
        Me.xx_codage = New SytaVan.NTSGridColumn
        Me.bv_codcfam = New SytaVan.NTSGridColumn
        Me.xx_codcfam = New SytaVan.NTSGridColumn
        Me.bv_conto = New SytaVan.NTSGridColumn
        Me.xx_conto = New SytaVan.NTSGridColumn
        Me.bv_codgmer = New SytaVan.NTSGridColumn
        Me.xx_codgmer = New SytaVan.NTSGridColumn
        Me.bv_mese = New SytaVan.NTSGridColumn
        Me.bv_settim = New SytaVan.NTSGridColumn
        Me.bv_qtaini = New SytaVan.NTSGridColumn
        Me.bv_valini = New SytaVan.NTSGridColumn
        Me.bv_qtarev = New SytaVan.NTSGridColumn
        Me.bv_valrev = New SytaVan.NTSGridColumn
        Me.pnBottom = New SytaVan.NTSPanel
        Me.cmdArticoli = New SytaVan.NTSButton
        Me.cmdPagamenti = New SytaVan.NTSButton
        Me.pnTop = New SytaVan.NTSPanel
        Me.lbSlash = New SytaVan.NTSLabel
        Me.lbAnno = New SytaVan.NTSLabel
        Me.lbTipoAnno = New SytaVan.NTSLabel
        Me.lbTipobudget = New SytaVan.NTSLabel
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnForm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnForm.SuspendLayout()
        CType(Me.grBuve, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvBuve, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbGuida, Me.tlbEsci, Me.tlbZoom, Me.tlbRecordNuovo, Me.tlbRecordSalva, Me.tlbRecordRipristina, Me.tlbRecordCancella, Me.tlbApri, Me.tlbEsplodiSottocommessa, Me.tlbCalcolaPreventivo})
        Me.NtsBarManager1.MaxItemId = 28
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordNuovo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbApri.Id = 21
        Me.tlbApri.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
        Me.tlbApri.Name = "tlbApri"
        Me.tlbApri.Visible = True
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
        'tlbRecordNuovo
        '
        Me.tlbRecordNuovo.Caption = "Record nuovo"
        Me.tlbRecordNuovo.Glyph = CType(resources.GetObject("tlbRecordNuovo.Glyph"), System.Drawing.Image)
        Me.tlbRecordNuovo.Id = 17
        Me.tlbRecordNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F2))
        Me.tlbRecordNuovo.Name = "tlbRecordNuovo"
        Me.tlbRecordNuovo.Visible = True
        '
        'tlbRecordSalva
        '
        Me.tlbRecordSalva.Caption = "Record salva"
        Me.tlbRecordSalva.Glyph = CType(resources.GetObject("tlbRecordSalva.Glyph"), System.Drawing.Image)
        Me.tlbRecordSalva.Id = 18
        Me.tlbRecordSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F9))
        Me.tlbRecordSalva.Name = "tlbRecordSalva"
        Me.tlbRecordSalva.Visible = True
        '
        'tlbRecordRipristina
        '
        Me.tlbRecordRipristina.Caption = "Record ripristina"
        Me.tlbRecordRipristina.Glyph = CType(resources.GetObject("tlbRecordRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRecordRipristina.Id = 19
        Me.tlbRecordRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8))
        Me.tlbRecordRipristina.Name = "tlbRecordRipristina"
        Me.tlbRecordRipristina.Visible = True
        '
        'tlbRecordCancella
        '
        Me.tlbRecordCancella.Caption = "Record cancella"
        Me.tlbRecordCancella.Glyph = CType(resources.GetObject("tlbRecordCancella.Glyph"), System.Drawing.Image)
        Me.tlbRecordCancella.Id = 20
        Me.tlbRecordCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4))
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
        'pnForm
        '
        Me.pnForm.AllowDrop = True
        Me.pnForm.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnForm.Appearance.Options.UseBackColor = True
        Me.pnForm.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnForm.Controls.Add(Me.grBuve)
        Me.pnForm.Controls.Add(Me.pnBottom)
        Me.pnForm.Controls.Add(Me.pnTop)
        Me.pnForm.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnForm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnForm.Location = New System.Drawing.Point(0, 30)
        Me.pnForm.Name = "pnForm"
        Me.pnForm.Size = New System.Drawing.Size(823, 337)
        Me.pnForm.TabIndex = 11
        Me.pnForm.Text = "NtsPanel1"
        '
        'grBuve
        '
        Me.grBuve.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grBuve.EmbeddedNavigator.Name = ""
        Me.grBuve.Location = New System.Drawing.Point(0, 44)
        Me.grBuve.MainView = Me.grvBuve
        Me.grBuve.Name = "grBuve"
        Me.grBuve.Size = New System.Drawing.Size(823, 249)
        Me.grBuve.TabIndex = 12
        Me.grBuve.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvBuve})
        '
        'grvBuve
        '
        Me.grvBuve.ActiveFilterEnabled = False
        Me.grvBuve.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codditt, Me.bv_tipork, Me.bv_anno, Me.bv_magaz, Me.xx_magaz, Me.bv_codage, Me.xx_codage, Me.bv_codcfam, Me.xx_codcfam, Me.bv_conto, Me.xx_conto, Me.bv_codgmer, Me.xx_codgmer, Me.bv_mese, Me.bv_settim, Me.bv_qtaini, Me.bv_valini, Me.bv_qtarev, Me.bv_valrev})
        Me.grvBuve.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvBuve.Enabled = True
        Me.grvBuve.GridControl = Me.grBuve
        Me.grvBuve.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvBuve.Name = "grvBuve"
        Me.grvBuve.NTSAllowDelete = True
        Me.grvBuve.NTSAllowInsert = True
        Me.grvBuve.NTSAllowUpdate = True
        Me.grvBuve.NTSMenuContext = Nothing
        Me.grvBuve.OptionsCustomization.AllowRowSizing = True
        Me.grvBuve.OptionsFilter.AllowFilterEditor = False
        Me.grvBuve.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvBuve.OptionsNavigation.UseTabKey = False
        Me.grvBuve.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvBuve.OptionsView.ColumnAutoWidth = False
        Me.grvBuve.OptionsView.EnableAppearanceEvenRow = True
        Me.grvBuve.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvBuve.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvBuve.OptionsView.ShowGroupPanel = False
        Me.grvBuve.RowHeight = 16
        '
        'codditt
        '
        Me.codditt.AppearanceCell.Options.UseBackColor = True
        Me.codditt.AppearanceCell.Options.UseTextOptions = True
        Me.codditt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        'bv_tipork
        '
        Me.bv_tipork.AppearanceCell.Options.UseBackColor = True
        Me.bv_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.bv_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bv_tipork.Enabled = False
        Me.bv_tipork.FieldName = "bv_tipork"
        Me.bv_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bv_tipork.Name = "bv_tipork"
        Me.bv_tipork.NTSRepositoryComboBox = Nothing
        Me.bv_tipork.NTSRepositoryItemCheck = Nothing
        Me.bv_tipork.NTSRepositoryItemMemo = Nothing
        Me.bv_tipork.NTSRepositoryItemText = Nothing
        Me.bv_tipork.OptionsColumn.AllowEdit = False
        Me.bv_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bv_tipork.OptionsColumn.ReadOnly = True
        Me.bv_tipork.OptionsFilter.AllowFilter = False
        '
        'bv_anno
        '
        Me.bv_anno.AppearanceCell.Options.UseBackColor = True
        Me.bv_anno.AppearanceCell.Options.UseTextOptions = True
        Me.bv_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bv_anno.Enabled = False
        Me.bv_anno.FieldName = "bv_anno"
        Me.bv_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bv_anno.Name = "bv_anno"
        Me.bv_anno.NTSRepositoryComboBox = Nothing
        Me.bv_anno.NTSRepositoryItemCheck = Nothing
        Me.bv_anno.NTSRepositoryItemMemo = Nothing
        Me.bv_anno.NTSRepositoryItemText = Nothing
        Me.bv_anno.OptionsColumn.AllowEdit = False
        Me.bv_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bv_anno.OptionsColumn.ReadOnly = True
        Me.bv_anno.OptionsFilter.AllowFilter = False
        '
        'bv_magaz
        '
        Me.bv_magaz.AppearanceCell.Options.UseBackColor = True
        Me.bv_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.bv_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bv_magaz.Caption = "Magazzino"
        Me.bv_magaz.Enabled = True
        Me.bv_magaz.FieldName = "bv_magaz"
        Me.bv_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bv_magaz.Name = "bv_magaz"
        Me.bv_magaz.NTSRepositoryComboBox = Nothing
        Me.bv_magaz.NTSRepositoryItemCheck = Nothing
        Me.bv_magaz.NTSRepositoryItemMemo = Nothing
        Me.bv_magaz.NTSRepositoryItemText = Nothing
        Me.bv_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bv_magaz.OptionsFilter.AllowFilter = False
        Me.bv_magaz.Visible = True
        Me.bv_magaz.VisibleIndex = 0
        '
        'xx_magaz
        '
        Me.xx_magaz.AppearanceCell.Options.UseBackColor = True
        Me.xx_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.xx_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_magaz.Caption = "Descr. magazzino"
        Me.xx_magaz.Enabled = False
        Me.xx_magaz.FieldName = "xx_magaz"
        Me.xx_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_magaz.Name = "xx_magaz"
        Me.xx_magaz.NTSRepositoryComboBox = Nothing
        Me.xx_magaz.NTSRepositoryItemCheck = Nothing
        Me.xx_magaz.NTSRepositoryItemMemo = Nothing
        Me.xx_magaz.NTSRepositoryItemText = Nothing
        Me.xx_magaz.OptionsColumn.AllowEdit = False
        Me.xx_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_magaz.OptionsColumn.ReadOnly = True
        Me.xx_magaz.OptionsFilter.AllowFilter = False
        Me.xx_magaz.Visible = True
        Me.xx_magaz.VisibleIndex = 1
        '
        'bv_codage
        '
        Me.bv_codage.AppearanceCell.Options.UseBackColor = True
        Me.bv_codage.AppearanceCell.Options.UseTextOptions = True
        Me.bv_codage.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bv_codage.Caption = "Agente"
        Me.bv_codage.Enabled = True
        Me.bv_codage.FieldName = "bv_codage"
        Me.bv_codage.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bv_codage.Name = "bv_codage"
        Me.bv_codage.NTSRepositoryComboBox = Nothing
        Me.bv_codage.NTSRepositoryItemCheck = Nothing
        Me.bv_codage.NTSRepositoryItemMemo = Nothing
        Me.bv_codage.NTSRepositoryItemText = Nothing
        Me.bv_codage.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bv_codage.OptionsFilter.AllowFilter = False
        Me.bv_codage.Visible = True
        Me.bv_codage.VisibleIndex = 2
        '
        'xx_codage
        '
        Me.xx_codage.AppearanceCell.Options.UseBackColor = True
        Me.xx_codage.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codage.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codage.Caption = "Descr. agente"
        Me.xx_codage.Enabled = False
        Me.xx_codage.FieldName = "xx_codage"
        Me.xx_codage.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codage.Name = "xx_codage"
        Me.xx_codage.NTSRepositoryComboBox = Nothing
        Me.xx_codage.NTSRepositoryItemCheck = Nothing
        Me.xx_codage.NTSRepositoryItemMemo = Nothing
        Me.xx_codage.NTSRepositoryItemText = Nothing
        Me.xx_codage.OptionsColumn.AllowEdit = False
        Me.xx_codage.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codage.OptionsColumn.ReadOnly = True
        Me.xx_codage.OptionsFilter.AllowFilter = False
        Me.xx_codage.Visible = True
        Me.xx_codage.VisibleIndex = 3
        '
        'bv_codcfam
        '
        Me.bv_codcfam.AppearanceCell.Options.UseBackColor = True
        Me.bv_codcfam.AppearanceCell.Options.UseTextOptions = True
        Me.bv_codcfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bv_codcfam.Caption = "Famiglia"
        Me.bv_codcfam.Enabled = True
        Me.bv_codcfam.FieldName = "bv_codcfam"
        Me.bv_codcfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bv_codcfam.Name = "bv_codcfam"
        Me.bv_codcfam.NTSRepositoryComboBox = Nothing
        Me.bv_codcfam.NTSRepositoryItemCheck = Nothing
        Me.bv_codcfam.NTSRepositoryItemMemo = Nothing
        Me.bv_codcfam.NTSRepositoryItemText = Nothing
        Me.bv_codcfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bv_codcfam.OptionsFilter.AllowFilter = False
        Me.bv_codcfam.Visible = True
        Me.bv_codcfam.VisibleIndex = 4
        '
        'xx_codcfam
        '
        Me.xx_codcfam.AppearanceCell.Options.UseBackColor = True
        Me.xx_codcfam.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codcfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codcfam.Caption = "Descr. famiglia"
        Me.xx_codcfam.Enabled = False
        Me.xx_codcfam.FieldName = "xx_codcfam"
        Me.xx_codcfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codcfam.Name = "xx_codcfam"
        Me.xx_codcfam.NTSRepositoryComboBox = Nothing
        Me.xx_codcfam.NTSRepositoryItemCheck = Nothing
        Me.xx_codcfam.NTSRepositoryItemMemo = Nothing
        Me.xx_codcfam.NTSRepositoryItemText = Nothing
        Me.xx_codcfam.OptionsColumn.AllowEdit = False
        Me.xx_codcfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codcfam.OptionsColumn.ReadOnly = True
        Me.xx_codcfam.OptionsFilter.AllowFilter = False
        Me.xx_codcfam.Visible = True
        Me.xx_codcfam.VisibleIndex = 5
        '
        'bv_conto
        '
        Me.bv_conto.AppearanceCell.Options.UseBackColor = True
        Me.bv_conto.AppearanceCell.Options.UseTextOptions = True
        Me.bv_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bv_conto.Caption = "Conto"
        Me.bv_conto.Enabled = True
        Me.bv_conto.FieldName = "bv_conto"
        Me.bv_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bv_conto.Name = "bv_conto"
        Me.bv_conto.NTSRepositoryComboBox = Nothing
        Me.bv_conto.NTSRepositoryItemCheck = Nothing
        Me.bv_conto.NTSRepositoryItemMemo = Nothing
        Me.bv_conto.NTSRepositoryItemText = Nothing
        Me.bv_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bv_conto.OptionsFilter.AllowFilter = False
        Me.bv_conto.Visible = True
        Me.bv_conto.VisibleIndex = 6
        '
        'xx_conto
        '
        Me.xx_conto.AppearanceCell.Options.UseBackColor = True
        Me.xx_conto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_conto.Caption = "Descr. conto"
        Me.xx_conto.Enabled = False
        Me.xx_conto.FieldName = "xx_conto"
        Me.xx_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_conto.Name = "xx_conto"
        Me.xx_conto.NTSRepositoryComboBox = Nothing
        Me.xx_conto.NTSRepositoryItemCheck = Nothing
        Me.xx_conto.NTSRepositoryItemMemo = Nothing
        Me.xx_conto.NTSRepositoryItemText = Nothing
        Me.xx_conto.OptionsColumn.AllowEdit = False
        Me.xx_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_conto.OptionsColumn.ReadOnly = True
        Me.xx_conto.OptionsFilter.AllowFilter = False
        Me.xx_conto.Visible = True
        Me.xx_conto.VisibleIndex = 7
        '
        'bv_codgmer
        '
        Me.bv_codgmer.AppearanceCell.Options.UseBackColor = True
        Me.bv_codgmer.AppearanceCell.Options.UseTextOptions = True
        Me.bv_codgmer.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bv_codgmer.Caption = "Gruppo merc."
        Me.bv_codgmer.Enabled = True
        Me.bv_codgmer.FieldName = "bv_codgmer"
        Me.bv_codgmer.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bv_codgmer.Name = "bv_codgmer"
        Me.bv_codgmer.NTSRepositoryComboBox = Nothing
        Me.bv_codgmer.NTSRepositoryItemCheck = Nothing
        Me.bv_codgmer.NTSRepositoryItemMemo = Nothing
        Me.bv_codgmer.NTSRepositoryItemText = Nothing
        Me.bv_codgmer.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bv_codgmer.OptionsFilter.AllowFilter = False
        Me.bv_codgmer.Visible = True
        Me.bv_codgmer.VisibleIndex = 8
        '
        'xx_codgmer
        '
        Me.xx_codgmer.AppearanceCell.Options.UseBackColor = True
        Me.xx_codgmer.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codgmer.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codgmer.Caption = "Descr. gruppo merc."
        Me.xx_codgmer.Enabled = False
        Me.xx_codgmer.FieldName = "xx_codgmer"
        Me.xx_codgmer.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codgmer.Name = "xx_codgmer"
        Me.xx_codgmer.NTSRepositoryComboBox = Nothing
        Me.xx_codgmer.NTSRepositoryItemCheck = Nothing
        Me.xx_codgmer.NTSRepositoryItemMemo = Nothing
        Me.xx_codgmer.NTSRepositoryItemText = Nothing
        Me.xx_codgmer.OptionsColumn.AllowEdit = False
        Me.xx_codgmer.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codgmer.OptionsColumn.ReadOnly = True
        Me.xx_codgmer.OptionsFilter.AllowFilter = False
        Me.xx_codgmer.Visible = True
        Me.xx_codgmer.VisibleIndex = 9
        '
        'bv_mese
        '
        Me.bv_mese.AppearanceCell.Options.UseBackColor = True
        Me.bv_mese.AppearanceCell.Options.UseTextOptions = True
        Me.bv_mese.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bv_mese.Caption = "Mese"
        Me.bv_mese.Enabled = True
        Me.bv_mese.FieldName = "bv_mese"
        Me.bv_mese.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bv_mese.Name = "bv_mese"
        Me.bv_mese.NTSRepositoryComboBox = Nothing
        Me.bv_mese.NTSRepositoryItemCheck = Nothing
        Me.bv_mese.NTSRepositoryItemMemo = Nothing
        Me.bv_mese.NTSRepositoryItemText = Nothing
        Me.bv_mese.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bv_mese.OptionsFilter.AllowFilter = False
        Me.bv_mese.Visible = True
        Me.bv_mese.VisibleIndex = 10
        '
        'bv_settim
        '
        Me.bv_settim.AppearanceCell.Options.UseBackColor = True
        Me.bv_settim.AppearanceCell.Options.UseTextOptions = True
        Me.bv_settim.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bv_settim.Caption = "Settimana"
        Me.bv_settim.Enabled = True
        Me.bv_settim.FieldName = "bv_settim"
        Me.bv_settim.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bv_settim.Name = "bv_settim"
        Me.bv_settim.NTSRepositoryComboBox = Nothing
        Me.bv_settim.NTSRepositoryItemCheck = Nothing
        Me.bv_settim.NTSRepositoryItemMemo = Nothing
        Me.bv_settim.NTSRepositoryItemText = Nothing
        Me.bv_settim.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bv_settim.OptionsFilter.AllowFilter = False
        Me.bv_settim.Visible = True
        Me.bv_settim.VisibleIndex = 11
        '
        'bv_qtaini
        '
        Me.bv_qtaini.AppearanceCell.Options.UseBackColor = True
        Me.bv_qtaini.AppearanceCell.Options.UseTextOptions = True
        Me.bv_qtaini.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bv_qtaini.Caption = "Qtà iniziale"
        Me.bv_qtaini.Enabled = True
        Me.bv_qtaini.FieldName = "bv_qtaini"
        Me.bv_qtaini.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bv_qtaini.Name = "bv_qtaini"
        Me.bv_qtaini.NTSRepositoryComboBox = Nothing
        Me.bv_qtaini.NTSRepositoryItemCheck = Nothing
        Me.bv_qtaini.NTSRepositoryItemMemo = Nothing
        Me.bv_qtaini.NTSRepositoryItemText = Nothing
        Me.bv_qtaini.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bv_qtaini.OptionsFilter.AllowFilter = False
        Me.bv_qtaini.Visible = True
        Me.bv_qtaini.VisibleIndex = 12
        '
        'bv_valini
        '
        Me.bv_valini.AppearanceCell.Options.UseBackColor = True
        Me.bv_valini.AppearanceCell.Options.UseTextOptions = True
        Me.bv_valini.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bv_valini.Caption = "Valore iniziale"
        Me.bv_valini.Enabled = True
        Me.bv_valini.FieldName = "bv_valini"
        Me.bv_valini.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bv_valini.Name = "bv_valini"
        Me.bv_valini.NTSRepositoryComboBox = Nothing
        Me.bv_valini.NTSRepositoryItemCheck = Nothing
        Me.bv_valini.NTSRepositoryItemMemo = Nothing
        Me.bv_valini.NTSRepositoryItemText = Nothing
        Me.bv_valini.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bv_valini.OptionsFilter.AllowFilter = False
        Me.bv_valini.Visible = True
        Me.bv_valini.VisibleIndex = 13
        '
        'bv_qtarev
        '
        Me.bv_qtarev.AppearanceCell.Options.UseBackColor = True
        Me.bv_qtarev.AppearanceCell.Options.UseTextOptions = True
        Me.bv_qtarev.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bv_qtarev.Caption = "Qtà revis."
        Me.bv_qtarev.Enabled = True
        Me.bv_qtarev.FieldName = "bv_qtarev"
        Me.bv_qtarev.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bv_qtarev.Name = "bv_qtarev"
        Me.bv_qtarev.NTSRepositoryComboBox = Nothing
        Me.bv_qtarev.NTSRepositoryItemCheck = Nothing
        Me.bv_qtarev.NTSRepositoryItemMemo = Nothing
        Me.bv_qtarev.NTSRepositoryItemText = Nothing
        Me.bv_qtarev.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bv_qtarev.OptionsFilter.AllowFilter = False
        Me.bv_qtarev.Visible = True
        Me.bv_qtarev.VisibleIndex = 14
        '
        'bv_valrev
        '
        Me.bv_valrev.AppearanceCell.Options.UseBackColor = True
        Me.bv_valrev.AppearanceCell.Options.UseTextOptions = True
        Me.bv_valrev.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bv_valrev.Caption = "Valore revis."
        Me.bv_valrev.Enabled = True
        Me.bv_valrev.FieldName = "bv_valrev"
        Me.bv_valrev.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.bv_valrev.Name = "bv_valrev"
        Me.bv_valrev.NTSRepositoryComboBox = Nothing
        Me.bv_valrev.NTSRepositoryItemCheck = Nothing
        Me.bv_valrev.NTSRepositoryItemMemo = Nothing
        Me.bv_valrev.NTSRepositoryItemText = Nothing
        Me.bv_valrev.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.bv_valrev.OptionsFilter.AllowFilter = False
        Me.bv_valrev.Visible = True
        Me.bv_valrev.VisibleIndex = 15
        '
        'pnBottom
        '
        Me.pnBottom.AllowDrop = True
        Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottom.Appearance.Options.UseBackColor = True
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.cmdArticoli)
        Me.pnBottom.Controls.Add(Me.cmdPagamenti)
        Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(0, 293)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.Size = New System.Drawing.Size(823, 44)
        Me.pnBottom.TabIndex = 11
        Me.pnBottom.Text = "NtsPanel1"
        '
        'cmdArticoli
        '
        Me.cmdArticoli.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdArticoli.ImageText = ""
        Me.cmdArticoli.Location = New System.Drawing.Point(465, 12)
        Me.cmdArticoli.Name = "cmdArticoli"
        Me.cmdArticoli.Size = New System.Drawing.Size(170, 25)
        Me.cmdArticoli.TabIndex = 23
        Me.cmdArticoli.Text = "Dettaglio Articoli"
        '
        'cmdPagamenti
        '
        Me.cmdPagamenti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPagamenti.ImageText = ""
        Me.cmdPagamenti.Location = New System.Drawing.Point(641, 12)
        Me.cmdPagamenti.Name = "cmdPagamenti"
        Me.cmdPagamenti.Size = New System.Drawing.Size(170, 25)
        Me.cmdPagamenti.TabIndex = 0
        Me.cmdPagamenti.Text = "Dettaglio Pagamenti"
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.lbSlash)
        Me.pnTop.Controls.Add(Me.lbAnno)
        Me.pnTop.Controls.Add(Me.lbTipoAnno)
        Me.pnTop.Controls.Add(Me.lbTipobudget)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 0)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(823, 44)
        Me.pnTop.TabIndex = 10
        Me.pnTop.Text = "NtsPanel1"
        '
        'lbSlash
        '
        Me.lbSlash.AutoSize = True
        Me.lbSlash.BackColor = System.Drawing.Color.Transparent
        Me.lbSlash.Location = New System.Drawing.Point(199, 13)
        Me.lbSlash.Name = "lbSlash"
        Me.lbSlash.NTSDbField = ""
        Me.lbSlash.Size = New System.Drawing.Size(17, 13)
        Me.lbSlash.TabIndex = 24
        Me.lbSlash.Text = " / "
        Me.lbSlash.Tooltip = ""
        Me.lbSlash.UseMnemonic = False
        '
        'lbAnno
        '
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbAnno.Location = New System.Drawing.Point(222, 12)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.NTSDbField = ""
        Me.lbAnno.Size = New System.Drawing.Size(54, 20)
        Me.lbAnno.TabIndex = 23
        Me.lbAnno.Tooltip = ""
        Me.lbAnno.UseMnemonic = False
        '
        'lbTipoAnno
        '
        Me.lbTipoAnno.AutoSize = True
        Me.lbTipoAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoAnno.Location = New System.Drawing.Point(14, 13)
        Me.lbTipoAnno.Name = "lbTipoAnno"
        Me.lbTipoAnno.NTSDbField = ""
        Me.lbTipoAnno.Size = New System.Drawing.Size(70, 13)
        Me.lbTipoAnno.TabIndex = 20
        Me.lbTipoAnno.Text = "Budget/Anno"
        Me.lbTipoAnno.Tooltip = ""
        Me.lbTipoAnno.UseMnemonic = False
        '
        'lbTipobudget
        '
        Me.lbTipobudget.BackColor = System.Drawing.Color.Transparent
        Me.lbTipobudget.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbTipobudget.Location = New System.Drawing.Point(90, 12)
        Me.lbTipobudget.Name = "lbTipobudget"
        Me.lbTipobudget.NTSDbField = ""
        Me.lbTipobudget.Size = New System.Drawing.Size(103, 20)
        Me.lbTipobudget.TabIndex = 19
        Me.lbTipobudget.Tooltip = ""
        Me.lbTipobudget.UseMnemonic = False
        '
        'FRMTEBUVE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(823, 367)
        Me.Controls.Add(Me.pnForm)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMTEBUVE"
        Me.Text = "GESTIONE BUDGET VENDITE"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnForm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnForm.ResumeLayout(False)
        CType(Me.grBuve, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvBuve, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbApri As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsplodiSottocommessa As SytaVan.NTSBarMenuItem
    Public WithEvents tlbCalcolaPreventivo As SytaVan.NTSBarMenuItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents pnForm As SytaVan.NTSPanel
    Public WithEvents pnBottom As SytaVan.NTSPanel
    Public WithEvents cmdArticoli As SytaVan.NTSButton
    Public WithEvents cmdPagamenti As SytaVan.NTSButton
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents lbSlash As SytaVan.NTSLabel
    Public WithEvents lbAnno As SytaVan.NTSLabel
    Public WithEvents lbTipoAnno As SytaVan.NTSLabel
    Public WithEvents lbTipobudget As SytaVan.NTSLabel
    Public WithEvents grBuve As SytaVan.NTSGrid
    Public WithEvents grvBuve As SytaVan.NTSGridView
    Public WithEvents codditt As SytaVan.NTSGridColumn
    Public WithEvents bv_tipork As SytaVan.NTSGridColumn
    Public WithEvents bv_anno As SytaVan.NTSGridColumn
    Public WithEvents bv_magaz As SytaVan.NTSGridColumn
    Public WithEvents xx_magaz As SytaVan.NTSGridColumn
    Public WithEvents bv_codage As SytaVan.NTSGridColumn
    Public WithEvents xx_codage As SytaVan.NTSGridColumn
    Public WithEvents bv_codcfam As SytaVan.NTSGridColumn
    Public WithEvents xx_codcfam As SytaVan.NTSGridColumn
    Public WithEvents bv_conto As SytaVan.NTSGridColumn
    Public WithEvents xx_conto As SytaVan.NTSGridColumn
    Public WithEvents bv_codgmer As SytaVan.NTSGridColumn
    Public WithEvents xx_codgmer As SytaVan.NTSGridColumn
    Public WithEvents bv_mese As SytaVan.NTSGridColumn
    Public WithEvents bv_settim As SytaVan.NTSGridColumn
    Public WithEvents bv_qtaini As SytaVan.NTSGridColumn
    Public WithEvents bv_valini As SytaVan.NTSGridColumn
    Public WithEvents bv_qtarev As SytaVan.NTSGridColumn
    Public WithEvents bv_valrev As SytaVan.NTSGridColumn
End Class
