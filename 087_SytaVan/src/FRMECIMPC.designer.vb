Partial Class FRMECIMPC
    Inherits FRM__CHIL

    Public WithEvents opScartato As SytaVan.NTSRadioButton
    Public WithEvents opErrato As SytaVan.NTSRadioButton
#Region " Windows Form Designer generated code "
    Public WithEvents fmDataInserimento As SytaVan.NTSGroupBox

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer
    Public WithEvents grImpc As SytaVan.NTSGrid
    Public WithEvents grvImpc As SytaVan.NTSGridView
    Public WithEvents td_contox As SytaVan.NTSGridColumn
    Public WithEvents pnMain As SytaVan.NTSPanel
    Public WithEvents pnGrid As SytaVan.NTSPanel

    Public WithEvents codditt As SytaVan.NTSGridColumn
    Public WithEvents pnFiltri As SytaVan.NTSPanel
    Public WithEvents fmTipoRecord As SytaVan.NTSGroupBox
    Public WithEvents opImportato As SytaVan.NTSRadioButton
    Public WithEvents opDaImportare As SytaVan.NTSRadioButton
    Public WithEvents lbAData As NTSLabel
    Public WithEvents edAData As NTSTextBoxData
    Public WithEvents lbDaData As NTSLabel
    Public WithEvents edDaData As NTSTextBoxData
    Public WithEvents td_note As SytaVan.NTSGridColumn
    Public WithEvents td_porto As SytaVan.NTSGridColumn
    Public WithEvents td_vettor As SytaVan.NTSGridColumn
    Public WithEvents td_impbus As SytaVan.NTSGridColumn
    Public WithEvents td_dtimp As SytaVan.NTSGridColumn
    Public WithEvents td_coddestx As SytaVan.NTSGridColumn
    Public WithEvents td_numord As SytaVan.NTSGridColumn
    Public WithEvents td_numordx As SytaVan.NTSGridColumn
    Public WithEvents td_datord As SytaVan.NTSGridColumn
    Public WithEvents td_datcons As SytaVan.NTSGridColumn
    Public WithEvents td_codpaga As SytaVan.NTSGridColumn
    Public WithEvents td_acuradi As SytaVan.NTSGridColumn
    Public WithEvents td_peso As SytaVan.NTSGridColumn
    Public WithEvents td_pesonetto As SytaVan.NTSGridColumn
    Public WithEvents td_speinc As SytaVan.NTSGridColumn
    Public WithEvents td_speacc As SytaVan.NTSGridColumn
    Public WithEvents td_totdoc As SytaVan.NTSGridColumn
    Public WithEvents td_scorpo As SytaVan.NTSGridColumn
    Public WithEvents td_tipork As SytaVan.NTSGridColumn
    Public WithEvents td_anno As SytaVan.NTSGridColumn
    Public WithEvents td_serie As SytaVan.NTSGridColumn
    Public WithEvents cmdCerca As SytaVan.NTSButton
    Public WithEvents td_speimb As SytaVan.NTSGridColumn
    Public WithEvents td_dtins As SytaVan.NTSGridColumn

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.

    Public Overridable Sub InitializeComponent()
        Me.grImpc = New SytaVan.NTSGrid
        Me.grvImpc = New SytaVan.NTSGridView
        Me.codditt = New SytaVan.NTSGridColumn
        Me.td_contox = New SytaVan.NTSGridColumn
        Me.td_coddestx = New SytaVan.NTSGridColumn
        Me.td_numordx = New SytaVan.NTSGridColumn
        Me.td_dtins = New SytaVan.NTSGridColumn
        Me.td_datord = New SytaVan.NTSGridColumn
        Me.td_datcons = New SytaVan.NTSGridColumn
        Me.td_codpaga = New SytaVan.NTSGridColumn
        Me.td_vettor = New SytaVan.NTSGridColumn
        Me.td_porto = New SytaVan.NTSGridColumn
        Me.td_acuradi = New SytaVan.NTSGridColumn
        Me.td_peso = New SytaVan.NTSGridColumn
        Me.td_pesonetto = New SytaVan.NTSGridColumn
        Me.td_speinc = New SytaVan.NTSGridColumn
        Me.td_speacc = New SytaVan.NTSGridColumn
        Me.td_speimb = New SytaVan.NTSGridColumn
        Me.td_totdoc = New SytaVan.NTSGridColumn
        Me.td_note = New SytaVan.NTSGridColumn
        Me.td_scorpo = New SytaVan.NTSGridColumn
        Me.td_impbus = New SytaVan.NTSGridColumn
        Me.td_dtimp = New SytaVan.NTSGridColumn
        Me.td_tipork = New SytaVan.NTSGridColumn
        Me.td_anno = New SytaVan.NTSGridColumn
        Me.td_serie = New SytaVan.NTSGridColumn
        Me.td_numord = New SytaVan.NTSGridColumn
        Me.pnMain = New SytaVan.NTSPanel
        Me.pnGrid = New SytaVan.NTSPanel
        Me.pnFiltri = New SytaVan.NTSPanel
        Me.fmDataInserimento = New SytaVan.NTSGroupBox
        Me.edDaData = New SytaVan.NTSTextBoxData
        Me.lbDaData = New SytaVan.NTSLabel
        Me.edAData = New SytaVan.NTSTextBoxData
        Me.lbAData = New SytaVan.NTSLabel
        Me.fmTipoRecord = New SytaVan.NTSGroupBox
        Me.opErrato = New SytaVan.NTSRadioButton
        Me.opScartato = New SytaVan.NTSRadioButton
        Me.opImportato = New SytaVan.NTSRadioButton
        Me.opDaImportare = New SytaVan.NTSRadioButton
        Me.cmdCerca = New SytaVan.NTSButton
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grImpc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvImpc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMain.SuspendLayout()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGrid.SuspendLayout()
        CType(Me.pnFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFiltri.SuspendLayout()
        CType(Me.fmDataInserimento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDataInserimento.SuspendLayout()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmTipoRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTipoRecord.SuspendLayout()
        CType(Me.opErrato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opScartato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opImportato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opDaImportare.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'grImpc
        '
        Me.grImpc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grImpc.EmbeddedNavigator.Name = ""
        Me.grImpc.Location = New System.Drawing.Point(0, 0)
        Me.grImpc.MainView = Me.grvImpc
        Me.grImpc.Name = "grImpc"
        Me.grImpc.Size = New System.Drawing.Size(971, 435)
        Me.grImpc.TabIndex = 5
        Me.grImpc.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvImpc})
        '
        'grvImpc
        '
        Me.grvImpc.ActiveFilterEnabled = False
        Me.grvImpc.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codditt, Me.td_contox, Me.td_coddestx, Me.td_numordx, Me.td_dtins, Me.td_datord, Me.td_datcons, Me.td_codpaga, Me.td_vettor, Me.td_porto, Me.td_acuradi, Me.td_peso, Me.td_pesonetto, Me.td_speinc, Me.td_speacc, Me.td_speimb, Me.td_totdoc, Me.td_note, Me.td_scorpo, Me.td_impbus, Me.td_dtimp, Me.td_tipork, Me.td_anno, Me.td_serie, Me.td_numord})
        Me.grvImpc.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvImpc.Enabled = True
        Me.grvImpc.GridControl = Me.grImpc
        Me.grvImpc.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvImpc.MinRowHeight = 14
        Me.grvImpc.Name = "grvImpc"
        Me.grvImpc.NTSAllowDelete = True
        Me.grvImpc.NTSAllowInsert = True
        Me.grvImpc.NTSAllowUpdate = True
        Me.grvImpc.NTSMenuContext = Nothing
        Me.grvImpc.OptionsCustomization.AllowRowSizing = True
        Me.grvImpc.OptionsFilter.AllowFilterEditor = False
        Me.grvImpc.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvImpc.OptionsNavigation.UseTabKey = False
        Me.grvImpc.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvImpc.OptionsView.ColumnAutoWidth = False
        Me.grvImpc.OptionsView.EnableAppearanceEvenRow = True
        Me.grvImpc.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvImpc.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvImpc.OptionsView.ShowGroupPanel = False
        Me.grvImpc.RowHeight = 16
        '
        'codditt
        '
        Me.codditt.AppearanceCell.Options.UseBackColor = True
        Me.codditt.AppearanceCell.Options.UseTextOptions = True
        Me.codditt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.codditt.Caption = "Ditta"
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
        Me.codditt.Visible = True
        Me.codditt.VisibleIndex = 0
        '
        'td_contox
        '
        Me.td_contox.AppearanceCell.Options.UseBackColor = True
        Me.td_contox.AppearanceCell.Options.UseTextOptions = True
        Me.td_contox.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_contox.Caption = "Cod. Cliente App.est."
        Me.td_contox.Enabled = False
        Me.td_contox.FieldName = "td_contox"
        Me.td_contox.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_contox.Name = "td_contox"
        Me.td_contox.NTSRepositoryComboBox = Nothing
        Me.td_contox.NTSRepositoryItemCheck = Nothing
        Me.td_contox.NTSRepositoryItemMemo = Nothing
        Me.td_contox.NTSRepositoryItemText = Nothing
        Me.td_contox.OptionsColumn.AllowEdit = False
        Me.td_contox.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_contox.OptionsColumn.ReadOnly = True
        Me.td_contox.OptionsFilter.AllowFilter = False
        Me.td_contox.Visible = True
        Me.td_contox.VisibleIndex = 1
        Me.td_contox.Width = 49
        '
        'td_coddestx
        '
        Me.td_coddestx.AppearanceCell.Options.UseBackColor = True
        Me.td_coddestx.AppearanceCell.Options.UseTextOptions = True
        Me.td_coddestx.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_coddestx.Caption = "Cod. Dest. App.est."
        Me.td_coddestx.Enabled = False
        Me.td_coddestx.FieldName = "td_coddestx"
        Me.td_coddestx.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_coddestx.Name = "td_coddestx"
        Me.td_coddestx.NTSRepositoryComboBox = Nothing
        Me.td_coddestx.NTSRepositoryItemCheck = Nothing
        Me.td_coddestx.NTSRepositoryItemMemo = Nothing
        Me.td_coddestx.NTSRepositoryItemText = Nothing
        Me.td_coddestx.OptionsColumn.AllowEdit = False
        Me.td_coddestx.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_coddestx.OptionsColumn.ReadOnly = True
        Me.td_coddestx.OptionsFilter.AllowFilter = False
        Me.td_coddestx.Visible = True
        Me.td_coddestx.VisibleIndex = 2
        '
        'td_numordx
        '
        Me.td_numordx.AppearanceCell.Options.UseBackColor = True
        Me.td_numordx.AppearanceCell.Options.UseTextOptions = True
        Me.td_numordx.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_numordx.Caption = "Rif. Impegno App.est."
        Me.td_numordx.Enabled = False
        Me.td_numordx.FieldName = "td_numordx"
        Me.td_numordx.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_numordx.Name = "td_numordx"
        Me.td_numordx.NTSRepositoryComboBox = Nothing
        Me.td_numordx.NTSRepositoryItemCheck = Nothing
        Me.td_numordx.NTSRepositoryItemMemo = Nothing
        Me.td_numordx.NTSRepositoryItemText = Nothing
        Me.td_numordx.OptionsColumn.AllowEdit = False
        Me.td_numordx.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_numordx.OptionsColumn.ReadOnly = True
        Me.td_numordx.OptionsFilter.AllowFilter = False
        Me.td_numordx.Visible = True
        Me.td_numordx.VisibleIndex = 3
        '
        'td_dtins
        '
        Me.td_dtins.AppearanceCell.Options.UseBackColor = True
        Me.td_dtins.AppearanceCell.Options.UseTextOptions = True
        Me.td_dtins.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_dtins.Caption = "Data inserimento"
        Me.td_dtins.Enabled = False
        Me.td_dtins.FieldName = "td_dtins"
        Me.td_dtins.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_dtins.Name = "td_dtins"
        Me.td_dtins.NTSRepositoryComboBox = Nothing
        Me.td_dtins.NTSRepositoryItemCheck = Nothing
        Me.td_dtins.NTSRepositoryItemMemo = Nothing
        Me.td_dtins.NTSRepositoryItemText = Nothing
        Me.td_dtins.OptionsColumn.AllowEdit = False
        Me.td_dtins.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_dtins.OptionsColumn.ReadOnly = True
        Me.td_dtins.OptionsFilter.AllowFilter = False
        Me.td_dtins.Visible = True
        Me.td_dtins.VisibleIndex = 4
        '
        'td_datord
        '
        Me.td_datord.AppearanceCell.Options.UseBackColor = True
        Me.td_datord.AppearanceCell.Options.UseTextOptions = True
        Me.td_datord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_datord.Caption = "Data Impegno"
        Me.td_datord.Enabled = False
        Me.td_datord.FieldName = "td_datord"
        Me.td_datord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_datord.Name = "td_datord"
        Me.td_datord.NTSRepositoryComboBox = Nothing
        Me.td_datord.NTSRepositoryItemCheck = Nothing
        Me.td_datord.NTSRepositoryItemMemo = Nothing
        Me.td_datord.NTSRepositoryItemText = Nothing
        Me.td_datord.OptionsColumn.AllowEdit = False
        Me.td_datord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_datord.OptionsColumn.ReadOnly = True
        Me.td_datord.OptionsFilter.AllowFilter = False
        Me.td_datord.Visible = True
        Me.td_datord.VisibleIndex = 5
        '
        'td_datcons
        '
        Me.td_datcons.AppearanceCell.Options.UseBackColor = True
        Me.td_datcons.AppearanceCell.Options.UseTextOptions = True
        Me.td_datcons.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_datcons.Caption = "Data Consegna"
        Me.td_datcons.Enabled = False
        Me.td_datcons.FieldName = "td_datcons"
        Me.td_datcons.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_datcons.Name = "td_datcons"
        Me.td_datcons.NTSRepositoryComboBox = Nothing
        Me.td_datcons.NTSRepositoryItemCheck = Nothing
        Me.td_datcons.NTSRepositoryItemMemo = Nothing
        Me.td_datcons.NTSRepositoryItemText = Nothing
        Me.td_datcons.OptionsColumn.AllowEdit = False
        Me.td_datcons.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_datcons.OptionsColumn.ReadOnly = True
        Me.td_datcons.OptionsFilter.AllowFilter = False
        Me.td_datcons.Visible = True
        Me.td_datcons.VisibleIndex = 6
        '
        'td_codpaga
        '
        Me.td_codpaga.AppearanceCell.Options.UseBackColor = True
        Me.td_codpaga.AppearanceCell.Options.UseTextOptions = True
        Me.td_codpaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_codpaga.Caption = "Cod. Pagamento"
        Me.td_codpaga.Enabled = False
        Me.td_codpaga.FieldName = "td_codpaga"
        Me.td_codpaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_codpaga.Name = "td_codpaga"
        Me.td_codpaga.NTSRepositoryComboBox = Nothing
        Me.td_codpaga.NTSRepositoryItemCheck = Nothing
        Me.td_codpaga.NTSRepositoryItemMemo = Nothing
        Me.td_codpaga.NTSRepositoryItemText = Nothing
        Me.td_codpaga.OptionsColumn.AllowEdit = False
        Me.td_codpaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_codpaga.OptionsColumn.ReadOnly = True
        Me.td_codpaga.OptionsFilter.AllowFilter = False
        Me.td_codpaga.Visible = True
        Me.td_codpaga.VisibleIndex = 7
        '
        'td_vettor
        '
        Me.td_vettor.AppearanceCell.Options.UseBackColor = True
        Me.td_vettor.AppearanceCell.Options.UseTextOptions = True
        Me.td_vettor.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_vettor.Caption = "Cod. Vettore"
        Me.td_vettor.Enabled = False
        Me.td_vettor.FieldName = "td_vettor"
        Me.td_vettor.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_vettor.Name = "td_vettor"
        Me.td_vettor.NTSRepositoryComboBox = Nothing
        Me.td_vettor.NTSRepositoryItemCheck = Nothing
        Me.td_vettor.NTSRepositoryItemMemo = Nothing
        Me.td_vettor.NTSRepositoryItemText = Nothing
        Me.td_vettor.OptionsColumn.AllowEdit = False
        Me.td_vettor.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_vettor.OptionsColumn.ReadOnly = True
        Me.td_vettor.OptionsFilter.AllowFilter = False
        Me.td_vettor.Visible = True
        Me.td_vettor.VisibleIndex = 8
        '
        'td_porto
        '
        Me.td_porto.AppearanceCell.Options.UseBackColor = True
        Me.td_porto.AppearanceCell.Options.UseTextOptions = True
        Me.td_porto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_porto.Caption = "Cod. Porto"
        Me.td_porto.Enabled = False
        Me.td_porto.FieldName = "td_porto"
        Me.td_porto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_porto.Name = "td_porto"
        Me.td_porto.NTSRepositoryComboBox = Nothing
        Me.td_porto.NTSRepositoryItemCheck = Nothing
        Me.td_porto.NTSRepositoryItemMemo = Nothing
        Me.td_porto.NTSRepositoryItemText = Nothing
        Me.td_porto.OptionsColumn.AllowEdit = False
        Me.td_porto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_porto.OptionsColumn.ReadOnly = True
        Me.td_porto.OptionsFilter.AllowFilter = False
        Me.td_porto.Visible = True
        Me.td_porto.VisibleIndex = 9
        '
        'td_acuradi
        '
        Me.td_acuradi.AppearanceCell.Options.UseBackColor = True
        Me.td_acuradi.AppearanceCell.Options.UseTextOptions = True
        Me.td_acuradi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_acuradi.Caption = "Trasporto a cura di"
        Me.td_acuradi.Enabled = False
        Me.td_acuradi.FieldName = "td_acuradi"
        Me.td_acuradi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_acuradi.Name = "td_acuradi"
        Me.td_acuradi.NTSRepositoryComboBox = Nothing
        Me.td_acuradi.NTSRepositoryItemCheck = Nothing
        Me.td_acuradi.NTSRepositoryItemMemo = Nothing
        Me.td_acuradi.NTSRepositoryItemText = Nothing
        Me.td_acuradi.OptionsColumn.AllowEdit = False
        Me.td_acuradi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_acuradi.OptionsColumn.ReadOnly = True
        Me.td_acuradi.OptionsFilter.AllowFilter = False
        Me.td_acuradi.Visible = True
        Me.td_acuradi.VisibleIndex = 10
        '
        'td_peso
        '
        Me.td_peso.AppearanceCell.Options.UseBackColor = True
        Me.td_peso.AppearanceCell.Options.UseTextOptions = True
        Me.td_peso.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_peso.Caption = "Peso Totale lordo"
        Me.td_peso.Enabled = False
        Me.td_peso.FieldName = "td_peso"
        Me.td_peso.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_peso.Name = "td_peso"
        Me.td_peso.NTSRepositoryComboBox = Nothing
        Me.td_peso.NTSRepositoryItemCheck = Nothing
        Me.td_peso.NTSRepositoryItemMemo = Nothing
        Me.td_peso.NTSRepositoryItemText = Nothing
        Me.td_peso.OptionsColumn.AllowEdit = False
        Me.td_peso.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_peso.OptionsColumn.ReadOnly = True
        Me.td_peso.OptionsFilter.AllowFilter = False
        Me.td_peso.Visible = True
        Me.td_peso.VisibleIndex = 11
        '
        'td_pesonetto
        '
        Me.td_pesonetto.AppearanceCell.Options.UseBackColor = True
        Me.td_pesonetto.AppearanceCell.Options.UseTextOptions = True
        Me.td_pesonetto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_pesonetto.Caption = "Peso Totale Netto"
        Me.td_pesonetto.Enabled = False
        Me.td_pesonetto.FieldName = "td_pesonetto"
        Me.td_pesonetto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_pesonetto.Name = "td_pesonetto"
        Me.td_pesonetto.NTSRepositoryComboBox = Nothing
        Me.td_pesonetto.NTSRepositoryItemCheck = Nothing
        Me.td_pesonetto.NTSRepositoryItemMemo = Nothing
        Me.td_pesonetto.NTSRepositoryItemText = Nothing
        Me.td_pesonetto.OptionsColumn.AllowEdit = False
        Me.td_pesonetto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_pesonetto.OptionsColumn.ReadOnly = True
        Me.td_pesonetto.OptionsFilter.AllowFilter = False
        Me.td_pesonetto.Visible = True
        Me.td_pesonetto.VisibleIndex = 12
        '
        'td_speinc
        '
        Me.td_speinc.AppearanceCell.Options.UseBackColor = True
        Me.td_speinc.AppearanceCell.Options.UseTextOptions = True
        Me.td_speinc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_speinc.Caption = "Spese Incasso"
        Me.td_speinc.Enabled = False
        Me.td_speinc.FieldName = "td_speinc"
        Me.td_speinc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_speinc.Name = "td_speinc"
        Me.td_speinc.NTSRepositoryComboBox = Nothing
        Me.td_speinc.NTSRepositoryItemCheck = Nothing
        Me.td_speinc.NTSRepositoryItemMemo = Nothing
        Me.td_speinc.NTSRepositoryItemText = Nothing
        Me.td_speinc.OptionsColumn.AllowEdit = False
        Me.td_speinc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_speinc.OptionsColumn.ReadOnly = True
        Me.td_speinc.OptionsFilter.AllowFilter = False
        Me.td_speinc.Visible = True
        Me.td_speinc.VisibleIndex = 13
        '
        'td_speacc
        '
        Me.td_speacc.AppearanceCell.Options.UseBackColor = True
        Me.td_speacc.AppearanceCell.Options.UseTextOptions = True
        Me.td_speacc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_speacc.Caption = "Spese Trasporto"
        Me.td_speacc.Enabled = False
        Me.td_speacc.FieldName = "td_speacc"
        Me.td_speacc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_speacc.Name = "td_speacc"
        Me.td_speacc.NTSRepositoryComboBox = Nothing
        Me.td_speacc.NTSRepositoryItemCheck = Nothing
        Me.td_speacc.NTSRepositoryItemMemo = Nothing
        Me.td_speacc.NTSRepositoryItemText = Nothing
        Me.td_speacc.OptionsColumn.AllowEdit = False
        Me.td_speacc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_speacc.OptionsColumn.ReadOnly = True
        Me.td_speacc.OptionsFilter.AllowFilter = False
        Me.td_speacc.Visible = True
        Me.td_speacc.VisibleIndex = 14
        '
        'td_speimb
        '
        Me.td_speimb.AppearanceCell.Options.UseBackColor = True
        Me.td_speimb.AppearanceCell.Options.UseTextOptions = True
        Me.td_speimb.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_speimb.Caption = "Spese imballo"
        Me.td_speimb.Enabled = False
        Me.td_speimb.FieldName = "td_speimb"
        Me.td_speimb.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_speimb.Name = "td_speimb"
        Me.td_speimb.NTSRepositoryComboBox = Nothing
        Me.td_speimb.NTSRepositoryItemCheck = Nothing
        Me.td_speimb.NTSRepositoryItemMemo = Nothing
        Me.td_speimb.NTSRepositoryItemText = Nothing
        Me.td_speimb.OptionsColumn.AllowEdit = False
        Me.td_speimb.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_speimb.OptionsColumn.ReadOnly = True
        Me.td_speimb.OptionsFilter.AllowFilter = False
        Me.td_speimb.Visible = True
        Me.td_speimb.VisibleIndex = 15
        '
        'td_totdoc
        '
        Me.td_totdoc.AppearanceCell.Options.UseBackColor = True
        Me.td_totdoc.AppearanceCell.Options.UseTextOptions = True
        Me.td_totdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_totdoc.Caption = "Totale Doc."
        Me.td_totdoc.Enabled = False
        Me.td_totdoc.FieldName = "td_totdoc"
        Me.td_totdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_totdoc.Name = "td_totdoc"
        Me.td_totdoc.NTSRepositoryComboBox = Nothing
        Me.td_totdoc.NTSRepositoryItemCheck = Nothing
        Me.td_totdoc.NTSRepositoryItemMemo = Nothing
        Me.td_totdoc.NTSRepositoryItemText = Nothing
        Me.td_totdoc.OptionsColumn.AllowEdit = False
        Me.td_totdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_totdoc.OptionsColumn.ReadOnly = True
        Me.td_totdoc.OptionsFilter.AllowFilter = False
        Me.td_totdoc.Visible = True
        Me.td_totdoc.VisibleIndex = 16
        '
        'td_note
        '
        Me.td_note.AppearanceCell.Options.UseBackColor = True
        Me.td_note.AppearanceCell.Options.UseTextOptions = True
        Me.td_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_note.Caption = "Note lunghe"
        Me.td_note.Enabled = False
        Me.td_note.FieldName = "td_note"
        Me.td_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_note.Name = "td_note"
        Me.td_note.NTSRepositoryComboBox = Nothing
        Me.td_note.NTSRepositoryItemCheck = Nothing
        Me.td_note.NTSRepositoryItemMemo = Nothing
        Me.td_note.NTSRepositoryItemText = Nothing
        Me.td_note.OptionsColumn.AllowEdit = False
        Me.td_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_note.OptionsColumn.ReadOnly = True
        Me.td_note.OptionsFilter.AllowFilter = False
        Me.td_note.Visible = True
        Me.td_note.VisibleIndex = 17
        '
        'td_scorpo
        '
        Me.td_scorpo.AppearanceCell.Options.UseBackColor = True
        Me.td_scorpo.AppearanceCell.Options.UseTextOptions = True
        Me.td_scorpo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_scorpo.Caption = "Prezzi Iva compresa"
        Me.td_scorpo.Enabled = False
        Me.td_scorpo.FieldName = "td_scorpo"
        Me.td_scorpo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_scorpo.Name = "td_scorpo"
        Me.td_scorpo.NTSRepositoryComboBox = Nothing
        Me.td_scorpo.NTSRepositoryItemCheck = Nothing
        Me.td_scorpo.NTSRepositoryItemMemo = Nothing
        Me.td_scorpo.NTSRepositoryItemText = Nothing
        Me.td_scorpo.OptionsColumn.AllowEdit = False
        Me.td_scorpo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_scorpo.OptionsColumn.ReadOnly = True
        Me.td_scorpo.OptionsFilter.AllowFilter = False
        Me.td_scorpo.Visible = True
        Me.td_scorpo.VisibleIndex = 18
        '
        'td_impbus
        '
        Me.td_impbus.AppearanceCell.Options.UseBackColor = True
        Me.td_impbus.AppearanceCell.Options.UseTextOptions = True
        Me.td_impbus.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_impbus.Caption = "Tipo dato"
        Me.td_impbus.Enabled = False
        Me.td_impbus.FieldName = "td_impbus"
        Me.td_impbus.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_impbus.Name = "td_impbus"
        Me.td_impbus.NTSRepositoryComboBox = Nothing
        Me.td_impbus.NTSRepositoryItemCheck = Nothing
        Me.td_impbus.NTSRepositoryItemMemo = Nothing
        Me.td_impbus.NTSRepositoryItemText = Nothing
        Me.td_impbus.OptionsColumn.AllowEdit = False
        Me.td_impbus.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_impbus.OptionsColumn.ReadOnly = True
        Me.td_impbus.OptionsFilter.AllowFilter = False
        Me.td_impbus.Visible = True
        Me.td_impbus.VisibleIndex = 19
        '
        'td_dtimp
        '
        Me.td_dtimp.AppearanceCell.Options.UseBackColor = True
        Me.td_dtimp.AppearanceCell.Options.UseTextOptions = True
        Me.td_dtimp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_dtimp.Caption = "Data import"
        Me.td_dtimp.Enabled = False
        Me.td_dtimp.FieldName = "td_dtimp"
        Me.td_dtimp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_dtimp.Name = "td_dtimp"
        Me.td_dtimp.NTSRepositoryComboBox = Nothing
        Me.td_dtimp.NTSRepositoryItemCheck = Nothing
        Me.td_dtimp.NTSRepositoryItemMemo = Nothing
        Me.td_dtimp.NTSRepositoryItemText = Nothing
        Me.td_dtimp.OptionsColumn.AllowEdit = False
        Me.td_dtimp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_dtimp.OptionsColumn.ReadOnly = True
        Me.td_dtimp.OptionsFilter.AllowFilter = False
        Me.td_dtimp.Visible = True
        Me.td_dtimp.VisibleIndex = 20
        '
        'td_tipork
        '
        Me.td_tipork.AppearanceCell.Options.UseBackColor = True
        Me.td_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.td_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_tipork.Caption = "Tipo Doc. Bus"
        Me.td_tipork.Enabled = False
        Me.td_tipork.FieldName = "td_tipork"
        Me.td_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_tipork.Name = "td_tipork"
        Me.td_tipork.NTSRepositoryComboBox = Nothing
        Me.td_tipork.NTSRepositoryItemCheck = Nothing
        Me.td_tipork.NTSRepositoryItemMemo = Nothing
        Me.td_tipork.NTSRepositoryItemText = Nothing
        Me.td_tipork.OptionsColumn.AllowEdit = False
        Me.td_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_tipork.OptionsColumn.ReadOnly = True
        Me.td_tipork.OptionsFilter.AllowFilter = False
        Me.td_tipork.Visible = True
        Me.td_tipork.VisibleIndex = 21
        '
        'td_anno
        '
        Me.td_anno.AppearanceCell.Options.UseBackColor = True
        Me.td_anno.AppearanceCell.Options.UseTextOptions = True
        Me.td_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_anno.Caption = "Anno Doc. Bus"
        Me.td_anno.Enabled = False
        Me.td_anno.FieldName = "td_anno"
        Me.td_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_anno.Name = "td_anno"
        Me.td_anno.NTSRepositoryComboBox = Nothing
        Me.td_anno.NTSRepositoryItemCheck = Nothing
        Me.td_anno.NTSRepositoryItemMemo = Nothing
        Me.td_anno.NTSRepositoryItemText = Nothing
        Me.td_anno.OptionsColumn.AllowEdit = False
        Me.td_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_anno.OptionsColumn.ReadOnly = True
        Me.td_anno.OptionsFilter.AllowFilter = False
        Me.td_anno.Visible = True
        Me.td_anno.VisibleIndex = 22
        '
        'td_serie
        '
        Me.td_serie.AppearanceCell.Options.UseBackColor = True
        Me.td_serie.AppearanceCell.Options.UseTextOptions = True
        Me.td_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_serie.Caption = "Serie Doc. Bus"
        Me.td_serie.Enabled = False
        Me.td_serie.FieldName = "td_serie"
        Me.td_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_serie.Name = "td_serie"
        Me.td_serie.NTSRepositoryComboBox = Nothing
        Me.td_serie.NTSRepositoryItemCheck = Nothing
        Me.td_serie.NTSRepositoryItemMemo = Nothing
        Me.td_serie.NTSRepositoryItemText = Nothing
        Me.td_serie.OptionsColumn.AllowEdit = False
        Me.td_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_serie.OptionsColumn.ReadOnly = True
        Me.td_serie.OptionsFilter.AllowFilter = False
        Me.td_serie.Visible = True
        Me.td_serie.VisibleIndex = 23
        '
        'td_numord
        '
        Me.td_numord.AppearanceCell.Options.UseBackColor = True
        Me.td_numord.AppearanceCell.Options.UseTextOptions = True
        Me.td_numord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_numord.Caption = "Numero doc. Bus"
        Me.td_numord.Enabled = False
        Me.td_numord.FieldName = "td_numord"
        Me.td_numord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_numord.Name = "td_numord"
        Me.td_numord.NTSRepositoryComboBox = Nothing
        Me.td_numord.NTSRepositoryItemCheck = Nothing
        Me.td_numord.NTSRepositoryItemMemo = Nothing
        Me.td_numord.NTSRepositoryItemText = Nothing
        Me.td_numord.OptionsColumn.AllowEdit = False
        Me.td_numord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_numord.OptionsColumn.ReadOnly = True
        Me.td_numord.OptionsFilter.AllowFilter = False
        Me.td_numord.Visible = True
        Me.td_numord.VisibleIndex = 24
        '
        'pnMain
        '
        Me.pnMain.AllowDrop = True
        Me.pnMain.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnMain.Appearance.Options.UseBackColor = True
        Me.pnMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMain.Controls.Add(Me.pnGrid)
        Me.pnMain.Controls.Add(Me.pnFiltri)
        Me.pnMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnMain.Location = New System.Drawing.Point(0, 0)
        Me.pnMain.Name = "pnMain"
        Me.pnMain.NTSActiveTrasparency = True
        Me.pnMain.Size = New System.Drawing.Size(971, 517)
        Me.pnMain.TabIndex = 6
        '
        'pnGrid
        '
        Me.pnGrid.AllowDrop = True
        Me.pnGrid.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGrid.Appearance.Options.UseBackColor = True
        Me.pnGrid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGrid.Controls.Add(Me.grImpc)
        Me.pnGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGrid.Location = New System.Drawing.Point(0, 82)
        Me.pnGrid.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnGrid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnGrid.Name = "pnGrid"
        Me.pnGrid.NTSActiveTrasparency = True
        Me.pnGrid.Size = New System.Drawing.Size(971, 435)
        Me.pnGrid.TabIndex = 1
        '
        'pnFiltri
        '
        Me.pnFiltri.AllowDrop = True
        Me.pnFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFiltri.Appearance.Options.UseBackColor = True
        Me.pnFiltri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFiltri.Controls.Add(Me.fmDataInserimento)
        Me.pnFiltri.Controls.Add(Me.fmTipoRecord)
        Me.pnFiltri.Controls.Add(Me.cmdCerca)
        Me.pnFiltri.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnFiltri.Location = New System.Drawing.Point(0, 0)
        Me.pnFiltri.Name = "pnFiltri"
        Me.pnFiltri.NTSActiveTrasparency = True
        Me.pnFiltri.Size = New System.Drawing.Size(971, 82)
        Me.pnFiltri.TabIndex = 7
        '
        'fmDataInserimento
        '
        Me.fmDataInserimento.AllowDrop = True
        Me.fmDataInserimento.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDataInserimento.Appearance.Options.UseBackColor = True
        Me.fmDataInserimento.Controls.Add(Me.edDaData)
        Me.fmDataInserimento.Controls.Add(Me.lbDaData)
        Me.fmDataInserimento.Controls.Add(Me.edAData)
        Me.fmDataInserimento.Controls.Add(Me.lbAData)
        Me.fmDataInserimento.Location = New System.Drawing.Point(228, 3)
        Me.fmDataInserimento.Name = "fmDataInserimento"
        Me.fmDataInserimento.Size = New System.Drawing.Size(160, 75)
        Me.fmDataInserimento.TabIndex = 7
        Me.fmDataInserimento.Text = "Data inserimento"
        '
        'edDaData
        '
        Me.edDaData.Location = New System.Drawing.Point(39, 23)
        Me.edDaData.Name = "edDaData"
        Me.edDaData.NTSDbField = ""
        Me.edDaData.NTSForzaVisZoom = False
        Me.edDaData.NTSOldValue = ""
        Me.edDaData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaData.Properties.AutoHeight = False
        Me.edDaData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDaData.Properties.MaxLength = 65536
        Me.edDaData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaData.Size = New System.Drawing.Size(100, 20)
        Me.edDaData.TabIndex = 2
        '
        'lbDaData
        '
        Me.lbDaData.AutoSize = True
        Me.lbDaData.BackColor = System.Drawing.Color.Transparent
        Me.lbDaData.Location = New System.Drawing.Point(6, 26)
        Me.lbDaData.Name = "lbDaData"
        Me.lbDaData.NTSDbField = ""
        Me.lbDaData.Size = New System.Drawing.Size(20, 13)
        Me.lbDaData.TabIndex = 3
        Me.lbDaData.Text = "Da"
        Me.lbDaData.Tooltip = ""
        Me.lbDaData.UseMnemonic = False
        '
        'edAData
        '
        Me.edAData.Location = New System.Drawing.Point(39, 47)
        Me.edAData.Name = "edAData"
        Me.edAData.NTSDbField = ""
        Me.edAData.NTSForzaVisZoom = False
        Me.edAData.NTSOldValue = ""
        Me.edAData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAData.Properties.AutoHeight = False
        Me.edAData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edAData.Properties.MaxLength = 65536
        Me.edAData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAData.Size = New System.Drawing.Size(100, 20)
        Me.edAData.TabIndex = 4
        '
        'lbAData
        '
        Me.lbAData.AutoSize = True
        Me.lbAData.BackColor = System.Drawing.Color.Transparent
        Me.lbAData.Location = New System.Drawing.Point(6, 51)
        Me.lbAData.Name = "lbAData"
        Me.lbAData.NTSDbField = ""
        Me.lbAData.Size = New System.Drawing.Size(14, 13)
        Me.lbAData.TabIndex = 5
        Me.lbAData.Text = "A"
        Me.lbAData.Tooltip = ""
        Me.lbAData.UseMnemonic = False
        '
        'fmTipoRecord
        '
        Me.fmTipoRecord.AllowDrop = True
        Me.fmTipoRecord.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTipoRecord.Appearance.Options.UseBackColor = True
        Me.fmTipoRecord.Controls.Add(Me.opErrato)
        Me.fmTipoRecord.Controls.Add(Me.opScartato)
        Me.fmTipoRecord.Controls.Add(Me.opImportato)
        Me.fmTipoRecord.Controls.Add(Me.opDaImportare)
        Me.fmTipoRecord.Location = New System.Drawing.Point(3, 3)
        Me.fmTipoRecord.Name = "fmTipoRecord"
        Me.fmTipoRecord.Size = New System.Drawing.Size(219, 75)
        Me.fmTipoRecord.TabIndex = 0
        Me.fmTipoRecord.Text = "Tipo record"
        '
        'opErrato
        '
        Me.opErrato.Location = New System.Drawing.Point(111, 48)
        Me.opErrato.Name = "opErrato"
        Me.opErrato.NTSCheckValue = "S"
        Me.opErrato.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opErrato.Properties.Appearance.Options.UseBackColor = True
        Me.opErrato.Properties.AutoHeight = False
        Me.opErrato.Properties.Caption = "Errato"
        Me.opErrato.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opErrato.Size = New System.Drawing.Size(90, 19)
        Me.opErrato.TabIndex = 8
        '
        'opScartato
        '
        Me.opScartato.Location = New System.Drawing.Point(111, 23)
        Me.opScartato.Name = "opScartato"
        Me.opScartato.NTSCheckValue = "S"
        Me.opScartato.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opScartato.Properties.Appearance.Options.UseBackColor = True
        Me.opScartato.Properties.AutoHeight = False
        Me.opScartato.Properties.Caption = "Scartato"
        Me.opScartato.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opScartato.Size = New System.Drawing.Size(90, 19)
        Me.opScartato.TabIndex = 7
        '
        'opImportato
        '
        Me.opImportato.Location = New System.Drawing.Point(5, 48)
        Me.opImportato.Name = "opImportato"
        Me.opImportato.NTSCheckValue = "S"
        Me.opImportato.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opImportato.Properties.Appearance.Options.UseBackColor = True
        Me.opImportato.Properties.AutoHeight = False
        Me.opImportato.Properties.Caption = "Importato"
        Me.opImportato.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opImportato.Size = New System.Drawing.Size(91, 19)
        Me.opImportato.TabIndex = 1
        '
        'opDaImportare
        '
        Me.opDaImportare.EditValue = True
        Me.opDaImportare.Location = New System.Drawing.Point(5, 23)
        Me.opDaImportare.Name = "opDaImportare"
        Me.opDaImportare.NTSCheckValue = "S"
        Me.opDaImportare.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opDaImportare.Properties.Appearance.Options.UseBackColor = True
        Me.opDaImportare.Properties.AutoHeight = False
        Me.opDaImportare.Properties.Caption = "Da importare"
        Me.opDaImportare.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opDaImportare.Size = New System.Drawing.Size(90, 19)
        Me.opDaImportare.TabIndex = 0
        '
        'cmdCerca
        '
        Me.cmdCerca.ImageText = ""
        Me.cmdCerca.Location = New System.Drawing.Point(403, 3)
        Me.cmdCerca.Name = "cmdCerca"
        Me.cmdCerca.NTSContextMenu = Nothing
        Me.cmdCerca.Size = New System.Drawing.Size(75, 23)
        Me.cmdCerca.TabIndex = 6
        Me.cmdCerca.Text = "Cerca"
        '
        'FRMECIMPC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(971, 517)
        Me.Controls.Add(Me.pnMain)
        Me.Name = "FRMECIMPC"
        Me.NTSLastControlFocussed = Me.grImpc
        Me.Text = "TESTATE IMPEGNI CLIENTI CREATI DA APPLICAZIONE ESTERNA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grImpc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvImpc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMain.ResumeLayout(False)
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGrid.ResumeLayout(False)
        CType(Me.pnFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFiltri.ResumeLayout(False)
        CType(Me.fmDataInserimento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDataInserimento.ResumeLayout(False)
        Me.fmDataInserimento.PerformLayout()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmTipoRecord, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTipoRecord.ResumeLayout(False)
        Me.fmTipoRecord.PerformLayout()
        CType(Me.opErrato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opScartato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opImportato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opDaImportare.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
