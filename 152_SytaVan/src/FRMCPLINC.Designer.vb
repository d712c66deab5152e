Partial Class FRMCPLINC
    Inherits FRM__CHIL

    Public WithEvents lbCasella As NTSLabel
    Public WithEvents SolnonexBarManager1 As SytaVan.NTSBarManager

#Region "Codice generato da Progettazione Windows Form"

    'Richiesta da Progettazione Windows Form.
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents cal_codling As SytaVan.NTSGridColumn
    Public WithEvents xx_codling As SytaVan.NTSGridColumn
    Public WithEvents cal_descase As SytaVan.NTSGridColumn
    Public WithEvents cal_desridot As SytaVan.NTSGridColumn
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        AddHandler Me.Load, AddressOf FRMCPLINC_Load
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents pnCorpo As NTSPanel
    Public WithEvents pnGriglia As NTSPanel
    Public WithEvents grLinc As NTSGrid
    Public WithEvents grvLinc As NTSGridView

    'Richiesto da Progettazione Windows Form
    'Può essere modificato in Progettazione Windows Form.  
    'Non modificarlo nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCPLINC))
        Me.SolnonexBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbCancella = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.cal_codling = New SytaVan.NTSGridColumn
        Me.xx_codling = New SytaVan.NTSGridColumn
        Me.cal_descase = New SytaVan.NTSGridColumn
        Me.cal_desridot = New SytaVan.NTSGridColumn
        Me.pnCorpo = New SytaVan.NTSPanel
        Me.lbCasella = New SytaVan.NTSLabel
        Me.pnGriglia = New SytaVan.NTSPanel
        Me.grLinc = New SytaVan.NTSGrid
        Me.grvLinc = New SytaVan.NTSGridView
        CType(Me.SolnonexBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCorpo.SuspendLayout()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGriglia.SuspendLayout()
        CType(Me.grLinc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvLinc, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'SolnonexBarManager1
        '
        Me.SolnonexBarManager1.AllowCustomization = False
        Me.SolnonexBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.SolnonexBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.SolnonexBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.SolnonexBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.SolnonexBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.SolnonexBarManager1.Form = Me
        Me.SolnonexBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbEsci, Me.tlbZoom})
        Me.SolnonexBarManager1.MaxItemId = 25
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci, True)})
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
        'cal_codling
        '
        Me.cal_codling.AppearanceCell.Options.UseBackColor = True
        Me.cal_codling.AppearanceCell.Options.UseTextOptions = True
        Me.cal_codling.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cal_codling.Caption = "Cod. Lingua"
        Me.cal_codling.Enabled = True
        Me.cal_codling.FieldName = "cal_codling"
        Me.cal_codling.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cal_codling.Name = "cal_codling"
        Me.cal_codling.NTSRepositoryComboBox = Nothing
        Me.cal_codling.NTSRepositoryItemCheck = Nothing
        Me.cal_codling.NTSRepositoryItemMemo = Nothing
        Me.cal_codling.NTSRepositoryItemText = Nothing
        Me.cal_codling.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.cal_codling.OptionsFilter.AllowFilter = False
        Me.cal_codling.Visible = True
        Me.cal_codling.VisibleIndex = 0
        Me.cal_codling.Width = 77
        '
        'xx_codling
        '
        Me.xx_codling.AppearanceCell.Options.UseBackColor = True
        Me.xx_codling.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codling.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codling.Caption = "Descr. Lingua"
        Me.xx_codling.Enabled = False
        Me.xx_codling.FieldName = "xx_codling"
        Me.xx_codling.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codling.Name = "xx_codling"
        Me.xx_codling.NTSRepositoryComboBox = Nothing
        Me.xx_codling.NTSRepositoryItemCheck = Nothing
        Me.xx_codling.NTSRepositoryItemMemo = Nothing
        Me.xx_codling.NTSRepositoryItemText = Nothing
        Me.xx_codling.OptionsColumn.AllowEdit = False
        Me.xx_codling.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_codling.OptionsColumn.ReadOnly = True
        Me.xx_codling.OptionsFilter.AllowFilter = False
        Me.xx_codling.Visible = True
        Me.xx_codling.VisibleIndex = 1
        Me.xx_codling.Width = 96
        '
        'cal_descase
        '
        Me.cal_descase.AppearanceCell.Options.UseBackColor = True
        Me.cal_descase.AppearanceCell.Options.UseTextOptions = True
        Me.cal_descase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cal_descase.Caption = "Descr. Casella"
        Me.cal_descase.Enabled = True
        Me.cal_descase.FieldName = "cal_descase"
        Me.cal_descase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cal_descase.Name = "cal_descase"
        Me.cal_descase.NTSRepositoryComboBox = Nothing
        Me.cal_descase.NTSRepositoryItemCheck = Nothing
        Me.cal_descase.NTSRepositoryItemMemo = Nothing
        Me.cal_descase.NTSRepositoryItemText = Nothing
        Me.cal_descase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.cal_descase.OptionsFilter.AllowFilter = False
        Me.cal_descase.Visible = True
        Me.cal_descase.VisibleIndex = 2
        Me.cal_descase.Width = 108
        '
        'cal_desridot
        '
        Me.cal_desridot.AppearanceCell.Options.UseBackColor = True
        Me.cal_desridot.AppearanceCell.Options.UseTextOptions = True
        Me.cal_desridot.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cal_desridot.Caption = "Descr. Ridotta"
        Me.cal_desridot.Enabled = True
        Me.cal_desridot.FieldName = "cal_desridot"
        Me.cal_desridot.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cal_desridot.Name = "cal_desridot"
        Me.cal_desridot.NTSRepositoryComboBox = Nothing
        Me.cal_desridot.NTSRepositoryItemCheck = Nothing
        Me.cal_desridot.NTSRepositoryItemMemo = Nothing
        Me.cal_desridot.NTSRepositoryItemText = Nothing
        Me.cal_desridot.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.cal_desridot.OptionsFilter.AllowFilter = False
        Me.cal_desridot.Visible = True
        Me.cal_desridot.VisibleIndex = 3
        Me.cal_desridot.Width = 126
        '
        'pnCorpo
        '
        Me.pnCorpo.AllowDrop = True
        Me.pnCorpo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCorpo.Appearance.Options.UseBackColor = True
        Me.pnCorpo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCorpo.Controls.Add(Me.lbCasella)
        Me.pnCorpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCorpo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnCorpo.Location = New System.Drawing.Point(0, 26)
        Me.pnCorpo.Name = "pnCorpo"
        Me.pnCorpo.Size = New System.Drawing.Size(428, 23)
        Me.pnCorpo.TabIndex = 5
        '
        'lbCasella
        '
        Me.lbCasella.AutoSize = True
        Me.lbCasella.BackColor = System.Drawing.Color.Transparent
        Me.lbCasella.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCasella.Location = New System.Drawing.Point(9, 5)
        Me.lbCasella.Name = "lbCasella"
        Me.lbCasella.NTSDbField = ""
        Me.lbCasella.Size = New System.Drawing.Size(0, 13)
        Me.lbCasella.TabIndex = 4
        Me.lbCasella.Tooltip = ""
        Me.lbCasella.UseMnemonic = False
        '
        'pnGriglia
        '
        Me.pnGriglia.AllowDrop = True
        Me.pnGriglia.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGriglia.Appearance.Options.UseBackColor = True
        Me.pnGriglia.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGriglia.Controls.Add(Me.grLinc)
        Me.pnGriglia.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGriglia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGriglia.Location = New System.Drawing.Point(0, 49)
        Me.pnGriglia.Name = "pnGriglia"
        Me.pnGriglia.Size = New System.Drawing.Size(428, 239)
        Me.pnGriglia.TabIndex = 6
        '
        'grLinc
        '
        Me.grLinc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grLinc.EmbeddedNavigator.Name = ""
        Me.grLinc.Location = New System.Drawing.Point(0, 0)
        Me.grLinc.MainView = Me.grvLinc
        Me.grLinc.Name = "grLinc"
        Me.grLinc.Size = New System.Drawing.Size(428, 239)
        Me.grLinc.TabIndex = 2
        Me.grLinc.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvLinc})
        '
        'grvLinc
        '
        Me.grvLinc.ActiveFilterEnabled = False
        Me.grvLinc.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.cal_codling, Me.xx_codling, Me.cal_descase, Me.cal_desridot})
        Me.grvLinc.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvLinc.Enabled = True
        Me.grvLinc.GridControl = Me.grLinc
        Me.grvLinc.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvLinc.Name = "grvLinc"
        Me.grvLinc.NTSAllowDelete = True
        Me.grvLinc.NTSAllowInsert = True
        Me.grvLinc.NTSAllowUpdate = True
        Me.grvLinc.NTSMenuContext = Nothing
        Me.grvLinc.OptionsCustomization.AllowRowSizing = True
        Me.grvLinc.OptionsFilter.AllowFilterEditor = False
        Me.grvLinc.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvLinc.OptionsNavigation.UseTabKey = False
        Me.grvLinc.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvLinc.OptionsView.ColumnAutoWidth = False
        Me.grvLinc.OptionsView.EnableAppearanceEvenRow = True
        Me.grvLinc.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvLinc.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvLinc.OptionsView.ShowGroupPanel = False
        Me.grvLinc.RowHeight = 16
        '
        'FRMCPLINC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(428, 288)
        Me.Controls.Add(Me.pnGriglia)
        Me.Controls.Add(Me.pnCorpo)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMCPLINC"
        Me.Text = "DESCRIZIONI IN LINGUA"
        CType(Me.SolnonexBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCorpo.ResumeLayout(False)
        Me.pnCorpo.PerformLayout()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGriglia.ResumeLayout(False)
        CType(Me.grLinc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvLinc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
