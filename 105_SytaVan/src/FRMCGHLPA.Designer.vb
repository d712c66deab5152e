Partial Public Class FRMCGHLPA
    Inherits FRM__CHIL

    Public WithEvents pnRight As SytaVan.NTSPanel
    Public WithEvents pnBottom As SytaVan.NTSPanel
    Public WithEvents pnGrid As SytaVan.NTSPanel
    Public WithEvents cmdStatistiche As SytaVan.NTSButton
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents edSaldov As SytaVan.NTSTextBoxNum
    Public WithEvents edSaldo As SytaVan.NTSTextBoxNum
    Public WithEvents lbSaldo As SytaVan.NTSLabel
    Public WithEvents ckPnint As SytaVan.NTSCheckBox
    Public WithEvents ckEsprec As SytaVan.NTSCheckBox
    Public WithEvents ckVisValuta As SytaVan.NTSCheckBox
    Public WithEvents fmOrdinamento As SytaVan.NTSGroupBox
    Public WithEvents opPartite As SytaVan.NTSRadioButton
    Public WithEvents opPartiteaperte As SytaVan.NTSRadioButton
    Public WithEvents opCronologico As SytaVan.NTSRadioButton
    Public WithEvents xx_select As SytaVan.NTSGridColumn

    Private components As System.ComponentModel.IContainer

    Public WithEvents grHlpa As SytaVan.NTSGrid
    Public WithEvents grvHlpa As SytaVan.NTSGridView
    Public WithEvents pn_datreg As SytaVan.NTSGridColumn
    Public WithEvents pn_numreg As SytaVan.NTSGridColumn
    Public WithEvents pn_causale As SytaVan.NTSGridColumn
    Public WithEvents pn_descr As SytaVan.NTSGridColumn
    Public WithEvents pn_numpar As SytaVan.NTSGridColumn
    Public WithEvents pn_alfpar As SytaVan.NTSGridColumn
    Public WithEvents pn_annpar As SytaVan.NTSGridColumn
    Public WithEvents pn_impval As SytaVan.NTSGridColumn
    Public WithEvents pn_importo As SytaVan.NTSGridColumn
    Public WithEvents pn_numpro As SytaVan.NTSGridColumn
    Public WithEvents xx_causale As SytaVan.NTSGridColumn
    Public WithEvents pn_codvalu As SytaVan.NTSGridColumn
    Public WithEvents xx_codvalu As SytaVan.NTSGridColumn
    Public WithEvents pn_cambio As SytaVan.NTSGridColumn
    Public WithEvents pn_conto As SytaVan.NTSGridColumn
    Public WithEvents xx_conto As SytaVan.NTSGridColumn
    Public WithEvents pn_datdoc As SytaVan.NTSGridColumn

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub InitializeComponent()
        Me.grHlpa = New SytaVan.NTSGrid
        Me.grvHlpa = New SytaVan.NTSGridView
        Me.pn_datreg = New SytaVan.NTSGridColumn
        Me.pn_numreg = New SytaVan.NTSGridColumn
        Me.pn_causale = New SytaVan.NTSGridColumn
        Me.xx_causale = New SytaVan.NTSGridColumn
        Me.pn_numpar = New SytaVan.NTSGridColumn
        Me.pn_alfpar = New SytaVan.NTSGridColumn
        Me.pn_annpar = New SytaVan.NTSGridColumn
        Me.pn_impval = New SytaVan.NTSGridColumn
        Me.pn_importo = New SytaVan.NTSGridColumn
        Me.pn_numpro = New SytaVan.NTSGridColumn
        Me.pn_descr = New SytaVan.NTSGridColumn
        Me.pn_codvalu = New SytaVan.NTSGridColumn
        Me.xx_codvalu = New SytaVan.NTSGridColumn
        Me.pn_cambio = New SytaVan.NTSGridColumn
        Me.pn_conto = New SytaVan.NTSGridColumn
        Me.xx_conto = New SytaVan.NTSGridColumn
        Me.xx_select = New SytaVan.NTSGridColumn
        Me.pn_datdoc = New SytaVan.NTSGridColumn
        Me.pnRight = New SytaVan.NTSPanel
        Me.fmOrdinamento = New SytaVan.NTSGroupBox
        Me.opPartite = New SytaVan.NTSRadioButton
        Me.opPartiteaperte = New SytaVan.NTSRadioButton
        Me.opCronologico = New SytaVan.NTSRadioButton
        Me.cmdStatistiche = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        Me.pnBottom = New SytaVan.NTSPanel
        Me.ckPnint = New SytaVan.NTSCheckBox
        Me.ckEsprec = New SytaVan.NTSCheckBox
        Me.ckVisValuta = New SytaVan.NTSCheckBox
        Me.edSaldov = New SytaVan.NTSTextBoxNum
        Me.edSaldo = New SytaVan.NTSTextBoxNum
        Me.lbSaldo = New SytaVan.NTSLabel
        Me.pnGrid = New SytaVan.NTSPanel
        CType(Me.grHlpa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvHlpa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRight.SuspendLayout()
        CType(Me.fmOrdinamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmOrdinamento.SuspendLayout()
        CType(Me.opPartite.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opPartiteaperte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opCronologico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
        CType(Me.ckPnint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEsprec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckVisValuta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSaldov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSaldo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGrid.SuspendLayout()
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
        Me.frmAuto.Appearance.BackColor = System.Drawing.Color.Black
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'grHlpa
        '
        Me.grHlpa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grHlpa.EmbeddedNavigator.Name = ""
        Me.grHlpa.Location = New System.Drawing.Point(0, 0)
        Me.grHlpa.MainView = Me.grvHlpa
        Me.grHlpa.Name = "grHlpa"
        Me.grHlpa.Size = New System.Drawing.Size(510, 220)
        Me.grHlpa.TabIndex = 5
        Me.grHlpa.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvHlpa})
        '
        'grvHlpa
        '
        Me.grvHlpa.ActiveFilterEnabled = False
        Me.grvHlpa.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.pn_datreg, Me.pn_numreg, Me.pn_causale, Me.xx_causale, Me.pn_numpar, Me.pn_alfpar, Me.pn_annpar, Me.pn_impval, Me.pn_importo, Me.pn_numpro, Me.pn_descr, Me.pn_codvalu, Me.xx_codvalu, Me.pn_cambio, Me.pn_conto, Me.xx_conto, Me.xx_select, Me.pn_datdoc})
        Me.grvHlpa.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvHlpa.Enabled = True
        Me.grvHlpa.GridControl = Me.grHlpa
        Me.grvHlpa.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleIfExpanded
        Me.grvHlpa.MinRowHeight = 14
        Me.grvHlpa.Name = "grvHlpa"
        Me.grvHlpa.NTSAllowDelete = True
        Me.grvHlpa.NTSAllowInsert = True
        Me.grvHlpa.NTSAllowUpdate = True
        Me.grvHlpa.NTSMenuContext = Nothing
        Me.grvHlpa.OptionsCustomization.AllowRowSizing = True
        Me.grvHlpa.OptionsFilter.AllowFilterEditor = False
        Me.grvHlpa.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvHlpa.OptionsNavigation.UseTabKey = False
        Me.grvHlpa.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvHlpa.OptionsView.ColumnAutoWidth = False
        Me.grvHlpa.OptionsView.EnableAppearanceEvenRow = True
        Me.grvHlpa.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvHlpa.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvHlpa.OptionsView.ShowGroupPanel = False
        Me.grvHlpa.RowHeight = 16
        '
        'pn_datreg
        '
        Me.pn_datreg.AppearanceCell.Options.UseBackColor = True
        Me.pn_datreg.AppearanceCell.Options.UseTextOptions = True
        Me.pn_datreg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pn_datreg.Caption = "Data reg."
        Me.pn_datreg.Enabled = True
        Me.pn_datreg.FieldName = "pn_datreg"
        Me.pn_datreg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pn_datreg.Name = "pn_datreg"
        Me.pn_datreg.NTSRepositoryComboBox = Nothing
        Me.pn_datreg.NTSRepositoryItemCheck = Nothing
        Me.pn_datreg.NTSRepositoryItemMemo = Nothing
        Me.pn_datreg.NTSRepositoryItemText = Nothing
        Me.pn_datreg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pn_datreg.OptionsFilter.AllowFilter = False
        Me.pn_datreg.Visible = True
        Me.pn_datreg.VisibleIndex = 0
        Me.pn_datreg.Width = 70
        '
        'pn_numreg
        '
        Me.pn_numreg.AppearanceCell.Options.UseBackColor = True
        Me.pn_numreg.AppearanceCell.Options.UseTextOptions = True
        Me.pn_numreg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pn_numreg.Caption = "N. reg."
        Me.pn_numreg.Enabled = True
        Me.pn_numreg.FieldName = "pn_numreg"
        Me.pn_numreg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pn_numreg.Name = "pn_numreg"
        Me.pn_numreg.NTSRepositoryComboBox = Nothing
        Me.pn_numreg.NTSRepositoryItemCheck = Nothing
        Me.pn_numreg.NTSRepositoryItemMemo = Nothing
        Me.pn_numreg.NTSRepositoryItemText = Nothing
        Me.pn_numreg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pn_numreg.OptionsFilter.AllowFilter = False
        Me.pn_numreg.Visible = True
        Me.pn_numreg.VisibleIndex = 1
        Me.pn_numreg.Width = 70
        '
        'pn_causale
        '
        Me.pn_causale.AppearanceCell.Options.UseBackColor = True
        Me.pn_causale.AppearanceCell.Options.UseTextOptions = True
        Me.pn_causale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pn_causale.Caption = "Causale"
        Me.pn_causale.Enabled = True
        Me.pn_causale.FieldName = "pn_causale"
        Me.pn_causale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pn_causale.Name = "pn_causale"
        Me.pn_causale.NTSRepositoryComboBox = Nothing
        Me.pn_causale.NTSRepositoryItemCheck = Nothing
        Me.pn_causale.NTSRepositoryItemMemo = Nothing
        Me.pn_causale.NTSRepositoryItemText = Nothing
        Me.pn_causale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pn_causale.OptionsFilter.AllowFilter = False
        Me.pn_causale.Visible = True
        Me.pn_causale.VisibleIndex = 2
        Me.pn_causale.Width = 70
        '
        'xx_causale
        '
        Me.xx_causale.AppearanceCell.Options.UseBackColor = True
        Me.xx_causale.AppearanceCell.Options.UseTextOptions = True
        Me.xx_causale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_causale.Caption = "Descr. causale"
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
        Me.xx_causale.VisibleIndex = 3
        Me.xx_causale.Width = 70
        '
        'pn_numpar
        '
        Me.pn_numpar.AppearanceCell.Options.UseBackColor = True
        Me.pn_numpar.AppearanceCell.Options.UseTextOptions = True
        Me.pn_numpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pn_numpar.Caption = "Num. p."
        Me.pn_numpar.Enabled = True
        Me.pn_numpar.FieldName = "pn_numpar"
        Me.pn_numpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pn_numpar.Name = "pn_numpar"
        Me.pn_numpar.NTSRepositoryComboBox = Nothing
        Me.pn_numpar.NTSRepositoryItemCheck = Nothing
        Me.pn_numpar.NTSRepositoryItemMemo = Nothing
        Me.pn_numpar.NTSRepositoryItemText = Nothing
        Me.pn_numpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pn_numpar.OptionsFilter.AllowFilter = False
        Me.pn_numpar.Visible = True
        Me.pn_numpar.VisibleIndex = 4
        Me.pn_numpar.Width = 70
        '
        'pn_alfpar
        '
        Me.pn_alfpar.AppearanceCell.Options.UseBackColor = True
        Me.pn_alfpar.AppearanceCell.Options.UseTextOptions = True
        Me.pn_alfpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pn_alfpar.Caption = "Serie p."
        Me.pn_alfpar.Enabled = True
        Me.pn_alfpar.FieldName = "pn_alfpar"
        Me.pn_alfpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pn_alfpar.Name = "pn_alfpar"
        Me.pn_alfpar.NTSRepositoryComboBox = Nothing
        Me.pn_alfpar.NTSRepositoryItemCheck = Nothing
        Me.pn_alfpar.NTSRepositoryItemMemo = Nothing
        Me.pn_alfpar.NTSRepositoryItemText = Nothing
        Me.pn_alfpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pn_alfpar.OptionsFilter.AllowFilter = False
        Me.pn_alfpar.Visible = True
        Me.pn_alfpar.VisibleIndex = 5
        Me.pn_alfpar.Width = 70
        '
        'pn_annpar
        '
        Me.pn_annpar.AppearanceCell.Options.UseBackColor = True
        Me.pn_annpar.AppearanceCell.Options.UseTextOptions = True
        Me.pn_annpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pn_annpar.Caption = "Anno p."
        Me.pn_annpar.Enabled = True
        Me.pn_annpar.FieldName = "pn_annpar"
        Me.pn_annpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pn_annpar.Name = "pn_annpar"
        Me.pn_annpar.NTSRepositoryComboBox = Nothing
        Me.pn_annpar.NTSRepositoryItemCheck = Nothing
        Me.pn_annpar.NTSRepositoryItemMemo = Nothing
        Me.pn_annpar.NTSRepositoryItemText = Nothing
        Me.pn_annpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pn_annpar.OptionsFilter.AllowFilter = False
        Me.pn_annpar.Visible = True
        Me.pn_annpar.VisibleIndex = 6
        Me.pn_annpar.Width = 70
        '
        'pn_impval
        '
        Me.pn_impval.AppearanceCell.Options.UseBackColor = True
        Me.pn_impval.AppearanceCell.Options.UseTextOptions = True
        Me.pn_impval.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pn_impval.Caption = "Importo valuta"
        Me.pn_impval.Enabled = True
        Me.pn_impval.FieldName = "pn_impval"
        Me.pn_impval.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pn_impval.Name = "pn_impval"
        Me.pn_impval.NTSRepositoryComboBox = Nothing
        Me.pn_impval.NTSRepositoryItemCheck = Nothing
        Me.pn_impval.NTSRepositoryItemMemo = Nothing
        Me.pn_impval.NTSRepositoryItemText = Nothing
        Me.pn_impval.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pn_impval.OptionsFilter.AllowFilter = False
        Me.pn_impval.Visible = True
        Me.pn_impval.VisibleIndex = 7
        Me.pn_impval.Width = 70
        '
        'pn_importo
        '
        Me.pn_importo.AppearanceCell.Options.UseBackColor = True
        Me.pn_importo.AppearanceCell.Options.UseTextOptions = True
        Me.pn_importo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pn_importo.Caption = "Importo"
        Me.pn_importo.Enabled = True
        Me.pn_importo.FieldName = "pn_importo"
        Me.pn_importo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pn_importo.Name = "pn_importo"
        Me.pn_importo.NTSRepositoryComboBox = Nothing
        Me.pn_importo.NTSRepositoryItemCheck = Nothing
        Me.pn_importo.NTSRepositoryItemMemo = Nothing
        Me.pn_importo.NTSRepositoryItemText = Nothing
        Me.pn_importo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pn_importo.OptionsFilter.AllowFilter = False
        Me.pn_importo.Visible = True
        Me.pn_importo.VisibleIndex = 8
        Me.pn_importo.Width = 70
        '
        'pn_numpro
        '
        Me.pn_numpro.AppearanceCell.Options.UseBackColor = True
        Me.pn_numpro.AppearanceCell.Options.UseTextOptions = True
        Me.pn_numpro.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pn_numpro.Caption = "Prot."
        Me.pn_numpro.Enabled = True
        Me.pn_numpro.FieldName = "pn_numpro"
        Me.pn_numpro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pn_numpro.Name = "pn_numpro"
        Me.pn_numpro.NTSRepositoryComboBox = Nothing
        Me.pn_numpro.NTSRepositoryItemCheck = Nothing
        Me.pn_numpro.NTSRepositoryItemMemo = Nothing
        Me.pn_numpro.NTSRepositoryItemText = Nothing
        Me.pn_numpro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pn_numpro.OptionsFilter.AllowFilter = False
        Me.pn_numpro.Visible = True
        Me.pn_numpro.VisibleIndex = 9
        Me.pn_numpro.Width = 70
        '
        'pn_descr
        '
        Me.pn_descr.AppearanceCell.Options.UseBackColor = True
        Me.pn_descr.AppearanceCell.Options.UseTextOptions = True
        Me.pn_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pn_descr.Caption = "Descrizione"
        Me.pn_descr.Enabled = True
        Me.pn_descr.FieldName = "pn_descr"
        Me.pn_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pn_descr.Name = "pn_descr"
        Me.pn_descr.NTSRepositoryComboBox = Nothing
        Me.pn_descr.NTSRepositoryItemCheck = Nothing
        Me.pn_descr.NTSRepositoryItemMemo = Nothing
        Me.pn_descr.NTSRepositoryItemText = Nothing
        Me.pn_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pn_descr.OptionsFilter.AllowFilter = False
        Me.pn_descr.Visible = True
        Me.pn_descr.VisibleIndex = 10
        Me.pn_descr.Width = 70
        '
        'pn_codvalu
        '
        Me.pn_codvalu.AppearanceCell.Options.UseBackColor = True
        Me.pn_codvalu.AppearanceCell.Options.UseTextOptions = True
        Me.pn_codvalu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pn_codvalu.Caption = "Valuta"
        Me.pn_codvalu.Enabled = True
        Me.pn_codvalu.FieldName = "pn_codvalu"
        Me.pn_codvalu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pn_codvalu.Name = "pn_codvalu"
        Me.pn_codvalu.NTSRepositoryComboBox = Nothing
        Me.pn_codvalu.NTSRepositoryItemCheck = Nothing
        Me.pn_codvalu.NTSRepositoryItemMemo = Nothing
        Me.pn_codvalu.NTSRepositoryItemText = Nothing
        Me.pn_codvalu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pn_codvalu.OptionsFilter.AllowFilter = False
        Me.pn_codvalu.Visible = True
        Me.pn_codvalu.VisibleIndex = 11
        Me.pn_codvalu.Width = 70
        '
        'xx_codvalu
        '
        Me.xx_codvalu.AppearanceCell.Options.UseBackColor = True
        Me.xx_codvalu.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codvalu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codvalu.Caption = "Descr. valuta"
        Me.xx_codvalu.Enabled = True
        Me.xx_codvalu.FieldName = "xx_codvalu"
        Me.xx_codvalu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codvalu.Name = "xx_codvalu"
        Me.xx_codvalu.NTSRepositoryComboBox = Nothing
        Me.xx_codvalu.NTSRepositoryItemCheck = Nothing
        Me.xx_codvalu.NTSRepositoryItemMemo = Nothing
        Me.xx_codvalu.NTSRepositoryItemText = Nothing
        Me.xx_codvalu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codvalu.OptionsFilter.AllowFilter = False
        Me.xx_codvalu.Visible = True
        Me.xx_codvalu.VisibleIndex = 12
        Me.xx_codvalu.Width = 70
        '
        'pn_cambio
        '
        Me.pn_cambio.AppearanceCell.Options.UseBackColor = True
        Me.pn_cambio.AppearanceCell.Options.UseTextOptions = True
        Me.pn_cambio.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pn_cambio.Caption = "Cambio"
        Me.pn_cambio.Enabled = True
        Me.pn_cambio.FieldName = "pn_cambio"
        Me.pn_cambio.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pn_cambio.Name = "pn_cambio"
        Me.pn_cambio.NTSRepositoryComboBox = Nothing
        Me.pn_cambio.NTSRepositoryItemCheck = Nothing
        Me.pn_cambio.NTSRepositoryItemMemo = Nothing
        Me.pn_cambio.NTSRepositoryItemText = Nothing
        Me.pn_cambio.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pn_cambio.OptionsFilter.AllowFilter = False
        Me.pn_cambio.Visible = True
        Me.pn_cambio.VisibleIndex = 13
        Me.pn_cambio.Width = 70
        '
        'pn_conto
        '
        Me.pn_conto.AppearanceCell.Options.UseBackColor = True
        Me.pn_conto.AppearanceCell.Options.UseTextOptions = True
        Me.pn_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pn_conto.Caption = "Conto"
        Me.pn_conto.Enabled = True
        Me.pn_conto.FieldName = "pn_conto"
        Me.pn_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pn_conto.Name = "pn_conto"
        Me.pn_conto.NTSRepositoryComboBox = Nothing
        Me.pn_conto.NTSRepositoryItemCheck = Nothing
        Me.pn_conto.NTSRepositoryItemMemo = Nothing
        Me.pn_conto.NTSRepositoryItemText = Nothing
        Me.pn_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pn_conto.OptionsFilter.AllowFilter = False
        Me.pn_conto.Visible = True
        Me.pn_conto.VisibleIndex = 14
        Me.pn_conto.Width = 70
        '
        'xx_conto
        '
        Me.xx_conto.AppearanceCell.Options.UseBackColor = True
        Me.xx_conto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_conto.Caption = "Descr. conto"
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
        Me.xx_conto.VisibleIndex = 15
        Me.xx_conto.Width = 70
        '
        'xx_select
        '
        Me.xx_select.AppearanceCell.Options.UseBackColor = True
        Me.xx_select.AppearanceCell.Options.UseTextOptions = True
        Me.xx_select.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_select.Caption = "Seleziona"
        Me.xx_select.Enabled = True
        Me.xx_select.FieldName = "xx_select"
        Me.xx_select.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_select.Name = "xx_select"
        Me.xx_select.NTSRepositoryComboBox = Nothing
        Me.xx_select.NTSRepositoryItemCheck = Nothing
        Me.xx_select.NTSRepositoryItemMemo = Nothing
        Me.xx_select.NTSRepositoryItemText = Nothing
        Me.xx_select.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_select.OptionsFilter.AllowFilter = False
        '
        'pn_datdoc
        '
        Me.pn_datdoc.AppearanceCell.Options.UseBackColor = True
        Me.pn_datdoc.AppearanceCell.Options.UseTextOptions = True
        Me.pn_datdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.pn_datdoc.Caption = "Data doc."
        Me.pn_datdoc.Enabled = True
        Me.pn_datdoc.FieldName = "pn_datdoc"
        Me.pn_datdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pn_datdoc.Name = "pn_datdoc"
        Me.pn_datdoc.NTSRepositoryComboBox = Nothing
        Me.pn_datdoc.NTSRepositoryItemCheck = Nothing
        Me.pn_datdoc.NTSRepositoryItemMemo = Nothing
        Me.pn_datdoc.NTSRepositoryItemText = Nothing
        Me.pn_datdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pn_datdoc.OptionsFilter.AllowFilter = False
        Me.pn_datdoc.Visible = True
        Me.pn_datdoc.VisibleIndex = 16
        Me.pn_datdoc.Width = 70
        '
        'pnRight
        '
        Me.pnRight.AllowDrop = True
        Me.pnRight.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnRight.Appearance.Options.UseBackColor = True
        Me.pnRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnRight.Controls.Add(Me.fmOrdinamento)
        Me.pnRight.Controls.Add(Me.cmdStatistiche)
        Me.pnRight.Controls.Add(Me.cmdAnnulla)
        Me.pnRight.Controls.Add(Me.cmdOk)
        Me.pnRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnRight.Location = New System.Drawing.Point(510, 0)
        Me.pnRight.Name = "pnRight"
        Me.pnRight.NTSActiveTrasparency = True
        Me.pnRight.Size = New System.Drawing.Size(147, 282)
        Me.pnRight.TabIndex = 6
        Me.pnRight.Text = "SolnonexPanel1"
        '
        'fmOrdinamento
        '
        Me.fmOrdinamento.AllowDrop = True
        Me.fmOrdinamento.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmOrdinamento.Appearance.Options.UseBackColor = True
        Me.fmOrdinamento.Controls.Add(Me.opPartite)
        Me.fmOrdinamento.Controls.Add(Me.opPartiteaperte)
        Me.fmOrdinamento.Controls.Add(Me.opCronologico)
        Me.fmOrdinamento.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmOrdinamento.Location = New System.Drawing.Point(12, 130)
        Me.fmOrdinamento.Name = "fmOrdinamento"
        Me.fmOrdinamento.Size = New System.Drawing.Size(126, 90)
        Me.fmOrdinamento.TabIndex = 6
        Me.fmOrdinamento.Text = "Ordinamento:"
        '
        'opPartite
        '
        Me.opPartite.Cursor = System.Windows.Forms.Cursors.Default
        Me.opPartite.Location = New System.Drawing.Point(6, 64)
        Me.opPartite.Name = "opPartite"
        Me.opPartite.NTSCheckValue = "S"
        Me.opPartite.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opPartite.Properties.Appearance.Options.UseBackColor = True
        Me.opPartite.Properties.AutoHeight = False
        Me.opPartite.Properties.Caption = "P. &Aperte e chiuse"
        Me.opPartite.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opPartite.Size = New System.Drawing.Size(117, 19)
        Me.opPartite.TabIndex = 2
        '
        'opPartiteaperte
        '
        Me.opPartiteaperte.Cursor = System.Windows.Forms.Cursors.Default
        Me.opPartiteaperte.Location = New System.Drawing.Point(6, 23)
        Me.opPartiteaperte.Name = "opPartiteaperte"
        Me.opPartiteaperte.NTSCheckValue = "S"
        Me.opPartiteaperte.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opPartiteaperte.Properties.Appearance.Options.UseBackColor = True
        Me.opPartiteaperte.Properties.AutoHeight = False
        Me.opPartiteaperte.Properties.Caption = "Solo &Partite aperte"
        Me.opPartiteaperte.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opPartiteaperte.Size = New System.Drawing.Size(117, 19)
        Me.opPartiteaperte.TabIndex = 1
        '
        'opCronologico
        '
        Me.opCronologico.Cursor = System.Windows.Forms.Cursors.Hand
        Me.opCronologico.Location = New System.Drawing.Point(6, 43)
        Me.opCronologico.Name = "opCronologico"
        Me.opCronologico.NTSCheckValue = "S"
        Me.opCronologico.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opCronologico.Properties.Appearance.Options.UseBackColor = True
        Me.opCronologico.Properties.AutoHeight = False
        Me.opCronologico.Properties.Caption = "&Cronologico"
        Me.opCronologico.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opCronologico.Size = New System.Drawing.Size(85, 19)
        Me.opCronologico.TabIndex = 0
        '
        'cmdStatistiche
        '
        Me.cmdStatistiche.ImageText = ""
        Me.cmdStatistiche.Location = New System.Drawing.Point(12, 82)
        Me.cmdStatistiche.Name = "cmdStatistiche"
        Me.cmdStatistiche.Size = New System.Drawing.Size(126, 22)
        Me.cmdStatistiche.TabIndex = 5
        Me.cmdStatistiche.Text = "&Sintesi e statistiche"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(12, 40)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(126, 22)
        Me.cmdAnnulla.TabIndex = 3
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(12, 12)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(126, 22)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&Conferma"
        '
        'pnBottom
        '
        Me.pnBottom.AllowDrop = True
        Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottom.Appearance.Options.UseBackColor = True
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.ckPnint)
        Me.pnBottom.Controls.Add(Me.ckEsprec)
        Me.pnBottom.Controls.Add(Me.ckVisValuta)
        Me.pnBottom.Controls.Add(Me.edSaldov)
        Me.pnBottom.Controls.Add(Me.edSaldo)
        Me.pnBottom.Controls.Add(Me.lbSaldo)
        Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(0, 220)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.NTSActiveTrasparency = True
        Me.pnBottom.Size = New System.Drawing.Size(510, 62)
        Me.pnBottom.TabIndex = 7
        Me.pnBottom.Text = "SolnonexPanel2"
        '
        'ckPnint
        '
        Me.ckPnint.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckPnint.Location = New System.Drawing.Point(3, 41)
        Me.ckPnint.Name = "ckPnint"
        Me.ckPnint.NTSCheckValue = "S"
        Me.ckPnint.NTSUnCheckValue = "N"
        Me.ckPnint.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckPnint.Properties.Appearance.Options.UseBackColor = True
        Me.ckPnint.Properties.AutoHeight = False
        Me.ckPnint.Properties.Caption = "Visual. &Tutte le reg (norm. + integr.)"
        Me.ckPnint.Size = New System.Drawing.Size(202, 19)
        Me.ckPnint.TabIndex = 11
        '
        'ckEsprec
        '
        Me.ckEsprec.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEsprec.Location = New System.Drawing.Point(3, 22)
        Me.ckEsprec.Name = "ckEsprec"
        Me.ckEsprec.NTSCheckValue = "S"
        Me.ckEsprec.NTSUnCheckValue = "N"
        Me.ckEsprec.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEsprec.Properties.Appearance.Options.UseBackColor = True
        Me.ckEsprec.Properties.AutoHeight = False
        Me.ckEsprec.Properties.Caption = "Saldo: c&onsidera es. precedente"
        Me.ckEsprec.Size = New System.Drawing.Size(202, 19)
        Me.ckEsprec.TabIndex = 10
        '
        'ckVisValuta
        '
        Me.ckVisValuta.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckVisValuta.Location = New System.Drawing.Point(3, 6)
        Me.ckVisValuta.Name = "ckVisValuta"
        Me.ckVisValuta.NTSCheckValue = "S"
        Me.ckVisValuta.NTSUnCheckValue = "N"
        Me.ckVisValuta.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckVisValuta.Properties.Appearance.Options.UseBackColor = True
        Me.ckVisValuta.Properties.AutoHeight = False
        Me.ckVisValuta.Properties.Caption = "&Visualizza importi in valuta"
        Me.ckVisValuta.Size = New System.Drawing.Size(202, 19)
        Me.ckVisValuta.TabIndex = 9
        '
        'edSaldov
        '
        Me.edSaldov.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.edSaldov.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSaldov.Enabled = False
        Me.edSaldov.Location = New System.Drawing.Point(372, 32)
        Me.edSaldov.Name = "edSaldov"
        Me.edSaldov.NTSDbField = ""
        Me.edSaldov.NTSFormat = "0"
        Me.edSaldov.NTSForzaVisZoom = False
        Me.edSaldov.NTSOldValue = ""
        Me.edSaldov.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edSaldov.Properties.Appearance.Options.UseBackColor = True
        Me.edSaldov.Properties.Appearance.Options.UseTextOptions = True
        Me.edSaldov.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edSaldov.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSaldov.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSaldov.Properties.AutoHeight = False
        Me.edSaldov.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edSaldov.Properties.MaxLength = 65536
        Me.edSaldov.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSaldov.Size = New System.Drawing.Size(138, 20)
        Me.edSaldov.TabIndex = 8
        '
        'edSaldo
        '
        Me.edSaldo.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.edSaldo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSaldo.Enabled = False
        Me.edSaldo.Location = New System.Drawing.Point(372, 6)
        Me.edSaldo.Name = "edSaldo"
        Me.edSaldo.NTSDbField = ""
        Me.edSaldo.NTSFormat = "0"
        Me.edSaldo.NTSForzaVisZoom = False
        Me.edSaldo.NTSOldValue = ""
        Me.edSaldo.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edSaldo.Properties.Appearance.Options.UseBackColor = True
        Me.edSaldo.Properties.Appearance.Options.UseTextOptions = True
        Me.edSaldo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edSaldo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSaldo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSaldo.Properties.AutoHeight = False
        Me.edSaldo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edSaldo.Properties.MaxLength = 65536
        Me.edSaldo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSaldo.Size = New System.Drawing.Size(138, 20)
        Me.edSaldo.TabIndex = 7
        '
        'lbSaldo
        '
        Me.lbSaldo.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.lbSaldo.AutoSize = True
        Me.lbSaldo.BackColor = System.Drawing.Color.Transparent
        Me.lbSaldo.Location = New System.Drawing.Point(240, 9)
        Me.lbSaldo.Name = "lbSaldo"
        Me.lbSaldo.NTSDbField = ""
        Me.lbSaldo.Size = New System.Drawing.Size(74, 13)
        Me.lbSaldo.TabIndex = 6
        Me.lbSaldo.Text = "Saldo attuale:"
        Me.lbSaldo.Tooltip = ""
        Me.lbSaldo.UseMnemonic = False
        '
        'pnGrid
        '
        Me.pnGrid.AllowDrop = True
        Me.pnGrid.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGrid.Appearance.Options.UseBackColor = True
        Me.pnGrid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGrid.Controls.Add(Me.grHlpa)
        Me.pnGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGrid.Location = New System.Drawing.Point(0, 0)
        Me.pnGrid.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnGrid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnGrid.Name = "pnGrid"
        Me.pnGrid.NTSActiveTrasparency = True
        Me.pnGrid.Size = New System.Drawing.Size(510, 220)
        Me.pnGrid.TabIndex = 8
        Me.pnGrid.Text = "SolnonexPanel1"
        '
        'FRMCGHLPA
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(657, 282)
        Me.Controls.Add(Me.pnGrid)
        Me.Controls.Add(Me.pnBottom)
        Me.Controls.Add(Me.pnRight)
        Me.Name = "FRMCGHLPA"
        Me.NTSLastControlFocussed = Me.grHlpa
        Me.Text = "ZOOM PARTITARI"
        CType(Me.grHlpa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvHlpa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRight.ResumeLayout(False)
        CType(Me.fmOrdinamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmOrdinamento.ResumeLayout(False)
        Me.fmOrdinamento.PerformLayout()
        CType(Me.opPartite.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opPartiteaperte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opCronologico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        Me.pnBottom.PerformLayout()
        CType(Me.ckPnint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEsprec.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckVisValuta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSaldov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSaldo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGrid.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
