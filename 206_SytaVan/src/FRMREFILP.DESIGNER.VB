Partial Class FRMREFILP
#Region " Codice generato dalla Finestra di progettazione "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesta da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents grSelez As SytaVan.NTSGrid
    Public WithEvents grvSelez As SytaVan.NTSGridView
    Public WithEvents xx_codpaga As SytaVan.NTSGridColumn
    Public WithEvents pp_codpaga As SytaVan.NTSGridColumn
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbAiuto As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents pp_contrinc As SytaVan.NTSGridColumn
    Public WithEvents xx_contrinc As SytaVan.NTSGridColumn
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mai nell'editor del codice. 
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMREFILP))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbCancella = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbAiuto = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.grSelez = New SytaVan.NTSGrid
        Me.grvSelez = New SytaVan.NTSGridView
        Me.pp_codpaga = New SytaVan.NTSGridColumn
        Me.xx_codpaga = New SytaVan.NTSGridColumn
        Me.pp_contrinc = New SytaVan.NTSGridColumn
        Me.xx_contrinc = New SytaVan.NTSGridColumn
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grSelez, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvSelez, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbSalva, Me.tlbRipristina, Me.tlbEsci, Me.tlbNuovo, Me.tlbCancella, Me.tlbAiuto, Me.tlbZoom})
        Me.NtsBarManager1.MaxItemId = 21
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAiuto, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbNuovo.Id = 17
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
        Me.tlbRipristina.Id = 2
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.Id = 18
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 20
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbAiuto
        '
        Me.tlbAiuto.Caption = "Aiuto"
        Me.tlbAiuto.Glyph = CType(resources.GetObject("tlbAiuto.Glyph"), System.Drawing.Image)
        Me.tlbAiuto.Id = 19
        Me.tlbAiuto.Name = "tlbAiuto"
        Me.tlbAiuto.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'grSelez
        '
        Me.grSelez.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grSelez.EmbeddedNavigator.Name = ""
        Me.grSelez.Location = New System.Drawing.Point(0, 30)
        Me.grSelez.MainView = Me.grvSelez
        Me.grSelez.Name = "grSelez"
        Me.grSelez.Size = New System.Drawing.Size(449, 319)
        Me.grSelez.TabIndex = 4
        Me.grSelez.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvSelez})
        '
        'grvSelez
        '
        Me.grvSelez.ActiveFilterEnabled = False
        Me.grvSelez.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.pp_codpaga, Me.xx_codpaga, Me.pp_contrinc, Me.xx_contrinc})
        Me.grvSelez.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvSelez.Enabled = True
        Me.grvSelez.GridControl = Me.grSelez
        Me.grvSelez.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvSelez.MinRowHeight = 14
        Me.grvSelez.Name = "grvSelez"
        Me.grvSelez.NTSAllowDelete = True
        Me.grvSelez.NTSAllowInsert = True
        Me.grvSelez.NTSAllowUpdate = True
        Me.grvSelez.NTSMenuContext = Nothing
        Me.grvSelez.OptionsCustomization.AllowRowSizing = True
        Me.grvSelez.OptionsFilter.AllowFilterEditor = False
        Me.grvSelez.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvSelez.OptionsNavigation.UseTabKey = False
        Me.grvSelez.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvSelez.OptionsView.ColumnAutoWidth = False
        Me.grvSelez.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvSelez.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvSelez.OptionsView.ShowGroupPanel = False
        Me.grvSelez.RowHeight = 14
        '
        'pp_codpaga
        '
        Me.pp_codpaga.AppearanceCell.Options.UseBackColor = True
        Me.pp_codpaga.AppearanceCell.Options.UseTextOptions = True
        Me.pp_codpaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pp_codpaga.Caption = "Pagamento"
        Me.pp_codpaga.Enabled = True
        Me.pp_codpaga.FieldName = "pp_codpaga"
        Me.pp_codpaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pp_codpaga.Name = "pp_codpaga"
        Me.pp_codpaga.NTSRepositoryComboBox = Nothing
        Me.pp_codpaga.NTSRepositoryItemCheck = Nothing
        Me.pp_codpaga.NTSRepositoryItemMemo = Nothing
        Me.pp_codpaga.NTSRepositoryItemText = Nothing
        Me.pp_codpaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pp_codpaga.OptionsFilter.AllowFilter = False
        Me.pp_codpaga.Visible = True
        Me.pp_codpaga.VisibleIndex = 0
        '
        'xx_codpaga
        '
        Me.xx_codpaga.AppearanceCell.Options.UseBackColor = True
        Me.xx_codpaga.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codpaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codpaga.Caption = "Descr. Pagamento"
        Me.xx_codpaga.Enabled = False
        Me.xx_codpaga.FieldName = "xx_codpaga"
        Me.xx_codpaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codpaga.Name = "xx_codpaga"
        Me.xx_codpaga.NTSRepositoryComboBox = Nothing
        Me.xx_codpaga.NTSRepositoryItemCheck = Nothing
        Me.xx_codpaga.NTSRepositoryItemMemo = Nothing
        Me.xx_codpaga.NTSRepositoryItemText = Nothing
        Me.xx_codpaga.OptionsColumn.AllowEdit = False
        Me.xx_codpaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codpaga.OptionsColumn.ReadOnly = True
        Me.xx_codpaga.OptionsFilter.AllowFilter = False
        Me.xx_codpaga.Visible = True
        Me.xx_codpaga.VisibleIndex = 1
        '
        'pp_contrinc
        '
        Me.pp_contrinc.AppearanceCell.Options.UseBackColor = True
        Me.pp_contrinc.AppearanceCell.Options.UseTextOptions = True
        Me.pp_contrinc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pp_contrinc.Caption = "Contropartita Incasso"
        Me.pp_contrinc.Enabled = True
        Me.pp_contrinc.FieldName = "pp_contrinc"
        Me.pp_contrinc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pp_contrinc.Name = "pp_contrinc"
        Me.pp_contrinc.NTSRepositoryComboBox = Nothing
        Me.pp_contrinc.NTSRepositoryItemCheck = Nothing
        Me.pp_contrinc.NTSRepositoryItemMemo = Nothing
        Me.pp_contrinc.NTSRepositoryItemText = Nothing
        Me.pp_contrinc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pp_contrinc.OptionsFilter.AllowFilter = False
        Me.pp_contrinc.Visible = True
        Me.pp_contrinc.VisibleIndex = 2
        '
        'xx_contrinc
        '
        Me.xx_contrinc.AppearanceCell.Options.UseBackColor = True
        Me.xx_contrinc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_contrinc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_contrinc.Caption = "Descr. Contropartita Incasso"
        Me.xx_contrinc.Enabled = False
        Me.xx_contrinc.FieldName = "xx_contrinc"
        Me.xx_contrinc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_contrinc.Name = "xx_contrinc"
        Me.xx_contrinc.NTSRepositoryComboBox = Nothing
        Me.xx_contrinc.NTSRepositoryItemCheck = Nothing
        Me.xx_contrinc.NTSRepositoryItemMemo = Nothing
        Me.xx_contrinc.NTSRepositoryItemText = Nothing
        Me.xx_contrinc.OptionsColumn.AllowEdit = False
        Me.xx_contrinc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_contrinc.OptionsColumn.ReadOnly = True
        Me.xx_contrinc.OptionsFilter.AllowFilter = False
        Me.xx_contrinc.Visible = True
        Me.xx_contrinc.VisibleIndex = 3
        '
        'FRMREFILP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(449, 349)
        Me.Controls.Add(Me.grSelez)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMREFILP"
        Me.Text = "CONTROPARTITE PER FORMA DI PAGAMENTO"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grSelez, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvSelez, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
