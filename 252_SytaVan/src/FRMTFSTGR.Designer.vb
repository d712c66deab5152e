Partial Class FRMTFSTGR
	Inherits FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents tlbMain As NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents tlbApri As NTSBarButtonItem
    Public WithEvents pnGrid As NTSPanel
    Public WithEvents grPngr As NTSGrid
    Public WithEvents grvPngr As NTSGridView
    Public WithEvents xx_desbanca As NTSGridColumn
    Public WithEvents tt_fido As NTSGridColumn
    Public WithEvents xx_tiposaldo As NTSGridColumn
    Public WithEvents tt_imp1 As NTSGridColumn
    Public WithEvents tt_imp10 As NTSGridColumn
    Public WithEvents tt_imp5 As NTSGridColumn
    Public WithEvents tt_imp4 As NTSGridColumn
    Public WithEvents tt_imp3 As NTSGridColumn
    Public WithEvents tt_imp8 As NTSGridColumn
    Public WithEvents tt_imp7 As NTSGridColumn
    Public WithEvents tt_imp6 As NTSGridColumn
    Public WithEvents tt_imp2 As NTSGridColumn
    Public WithEvents tt_imp9 As NTSGridColumn
    Public WithEvents tt_imp11 As NTSGridColumn
    Public WithEvents tt_imp12 As NTSGridColumn
    Public WithEvents tt_codbanc As NTSGridColumn
    Public WithEvents tb_conbanc As NTSGridColumn
    Public WithEvents tlbVisPart As NTSBarButtonItem


    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMTFSTGR))
        Me.NtsBarManager1 = New NTSBarManager
        Me.tlbMain = New NTSBar
        Me.tlbApri = New NTSBarButtonItem
        Me.tlbEsci = New NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.grPngr = New NTSGrid
        Me.grvPngr = New NTSGridView
        Me.xx_desbanca = New NTSGridColumn
        Me.xx_tiposaldo = New NTSGridColumn
        Me.tt_fido = New NTSGridColumn
        Me.tt_imp1 = New NTSGridColumn
        Me.tt_imp2 = New NTSGridColumn
        Me.tt_imp3 = New NTSGridColumn
        Me.tt_imp4 = New NTSGridColumn
        Me.tt_imp5 = New NTSGridColumn
        Me.tt_imp6 = New NTSGridColumn
        Me.tt_imp7 = New NTSGridColumn
        Me.tt_imp8 = New NTSGridColumn
        Me.tt_imp9 = New NTSGridColumn
        Me.tt_imp10 = New NTSGridColumn
        Me.tt_imp11 = New NTSGridColumn
        Me.tt_imp12 = New NTSGridColumn
        Me.tt_codbanc = New NTSGridColumn
        Me.tb_conbanc = New NTSGridColumn
        Me.pnGrid = New NTSPanel
        Me.tlbVisPart = New NTSBarButtonItem
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grPngr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvPngr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGrid.SuspendLayout()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbEsci, Me.tlbApri, Me.tlbVisPart})
        Me.NtsBarManager1.MaxItemId = 27
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisPart), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci, True)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbApri
        '
        Me.tlbApri.Caption = "Visualizza dettaglio"
        Me.tlbApri.Glyph = CType(resources.GetObject("tlbApri.Glyph"), System.Drawing.Image)
        Me.tlbApri.Id = 23
        Me.tlbApri.Name = "tlbApri"
        Me.tlbApri.Visible = True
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
        '
        'barDockControlBottom
        '
        '
        'barDockControlLeft
        '
        '
        'barDockControlRight
        '
        '
        'grPngr
        '
        Me.grPngr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grPngr.EmbeddedNavigator.Name = ""
        Me.grPngr.Location = New System.Drawing.Point(0, 0)
        Me.grPngr.MainView = Me.grvPngr
        Me.grPngr.Name = "grPngr"
        Me.grPngr.Size = New System.Drawing.Size(648, 412)
        Me.grPngr.TabIndex = 5
        Me.grPngr.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvPngr})
        '
        'grvPngr
        '
        Me.grvPngr.ActiveFilterEnabled = False
        Me.grvPngr.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_desbanca, Me.xx_tiposaldo, Me.tt_fido, Me.tt_imp1, Me.tt_imp2, Me.tt_imp3, Me.tt_imp4, Me.tt_imp5, Me.tt_imp6, Me.tt_imp7, Me.tt_imp8, Me.tt_imp9, Me.tt_imp10, Me.tt_imp11, Me.tt_imp12, Me.tt_codbanc, Me.tb_conbanc})
        Me.grvPngr.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvPngr.Enabled = True
        Me.grvPngr.GridControl = Me.grPngr
        Me.grvPngr.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvPngr.MinRowHeight = 14
        Me.grvPngr.Name = "grvPngr"
        Me.grvPngr.NTSAllowDelete = True
        Me.grvPngr.NTSAllowInsert = True
        Me.grvPngr.NTSAllowUpdate = True
        Me.grvPngr.NTSMenuContext = Nothing
        Me.grvPngr.OptionsCustomization.AllowRowSizing = True
        Me.grvPngr.OptionsFilter.AllowFilterEditor = False
        Me.grvPngr.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvPngr.OptionsNavigation.UseTabKey = False
        Me.grvPngr.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvPngr.OptionsView.ColumnAutoWidth = False
        Me.grvPngr.OptionsView.EnableAppearanceEvenRow = True
        Me.grvPngr.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvPngr.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvPngr.OptionsView.ShowGroupPanel = False
        Me.grvPngr.RowHeight = 16
        '
        'xx_desbanca
        '
        Me.xx_desbanca.AppearanceCell.Options.UseBackColor = True
        Me.xx_desbanca.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desbanca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desbanca.Caption = "Banca"
        Me.xx_desbanca.Enabled = True
        Me.xx_desbanca.FieldName = "xx_desbanca"
        Me.xx_desbanca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desbanca.Name = "xx_desbanca"
        Me.xx_desbanca.NTSRepositoryComboBox = Nothing
        Me.xx_desbanca.NTSRepositoryItemCheck = Nothing
        Me.xx_desbanca.NTSRepositoryItemMemo = Nothing
        Me.xx_desbanca.NTSRepositoryItemText = Nothing
        Me.xx_desbanca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desbanca.OptionsFilter.AllowFilter = False
        Me.xx_desbanca.Visible = True
        Me.xx_desbanca.VisibleIndex = 0
        Me.xx_desbanca.Width = 70
        '
        'xx_tiposaldo
        '
        Me.xx_tiposaldo.AppearanceCell.Options.UseBackColor = True
        Me.xx_tiposaldo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tiposaldo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_tiposaldo.Caption = "Tipo saldo"
        Me.xx_tiposaldo.Enabled = True
        Me.xx_tiposaldo.FieldName = "xx_tiposaldo"
        Me.xx_tiposaldo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tiposaldo.Name = "xx_tiposaldo"
        Me.xx_tiposaldo.NTSRepositoryComboBox = Nothing
        Me.xx_tiposaldo.NTSRepositoryItemCheck = Nothing
        Me.xx_tiposaldo.NTSRepositoryItemMemo = Nothing
        Me.xx_tiposaldo.NTSRepositoryItemText = Nothing
        Me.xx_tiposaldo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tiposaldo.OptionsFilter.AllowFilter = False
        Me.xx_tiposaldo.Visible = True
        Me.xx_tiposaldo.VisibleIndex = 1
        Me.xx_tiposaldo.Width = 70
        '
        'tt_fido
        '
        Me.tt_fido.AppearanceCell.Options.UseBackColor = True
        Me.tt_fido.AppearanceCell.Options.UseTextOptions = True
        Me.tt_fido.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tt_fido.Caption = "Fido"
        Me.tt_fido.Enabled = True
        Me.tt_fido.FieldName = "tt_fido"
        Me.tt_fido.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_fido.Name = "tt_fido"
        Me.tt_fido.NTSRepositoryComboBox = Nothing
        Me.tt_fido.NTSRepositoryItemCheck = Nothing
        Me.tt_fido.NTSRepositoryItemMemo = Nothing
        Me.tt_fido.NTSRepositoryItemText = Nothing
        Me.tt_fido.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_fido.OptionsFilter.AllowFilter = False
        Me.tt_fido.Visible = True
        Me.tt_fido.VisibleIndex = 2
        Me.tt_fido.Width = 70
        '
        'tt_imp1
        '
        Me.tt_imp1.AppearanceCell.Options.UseBackColor = True
        Me.tt_imp1.AppearanceCell.Options.UseTextOptions = True
        Me.tt_imp1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tt_imp1.Caption = "tt_imp1"
        Me.tt_imp1.Enabled = True
        Me.tt_imp1.FieldName = "tt_imp1"
        Me.tt_imp1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_imp1.Name = "tt_imp1"
        Me.tt_imp1.NTSRepositoryComboBox = Nothing
        Me.tt_imp1.NTSRepositoryItemCheck = Nothing
        Me.tt_imp1.NTSRepositoryItemMemo = Nothing
        Me.tt_imp1.NTSRepositoryItemText = Nothing
        Me.tt_imp1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_imp1.OptionsFilter.AllowFilter = False
        Me.tt_imp1.Visible = True
        Me.tt_imp1.VisibleIndex = 3
        Me.tt_imp1.Width = 70
        '
        'tt_imp2
        '
        Me.tt_imp2.AppearanceCell.Options.UseBackColor = True
        Me.tt_imp2.AppearanceCell.Options.UseTextOptions = True
        Me.tt_imp2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tt_imp2.Caption = "tt_imp2"
        Me.tt_imp2.Enabled = True
        Me.tt_imp2.FieldName = "tt_imp2"
        Me.tt_imp2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_imp2.Name = "tt_imp2"
        Me.tt_imp2.NTSRepositoryComboBox = Nothing
        Me.tt_imp2.NTSRepositoryItemCheck = Nothing
        Me.tt_imp2.NTSRepositoryItemMemo = Nothing
        Me.tt_imp2.NTSRepositoryItemText = Nothing
        Me.tt_imp2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_imp2.OptionsFilter.AllowFilter = False
        Me.tt_imp2.Visible = True
        Me.tt_imp2.VisibleIndex = 4
        Me.tt_imp2.Width = 70
        '
        'tt_imp3
        '
        Me.tt_imp3.AppearanceCell.Options.UseBackColor = True
        Me.tt_imp3.AppearanceCell.Options.UseTextOptions = True
        Me.tt_imp3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tt_imp3.Caption = "tt_imp3"
        Me.tt_imp3.Enabled = True
        Me.tt_imp3.FieldName = "tt_imp3"
        Me.tt_imp3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_imp3.Name = "tt_imp3"
        Me.tt_imp3.NTSRepositoryComboBox = Nothing
        Me.tt_imp3.NTSRepositoryItemCheck = Nothing
        Me.tt_imp3.NTSRepositoryItemMemo = Nothing
        Me.tt_imp3.NTSRepositoryItemText = Nothing
        Me.tt_imp3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_imp3.OptionsFilter.AllowFilter = False
        Me.tt_imp3.Visible = True
        Me.tt_imp3.VisibleIndex = 5
        Me.tt_imp3.Width = 70
        '
        'tt_imp4
        '
        Me.tt_imp4.AppearanceCell.Options.UseBackColor = True
        Me.tt_imp4.AppearanceCell.Options.UseTextOptions = True
        Me.tt_imp4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tt_imp4.Caption = "tt_imp4"
        Me.tt_imp4.Enabled = True
        Me.tt_imp4.FieldName = "tt_imp4"
        Me.tt_imp4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_imp4.Name = "tt_imp4"
        Me.tt_imp4.NTSRepositoryComboBox = Nothing
        Me.tt_imp4.NTSRepositoryItemCheck = Nothing
        Me.tt_imp4.NTSRepositoryItemMemo = Nothing
        Me.tt_imp4.NTSRepositoryItemText = Nothing
        Me.tt_imp4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_imp4.OptionsFilter.AllowFilter = False
        Me.tt_imp4.Visible = True
        Me.tt_imp4.VisibleIndex = 6
        Me.tt_imp4.Width = 70
        '
        'tt_imp5
        '
        Me.tt_imp5.AppearanceCell.Options.UseBackColor = True
        Me.tt_imp5.AppearanceCell.Options.UseTextOptions = True
        Me.tt_imp5.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tt_imp5.Caption = "tt_imp5"
        Me.tt_imp5.Enabled = True
        Me.tt_imp5.FieldName = "tt_imp5"
        Me.tt_imp5.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_imp5.Name = "tt_imp5"
        Me.tt_imp5.NTSRepositoryComboBox = Nothing
        Me.tt_imp5.NTSRepositoryItemCheck = Nothing
        Me.tt_imp5.NTSRepositoryItemMemo = Nothing
        Me.tt_imp5.NTSRepositoryItemText = Nothing
        Me.tt_imp5.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_imp5.OptionsFilter.AllowFilter = False
        Me.tt_imp5.Visible = True
        Me.tt_imp5.VisibleIndex = 7
        Me.tt_imp5.Width = 70
        '
        'tt_imp6
        '
        Me.tt_imp6.AppearanceCell.Options.UseBackColor = True
        Me.tt_imp6.AppearanceCell.Options.UseTextOptions = True
        Me.tt_imp6.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tt_imp6.Caption = "tt_imp6"
        Me.tt_imp6.Enabled = True
        Me.tt_imp6.FieldName = "tt_imp6"
        Me.tt_imp6.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_imp6.Name = "tt_imp6"
        Me.tt_imp6.NTSRepositoryComboBox = Nothing
        Me.tt_imp6.NTSRepositoryItemCheck = Nothing
        Me.tt_imp6.NTSRepositoryItemMemo = Nothing
        Me.tt_imp6.NTSRepositoryItemText = Nothing
        Me.tt_imp6.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_imp6.OptionsFilter.AllowFilter = False
        Me.tt_imp6.Visible = True
        Me.tt_imp6.VisibleIndex = 8
        Me.tt_imp6.Width = 70
        '
        'tt_imp7
        '
        Me.tt_imp7.AppearanceCell.Options.UseBackColor = True
        Me.tt_imp7.AppearanceCell.Options.UseTextOptions = True
        Me.tt_imp7.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tt_imp7.Caption = "tt_imp7"
        Me.tt_imp7.Enabled = True
        Me.tt_imp7.FieldName = "tt_imp7"
        Me.tt_imp7.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_imp7.Name = "tt_imp7"
        Me.tt_imp7.NTSRepositoryComboBox = Nothing
        Me.tt_imp7.NTSRepositoryItemCheck = Nothing
        Me.tt_imp7.NTSRepositoryItemMemo = Nothing
        Me.tt_imp7.NTSRepositoryItemText = Nothing
        Me.tt_imp7.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_imp7.OptionsFilter.AllowFilter = False
        Me.tt_imp7.Visible = True
        Me.tt_imp7.VisibleIndex = 9
        Me.tt_imp7.Width = 70
        '
        'tt_imp8
        '
        Me.tt_imp8.AppearanceCell.Options.UseBackColor = True
        Me.tt_imp8.AppearanceCell.Options.UseTextOptions = True
        Me.tt_imp8.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tt_imp8.Caption = "tt_imp8"
        Me.tt_imp8.Enabled = True
        Me.tt_imp8.FieldName = "tt_imp8"
        Me.tt_imp8.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_imp8.Name = "tt_imp8"
        Me.tt_imp8.NTSRepositoryComboBox = Nothing
        Me.tt_imp8.NTSRepositoryItemCheck = Nothing
        Me.tt_imp8.NTSRepositoryItemMemo = Nothing
        Me.tt_imp8.NTSRepositoryItemText = Nothing
        Me.tt_imp8.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_imp8.OptionsFilter.AllowFilter = False
        Me.tt_imp8.Visible = True
        Me.tt_imp8.VisibleIndex = 10
        Me.tt_imp8.Width = 70
        '
        'tt_imp9
        '
        Me.tt_imp9.AppearanceCell.Options.UseBackColor = True
        Me.tt_imp9.AppearanceCell.Options.UseTextOptions = True
        Me.tt_imp9.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tt_imp9.Caption = "tt_imp9"
        Me.tt_imp9.Enabled = True
        Me.tt_imp9.FieldName = "tt_imp9"
        Me.tt_imp9.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_imp9.Name = "tt_imp9"
        Me.tt_imp9.NTSRepositoryComboBox = Nothing
        Me.tt_imp9.NTSRepositoryItemCheck = Nothing
        Me.tt_imp9.NTSRepositoryItemMemo = Nothing
        Me.tt_imp9.NTSRepositoryItemText = Nothing
        Me.tt_imp9.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_imp9.OptionsFilter.AllowFilter = False
        Me.tt_imp9.Visible = True
        Me.tt_imp9.VisibleIndex = 11
        Me.tt_imp9.Width = 70
        '
        'tt_imp10
        '
        Me.tt_imp10.AppearanceCell.Options.UseBackColor = True
        Me.tt_imp10.AppearanceCell.Options.UseTextOptions = True
        Me.tt_imp10.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tt_imp10.Caption = "tt_imp10"
        Me.tt_imp10.Enabled = True
        Me.tt_imp10.FieldName = "tt_imp10"
        Me.tt_imp10.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_imp10.Name = "tt_imp10"
        Me.tt_imp10.NTSRepositoryComboBox = Nothing
        Me.tt_imp10.NTSRepositoryItemCheck = Nothing
        Me.tt_imp10.NTSRepositoryItemMemo = Nothing
        Me.tt_imp10.NTSRepositoryItemText = Nothing
        Me.tt_imp10.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_imp10.OptionsFilter.AllowFilter = False
        Me.tt_imp10.Visible = True
        Me.tt_imp10.VisibleIndex = 12
        Me.tt_imp10.Width = 70
        '
        'tt_imp11
        '
        Me.tt_imp11.AppearanceCell.Options.UseBackColor = True
        Me.tt_imp11.AppearanceCell.Options.UseTextOptions = True
        Me.tt_imp11.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tt_imp11.Caption = "tt_imp11"
        Me.tt_imp11.Enabled = True
        Me.tt_imp11.FieldName = "tt_imp11"
        Me.tt_imp11.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_imp11.Name = "tt_imp11"
        Me.tt_imp11.NTSRepositoryComboBox = Nothing
        Me.tt_imp11.NTSRepositoryItemCheck = Nothing
        Me.tt_imp11.NTSRepositoryItemMemo = Nothing
        Me.tt_imp11.NTSRepositoryItemText = Nothing
        Me.tt_imp11.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_imp11.OptionsFilter.AllowFilter = False
        Me.tt_imp11.Visible = True
        Me.tt_imp11.VisibleIndex = 13
        Me.tt_imp11.Width = 70
        '
        'tt_imp12
        '
        Me.tt_imp12.AppearanceCell.Options.UseBackColor = True
        Me.tt_imp12.AppearanceCell.Options.UseTextOptions = True
        Me.tt_imp12.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tt_imp12.Caption = "tt_imp12"
        Me.tt_imp12.Enabled = True
        Me.tt_imp12.FieldName = "tt_imp12"
        Me.tt_imp12.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_imp12.Name = "tt_imp12"
        Me.tt_imp12.NTSRepositoryComboBox = Nothing
        Me.tt_imp12.NTSRepositoryItemCheck = Nothing
        Me.tt_imp12.NTSRepositoryItemMemo = Nothing
        Me.tt_imp12.NTSRepositoryItemText = Nothing
        Me.tt_imp12.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_imp12.OptionsFilter.AllowFilter = False
        Me.tt_imp12.Visible = True
        Me.tt_imp12.VisibleIndex = 14
        '
        'tt_codbanc
        '
        Me.tt_codbanc.AppearanceCell.Options.UseBackColor = True
        Me.tt_codbanc.AppearanceCell.Options.UseTextOptions = True
        Me.tt_codbanc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tt_codbanc.Caption = "Cod. Banca"
        Me.tt_codbanc.Enabled = False
        Me.tt_codbanc.FieldName = "tt_codbanc"
        Me.tt_codbanc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_codbanc.Name = "tt_codbanc"
        Me.tt_codbanc.NTSRepositoryComboBox = Nothing
        Me.tt_codbanc.NTSRepositoryItemCheck = Nothing
        Me.tt_codbanc.NTSRepositoryItemMemo = Nothing
        Me.tt_codbanc.NTSRepositoryItemText = Nothing
        Me.tt_codbanc.OptionsColumn.AllowEdit = False
        Me.tt_codbanc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_codbanc.OptionsColumn.ReadOnly = True
        Me.tt_codbanc.OptionsFilter.AllowFilter = False
        Me.tt_codbanc.Visible = True
        Me.tt_codbanc.VisibleIndex = 15
        '
        'tb_conbanc
        '
        Me.tb_conbanc.AppearanceCell.Options.UseBackColor = True
        Me.tb_conbanc.AppearanceCell.Options.UseTextOptions = True
        Me.tb_conbanc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_conbanc.Caption = "Conto Banca"
        Me.tb_conbanc.Enabled = False
        Me.tb_conbanc.FieldName = "tb_conbanc"
        Me.tb_conbanc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_conbanc.Name = "tb_conbanc"
        Me.tb_conbanc.NTSRepositoryComboBox = Nothing
        Me.tb_conbanc.NTSRepositoryItemCheck = Nothing
        Me.tb_conbanc.NTSRepositoryItemMemo = Nothing
        Me.tb_conbanc.NTSRepositoryItemText = Nothing
        Me.tb_conbanc.OptionsColumn.AllowEdit = False
        Me.tb_conbanc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_conbanc.OptionsColumn.ReadOnly = True
        Me.tb_conbanc.OptionsFilter.AllowFilter = False
        Me.tb_conbanc.Visible = True
        Me.tb_conbanc.VisibleIndex = 16
        '
        'pnGrid
        '
        Me.pnGrid.AllowDrop = True
        Me.pnGrid.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGrid.Appearance.Options.UseBackColor = True
        Me.pnGrid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGrid.Controls.Add(Me.grPngr)
        Me.pnGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGrid.Location = New System.Drawing.Point(0, 30)
        Me.pnGrid.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnGrid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnGrid.Name = "pnGrid"
        Me.pnGrid.NTSActiveTrasparency = True
        Me.pnGrid.Size = New System.Drawing.Size(648, 412)
        Me.pnGrid.TabIndex = 8
        Me.pnGrid.Text = "NtsPanel1"
        '
        'tlbVisPart
        '
        Me.tlbVisPart.Caption = "Visualizza partitario"
        Me.tlbVisPart.Glyph = CType(resources.GetObject("tlbVisPart.Glyph"), System.Drawing.Image)
        Me.tlbVisPart.Id = 26
        Me.tlbVisPart.Name = "tlbVisPart"
        Me.tlbVisPart.Visible = True
        '
        'FRMTFSTGR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(648, 442)
        Me.Controls.Add(Me.pnGrid)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMTFSTGR"
        Me.NTSLastControlFocussed = Me.grPngr
        Me.Text = "STAMPA SU GRIGLIA"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grPngr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvPngr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGrid.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
