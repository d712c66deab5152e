Partial Class FRMCSHLCO
    Inherits FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCSHLCO))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.pnTop = New SytaVan.NTSPanel()
        Me.lbMatric = New SytaVan.NTSLabel()
        Me.lbCodart = New SytaVan.NTSLabel()
        Me.lbConto = New SytaVan.NTSLabel()
        Me.grHlco = New SytaVan.NTSGrid()
        Me.grvHlco = New SytaVan.NTSGridView()
        Me.codditt = New SytaVan.NTSGridColumn()
        Me.rlc_codart = New SytaVan.NTSGridColumn()
        Me.rlc_matric = New SytaVan.NTSGridColumn()
        Me.rlc_riga = New SytaVan.NTSGridColumn()
        Me.rlc_codfigl = New SytaVan.NTSGridColumn()
        Me.rlc_desart = New SytaVan.NTSGridColumn()
        Me.rlc_quant = New SytaVan.NTSGridColumn()
        Me.rlc_matricf = New SytaVan.NTSGridColumn()
        Me.rlc_note = New SytaVan.NTSGridColumn()
        Me.rlc_ultagg = New SytaVan.NTSGridColumn()
        Me.rlc_opnome = New SytaVan.NTSGridColumn()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.grHlco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvHlco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.Red
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Image = CType(resources.GetObject("frmPopup.Appearance.Image"), System.Drawing.Image)
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        Me.frmPopup.ClientSize = New System.Drawing.Size(77, 21)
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti})
        Me.NtsBarManager1.MaxItemId = 16
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 14
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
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
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.NtsBarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(667, 30)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 366)
        Me.barDockControlBottom.Manager = Me.NtsBarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(667, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 30)
        Me.barDockControlLeft.Manager = Me.NtsBarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 336)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(667, 30)
        Me.barDockControlRight.Manager = Me.NtsBarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 336)
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.lbMatric)
        Me.pnTop.Controls.Add(Me.lbCodart)
        Me.pnTop.Controls.Add(Me.lbConto)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 30)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(667, 87)
        Me.pnTop.TabIndex = 4
        Me.pnTop.Text = "NtsPanel1"
        '
        'lbMatric
        '
        Me.lbMatric.BackColor = System.Drawing.Color.Transparent
        Me.lbMatric.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbMatric.Location = New System.Drawing.Point(12, 52)
        Me.lbMatric.Name = "lbMatric"
        Me.lbMatric.NTSDbField = ""
        Me.lbMatric.Size = New System.Drawing.Size(373, 20)
        Me.lbMatric.TabIndex = 21
        Me.lbMatric.UseMnemonic = False
        '
        'lbCodart
        '
        Me.lbCodart.BackColor = System.Drawing.Color.Transparent
        Me.lbCodart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbCodart.Location = New System.Drawing.Point(12, 32)
        Me.lbCodart.Name = "lbCodart"
        Me.lbCodart.NTSDbField = ""
        Me.lbCodart.Size = New System.Drawing.Size(573, 20)
        Me.lbCodart.TabIndex = 20
        Me.lbCodart.UseMnemonic = False
        '
        'lbConto
        '
        Me.lbConto.BackColor = System.Drawing.Color.Transparent
        Me.lbConto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbConto.Location = New System.Drawing.Point(12, 12)
        Me.lbConto.Name = "lbConto"
        Me.lbConto.NTSDbField = ""
        Me.lbConto.Size = New System.Drawing.Size(573, 20)
        Me.lbConto.TabIndex = 19
        Me.lbConto.UseMnemonic = False
        '
        'grHlco
        '
        Me.grHlco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grHlco.EmbeddedNavigator.Name = ""
        Me.grHlco.Location = New System.Drawing.Point(0, 117)
        Me.grHlco.MainView = Me.grvHlco
        Me.grHlco.Name = "grHlco"
        Me.grHlco.Size = New System.Drawing.Size(667, 249)
        Me.grHlco.TabIndex = 6
        Me.grHlco.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvHlco})
        '
        'grvHlco
        '
        Me.grvHlco.ActiveFilterEnabled = False
        Me.grvHlco.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codditt, Me.rlc_codart, Me.rlc_matric, Me.rlc_riga, Me.rlc_codfigl, Me.rlc_desart, Me.rlc_quant, Me.rlc_matricf, Me.rlc_note, Me.rlc_ultagg, Me.rlc_opnome})
        Me.grvHlco.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvHlco.Enabled = True
        Me.grvHlco.GridControl = Me.grHlco
        Me.grvHlco.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvHlco.Name = "grvHlco"
        Me.grvHlco.NTSAllowDelete = True
        Me.grvHlco.NTSAllowInsert = True
        Me.grvHlco.NTSAllowUpdate = True
        Me.grvHlco.NTSMenuContext = Nothing
        Me.grvHlco.OptionsCustomization.AllowRowSizing = True
        Me.grvHlco.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvHlco.OptionsNavigation.UseTabKey = False
        Me.grvHlco.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvHlco.OptionsView.ColumnAutoWidth = False
        Me.grvHlco.OptionsView.EnableAppearanceEvenRow = True
        Me.grvHlco.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvHlco.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvHlco.OptionsView.ShowGroupPanel = False
        Me.grvHlco.RowHeight = 16
        '
        'codditt
        '
        Me.codditt.AppearanceCell.Options.UseBackColor = True
        Me.codditt.AppearanceCell.Options.UseTextOptions = True
        Me.codditt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.codditt.Caption = "codditt"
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
        'rlc_codart
        '
        Me.rlc_codart.AppearanceCell.Options.UseBackColor = True
        Me.rlc_codart.AppearanceCell.Options.UseTextOptions = True
        Me.rlc_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rlc_codart.Caption = "Cod. articolo"
        Me.rlc_codart.Enabled = False
        Me.rlc_codart.FieldName = "rlc_codart"
        Me.rlc_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rlc_codart.Name = "rlc_codart"
        Me.rlc_codart.NTSRepositoryComboBox = Nothing
        Me.rlc_codart.NTSRepositoryItemCheck = Nothing
        Me.rlc_codart.NTSRepositoryItemMemo = Nothing
        Me.rlc_codart.NTSRepositoryItemText = Nothing
        Me.rlc_codart.OptionsColumn.AllowEdit = False
        Me.rlc_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rlc_codart.OptionsColumn.ReadOnly = True
        Me.rlc_codart.OptionsFilter.AllowFilter = False
        '
        'rlc_matric
        '
        Me.rlc_matric.AppearanceCell.Options.UseBackColor = True
        Me.rlc_matric.AppearanceCell.Options.UseTextOptions = True
        Me.rlc_matric.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rlc_matric.Caption = "Matricola"
        Me.rlc_matric.Enabled = False
        Me.rlc_matric.FieldName = "rlc_matric"
        Me.rlc_matric.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rlc_matric.Name = "rlc_matric"
        Me.rlc_matric.NTSRepositoryComboBox = Nothing
        Me.rlc_matric.NTSRepositoryItemCheck = Nothing
        Me.rlc_matric.NTSRepositoryItemMemo = Nothing
        Me.rlc_matric.NTSRepositoryItemText = Nothing
        Me.rlc_matric.OptionsColumn.AllowEdit = False
        Me.rlc_matric.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rlc_matric.OptionsColumn.ReadOnly = True
        Me.rlc_matric.OptionsFilter.AllowFilter = False
        '
        'rlc_riga
        '
        Me.rlc_riga.AppearanceCell.Options.UseBackColor = True
        Me.rlc_riga.AppearanceCell.Options.UseTextOptions = True
        Me.rlc_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rlc_riga.Caption = "Riga progr."
        Me.rlc_riga.Enabled = False
        Me.rlc_riga.FieldName = "rlc_riga"
        Me.rlc_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rlc_riga.Name = "rlc_riga"
        Me.rlc_riga.NTSRepositoryComboBox = Nothing
        Me.rlc_riga.NTSRepositoryItemCheck = Nothing
        Me.rlc_riga.NTSRepositoryItemMemo = Nothing
        Me.rlc_riga.NTSRepositoryItemText = Nothing
        Me.rlc_riga.OptionsColumn.AllowEdit = False
        Me.rlc_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rlc_riga.OptionsColumn.ReadOnly = True
        Me.rlc_riga.OptionsFilter.AllowFilter = False
        '
        'rlc_codfigl
        '
        Me.rlc_codfigl.AppearanceCell.Options.UseBackColor = True
        Me.rlc_codfigl.AppearanceCell.Options.UseTextOptions = True
        Me.rlc_codfigl.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rlc_codfigl.Caption = "Cod. art. figlio"
        Me.rlc_codfigl.Enabled = True
        Me.rlc_codfigl.FieldName = "rlc_codfigl"
        Me.rlc_codfigl.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rlc_codfigl.Name = "rlc_codfigl"
        Me.rlc_codfigl.NTSRepositoryComboBox = Nothing
        Me.rlc_codfigl.NTSRepositoryItemCheck = Nothing
        Me.rlc_codfigl.NTSRepositoryItemMemo = Nothing
        Me.rlc_codfigl.NTSRepositoryItemText = Nothing
        Me.rlc_codfigl.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rlc_codfigl.OptionsFilter.AllowFilter = False
        Me.rlc_codfigl.Visible = True
        Me.rlc_codfigl.VisibleIndex = 0
        '
        'rlc_desart
        '
        Me.rlc_desart.AppearanceCell.Options.UseBackColor = True
        Me.rlc_desart.AppearanceCell.Options.UseTextOptions = True
        Me.rlc_desart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rlc_desart.Caption = "Descr. figlio"
        Me.rlc_desart.Enabled = True
        Me.rlc_desart.FieldName = "rlc_desart"
        Me.rlc_desart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rlc_desart.Name = "rlc_desart"
        Me.rlc_desart.NTSRepositoryComboBox = Nothing
        Me.rlc_desart.NTSRepositoryItemCheck = Nothing
        Me.rlc_desart.NTSRepositoryItemMemo = Nothing
        Me.rlc_desart.NTSRepositoryItemText = Nothing
        Me.rlc_desart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rlc_desart.OptionsFilter.AllowFilter = False
        Me.rlc_desart.Visible = True
        Me.rlc_desart.VisibleIndex = 1
        '
        'rlc_quant
        '
        Me.rlc_quant.AppearanceCell.Options.UseBackColor = True
        Me.rlc_quant.AppearanceCell.Options.UseTextOptions = True
        Me.rlc_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rlc_quant.Caption = "Qta del figlio"
        Me.rlc_quant.Enabled = True
        Me.rlc_quant.FieldName = "rlc_quant"
        Me.rlc_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rlc_quant.Name = "rlc_quant"
        Me.rlc_quant.NTSRepositoryComboBox = Nothing
        Me.rlc_quant.NTSRepositoryItemCheck = Nothing
        Me.rlc_quant.NTSRepositoryItemMemo = Nothing
        Me.rlc_quant.NTSRepositoryItemText = Nothing
        Me.rlc_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rlc_quant.OptionsFilter.AllowFilter = False
        Me.rlc_quant.Visible = True
        Me.rlc_quant.VisibleIndex = 2
        '
        'rlc_matricf
        '
        Me.rlc_matricf.AppearanceCell.Options.UseBackColor = True
        Me.rlc_matricf.AppearanceCell.Options.UseTextOptions = True
        Me.rlc_matricf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rlc_matricf.Caption = "Matr. del figlio"
        Me.rlc_matricf.Enabled = True
        Me.rlc_matricf.FieldName = "rlc_matricf"
        Me.rlc_matricf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rlc_matricf.Name = "rlc_matricf"
        Me.rlc_matricf.NTSRepositoryComboBox = Nothing
        Me.rlc_matricf.NTSRepositoryItemCheck = Nothing
        Me.rlc_matricf.NTSRepositoryItemMemo = Nothing
        Me.rlc_matricf.NTSRepositoryItemText = Nothing
        Me.rlc_matricf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rlc_matricf.OptionsFilter.AllowFilter = False
        Me.rlc_matricf.Visible = True
        Me.rlc_matricf.VisibleIndex = 3
        '
        'rlc_note
        '
        Me.rlc_note.AppearanceCell.Options.UseBackColor = True
        Me.rlc_note.AppearanceCell.Options.UseTextOptions = True
        Me.rlc_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rlc_note.Caption = "Note"
        Me.rlc_note.Enabled = True
        Me.rlc_note.FieldName = "rlc_note"
        Me.rlc_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rlc_note.Name = "rlc_note"
        Me.rlc_note.NTSRepositoryComboBox = Nothing
        Me.rlc_note.NTSRepositoryItemCheck = Nothing
        Me.rlc_note.NTSRepositoryItemMemo = Nothing
        Me.rlc_note.NTSRepositoryItemText = Nothing
        Me.rlc_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rlc_note.OptionsFilter.AllowFilter = False
        Me.rlc_note.Visible = True
        Me.rlc_note.VisibleIndex = 4
        '
        'rlc_ultagg
        '
        Me.rlc_ultagg.AppearanceCell.Options.UseBackColor = True
        Me.rlc_ultagg.AppearanceCell.Options.UseTextOptions = True
        Me.rlc_ultagg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rlc_ultagg.Caption = "Data agg."
        Me.rlc_ultagg.Enabled = False
        Me.rlc_ultagg.FieldName = "rlc_ultagg"
        Me.rlc_ultagg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rlc_ultagg.Name = "rlc_ultagg"
        Me.rlc_ultagg.NTSRepositoryComboBox = Nothing
        Me.rlc_ultagg.NTSRepositoryItemCheck = Nothing
        Me.rlc_ultagg.NTSRepositoryItemMemo = Nothing
        Me.rlc_ultagg.NTSRepositoryItemText = Nothing
        Me.rlc_ultagg.OptionsColumn.AllowEdit = False
        Me.rlc_ultagg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rlc_ultagg.OptionsColumn.ReadOnly = True
        Me.rlc_ultagg.OptionsFilter.AllowFilter = False
        '
        'rlc_opnome
        '
        Me.rlc_opnome.AppearanceCell.Options.UseBackColor = True
        Me.rlc_opnome.AppearanceCell.Options.UseTextOptions = True
        Me.rlc_opnome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rlc_opnome.Caption = "Nome operat."
        Me.rlc_opnome.Enabled = False
        Me.rlc_opnome.FieldName = "rlc_opnome"
        Me.rlc_opnome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rlc_opnome.Name = "rlc_opnome"
        Me.rlc_opnome.NTSRepositoryComboBox = Nothing
        Me.rlc_opnome.NTSRepositoryItemCheck = Nothing
        Me.rlc_opnome.NTSRepositoryItemMemo = Nothing
        Me.rlc_opnome.NTSRepositoryItemText = Nothing
        Me.rlc_opnome.OptionsColumn.AllowEdit = False
        Me.rlc_opnome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.rlc_opnome.OptionsColumn.ReadOnly = True
        Me.rlc_opnome.OptionsFilter.AllowFilter = False
        '
        'FRMCSHLCO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(667, 366)
        Me.Controls.Add(Me.grHlco)
        Me.Controls.Add(Me.pnTop)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMCSHLCO"
        Me.Text = "COMPONENTI"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        CType(Me.grHlco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvHlco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents grHlco As SytaVan.NTSGrid
    Public WithEvents grvHlco As SytaVan.NTSGridView
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents lbMatric As SytaVan.NTSLabel
    Public WithEvents lbCodart As SytaVan.NTSLabel
    Public WithEvents lbConto As SytaVan.NTSLabel
    Public WithEvents codditt As SytaVan.NTSGridColumn
    Public WithEvents rlc_codart As SytaVan.NTSGridColumn
    Public WithEvents rlc_matric As SytaVan.NTSGridColumn
    Public WithEvents rlc_riga As SytaVan.NTSGridColumn
    Public WithEvents rlc_codfigl As SytaVan.NTSGridColumn
    Public WithEvents rlc_desart As SytaVan.NTSGridColumn
    Public WithEvents rlc_quant As SytaVan.NTSGridColumn
    Public WithEvents rlc_matricf As SytaVan.NTSGridColumn
    Public WithEvents rlc_note As SytaVan.NTSGridColumn
    Public WithEvents rlc_ultagg As SytaVan.NTSGridColumn
    Public WithEvents rlc_opnome As SytaVan.NTSGridColumn
    Public WithEvents tlbStrumenti As NTSBarSubItem
End Class
