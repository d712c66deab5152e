Partial Class FRMREAPRI
    Inherits SytaVan.FRM__CHIL
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante Progettazione codice sorgente.
    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMREAPRI))
        Me.pnAll = New SytaVan.NTSPanel()
        Me.grZoom = New SytaVan.NTSGrid()
        Me.grvZoom = New SytaVan.NTSGridView()
        Me.et_conto = New SytaVan.NTSGridColumn()
        Me.xx_conto = New SytaVan.NTSGridColumn()
        Me.et_datcom = New SytaVan.NTSGridColumn()
        Me.et_opnome = New SytaVan.NTSGridColumn()
        Me.et_codrepc = New SytaVan.NTSGridColumn()
        Me.xx_codrepc = New SytaVan.NTSGridColumn()
        Me.et_tipork = New SytaVan.NTSGridColumn()
        Me.et_anno = New SytaVan.NTSGridColumn()
        Me.et_serie = New SytaVan.NTSGridColumn()
        Me.et_numcom = New SytaVan.NTSGridColumn()
        Me.et_totdoc = New SytaVan.NTSGridColumn()
        Me.et_tipobf = New SytaVan.NTSGridColumn()
        Me.xx_tipobf = New SytaVan.NTSGridColumn()
        Me.et_datsco = New SytaVan.NTSGridColumn()
        Me.et_orasco = New SytaVan.NTSGridColumn()
        Me.et_numsco = New SytaVan.NTSGridColumn()
        Me.et_flevas = New SytaVan.NTSGridColumn()
        Me.et_andescr1 = New SytaVan.NTSGridColumn()
        Me.et_andescr2 = New SytaVan.NTSGridColumn()
        Me.pnFiltri = New SytaVan.NTSPanel()
        Me.edNumSco = New SytaVan.NTSTextBoxNum()
        Me.lbNumSco = New SytaVan.NTSLabel()
        Me.SolnonexLabel1 = New SytaVan.NTSLabel()
        Me.ckOperatCorr = New SytaVan.NTSCheckBox()
        Me.ckQuestoPc = New SytaVan.NTSCheckBox()
        Me.edAData = New SytaVan.NTSTextBoxData()
        Me.edDaData = New SytaVan.NTSTextBoxData()
        Me.edSerie = New SytaVan.NTSTextBoxStr()
        Me.edNum = New SytaVan.NTSTextBoxNum()
        Me.edAnno = New SytaVan.NTSTextBoxNum()
        Me.edCliente = New SytaVan.NTSTextBoxNum()
        Me.lbDesClie = New SytaVan.NTSLabel()
        Me.lbDaData = New SytaVan.NTSLabel()
        Me.lbAData = New SytaVan.NTSLabel()
        Me.lbNumero = New SytaVan.NTSLabel()
        Me.lbSerie = New SytaVan.NTSLabel()
        Me.cmdCerca = New SytaVan.NTSButton()
        Me.lbAnno = New SytaVan.NTSLabel()
        Me.lbCliente = New SytaVan.NTSLabel()
        Me.pnBottom = New SytaVan.NTSPanel()
        Me.cmdEsci = New SytaVan.NTSButton()
        Me.cmdDx = New SytaVan.NTSButton()
        Me.cmdGiu = New SytaVan.NTSButton()
        Me.cmdSu = New SytaVan.NTSButton()
        Me.cmdSx = New SytaVan.NTSButton()
        Me.cmdOk = New SytaVan.NTSButton()
        Me.pnTop = New SytaVan.NTSPanel()
        Me.cmdDeselTutti = New SytaVan.NTSButton()
        Me.cmdSelTutti = New SytaVan.NTSButton()
        Me.ckComanda = New SytaVan.NTSCheckBox()
        Me.ckBollaMov = New SytaVan.NTSCheckBox()
        Me.ckFattRicFis = New SytaVan.NTSCheckBox()
        Me.ckRicFisc = New SytaVan.NTSCheckBox()
        Me.ckNotaAcc = New SytaVan.NTSCheckBox()
        Me.ckImpClie = New SytaVan.NTSCheckBox()
        Me.ckPreventivo = New SytaVan.NTSCheckBox()
        Me.ckFattura = New SytaVan.NTSCheckBox()
        Me.ckDDT = New SytaVan.NTSCheckBox()
        Me.ckCorrispettivo = New SytaVan.NTSCheckBox()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAll.SuspendLayout()
        CType(Me.grZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFiltri.SuspendLayout()
        CType(Me.edNumSco.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOperatCorr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckQuestoPc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCliente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.ckComanda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckBollaMov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckFattRicFis.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRicFisc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNotaAcc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckImpClie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckPreventivo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckFattura.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDDT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckCorrispettivo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.frmAuto.Appearance.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'pnAll
        '
        Me.pnAll.AllowDrop = True
        Me.pnAll.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAll.Appearance.Options.UseBackColor = True
        Me.pnAll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAll.Controls.Add(Me.grZoom)
        Me.pnAll.Controls.Add(Me.pnFiltri)
        Me.pnAll.Controls.Add(Me.pnBottom)
        Me.pnAll.Controls.Add(Me.pnTop)
        Me.pnAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAll.Location = New System.Drawing.Point(0, 0)
        Me.pnAll.Name = "pnAll"
        Me.pnAll.NTSActiveTrasparency = True
        Me.pnAll.Size = New System.Drawing.Size(794, 568)
        Me.pnAll.TabIndex = 0
        Me.pnAll.Text = "SolnonexPanel1"
        '
        'grZoom
        '
        Me.grZoom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grZoom.EmbeddedNavigator.Name = ""
        Me.grZoom.Location = New System.Drawing.Point(0, 208)
        Me.grZoom.MainView = Me.grvZoom
        Me.grZoom.Name = "grZoom"
        Me.grZoom.Size = New System.Drawing.Size(794, 293)
        Me.grZoom.TabIndex = 11
        Me.grZoom.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvZoom})
        '
        'grvZoom
        '
        Me.grvZoom.ActiveFilterEnabled = False
        Me.grvZoom.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.et_conto, Me.xx_conto, Me.et_datcom, Me.et_opnome, Me.et_codrepc, Me.xx_codrepc, Me.et_tipork, Me.et_anno, Me.et_serie, Me.et_numcom, Me.et_totdoc, Me.et_tipobf, Me.xx_tipobf, Me.et_datsco, Me.et_orasco, Me.et_numsco, Me.et_flevas, Me.et_andescr1, Me.et_andescr2})
        Me.grvZoom.Enabled = False
        Me.grvZoom.GridControl = Me.grZoom
        Me.grvZoom.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvZoom.MinRowHeight = 14
        Me.grvZoom.Name = "grvZoom"
        Me.grvZoom.NTSAllowDelete = True
        Me.grvZoom.NTSAllowInsert = True
        Me.grvZoom.NTSAllowUpdate = True
        Me.grvZoom.NTSMenuContext = Nothing
        Me.grvZoom.OptionsBehavior.Editable = False
        Me.grvZoom.OptionsCustomization.AllowRowSizing = True
        Me.grvZoom.OptionsFilter.AllowFilterEditor = False
        Me.grvZoom.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvZoom.OptionsNavigation.UseTabKey = False
        Me.grvZoom.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvZoom.OptionsView.ColumnAutoWidth = False
        Me.grvZoom.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvZoom.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvZoom.OptionsView.ShowGroupPanel = False
        Me.grvZoom.RowHeight = 30
        '
        'et_conto
        '
        Me.et_conto.AppearanceCell.Options.UseBackColor = True
        Me.et_conto.AppearanceCell.Options.UseTextOptions = True
        Me.et_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.et_conto.Caption = "Cliente"
        Me.et_conto.Enabled = True
        Me.et_conto.FieldName = "et_conto"
        Me.et_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.et_conto.Name = "et_conto"
        Me.et_conto.NTSRepositoryComboBox = Nothing
        Me.et_conto.NTSRepositoryItemCheck = Nothing
        Me.et_conto.NTSRepositoryItemMemo = Nothing
        Me.et_conto.NTSRepositoryItemText = Nothing
        Me.et_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.et_conto.OptionsFilter.AllowFilter = False
        Me.et_conto.Visible = True
        Me.et_conto.VisibleIndex = 0
        '
        'xx_conto
        '
        Me.xx_conto.AppearanceCell.Options.UseBackColor = True
        Me.xx_conto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_conto.Caption = "Des. cliente"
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
        Me.xx_conto.VisibleIndex = 1
        '
        'et_datcom
        '
        Me.et_datcom.AppearanceCell.Options.UseBackColor = True
        Me.et_datcom.AppearanceCell.Options.UseTextOptions = True
        Me.et_datcom.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.et_datcom.Caption = "Data"
        Me.et_datcom.Enabled = True
        Me.et_datcom.FieldName = "et_datcom"
        Me.et_datcom.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.et_datcom.Name = "et_datcom"
        Me.et_datcom.NTSRepositoryComboBox = Nothing
        Me.et_datcom.NTSRepositoryItemCheck = Nothing
        Me.et_datcom.NTSRepositoryItemMemo = Nothing
        Me.et_datcom.NTSRepositoryItemText = Nothing
        Me.et_datcom.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.et_datcom.OptionsFilter.AllowFilter = False
        Me.et_datcom.Visible = True
        Me.et_datcom.VisibleIndex = 2
        '
        'et_opnome
        '
        Me.et_opnome.AppearanceCell.Options.UseBackColor = True
        Me.et_opnome.AppearanceCell.Options.UseTextOptions = True
        Me.et_opnome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.et_opnome.Caption = "Operatore"
        Me.et_opnome.Enabled = True
        Me.et_opnome.FieldName = "et_opnome"
        Me.et_opnome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.et_opnome.Name = "et_opnome"
        Me.et_opnome.NTSRepositoryComboBox = Nothing
        Me.et_opnome.NTSRepositoryItemCheck = Nothing
        Me.et_opnome.NTSRepositoryItemMemo = Nothing
        Me.et_opnome.NTSRepositoryItemText = Nothing
        Me.et_opnome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.et_opnome.OptionsFilter.AllowFilter = False
        Me.et_opnome.Visible = True
        Me.et_opnome.VisibleIndex = 3
        '
        'et_codrepc
        '
        Me.et_codrepc.AppearanceCell.Options.UseBackColor = True
        Me.et_codrepc.AppearanceCell.Options.UseTextOptions = True
        Me.et_codrepc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.et_codrepc.Caption = "Postazione"
        Me.et_codrepc.Enabled = True
        Me.et_codrepc.FieldName = "et_codrepc"
        Me.et_codrepc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.et_codrepc.Name = "et_codrepc"
        Me.et_codrepc.NTSRepositoryComboBox = Nothing
        Me.et_codrepc.NTSRepositoryItemCheck = Nothing
        Me.et_codrepc.NTSRepositoryItemMemo = Nothing
        Me.et_codrepc.NTSRepositoryItemText = Nothing
        Me.et_codrepc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.et_codrepc.OptionsFilter.AllowFilter = False
        Me.et_codrepc.Visible = True
        Me.et_codrepc.VisibleIndex = 4
        '
        'xx_codrepc
        '
        Me.xx_codrepc.AppearanceCell.Options.UseBackColor = True
        Me.xx_codrepc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codrepc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codrepc.Caption = "Des. postazione"
        Me.xx_codrepc.Enabled = True
        Me.xx_codrepc.FieldName = "xx_codrepc"
        Me.xx_codrepc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codrepc.Name = "xx_codrepc"
        Me.xx_codrepc.NTSRepositoryComboBox = Nothing
        Me.xx_codrepc.NTSRepositoryItemCheck = Nothing
        Me.xx_codrepc.NTSRepositoryItemMemo = Nothing
        Me.xx_codrepc.NTSRepositoryItemText = Nothing
        Me.xx_codrepc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codrepc.OptionsFilter.AllowFilter = False
        Me.xx_codrepc.Visible = True
        Me.xx_codrepc.VisibleIndex = 5
        '
        'et_tipork
        '
        Me.et_tipork.AppearanceCell.Options.UseBackColor = True
        Me.et_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.et_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.et_tipork.Caption = "Tipo"
        Me.et_tipork.Enabled = True
        Me.et_tipork.FieldName = "et_tipork"
        Me.et_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.et_tipork.Name = "et_tipork"
        Me.et_tipork.NTSRepositoryComboBox = Nothing
        Me.et_tipork.NTSRepositoryItemCheck = Nothing
        Me.et_tipork.NTSRepositoryItemMemo = Nothing
        Me.et_tipork.NTSRepositoryItemText = Nothing
        Me.et_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.et_tipork.OptionsFilter.AllowFilter = False
        Me.et_tipork.Visible = True
        Me.et_tipork.VisibleIndex = 6
        '
        'et_anno
        '
        Me.et_anno.AppearanceCell.Options.UseBackColor = True
        Me.et_anno.AppearanceCell.Options.UseTextOptions = True
        Me.et_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.et_anno.Caption = "Anno"
        Me.et_anno.Enabled = True
        Me.et_anno.FieldName = "et_anno"
        Me.et_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.et_anno.Name = "et_anno"
        Me.et_anno.NTSRepositoryComboBox = Nothing
        Me.et_anno.NTSRepositoryItemCheck = Nothing
        Me.et_anno.NTSRepositoryItemMemo = Nothing
        Me.et_anno.NTSRepositoryItemText = Nothing
        Me.et_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.et_anno.OptionsFilter.AllowFilter = False
        Me.et_anno.Visible = True
        Me.et_anno.VisibleIndex = 7
        '
        'et_serie
        '
        Me.et_serie.AppearanceCell.Options.UseBackColor = True
        Me.et_serie.AppearanceCell.Options.UseTextOptions = True
        Me.et_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.et_serie.Caption = "Serie"
        Me.et_serie.Enabled = True
        Me.et_serie.FieldName = "et_serie"
        Me.et_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.et_serie.Name = "et_serie"
        Me.et_serie.NTSRepositoryComboBox = Nothing
        Me.et_serie.NTSRepositoryItemCheck = Nothing
        Me.et_serie.NTSRepositoryItemMemo = Nothing
        Me.et_serie.NTSRepositoryItemText = Nothing
        Me.et_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.et_serie.OptionsFilter.AllowFilter = False
        Me.et_serie.Visible = True
        Me.et_serie.VisibleIndex = 8
        '
        'et_numcom
        '
        Me.et_numcom.AppearanceCell.Options.UseBackColor = True
        Me.et_numcom.AppearanceCell.Options.UseTextOptions = True
        Me.et_numcom.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.et_numcom.Caption = "Num."
        Me.et_numcom.Enabled = True
        Me.et_numcom.FieldName = "et_numcom"
        Me.et_numcom.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.et_numcom.Name = "et_numcom"
        Me.et_numcom.NTSRepositoryComboBox = Nothing
        Me.et_numcom.NTSRepositoryItemCheck = Nothing
        Me.et_numcom.NTSRepositoryItemMemo = Nothing
        Me.et_numcom.NTSRepositoryItemText = Nothing
        Me.et_numcom.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.et_numcom.OptionsFilter.AllowFilter = False
        Me.et_numcom.Visible = True
        Me.et_numcom.VisibleIndex = 9
        '
        'et_totdoc
        '
        Me.et_totdoc.AppearanceCell.Options.UseBackColor = True
        Me.et_totdoc.AppearanceCell.Options.UseTextOptions = True
        Me.et_totdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.et_totdoc.Caption = "Tot. doc."
        Me.et_totdoc.Enabled = True
        Me.et_totdoc.FieldName = "et_totdoc"
        Me.et_totdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.et_totdoc.Name = "et_totdoc"
        Me.et_totdoc.NTSRepositoryComboBox = Nothing
        Me.et_totdoc.NTSRepositoryItemCheck = Nothing
        Me.et_totdoc.NTSRepositoryItemMemo = Nothing
        Me.et_totdoc.NTSRepositoryItemText = Nothing
        Me.et_totdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.et_totdoc.OptionsFilter.AllowFilter = False
        Me.et_totdoc.Visible = True
        Me.et_totdoc.VisibleIndex = 10
        '
        'et_tipobf
        '
        Me.et_tipobf.AppearanceCell.Options.UseBackColor = True
        Me.et_tipobf.AppearanceCell.Options.UseTextOptions = True
        Me.et_tipobf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.et_tipobf.Caption = "Tipo B\F"
        Me.et_tipobf.Enabled = True
        Me.et_tipobf.FieldName = "et_tipobf"
        Me.et_tipobf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.et_tipobf.Name = "et_tipobf"
        Me.et_tipobf.NTSRepositoryComboBox = Nothing
        Me.et_tipobf.NTSRepositoryItemCheck = Nothing
        Me.et_tipobf.NTSRepositoryItemMemo = Nothing
        Me.et_tipobf.NTSRepositoryItemText = Nothing
        Me.et_tipobf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.et_tipobf.OptionsFilter.AllowFilter = False
        '
        'xx_tipobf
        '
        Me.xx_tipobf.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipobf.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipobf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tipobf.Caption = "Des. Tipo B\F"
        Me.xx_tipobf.Enabled = True
        Me.xx_tipobf.FieldName = "xx_tipobf"
        Me.xx_tipobf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipobf.Name = "xx_tipobf"
        Me.xx_tipobf.NTSRepositoryComboBox = Nothing
        Me.xx_tipobf.NTSRepositoryItemCheck = Nothing
        Me.xx_tipobf.NTSRepositoryItemMemo = Nothing
        Me.xx_tipobf.NTSRepositoryItemText = Nothing
        Me.xx_tipobf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tipobf.OptionsFilter.AllowFilter = False
        '
        'et_datsco
        '
        Me.et_datsco.AppearanceCell.Options.UseBackColor = True
        Me.et_datsco.AppearanceCell.Options.UseTextOptions = True
        Me.et_datsco.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.et_datsco.Caption = "Data scontrino"
        Me.et_datsco.Enabled = True
        Me.et_datsco.FieldName = "et_datsco"
        Me.et_datsco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.et_datsco.Name = "et_datsco"
        Me.et_datsco.NTSRepositoryComboBox = Nothing
        Me.et_datsco.NTSRepositoryItemCheck = Nothing
        Me.et_datsco.NTSRepositoryItemMemo = Nothing
        Me.et_datsco.NTSRepositoryItemText = Nothing
        Me.et_datsco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.et_datsco.OptionsFilter.AllowFilter = False
        Me.et_datsco.Visible = True
        Me.et_datsco.VisibleIndex = 11
        '
        'et_orasco
        '
        Me.et_orasco.AppearanceCell.Options.UseBackColor = True
        Me.et_orasco.AppearanceCell.Options.UseTextOptions = True
        Me.et_orasco.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.et_orasco.Caption = "Ora scontrino"
        Me.et_orasco.Enabled = True
        Me.et_orasco.FieldName = "et_orasco"
        Me.et_orasco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.et_orasco.Name = "et_orasco"
        Me.et_orasco.NTSRepositoryComboBox = Nothing
        Me.et_orasco.NTSRepositoryItemCheck = Nothing
        Me.et_orasco.NTSRepositoryItemMemo = Nothing
        Me.et_orasco.NTSRepositoryItemText = Nothing
        Me.et_orasco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.et_orasco.OptionsFilter.AllowFilter = False
        Me.et_orasco.Visible = True
        Me.et_orasco.VisibleIndex = 12
        '
        'et_numsco
        '
        Me.et_numsco.AppearanceCell.Options.UseBackColor = True
        Me.et_numsco.AppearanceCell.Options.UseTextOptions = True
        Me.et_numsco.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.et_numsco.Caption = "Num. scontrino"
        Me.et_numsco.Enabled = True
        Me.et_numsco.FieldName = "et_numsco"
        Me.et_numsco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.et_numsco.Name = "et_numsco"
        Me.et_numsco.NTSRepositoryComboBox = Nothing
        Me.et_numsco.NTSRepositoryItemCheck = Nothing
        Me.et_numsco.NTSRepositoryItemMemo = Nothing
        Me.et_numsco.NTSRepositoryItemText = Nothing
        Me.et_numsco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.et_numsco.OptionsFilter.AllowFilter = False
        Me.et_numsco.Visible = True
        Me.et_numsco.VisibleIndex = 13
        '
        'et_flevas
        '
        Me.et_flevas.AppearanceCell.Options.UseBackColor = True
        Me.et_flevas.AppearanceCell.Options.UseTextOptions = True
        Me.et_flevas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.et_flevas.Caption = "Evaso"
        Me.et_flevas.Enabled = True
        Me.et_flevas.FieldName = "et_flevas"
        Me.et_flevas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.et_flevas.Name = "et_flevas"
        Me.et_flevas.NTSRepositoryComboBox = Nothing
        Me.et_flevas.NTSRepositoryItemCheck = Nothing
        Me.et_flevas.NTSRepositoryItemMemo = Nothing
        Me.et_flevas.NTSRepositoryItemText = Nothing
        Me.et_flevas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.et_flevas.OptionsFilter.AllowFilter = False
        Me.et_flevas.Visible = True
        Me.et_flevas.VisibleIndex = 14
        '
        'et_andescr1
        '
        Me.et_andescr1.AppearanceCell.Options.UseBackColor = True
        Me.et_andescr1.AppearanceCell.Options.UseTextOptions = True
        Me.et_andescr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.et_andescr1.Caption = "Descr. 1 doc."
        Me.et_andescr1.Enabled = True
        Me.et_andescr1.FieldName = "et_andescr1"
        Me.et_andescr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.et_andescr1.Name = "et_andescr1"
        Me.et_andescr1.NTSRepositoryComboBox = Nothing
        Me.et_andescr1.NTSRepositoryItemCheck = Nothing
        Me.et_andescr1.NTSRepositoryItemMemo = Nothing
        Me.et_andescr1.NTSRepositoryItemText = Nothing
        Me.et_andescr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.et_andescr1.OptionsFilter.AllowFilter = False
        Me.et_andescr1.Visible = True
        Me.et_andescr1.VisibleIndex = 15
        '
        'et_andescr2
        '
        Me.et_andescr2.AppearanceCell.Options.UseBackColor = True
        Me.et_andescr2.AppearanceCell.Options.UseTextOptions = True
        Me.et_andescr2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.et_andescr2.Caption = "Descr. 2 doc."
        Me.et_andescr2.Enabled = True
        Me.et_andescr2.FieldName = "et_andescr2"
        Me.et_andescr2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.et_andescr2.Name = "et_andescr2"
        Me.et_andescr2.NTSRepositoryComboBox = Nothing
        Me.et_andescr2.NTSRepositoryItemCheck = Nothing
        Me.et_andescr2.NTSRepositoryItemMemo = Nothing
        Me.et_andescr2.NTSRepositoryItemText = Nothing
        Me.et_andescr2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.et_andescr2.OptionsFilter.AllowFilter = False
        Me.et_andescr2.Visible = True
        Me.et_andescr2.VisibleIndex = 16
        '
        'pnFiltri
        '
        Me.pnFiltri.AllowDrop = True
        Me.pnFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFiltri.Appearance.Options.UseBackColor = True
        Me.pnFiltri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFiltri.Controls.Add(Me.edNumSco)
        Me.pnFiltri.Controls.Add(Me.lbNumSco)
        Me.pnFiltri.Controls.Add(Me.SolnonexLabel1)
        Me.pnFiltri.Controls.Add(Me.ckOperatCorr)
        Me.pnFiltri.Controls.Add(Me.ckQuestoPc)
        Me.pnFiltri.Controls.Add(Me.edAData)
        Me.pnFiltri.Controls.Add(Me.edDaData)
        Me.pnFiltri.Controls.Add(Me.edSerie)
        Me.pnFiltri.Controls.Add(Me.edNum)
        Me.pnFiltri.Controls.Add(Me.edAnno)
        Me.pnFiltri.Controls.Add(Me.edCliente)
        Me.pnFiltri.Controls.Add(Me.lbDesClie)
        Me.pnFiltri.Controls.Add(Me.lbDaData)
        Me.pnFiltri.Controls.Add(Me.lbAData)
        Me.pnFiltri.Controls.Add(Me.lbNumero)
        Me.pnFiltri.Controls.Add(Me.lbSerie)
        Me.pnFiltri.Controls.Add(Me.cmdCerca)
        Me.pnFiltri.Controls.Add(Me.lbAnno)
        Me.pnFiltri.Controls.Add(Me.lbCliente)
        Me.pnFiltri.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFiltri.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnFiltri.Location = New System.Drawing.Point(0, 134)
        Me.pnFiltri.Name = "pnFiltri"
        Me.pnFiltri.NTSActiveTrasparency = True
        Me.pnFiltri.Size = New System.Drawing.Size(794, 74)
        Me.pnFiltri.TabIndex = 10
        Me.pnFiltri.Text = "SolnonexPanel1"
        '
        'edNumSco
        '
        Me.edNumSco.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.edNumSco.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumSco.EditValue = "0"
        Me.edNumSco.Location = New System.Drawing.Point(628, 41)
        Me.edNumSco.Name = "edNumSco"
        Me.edNumSco.NTSDbField = ""
        Me.edNumSco.NTSFormat = "0"
        Me.edNumSco.NTSForzaVisZoom = False
        Me.edNumSco.NTSOldValue = "0"
        Me.edNumSco.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumSco.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumSco.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumSco.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumSco.Properties.AutoHeight = False
        Me.edNumSco.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNumSco.Properties.MaxLength = 65536
        Me.edNumSco.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumSco.Size = New System.Drawing.Size(50, 28)
        Me.edNumSco.TabIndex = 37
        '
        'lbNumSco
        '
        Me.lbNumSco.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbNumSco.AutoSize = True
        Me.lbNumSco.BackColor = System.Drawing.Color.Transparent
        Me.lbNumSco.Location = New System.Drawing.Point(562, 48)
        Me.lbNumSco.Name = "lbNumSco"
        Me.lbNumSco.NTSDbField = ""
        Me.lbNumSco.Size = New System.Drawing.Size(66, 13)
        Me.lbNumSco.TabIndex = 36
        Me.lbNumSco.Text = "N. Scontrino"
        Me.lbNumSco.Tooltip = ""
        Me.lbNumSco.UseMnemonic = False
        '
        'SolnonexLabel1
        '
        Me.SolnonexLabel1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.SolnonexLabel1.AutoSize = True
        Me.SolnonexLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SolnonexLabel1.Location = New System.Drawing.Point(382, 14)
        Me.SolnonexLabel1.Name = "SolnonexLabel1"
        Me.SolnonexLabel1.NTSDbField = ""
        Me.SolnonexLabel1.Size = New System.Drawing.Size(52, 13)
        Me.SolnonexLabel1.TabIndex = 35
        Me.SolnonexLabel1.Text = "Generati:"
        Me.SolnonexLabel1.Tooltip = ""
        Me.SolnonexLabel1.UseMnemonic = False
        '
        'ckOperatCorr
        '
        Me.ckOperatCorr.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckOperatCorr.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOperatCorr.Location = New System.Drawing.Point(440, 6)
        Me.ckOperatCorr.Name = "ckOperatCorr"
        Me.ckOperatCorr.NTSCheckValue = "S"
        Me.ckOperatCorr.NTSUnCheckValue = "N"
        Me.ckOperatCorr.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOperatCorr.Properties.Appearance.Options.UseBackColor = True
        Me.ckOperatCorr.Properties.AutoHeight = False
        Me.ckOperatCorr.Properties.Caption = "dall'operatore corrente"
        Me.ckOperatCorr.Size = New System.Drawing.Size(138, 28)
        Me.ckOperatCorr.TabIndex = 34
        '
        'ckQuestoPc
        '
        Me.ckQuestoPc.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckQuestoPc.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckQuestoPc.Location = New System.Drawing.Point(584, 6)
        Me.ckQuestoPc.Name = "ckQuestoPc"
        Me.ckQuestoPc.NTSCheckValue = "S"
        Me.ckQuestoPc.NTSUnCheckValue = "N"
        Me.ckQuestoPc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckQuestoPc.Properties.Appearance.Options.UseBackColor = True
        Me.ckQuestoPc.Properties.AutoHeight = False
        Me.ckQuestoPc.Properties.Caption = "con questo PC"
        Me.ckQuestoPc.Size = New System.Drawing.Size(97, 28)
        Me.ckQuestoPc.TabIndex = 33
        '
        'edAData
        '
        Me.edAData.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.edAData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAData.EditValue = "31/12/2099"
        Me.edAData.Location = New System.Drawing.Point(196, 41)
        Me.edAData.Name = "edAData"
        Me.edAData.NTSDbField = ""
        Me.edAData.NTSForzaVisZoom = False
        Me.edAData.NTSOldValue = ""
        Me.edAData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAData.Properties.AutoHeight = False
        Me.edAData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAData.Properties.MaxLength = 65536
        Me.edAData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAData.Size = New System.Drawing.Size(91, 28)
        Me.edAData.TabIndex = 32
        '
        'edDaData
        '
        Me.edDaData.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.edDaData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaData.EditValue = "01/01/1900"
        Me.edDaData.Location = New System.Drawing.Point(51, 41)
        Me.edDaData.Name = "edDaData"
        Me.edDaData.NTSDbField = ""
        Me.edDaData.NTSForzaVisZoom = False
        Me.edDaData.NTSOldValue = ""
        Me.edDaData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaData.Properties.AutoHeight = False
        Me.edDaData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaData.Properties.MaxLength = 65536
        Me.edDaData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaData.Size = New System.Drawing.Size(95, 28)
        Me.edDaData.TabIndex = 31
        '
        'edSerie
        '
        Me.edSerie.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.edSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSerie.Location = New System.Drawing.Point(418, 41)
        Me.edSerie.Name = "edSerie"
        Me.edSerie.NTSDbField = ""
        Me.edSerie.NTSForzaVisZoom = False
        Me.edSerie.NTSOldValue = ""
        Me.edSerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSerie.Properties.AutoHeight = False
        Me.edSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edSerie.Properties.MaxLength = 65536
        Me.edSerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSerie.Size = New System.Drawing.Size(45, 28)
        Me.edSerie.TabIndex = 30
        '
        'edNum
        '
        Me.edNum.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.edNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNum.EditValue = "0"
        Me.edNum.Location = New System.Drawing.Point(502, 41)
        Me.edNum.Name = "edNum"
        Me.edNum.NTSDbField = ""
        Me.edNum.NTSFormat = "0"
        Me.edNum.NTSForzaVisZoom = False
        Me.edNum.NTSOldValue = "0"
        Me.edNum.Properties.Appearance.Options.UseTextOptions = True
        Me.edNum.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNum.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNum.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNum.Properties.AutoHeight = False
        Me.edNum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNum.Properties.MaxLength = 65536
        Me.edNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNum.Size = New System.Drawing.Size(54, 28)
        Me.edNum.TabIndex = 29
        '
        'edAnno
        '
        Me.edAnno.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.edAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnno.EditValue = "2011"
        Me.edAnno.Location = New System.Drawing.Point(331, 41)
        Me.edAnno.Name = "edAnno"
        Me.edAnno.NTSDbField = ""
        Me.edAnno.NTSFormat = "0"
        Me.edAnno.NTSForzaVisZoom = False
        Me.edAnno.NTSOldValue = "2011"
        Me.edAnno.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnno.Properties.AutoHeight = False
        Me.edAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnno.Size = New System.Drawing.Size(48, 28)
        Me.edAnno.TabIndex = 28
        '
        'edCliente
        '
        Me.edCliente.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.edCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCliente.EditValue = "0"
        Me.edCliente.Location = New System.Drawing.Point(51, 7)
        Me.edCliente.Name = "edCliente"
        Me.edCliente.NTSDbField = ""
        Me.edCliente.NTSFormat = "0"
        Me.edCliente.NTSForzaVisZoom = False
        Me.edCliente.NTSOldValue = "0"
        Me.edCliente.Properties.Appearance.Options.UseTextOptions = True
        Me.edCliente.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCliente.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCliente.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCliente.Properties.AutoHeight = False
        Me.edCliente.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCliente.Properties.MaxLength = 65536
        Me.edCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCliente.Size = New System.Drawing.Size(95, 28)
        Me.edCliente.TabIndex = 27
        '
        'lbDesClie
        '
        Me.lbDesClie.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbDesClie.BackColor = System.Drawing.Color.Transparent
        Me.lbDesClie.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesClie.Location = New System.Drawing.Point(152, 7)
        Me.lbDesClie.Name = "lbDesClie"
        Me.lbDesClie.NTSDbField = ""
        Me.lbDesClie.Size = New System.Drawing.Size(227, 28)
        Me.lbDesClie.TabIndex = 26
        Me.lbDesClie.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbDesClie.Tooltip = ""
        Me.lbDesClie.UseMnemonic = False
        '
        'lbDaData
        '
        Me.lbDaData.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbDaData.AutoSize = True
        Me.lbDaData.BackColor = System.Drawing.Color.Transparent
        Me.lbDaData.Location = New System.Drawing.Point(5, 48)
        Me.lbDaData.Name = "lbDaData"
        Me.lbDaData.NTSDbField = ""
        Me.lbDaData.Size = New System.Drawing.Size(45, 13)
        Me.lbDaData.TabIndex = 25
        Me.lbDaData.Text = "Da data"
        Me.lbDaData.Tooltip = ""
        Me.lbDaData.UseMnemonic = False
        '
        'lbAData
        '
        Me.lbAData.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbAData.AutoSize = True
        Me.lbAData.BackColor = System.Drawing.Color.Transparent
        Me.lbAData.Location = New System.Drawing.Point(152, 48)
        Me.lbAData.Name = "lbAData"
        Me.lbAData.NTSDbField = ""
        Me.lbAData.Size = New System.Drawing.Size(38, 13)
        Me.lbAData.TabIndex = 24
        Me.lbAData.Text = "a data"
        Me.lbAData.Tooltip = ""
        Me.lbAData.UseMnemonic = False
        '
        'lbNumero
        '
        Me.lbNumero.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbNumero.AutoSize = True
        Me.lbNumero.BackColor = System.Drawing.Color.Transparent
        Me.lbNumero.Location = New System.Drawing.Point(466, 48)
        Me.lbNumero.Name = "lbNumero"
        Me.lbNumero.NTSDbField = ""
        Me.lbNumero.Size = New System.Drawing.Size(32, 13)
        Me.lbNumero.TabIndex = 23
        Me.lbNumero.Text = "Num."
        Me.lbNumero.Tooltip = ""
        Me.lbNumero.UseMnemonic = False
        '
        'lbSerie
        '
        Me.lbSerie.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbSerie.AutoSize = True
        Me.lbSerie.BackColor = System.Drawing.Color.Transparent
        Me.lbSerie.Location = New System.Drawing.Point(383, 48)
        Me.lbSerie.Name = "lbSerie"
        Me.lbSerie.NTSDbField = ""
        Me.lbSerie.Size = New System.Drawing.Size(31, 13)
        Me.lbSerie.TabIndex = 22
        Me.lbSerie.Text = "Serie"
        Me.lbSerie.Tooltip = ""
        Me.lbSerie.UseMnemonic = False
        '
        'cmdCerca
        '
        Me.cmdCerca.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdCerca.Appearance.Options.UseTextOptions = True
        Me.cmdCerca.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCerca.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdCerca.Image = CType(resources.GetObject("cmdCerca.Image"), System.Drawing.Image)
        Me.cmdCerca.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCerca.ImagePath = ""
        Me.cmdCerca.ImageText = "Cerca"
        Me.cmdCerca.Location = New System.Drawing.Point(690, 7)
        Me.cmdCerca.Name = "cmdCerca"
        Me.cmdCerca.NTSContextMenu = Nothing
        Me.cmdCerca.Size = New System.Drawing.Size(101, 60)
        Me.cmdCerca.TabIndex = 21
        Me.cmdCerca.Text = "Cerca"
        '
        'lbAnno
        '
        Me.lbAnno.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbAnno.AutoSize = True
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(293, 48)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.NTSDbField = ""
        Me.lbAnno.Size = New System.Drawing.Size(32, 13)
        Me.lbAnno.TabIndex = 1
        Me.lbAnno.Text = "Anno"
        Me.lbAnno.Tooltip = ""
        Me.lbAnno.UseMnemonic = False
        '
        'lbCliente
        '
        Me.lbCliente.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbCliente.AutoSize = True
        Me.lbCliente.BackColor = System.Drawing.Color.Transparent
        Me.lbCliente.Location = New System.Drawing.Point(5, 15)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.NTSDbField = ""
        Me.lbCliente.Size = New System.Drawing.Size(40, 13)
        Me.lbCliente.TabIndex = 0
        Me.lbCliente.Text = "Cliente"
        Me.lbCliente.Tooltip = ""
        Me.lbCliente.UseMnemonic = False
        '
        'pnBottom
        '
        Me.pnBottom.AllowDrop = True
        Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottom.Appearance.Options.UseBackColor = True
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.cmdEsci)
        Me.pnBottom.Controls.Add(Me.cmdDx)
        Me.pnBottom.Controls.Add(Me.cmdGiu)
        Me.pnBottom.Controls.Add(Me.cmdSu)
        Me.pnBottom.Controls.Add(Me.cmdSx)
        Me.pnBottom.Controls.Add(Me.cmdOk)
        Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(0, 501)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.NTSActiveTrasparency = True
        Me.pnBottom.Size = New System.Drawing.Size(794, 67)
        Me.pnBottom.TabIndex = 9
        Me.pnBottom.Text = "SolnonexPanel1"
        '
        'cmdEsci
        '
        Me.cmdEsci.AllowFocus = False
        Me.cmdEsci.Appearance.Options.UseTextOptions = True
        Me.cmdEsci.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdEsci.Image = CType(resources.GetObject("cmdEsci.Image"), System.Drawing.Image)
        Me.cmdEsci.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.ImagePath = ""
        Me.cmdEsci.ImageText = "Esci"
        Me.cmdEsci.Location = New System.Drawing.Point(3, 3)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.NTSContextMenu = Nothing
        Me.cmdEsci.Size = New System.Drawing.Size(101, 60)
        Me.cmdEsci.TabIndex = 9
        Me.cmdEsci.TabStop = False
        Me.cmdEsci.Text = "Esci"
        '
        'cmdDx
        '
        Me.cmdDx.AllowFocus = False
        Me.cmdDx.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdDx.Image = CType(resources.GetObject("cmdDx.Image"), System.Drawing.Image)
        Me.cmdDx.ImagePath = ""
        Me.cmdDx.ImageText = ""
        Me.cmdDx.Location = New System.Drawing.Point(472, 3)
        Me.cmdDx.Name = "cmdDx"
        Me.cmdDx.NTSContextMenu = Nothing
        Me.cmdDx.Size = New System.Drawing.Size(70, 60)
        Me.cmdDx.TabIndex = 8
        Me.cmdDx.TabStop = False
        '
        'cmdGiu
        '
        Me.cmdGiu.AllowFocus = False
        Me.cmdGiu.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdGiu.Image = CType(resources.GetObject("cmdGiu.Image"), System.Drawing.Image)
        Me.cmdGiu.ImagePath = ""
        Me.cmdGiu.ImageText = ""
        Me.cmdGiu.Location = New System.Drawing.Point(399, 3)
        Me.cmdGiu.Name = "cmdGiu"
        Me.cmdGiu.NTSContextMenu = Nothing
        Me.cmdGiu.Size = New System.Drawing.Size(70, 60)
        Me.cmdGiu.TabIndex = 7
        Me.cmdGiu.TabStop = False
        '
        'cmdSu
        '
        Me.cmdSu.AllowFocus = False
        Me.cmdSu.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdSu.Image = CType(resources.GetObject("cmdSu.Image"), System.Drawing.Image)
        Me.cmdSu.ImagePath = ""
        Me.cmdSu.ImageText = ""
        Me.cmdSu.Location = New System.Drawing.Point(326, 3)
        Me.cmdSu.Name = "cmdSu"
        Me.cmdSu.NTSContextMenu = Nothing
        Me.cmdSu.Size = New System.Drawing.Size(70, 60)
        Me.cmdSu.TabIndex = 6
        Me.cmdSu.TabStop = False
        '
        'cmdSx
        '
        Me.cmdSx.AllowFocus = False
        Me.cmdSx.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdSx.Image = CType(resources.GetObject("cmdSx.Image"), System.Drawing.Image)
        Me.cmdSx.ImagePath = ""
        Me.cmdSx.ImageText = ""
        Me.cmdSx.Location = New System.Drawing.Point(253, 3)
        Me.cmdSx.Name = "cmdSx"
        Me.cmdSx.NTSContextMenu = Nothing
        Me.cmdSx.Size = New System.Drawing.Size(70, 60)
        Me.cmdSx.TabIndex = 5
        Me.cmdSx.TabStop = False
        '
        'cmdOk
        '
        Me.cmdOk.AllowFocus = False
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Appearance.Options.UseTextOptions = True
        Me.cmdOk.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdOk.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdOk.ImagePath = ""
        Me.cmdOk.ImageText = "Apri"
        Me.cmdOk.Location = New System.Drawing.Point(690, 3)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.NTSContextMenu = Nothing
        Me.cmdOk.Size = New System.Drawing.Size(101, 60)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.TabStop = False
        Me.cmdOk.Text = "Apri"
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.cmdDeselTutti)
        Me.pnTop.Controls.Add(Me.cmdSelTutti)
        Me.pnTop.Controls.Add(Me.ckComanda)
        Me.pnTop.Controls.Add(Me.ckBollaMov)
        Me.pnTop.Controls.Add(Me.ckFattRicFis)
        Me.pnTop.Controls.Add(Me.ckRicFisc)
        Me.pnTop.Controls.Add(Me.ckNotaAcc)
        Me.pnTop.Controls.Add(Me.ckImpClie)
        Me.pnTop.Controls.Add(Me.ckPreventivo)
        Me.pnTop.Controls.Add(Me.ckFattura)
        Me.pnTop.Controls.Add(Me.ckDDT)
        Me.pnTop.Controls.Add(Me.ckCorrispettivo)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 0)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.NTSActiveTrasparency = True
        Me.pnTop.Size = New System.Drawing.Size(794, 134)
        Me.pnTop.TabIndex = 1
        Me.pnTop.Text = "SolnonexPanel1"
        '
        'cmdDeselTutti
        '
        Me.cmdDeselTutti.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdDeselTutti.Appearance.Options.UseTextOptions = True
        Me.cmdDeselTutti.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdDeselTutti.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdDeselTutti.Image = CType(resources.GetObject("cmdDeselTutti.Image"), System.Drawing.Image)
        Me.cmdDeselTutti.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdDeselTutti.ImagePath = ""
        Me.cmdDeselTutti.ImageText = "Deseleziona tutti"
        Me.cmdDeselTutti.Location = New System.Drawing.Point(690, 69)
        Me.cmdDeselTutti.Name = "cmdDeselTutti"
        Me.cmdDeselTutti.NTSContextMenu = Nothing
        Me.cmdDeselTutti.Size = New System.Drawing.Size(101, 60)
        Me.cmdDeselTutti.TabIndex = 20
        Me.cmdDeselTutti.Text = "Deseleziona tutti"
        '
        'cmdSelTutti
        '
        Me.cmdSelTutti.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdSelTutti.Appearance.Options.UseTextOptions = True
        Me.cmdSelTutti.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSelTutti.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdSelTutti.Image = CType(resources.GetObject("cmdSelTutti.Image"), System.Drawing.Image)
        Me.cmdSelTutti.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSelTutti.ImagePath = ""
        Me.cmdSelTutti.ImageText = "Seleziona tutti"
        Me.cmdSelTutti.Location = New System.Drawing.Point(690, 3)
        Me.cmdSelTutti.Name = "cmdSelTutti"
        Me.cmdSelTutti.NTSContextMenu = Nothing
        Me.cmdSelTutti.Size = New System.Drawing.Size(101, 60)
        Me.cmdSelTutti.TabIndex = 19
        Me.cmdSelTutti.Text = "Seleziona tutti"
        '
        'ckComanda
        '
        Me.ckComanda.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckComanda.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckComanda.Location = New System.Drawing.Point(551, 69)
        Me.ckComanda.Name = "ckComanda"
        Me.ckComanda.NTSCheckValue = "S"
        Me.ckComanda.NTSUnCheckValue = "N"
        Me.ckComanda.Properties.AllowFocused = False
        Me.ckComanda.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.ckComanda.Properties.Appearance.Options.UseBackColor = True
        Me.ckComanda.Properties.Appearance.Options.UseTextOptions = True
        Me.ckComanda.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.ckComanda.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ckComanda.Properties.AutoHeight = False
        Me.ckComanda.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.ckComanda.Properties.Caption = "Comanda"
        Me.ckComanda.Size = New System.Drawing.Size(132, 60)
        Me.ckComanda.TabIndex = 18
        Me.ckComanda.TabStop = False
        '
        'ckBollaMov
        '
        Me.ckBollaMov.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckBollaMov.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckBollaMov.Location = New System.Drawing.Point(414, 69)
        Me.ckBollaMov.Name = "ckBollaMov"
        Me.ckBollaMov.NTSCheckValue = "S"
        Me.ckBollaMov.NTSUnCheckValue = "N"
        Me.ckBollaMov.Properties.AllowFocused = False
        Me.ckBollaMov.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.ckBollaMov.Properties.Appearance.Options.UseBackColor = True
        Me.ckBollaMov.Properties.Appearance.Options.UseTextOptions = True
        Me.ckBollaMov.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.ckBollaMov.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ckBollaMov.Properties.AutoHeight = False
        Me.ckBollaMov.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.ckBollaMov.Properties.Caption = "Bolla di movimentazione interna"
        Me.ckBollaMov.Size = New System.Drawing.Size(132, 60)
        Me.ckBollaMov.TabIndex = 17
        Me.ckBollaMov.TabStop = False
        '
        'ckFattRicFis
        '
        Me.ckFattRicFis.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckFattRicFis.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckFattRicFis.Location = New System.Drawing.Point(277, 69)
        Me.ckFattRicFis.Name = "ckFattRicFis"
        Me.ckFattRicFis.NTSCheckValue = "S"
        Me.ckFattRicFis.NTSUnCheckValue = "N"
        Me.ckFattRicFis.Properties.AllowFocused = False
        Me.ckFattRicFis.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.ckFattRicFis.Properties.Appearance.Options.UseBackColor = True
        Me.ckFattRicFis.Properties.Appearance.Options.UseTextOptions = True
        Me.ckFattRicFis.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.ckFattRicFis.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ckFattRicFis.Properties.AutoHeight = False
        Me.ckFattRicFis.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.ckFattRicFis.Properties.Caption = "Fattura ricevuta fiscale emessa"
        Me.ckFattRicFis.Size = New System.Drawing.Size(132, 60)
        Me.ckFattRicFis.TabIndex = 16
        Me.ckFattRicFis.TabStop = False
        '
        'ckRicFisc
        '
        Me.ckRicFisc.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckRicFisc.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckRicFisc.Location = New System.Drawing.Point(140, 69)
        Me.ckRicFisc.Name = "ckRicFisc"
        Me.ckRicFisc.NTSCheckValue = "S"
        Me.ckRicFisc.NTSUnCheckValue = "N"
        Me.ckRicFisc.Properties.AllowFocused = False
        Me.ckRicFisc.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.ckRicFisc.Properties.Appearance.Options.UseBackColor = True
        Me.ckRicFisc.Properties.Appearance.Options.UseTextOptions = True
        Me.ckRicFisc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.ckRicFisc.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ckRicFisc.Properties.AutoHeight = False
        Me.ckRicFisc.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.ckRicFisc.Properties.Caption = "Ricevuta fiscale emessa"
        Me.ckRicFisc.Size = New System.Drawing.Size(132, 60)
        Me.ckRicFisc.TabIndex = 15
        Me.ckRicFisc.TabStop = False
        '
        'ckNotaAcc
        '
        Me.ckNotaAcc.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckNotaAcc.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNotaAcc.Location = New System.Drawing.Point(3, 69)
        Me.ckNotaAcc.Name = "ckNotaAcc"
        Me.ckNotaAcc.NTSCheckValue = "S"
        Me.ckNotaAcc.NTSUnCheckValue = "N"
        Me.ckNotaAcc.Properties.AllowFocused = False
        Me.ckNotaAcc.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.ckNotaAcc.Properties.Appearance.Options.UseBackColor = True
        Me.ckNotaAcc.Properties.Appearance.Options.UseTextOptions = True
        Me.ckNotaAcc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.ckNotaAcc.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ckNotaAcc.Properties.AutoHeight = False
        Me.ckNotaAcc.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.ckNotaAcc.Properties.Caption = "Nota di accredito emessa"
        Me.ckNotaAcc.Size = New System.Drawing.Size(132, 60)
        Me.ckNotaAcc.TabIndex = 14
        Me.ckNotaAcc.TabStop = False
        '
        'ckImpClie
        '
        Me.ckImpClie.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckImpClie.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckImpClie.Location = New System.Drawing.Point(551, 3)
        Me.ckImpClie.Name = "ckImpClie"
        Me.ckImpClie.NTSCheckValue = "S"
        Me.ckImpClie.NTSUnCheckValue = "N"
        Me.ckImpClie.Properties.AllowFocused = False
        Me.ckImpClie.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.ckImpClie.Properties.Appearance.Options.UseBackColor = True
        Me.ckImpClie.Properties.Appearance.Options.UseTextOptions = True
        Me.ckImpClie.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.ckImpClie.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ckImpClie.Properties.AutoHeight = False
        Me.ckImpClie.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.ckImpClie.Properties.Caption = "Impegno cliente"
        Me.ckImpClie.Size = New System.Drawing.Size(132, 60)
        Me.ckImpClie.TabIndex = 13
        Me.ckImpClie.TabStop = False
        '
        'ckPreventivo
        '
        Me.ckPreventivo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckPreventivo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckPreventivo.Location = New System.Drawing.Point(414, 3)
        Me.ckPreventivo.Name = "ckPreventivo"
        Me.ckPreventivo.NTSCheckValue = "S"
        Me.ckPreventivo.NTSUnCheckValue = "N"
        Me.ckPreventivo.Properties.AllowFocused = False
        Me.ckPreventivo.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.ckPreventivo.Properties.Appearance.Options.UseBackColor = True
        Me.ckPreventivo.Properties.Appearance.Options.UseTextOptions = True
        Me.ckPreventivo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.ckPreventivo.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ckPreventivo.Properties.AutoHeight = False
        Me.ckPreventivo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.ckPreventivo.Properties.Caption = "Preventivo"
        Me.ckPreventivo.Size = New System.Drawing.Size(132, 60)
        Me.ckPreventivo.TabIndex = 12
        Me.ckPreventivo.TabStop = False
        '
        'ckFattura
        '
        Me.ckFattura.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckFattura.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckFattura.Location = New System.Drawing.Point(277, 3)
        Me.ckFattura.Name = "ckFattura"
        Me.ckFattura.NTSCheckValue = "S"
        Me.ckFattura.NTSUnCheckValue = "N"
        Me.ckFattura.Properties.AllowFocused = False
        Me.ckFattura.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.ckFattura.Properties.Appearance.Options.UseBackColor = True
        Me.ckFattura.Properties.Appearance.Options.UseTextOptions = True
        Me.ckFattura.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.ckFattura.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ckFattura.Properties.AutoHeight = False
        Me.ckFattura.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.ckFattura.Properties.Caption = "Fattura immediata emessa"
        Me.ckFattura.Size = New System.Drawing.Size(132, 60)
        Me.ckFattura.TabIndex = 11
        Me.ckFattura.TabStop = False
        '
        'ckDDT
        '
        Me.ckDDT.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckDDT.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDDT.Location = New System.Drawing.Point(140, 3)
        Me.ckDDT.Name = "ckDDT"
        Me.ckDDT.NTSCheckValue = "S"
        Me.ckDDT.NTSUnCheckValue = "N"
        Me.ckDDT.Properties.AllowFocused = False
        Me.ckDDT.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.ckDDT.Properties.Appearance.Options.UseBackColor = True
        Me.ckDDT.Properties.Appearance.Options.UseTextOptions = True
        Me.ckDDT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.ckDDT.Properties.AutoHeight = False
        Me.ckDDT.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.ckDDT.Properties.Caption = "D.D.T. emesso"
        Me.ckDDT.Size = New System.Drawing.Size(132, 60)
        Me.ckDDT.TabIndex = 10
        Me.ckDDT.TabStop = False
        '
        'ckCorrispettivo
        '
        Me.ckCorrispettivo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckCorrispettivo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckCorrispettivo.Location = New System.Drawing.Point(3, 3)
        Me.ckCorrispettivo.Name = "ckCorrispettivo"
        Me.ckCorrispettivo.NTSCheckValue = "S"
        Me.ckCorrispettivo.NTSUnCheckValue = "N"
        Me.ckCorrispettivo.Properties.AllowFocused = False
        Me.ckCorrispettivo.Properties.Appearance.BackColor = System.Drawing.Color.LemonChiffon
        Me.ckCorrispettivo.Properties.Appearance.Options.UseBackColor = True
        Me.ckCorrispettivo.Properties.Appearance.Options.UseTextOptions = True
        Me.ckCorrispettivo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.ckCorrispettivo.Properties.AutoHeight = False
        Me.ckCorrispettivo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.ckCorrispettivo.Properties.Caption = "Corrispettivo"
        Me.ckCorrispettivo.Size = New System.Drawing.Size(132, 60)
        Me.ckCorrispettivo.TabIndex = 9
        Me.ckCorrispettivo.TabStop = False
        '
        'FRMREAPRI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(794, 568)
        Me.Controls.Add(Me.pnAll)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMREAPRI"
        Me.Text = "APRI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        CType(Me.grZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFiltri.ResumeLayout(False)
        Me.pnFiltri.PerformLayout()
        CType(Me.edNumSco.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOperatCorr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckQuestoPc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCliente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        CType(Me.ckComanda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckBollaMov.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckFattRicFis.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckRicFisc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckNotaAcc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckImpClie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckPreventivo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckFattura.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDDT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckCorrispettivo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
