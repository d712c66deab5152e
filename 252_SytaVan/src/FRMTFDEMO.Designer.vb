Partial Class FRMTFDEMO
    Inherits SytaVan.FRM__CHIL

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

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents pnGrid As SytaVan.NTSPanel
    Public WithEvents grPngr As SytaVan.NTSGrid
    Public WithEvents grvPngr As SytaVan.NTSGridView
    Public WithEvents xx_tipo As SytaVan.NTSGridColumn
    Public WithEvents xx_conto As SytaVan.NTSGridColumn
    Public WithEvents xx_datreg As SytaVan.NTSGridColumn
    Public WithEvents xx_desconto As SytaVan.NTSGridColumn
    Public WithEvents xx_descr As SytaVan.NTSGridColumn
    Public WithEvents xx_causale As SytaVan.NTSGridColumn
    Public WithEvents xx_importo As SytaVan.NTSGridColumn
    Public WithEvents xx_datregcg As SytaVan.NTSGridColumn
    Public WithEvents xx_numregcg As SytaVan.NTSGridColumn
    Public WithEvents tlbApri As SytaVan.NTSBarButtonItem
    Public WithEvents GridColumn19 As SytaVan.NTSGridColumn
    Public WithEvents xx_datscad As SytaVan.NTSGridColumn
    Public WithEvents tlbVisScad As SytaVan.NTSBarButtonItem

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMTFDEMO))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbApri = New SytaVan.NTSBarButtonItem
        Me.tlbVisScad = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.grPngr = New SytaVan.NTSGrid
        Me.grvPngr = New SytaVan.NTSGridView
        Me.xx_tipo = New SytaVan.NTSGridColumn
        Me.xx_datreg = New SytaVan.NTSGridColumn
        Me.xx_conto = New SytaVan.NTSGridColumn
        Me.xx_desconto = New SytaVan.NTSGridColumn
        Me.xx_importo = New SytaVan.NTSGridColumn
        Me.xx_causale = New SytaVan.NTSGridColumn
        Me.xx_descr = New SytaVan.NTSGridColumn
        Me.xx_datregcg = New SytaVan.NTSGridColumn
        Me.xx_numregcg = New SytaVan.NTSGridColumn
        Me.xx_datscad = New SytaVan.NTSGridColumn
        Me.pnGrid = New SytaVan.NTSPanel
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbEsci, Me.tlbApri, Me.tlbVisScad})
        Me.NtsBarManager1.MaxItemId = 28
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisScad), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci, True)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbApri
        '
        Me.tlbApri.Caption = "Apri"
        Me.tlbApri.Glyph = CType(resources.GetObject("tlbApri.Glyph"), System.Drawing.Image)
        Me.tlbApri.Id = 26
        Me.tlbApri.Name = "tlbApri"
        Me.tlbApri.Visible = True
        '
        'tlbVisScad
        '
        Me.tlbVisScad.Caption = "Visualizza scadenze non saldate"
        Me.tlbVisScad.Glyph = CType(resources.GetObject("tlbVisScad.Glyph"), System.Drawing.Image)
        Me.tlbVisScad.Id = 27
        Me.tlbVisScad.Name = "tlbVisScad"
        Me.tlbVisScad.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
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
        Me.grvPngr.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_tipo, Me.xx_datreg, Me.xx_conto, Me.xx_desconto, Me.xx_importo, Me.xx_causale, Me.xx_descr, Me.xx_datregcg, Me.xx_numregcg, Me.xx_datscad})
        Me.grvPngr.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvPngr.Enabled = True
        Me.grvPngr.GridControl = Me.grPngr
        Me.grvPngr.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleIfExpanded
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
        'xx_tipo
        '
        Me.xx_tipo.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tipo.Caption = "Origine"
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
        Me.xx_tipo.VisibleIndex = 0
        Me.xx_tipo.Width = 70
        '
        'xx_datreg
        '
        Me.xx_datreg.AppearanceCell.Options.UseBackColor = True
        Me.xx_datreg.AppearanceCell.Options.UseTextOptions = True
        Me.xx_datreg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_datreg.Caption = "Data reg."
        Me.xx_datreg.Enabled = True
        Me.xx_datreg.FieldName = "xx_datreg"
        Me.xx_datreg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_datreg.Name = "xx_datreg"
        Me.xx_datreg.NTSRepositoryComboBox = Nothing
        Me.xx_datreg.NTSRepositoryItemCheck = Nothing
        Me.xx_datreg.NTSRepositoryItemMemo = Nothing
        Me.xx_datreg.NTSRepositoryItemText = Nothing
        Me.xx_datreg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_datreg.OptionsFilter.AllowFilter = False
        Me.xx_datreg.Visible = True
        Me.xx_datreg.VisibleIndex = 1
        Me.xx_datreg.Width = 70
        '
        'xx_conto
        '
        Me.xx_conto.AppearanceCell.Options.UseBackColor = True
        Me.xx_conto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_conto.Caption = "Conto"
        Me.xx_conto.Enabled = True
        Me.xx_conto.FieldName = "xx_conto"
        Me.xx_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_conto.Name = "xx_conto"
        Me.xx_conto.NTSRepositoryComboBox = Nothing
        Me.xx_conto.NTSRepositoryItemCheck = Nothing
        Me.xx_conto.NTSRepositoryItemMemo = Nothing
        Me.xx_conto.NTSRepositoryItemText = Nothing
        Me.xx_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_conto.OptionsFilter.AllowFilter = False
        Me.xx_conto.Visible = True
        Me.xx_conto.VisibleIndex = 2
        Me.xx_conto.Width = 70
        '
        'xx_desconto
        '
        Me.xx_desconto.AppearanceCell.Options.UseBackColor = True
        Me.xx_desconto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desconto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_desconto.Caption = "Descr. conto"
        Me.xx_desconto.Enabled = True
        Me.xx_desconto.FieldName = "xx_desconto"
        Me.xx_desconto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desconto.Name = "xx_desconto"
        Me.xx_desconto.NTSRepositoryComboBox = Nothing
        Me.xx_desconto.NTSRepositoryItemCheck = Nothing
        Me.xx_desconto.NTSRepositoryItemMemo = Nothing
        Me.xx_desconto.NTSRepositoryItemText = Nothing
        Me.xx_desconto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desconto.OptionsFilter.AllowFilter = False
        Me.xx_desconto.Visible = True
        Me.xx_desconto.VisibleIndex = 3
        Me.xx_desconto.Width = 70
        '
        'xx_importo
        '
        Me.xx_importo.AppearanceCell.Options.UseBackColor = True
        Me.xx_importo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_importo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_importo.Caption = "Importo"
        Me.xx_importo.Enabled = True
        Me.xx_importo.FieldName = "xx_importo"
        Me.xx_importo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_importo.Name = "xx_importo"
        Me.xx_importo.NTSRepositoryComboBox = Nothing
        Me.xx_importo.NTSRepositoryItemCheck = Nothing
        Me.xx_importo.NTSRepositoryItemMemo = Nothing
        Me.xx_importo.NTSRepositoryItemText = Nothing
        Me.xx_importo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_importo.OptionsFilter.AllowFilter = False
        Me.xx_importo.Visible = True
        Me.xx_importo.VisibleIndex = 4
        Me.xx_importo.Width = 70
        '
        'xx_causale
        '
        Me.xx_causale.AppearanceCell.Options.UseBackColor = True
        Me.xx_causale.AppearanceCell.Options.UseTextOptions = True
        Me.xx_causale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_causale.Caption = "Causale"
        Me.xx_causale.Enabled = True
        Me.xx_causale.FieldName = "xx_causale"
        Me.xx_causale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_causale.Name = "xx_causale"
        Me.xx_causale.NTSRepositoryComboBox = Nothing
        Me.xx_causale.NTSRepositoryItemCheck = Nothing
        Me.xx_causale.NTSRepositoryItemMemo = Nothing
        Me.xx_causale.NTSRepositoryItemText = Nothing
        Me.xx_causale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_causale.OptionsFilter.AllowFilter = False
        Me.xx_causale.Visible = True
        Me.xx_causale.VisibleIndex = 5
        Me.xx_causale.Width = 70
        '
        'xx_descr
        '
        Me.xx_descr.AppearanceCell.Options.UseBackColor = True
        Me.xx_descr.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_descr.Caption = "Descr. causale"
        Me.xx_descr.Enabled = True
        Me.xx_descr.FieldName = "xx_descr"
        Me.xx_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descr.Name = "xx_descr"
        Me.xx_descr.NTSRepositoryComboBox = Nothing
        Me.xx_descr.NTSRepositoryItemCheck = Nothing
        Me.xx_descr.NTSRepositoryItemMemo = Nothing
        Me.xx_descr.NTSRepositoryItemText = Nothing
        Me.xx_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_descr.OptionsFilter.AllowFilter = False
        Me.xx_descr.Visible = True
        Me.xx_descr.VisibleIndex = 6
        Me.xx_descr.Width = 70
        '
        'xx_datregcg
        '
        Me.xx_datregcg.AppearanceCell.Options.UseBackColor = True
        Me.xx_datregcg.AppearanceCell.Options.UseTextOptions = True
        Me.xx_datregcg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_datregcg.Caption = "Data reg. CG"
        Me.xx_datregcg.Enabled = True
        Me.xx_datregcg.FieldName = "xx_datregcg"
        Me.xx_datregcg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_datregcg.Name = "xx_datregcg"
        Me.xx_datregcg.NTSRepositoryComboBox = Nothing
        Me.xx_datregcg.NTSRepositoryItemCheck = Nothing
        Me.xx_datregcg.NTSRepositoryItemMemo = Nothing
        Me.xx_datregcg.NTSRepositoryItemText = Nothing
        Me.xx_datregcg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_datregcg.OptionsFilter.AllowFilter = False
        Me.xx_datregcg.Visible = True
        Me.xx_datregcg.VisibleIndex = 7
        '
        'xx_numregcg
        '
        Me.xx_numregcg.AppearanceCell.Options.UseBackColor = True
        Me.xx_numregcg.AppearanceCell.Options.UseTextOptions = True
        Me.xx_numregcg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_numregcg.Caption = "Num. reg. CG"
        Me.xx_numregcg.Enabled = True
        Me.xx_numregcg.FieldName = "xx_numregcg"
        Me.xx_numregcg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_numregcg.Name = "xx_numregcg"
        Me.xx_numregcg.NTSRepositoryComboBox = Nothing
        Me.xx_numregcg.NTSRepositoryItemCheck = Nothing
        Me.xx_numregcg.NTSRepositoryItemMemo = Nothing
        Me.xx_numregcg.NTSRepositoryItemText = Nothing
        Me.xx_numregcg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_numregcg.OptionsFilter.AllowFilter = False
        Me.xx_numregcg.Visible = True
        Me.xx_numregcg.VisibleIndex = 8
        '
        'xx_datscad
        '
        Me.xx_datscad.AppearanceCell.Options.UseBackColor = True
        Me.xx_datscad.AppearanceCell.Options.UseTextOptions = True
        Me.xx_datscad.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_datscad.Caption = "Data scad."
        Me.xx_datscad.Enabled = True
        Me.xx_datscad.FieldName = "xx_datscad"
        Me.xx_datscad.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_datscad.Name = "xx_datscad"
        Me.xx_datscad.NTSRepositoryComboBox = Nothing
        Me.xx_datscad.NTSRepositoryItemCheck = Nothing
        Me.xx_datscad.NTSRepositoryItemMemo = Nothing
        Me.xx_datscad.NTSRepositoryItemText = Nothing
        Me.xx_datscad.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_datscad.OptionsFilter.AllowFilter = False
        Me.xx_datscad.Visible = True
        Me.xx_datscad.VisibleIndex = 9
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
        'FRMTFDEMO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(648, 442)
        Me.Controls.Add(Me.pnGrid)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMTFDEMO"
        Me.NTSLastControlFocussed = Me.grPngr
        Me.Text = "DETTAGLIO MOVIMENTI"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grPngr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvPngr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGrid.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
