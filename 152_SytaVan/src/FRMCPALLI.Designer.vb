Partial Public Class FRMCPALLI

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbSeleziona As SytaVan.NTSBarMenuItem
    Public WithEvents tlbDeseleziona As SytaVan.NTSBarMenuItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents lbTesto As SytaVan.NTSLabel
    Public WithEvents pnCorpo As SytaVan.NTSPanel
    Public WithEvents pnGriglia As SytaVan.NTSPanel
    Public WithEvents grAlli As SytaVan.NTSGrid
    Public WithEvents grvAlli As SytaVan.NTSGridView
    Public WithEvents ca_default As SytaVan.NTSGridColumn
    Public WithEvents ca_codconf As SytaVan.NTSGridColumn
    Public WithEvents xx_codconf As SytaVan.NTSGridColumn
    Public WithEvents ca_codins As SytaVan.NTSGridColumn
    Public WithEvents ca_codcas As SytaVan.NTSGridColumn
    Public WithEvents ca_descase As SytaVan.NTSGridColumn

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCPALLI))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbSalva = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.ca_default = New SytaVan.NTSGridColumn()
        Me.ca_codconf = New SytaVan.NTSGridColumn()
        Me.ca_descase = New SytaVan.NTSGridColumn()
        Me.xx_codconf = New SytaVan.NTSGridColumn()
        Me.pnCorpo = New SytaVan.NTSPanel()
        Me.lbTesto = New SytaVan.NTSLabel()
        Me.pnGriglia = New SytaVan.NTSPanel()
        Me.grAlli = New SytaVan.NTSGrid()
        Me.grvAlli = New SytaVan.NTSGridView()
        Me.ca_codins = New SytaVan.NTSGridColumn()
        Me.ca_codcas = New SytaVan.NTSGridColumn()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbSeleziona = New SytaVan.NTSBarMenuItem()
        Me.tlbDeseleziona = New SytaVan.NTSBarMenuItem()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCorpo.SuspendLayout()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGriglia.SuspendLayout()
        CType(Me.grAlli, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvAlli, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbSalva, Me.tlbRipristina, Me.tlbEsci, Me.tlbStrumenti, Me.tlbSeleziona, Me.tlbDeseleziona})
        Me.NtsBarManager1.MaxItemId = 28
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci, True)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.Id = 1
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F9, System.Windows.Forms.Keys))
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 3
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F8, System.Windows.Forms.Keys))
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'ca_default
        '
        Me.ca_default.AppearanceCell.Options.UseBackColor = True
        Me.ca_default.AppearanceCell.Options.UseTextOptions = True
        Me.ca_default.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ca_default.Caption = "Selez."
        Me.ca_default.Enabled = True
        Me.ca_default.FieldName = "ca_default"
        Me.ca_default.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_default.Name = "ca_default"
        Me.ca_default.NTSRepositoryComboBox = Nothing
        Me.ca_default.NTSRepositoryItemCheck = Nothing
        Me.ca_default.NTSRepositoryItemMemo = Nothing
        Me.ca_default.NTSRepositoryItemText = Nothing
        Me.ca_default.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_default.OptionsFilter.AllowFilter = False
        Me.ca_default.Visible = True
        Me.ca_default.VisibleIndex = 0
        Me.ca_default.Width = 41
        '
        'ca_codconf
        '
        Me.ca_codconf.AppearanceCell.Options.UseBackColor = True
        Me.ca_codconf.AppearanceCell.Options.UseTextOptions = True
        Me.ca_codconf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ca_codconf.Caption = "Cod. Config."
        Me.ca_codconf.Enabled = False
        Me.ca_codconf.FieldName = "ca_codconf"
        Me.ca_codconf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_codconf.Name = "ca_codconf"
        Me.ca_codconf.NTSRepositoryComboBox = Nothing
        Me.ca_codconf.NTSRepositoryItemCheck = Nothing
        Me.ca_codconf.NTSRepositoryItemMemo = Nothing
        Me.ca_codconf.NTSRepositoryItemText = Nothing
        Me.ca_codconf.OptionsColumn.AllowEdit = False
        Me.ca_codconf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_codconf.OptionsColumn.ReadOnly = True
        Me.ca_codconf.OptionsFilter.AllowFilter = False
        Me.ca_codconf.Visible = True
        Me.ca_codconf.VisibleIndex = 1
        Me.ca_codconf.Width = 101
        '
        'ca_descase
        '
        Me.ca_descase.AppearanceCell.Options.UseBackColor = True
        Me.ca_descase.AppearanceCell.Options.UseTextOptions = True
        Me.ca_descase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ca_descase.Caption = "Descr. Casella"
        Me.ca_descase.Enabled = False
        Me.ca_descase.FieldName = "ca_descase"
        Me.ca_descase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_descase.Name = "ca_descase"
        Me.ca_descase.NTSRepositoryComboBox = Nothing
        Me.ca_descase.NTSRepositoryItemCheck = Nothing
        Me.ca_descase.NTSRepositoryItemMemo = Nothing
        Me.ca_descase.NTSRepositoryItemText = Nothing
        Me.ca_descase.OptionsColumn.AllowEdit = False
        Me.ca_descase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_descase.OptionsColumn.ReadOnly = True
        Me.ca_descase.OptionsFilter.AllowFilter = False
        Me.ca_descase.Visible = True
        Me.ca_descase.VisibleIndex = 5
        Me.ca_descase.Width = 131
        '
        'xx_codconf
        '
        Me.xx_codconf.AppearanceCell.Options.UseBackColor = True
        Me.xx_codconf.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codconf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codconf.Caption = "Descr. Config."
        Me.xx_codconf.Enabled = False
        Me.xx_codconf.FieldName = "xx_codconf"
        Me.xx_codconf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codconf.Name = "xx_codconf"
        Me.xx_codconf.NTSRepositoryComboBox = Nothing
        Me.xx_codconf.NTSRepositoryItemCheck = Nothing
        Me.xx_codconf.NTSRepositoryItemMemo = Nothing
        Me.xx_codconf.NTSRepositoryItemText = Nothing
        Me.xx_codconf.OptionsColumn.AllowEdit = False
        Me.xx_codconf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codconf.OptionsColumn.ReadOnly = True
        Me.xx_codconf.OptionsFilter.AllowFilter = False
        Me.xx_codconf.Visible = True
        Me.xx_codconf.VisibleIndex = 2
        Me.xx_codconf.Width = 117
        '
        'pnCorpo
        '
        Me.pnCorpo.AllowDrop = True
        Me.pnCorpo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCorpo.Appearance.Options.UseBackColor = True
        Me.pnCorpo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCorpo.Controls.Add(Me.lbTesto)
        Me.pnCorpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCorpo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnCorpo.Location = New System.Drawing.Point(0, 26)
        Me.pnCorpo.Name = "pnCorpo"
        Me.pnCorpo.Size = New System.Drawing.Size(631, 23)
        Me.pnCorpo.TabIndex = 5
        '
        'lbTesto
        '
        Me.lbTesto.AutoSize = True
        Me.lbTesto.BackColor = System.Drawing.Color.Transparent
        Me.lbTesto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTesto.Location = New System.Drawing.Point(9, 5)
        Me.lbTesto.Name = "lbTesto"
        Me.lbTesto.NTSDbField = ""
        Me.lbTesto.Size = New System.Drawing.Size(0, 13)
        Me.lbTesto.TabIndex = 4
        Me.lbTesto.Tooltip = ""
        Me.lbTesto.UseMnemonic = False
        '
        'pnGriglia
        '
        Me.pnGriglia.AllowDrop = True
        Me.pnGriglia.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGriglia.Appearance.Options.UseBackColor = True
        Me.pnGriglia.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGriglia.Controls.Add(Me.grAlli)
        Me.pnGriglia.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGriglia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGriglia.Location = New System.Drawing.Point(0, 49)
        Me.pnGriglia.Name = "pnGriglia"
        Me.pnGriglia.Size = New System.Drawing.Size(631, 320)
        Me.pnGriglia.TabIndex = 6
        '
        'grAlli
        '
        Me.grAlli.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grAlli.EmbeddedNavigator.Name = ""
        Me.grAlli.Location = New System.Drawing.Point(0, 0)
        Me.grAlli.MainView = Me.grvAlli
        Me.grAlli.Name = "grAlli"
        Me.grAlli.Size = New System.Drawing.Size(631, 320)
        Me.grAlli.TabIndex = 2
        Me.grAlli.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvAlli})
        '
        'grvAlli
        '
        Me.grvAlli.ActiveFilterEnabled = False
        Me.grvAlli.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ca_default, Me.ca_codconf, Me.xx_codconf, Me.ca_codins, Me.ca_codcas, Me.ca_descase})
        Me.grvAlli.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvAlli.Enabled = True
        Me.grvAlli.GridControl = Me.grAlli
        Me.grvAlli.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvAlli.Name = "grvAlli"
        Me.grvAlli.NTSAllowDelete = True
        Me.grvAlli.NTSAllowInsert = True
        Me.grvAlli.NTSAllowUpdate = True
        Me.grvAlli.NTSMenuContext = Nothing
        Me.grvAlli.OptionsCustomization.AllowRowSizing = True
        Me.grvAlli.OptionsFilter.AllowFilterEditor = False
        Me.grvAlli.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvAlli.OptionsNavigation.UseTabKey = False
        Me.grvAlli.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvAlli.OptionsView.ColumnAutoWidth = False
        Me.grvAlli.OptionsView.EnableAppearanceEvenRow = True
        Me.grvAlli.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvAlli.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvAlli.OptionsView.ShowGroupPanel = False
        Me.grvAlli.RowHeight = 16
        '
        'ca_codins
        '
        Me.ca_codins.AppearanceCell.Options.UseBackColor = True
        Me.ca_codins.AppearanceCell.Options.UseTextOptions = True
        Me.ca_codins.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ca_codins.Caption = "Cod. Casella padre"
        Me.ca_codins.Enabled = False
        Me.ca_codins.FieldName = "ca_codins"
        Me.ca_codins.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_codins.Name = "ca_codins"
        Me.ca_codins.NTSRepositoryComboBox = Nothing
        Me.ca_codins.NTSRepositoryItemCheck = Nothing
        Me.ca_codins.NTSRepositoryItemMemo = Nothing
        Me.ca_codins.NTSRepositoryItemText = Nothing
        Me.ca_codins.OptionsColumn.AllowEdit = False
        Me.ca_codins.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_codins.OptionsColumn.ReadOnly = True
        Me.ca_codins.OptionsFilter.AllowFilter = False
        Me.ca_codins.Visible = True
        Me.ca_codins.VisibleIndex = 3
        Me.ca_codins.Width = 102
        '
        'ca_codcas
        '
        Me.ca_codcas.AppearanceCell.Options.UseBackColor = True
        Me.ca_codcas.AppearanceCell.Options.UseTextOptions = True
        Me.ca_codcas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ca_codcas.Caption = "Cod. Casella"
        Me.ca_codcas.Enabled = False
        Me.ca_codcas.FieldName = "ca_codcas"
        Me.ca_codcas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_codcas.Name = "ca_codcas"
        Me.ca_codcas.NTSRepositoryComboBox = Nothing
        Me.ca_codcas.NTSRepositoryItemCheck = Nothing
        Me.ca_codcas.NTSRepositoryItemMemo = Nothing
        Me.ca_codcas.NTSRepositoryItemText = Nothing
        Me.ca_codcas.OptionsColumn.AllowEdit = False
        Me.ca_codcas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_codcas.OptionsColumn.ReadOnly = True
        Me.ca_codcas.OptionsFilter.AllowFilter = False
        Me.ca_codcas.Visible = True
        Me.ca_codcas.VisibleIndex = 4
        Me.ca_codcas.Width = 96
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 25
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSeleziona), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDeseleziona)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbSeleziona
        '
        Me.tlbSeleziona.Caption = "Seleziona tutto..."
        Me.tlbSeleziona.Id = 26
        Me.tlbSeleziona.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys))
        Me.tlbSeleziona.Name = "tlbSeleziona"
        Me.tlbSeleziona.NTSIsCheckBox = False
        Me.tlbSeleziona.Visible = True
        '
        'tlbDeseleziona
        '
        Me.tlbDeseleziona.Caption = "Deseleziona tutto..."
        Me.tlbDeseleziona.Id = 27
        Me.tlbDeseleziona.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys))
        Me.tlbDeseleziona.Name = "tlbDeseleziona"
        Me.tlbDeseleziona.NTSIsCheckBox = False
        Me.tlbDeseleziona.Visible = True
        '
        'FRMCPALLI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(631, 369)
        Me.Controls.Add(Me.pnGriglia)
        Me.Controls.Add(Me.pnCorpo)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMCPALLI"
        Me.Text = "GESTIONE ALLINEAMENTI FRA CONFIGURATORI"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCorpo.ResumeLayout(False)
        Me.pnCorpo.PerformLayout()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGriglia.ResumeLayout(False)
        CType(Me.grAlli, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvAlli, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
