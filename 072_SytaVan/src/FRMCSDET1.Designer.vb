Partial Public Class FRMCSDET1

#Region " Codice generato dalla 'Finestra di progettazione Windows Form' "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'Nota: la procedura che segue è richiesta dalla finestra di progettazione Windows Form
    'Può essere modificata mediante la finestra di progettazione Windows Form.
    'Non modificarla mediante l'editor del codice.
    'QUESTA PROCEDURA E' OBBLIGATORIA PER L'ENGINEERING
    Public WithEvents grDett As SytaVan.NTSGrid
    Public WithEvents grvDett As SytaVan.NTSGridView
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents codditt As SytaVan.NTSGridColumn
    Public WithEvents apd_codattp As SytaVan.NTSGridColumn
    Public WithEvents apd_riga As SytaVan.NTSGridColumn
    Public WithEvents apd_tiporiga As SytaVan.NTSGridColumn
    Public WithEvents apd_tipoadde As SytaVan.NTSGridColumn
    Public WithEvents apd_quant As SytaVan.NTSGridColumn
    Public WithEvents apd_prezzo As SytaVan.NTSGridColumn
    Public WithEvents apd_valore As SytaVan.NTSGridColumn
    Public WithEvents apd_quantfa As SytaVan.NTSGridColumn
    Public WithEvents apd_prezzofa As SytaVan.NTSGridColumn
    Public WithEvents apd_valorefa As SytaVan.NTSGridColumn
    Public WithEvents apd_contoca As SytaVan.NTSGridColumn
    Public WithEvents ac_descr1 As SytaVan.NTSGridColumn
    Public WithEvents apd_codlavo As SytaVan.NTSGridColumn
    Public WithEvents tb_deslavo As SytaVan.NTSGridColumn
    Public WithEvents ar_unmis As SytaVan.NTSGridColumn
    Public WithEvents apd_codart As SytaVan.NTSGridColumn
    Public WithEvents ar_descr As SytaVan.NTSGridColumn
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCSDET1))
        Me.grDett = New SytaVan.NTSGrid
        Me.grvDett = New SytaVan.NTSGridView
        Me.codditt = New SytaVan.NTSGridColumn
        Me.apd_codattp = New SytaVan.NTSGridColumn
        Me.apd_riga = New SytaVan.NTSGridColumn
        Me.apd_tiporiga = New SytaVan.NTSGridColumn
        Me.apd_tipoadde = New SytaVan.NTSGridColumn
        Me.apd_quant = New SytaVan.NTSGridColumn
        Me.apd_prezzo = New SytaVan.NTSGridColumn
        Me.apd_valore = New SytaVan.NTSGridColumn
        Me.apd_quantfa = New SytaVan.NTSGridColumn
        Me.apd_prezzofa = New SytaVan.NTSGridColumn
        Me.apd_valorefa = New SytaVan.NTSGridColumn
        Me.apd_contoca = New SytaVan.NTSGridColumn
        Me.ac_descr1 = New SytaVan.NTSGridColumn
        Me.apd_codlavo = New SytaVan.NTSGridColumn
        Me.tb_deslavo = New SytaVan.NTSGridColumn
        Me.ar_unmis = New SytaVan.NTSGridColumn
        Me.apd_codart = New SytaVan.NTSGridColumn
        Me.ar_descr = New SytaVan.NTSGridColumn
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grDett, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvDett, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.frmAuto.Appearance.BackColor = System.Drawing.Color.Black
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'grDett
        '
        Me.grDett.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grDett.EmbeddedNavigator.Name = ""
        Me.grDett.Location = New System.Drawing.Point(0, 30)
        Me.grDett.MainView = Me.grvDett
        Me.grDett.Name = "grDett"
        Me.grDett.Size = New System.Drawing.Size(667, 336)
        Me.grDett.TabIndex = 0
        Me.grDett.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvDett})
        '
        'grvDett
        '
        Me.grvDett.ActiveFilterEnabled = False
        Me.grvDett.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codditt, Me.apd_codattp, Me.apd_riga, Me.apd_tiporiga, Me.apd_tipoadde, Me.apd_quant, Me.apd_prezzo, Me.apd_valore, Me.apd_quantfa, Me.apd_prezzofa, Me.apd_valorefa, Me.apd_contoca, Me.ac_descr1, Me.apd_codlavo, Me.tb_deslavo, Me.ar_unmis, Me.apd_codart, Me.ar_descr})
        Me.grvDett.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvDett.Enabled = True
        Me.grvDett.GridControl = Me.grDett
        Me.grvDett.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvDett.MinRowHeight = 14
        Me.grvDett.Name = "grvDett"
        Me.grvDett.NTSAllowDelete = True
        Me.grvDett.NTSAllowInsert = True
        Me.grvDett.NTSAllowUpdate = True
        Me.grvDett.NTSMenuContext = Nothing
        Me.grvDett.OptionsCustomization.AllowRowSizing = True
        Me.grvDett.OptionsFilter.AllowFilterEditor = False
        Me.grvDett.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvDett.OptionsNavigation.UseTabKey = False
        Me.grvDett.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvDett.OptionsView.ColumnAutoWidth = False
        Me.grvDett.OptionsView.EnableAppearanceEvenRow = True
        Me.grvDett.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvDett.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvDett.OptionsView.ShowGroupPanel = False
        Me.grvDett.RowHeight = 16
        '
        'codditt
        '
        Me.codditt.AppearanceCell.Options.UseBackColor = True
        Me.codditt.AppearanceCell.Options.UseTextOptions = True
        Me.codditt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.codditt.Caption = "codditt"
        Me.codditt.Enabled = True
        Me.codditt.FieldName = "codditt"
        Me.codditt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.codditt.Name = "codditt"
        Me.codditt.NTSRepositoryComboBox = Nothing
        Me.codditt.NTSRepositoryItemCheck = Nothing
        Me.codditt.NTSRepositoryItemMemo = Nothing
        Me.codditt.NTSRepositoryItemText = Nothing
        Me.codditt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.codditt.OptionsFilter.AllowFilter = False
        '
        'apd_codattp
        '
        Me.apd_codattp.AppearanceCell.Options.UseBackColor = True
        Me.apd_codattp.AppearanceCell.Options.UseTextOptions = True
        Me.apd_codattp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.apd_codattp.Caption = "apd_codattp"
        Me.apd_codattp.Enabled = True
        Me.apd_codattp.FieldName = "apd_codattp"
        Me.apd_codattp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apd_codattp.Name = "apd_codattp"
        Me.apd_codattp.NTSRepositoryComboBox = Nothing
        Me.apd_codattp.NTSRepositoryItemCheck = Nothing
        Me.apd_codattp.NTSRepositoryItemMemo = Nothing
        Me.apd_codattp.NTSRepositoryItemText = Nothing
        Me.apd_codattp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apd_codattp.OptionsFilter.AllowFilter = False
        '
        'apd_riga
        '
        Me.apd_riga.AppearanceCell.Options.UseBackColor = True
        Me.apd_riga.AppearanceCell.Options.UseTextOptions = True
        Me.apd_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.apd_riga.Caption = "Riga"
        Me.apd_riga.Enabled = True
        Me.apd_riga.FieldName = "apd_riga"
        Me.apd_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apd_riga.Name = "apd_riga"
        Me.apd_riga.NTSRepositoryComboBox = Nothing
        Me.apd_riga.NTSRepositoryItemCheck = Nothing
        Me.apd_riga.NTSRepositoryItemMemo = Nothing
        Me.apd_riga.NTSRepositoryItemText = Nothing
        Me.apd_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apd_riga.OptionsFilter.AllowFilter = False
        Me.apd_riga.Visible = True
        Me.apd_riga.VisibleIndex = 0
        '
        'apd_tiporiga
        '
        Me.apd_tiporiga.AppearanceCell.Options.UseBackColor = True
        Me.apd_tiporiga.AppearanceCell.Options.UseTextOptions = True
        Me.apd_tiporiga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.apd_tiporiga.Caption = "Tipo riga"
        Me.apd_tiporiga.Enabled = True
        Me.apd_tiporiga.FieldName = "apd_tiporiga"
        Me.apd_tiporiga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apd_tiporiga.Name = "apd_tiporiga"
        Me.apd_tiporiga.NTSRepositoryComboBox = Nothing
        Me.apd_tiporiga.NTSRepositoryItemCheck = Nothing
        Me.apd_tiporiga.NTSRepositoryItemMemo = Nothing
        Me.apd_tiporiga.NTSRepositoryItemText = Nothing
        Me.apd_tiporiga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apd_tiporiga.OptionsFilter.AllowFilter = False
        Me.apd_tiporiga.Visible = True
        Me.apd_tiporiga.VisibleIndex = 1
        '
        'apd_tipoadde
        '
        Me.apd_tipoadde.AppearanceCell.Options.UseBackColor = True
        Me.apd_tipoadde.AppearanceCell.Options.UseTextOptions = True
        Me.apd_tipoadde.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.apd_tipoadde.Caption = "Tipo addebito"
        Me.apd_tipoadde.Enabled = True
        Me.apd_tipoadde.FieldName = "apd_tipoadde"
        Me.apd_tipoadde.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apd_tipoadde.Name = "apd_tipoadde"
        Me.apd_tipoadde.NTSRepositoryComboBox = Nothing
        Me.apd_tipoadde.NTSRepositoryItemCheck = Nothing
        Me.apd_tipoadde.NTSRepositoryItemMemo = Nothing
        Me.apd_tipoadde.NTSRepositoryItemText = Nothing
        Me.apd_tipoadde.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apd_tipoadde.OptionsFilter.AllowFilter = False
        Me.apd_tipoadde.Visible = True
        Me.apd_tipoadde.VisibleIndex = 2
        '
        'apd_quant
        '
        Me.apd_quant.AppearanceCell.Options.UseBackColor = True
        Me.apd_quant.AppearanceCell.Options.UseTextOptions = True
        Me.apd_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.apd_quant.Caption = "Quantità"
        Me.apd_quant.Enabled = True
        Me.apd_quant.FieldName = "apd_quant"
        Me.apd_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apd_quant.Name = "apd_quant"
        Me.apd_quant.NTSRepositoryComboBox = Nothing
        Me.apd_quant.NTSRepositoryItemCheck = Nothing
        Me.apd_quant.NTSRepositoryItemMemo = Nothing
        Me.apd_quant.NTSRepositoryItemText = Nothing
        Me.apd_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apd_quant.OptionsFilter.AllowFilter = False
        Me.apd_quant.Visible = True
        Me.apd_quant.VisibleIndex = 3
        '
        'apd_prezzo
        '
        Me.apd_prezzo.AppearanceCell.Options.UseBackColor = True
        Me.apd_prezzo.AppearanceCell.Options.UseTextOptions = True
        Me.apd_prezzo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.apd_prezzo.Caption = "Costo un."
        Me.apd_prezzo.Enabled = True
        Me.apd_prezzo.FieldName = "apd_prezzo"
        Me.apd_prezzo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apd_prezzo.Name = "apd_prezzo"
        Me.apd_prezzo.NTSRepositoryComboBox = Nothing
        Me.apd_prezzo.NTSRepositoryItemCheck = Nothing
        Me.apd_prezzo.NTSRepositoryItemMemo = Nothing
        Me.apd_prezzo.NTSRepositoryItemText = Nothing
        Me.apd_prezzo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apd_prezzo.OptionsFilter.AllowFilter = False
        Me.apd_prezzo.Visible = True
        Me.apd_prezzo.VisibleIndex = 4
        '
        'apd_valore
        '
        Me.apd_valore.AppearanceCell.Options.UseBackColor = True
        Me.apd_valore.AppearanceCell.Options.UseTextOptions = True
        Me.apd_valore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.apd_valore.Caption = "Valore"
        Me.apd_valore.Enabled = True
        Me.apd_valore.FieldName = "apd_valore"
        Me.apd_valore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apd_valore.Name = "apd_valore"
        Me.apd_valore.NTSRepositoryComboBox = Nothing
        Me.apd_valore.NTSRepositoryItemCheck = Nothing
        Me.apd_valore.NTSRepositoryItemMemo = Nothing
        Me.apd_valore.NTSRepositoryItemText = Nothing
        Me.apd_valore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apd_valore.OptionsFilter.AllowFilter = False
        Me.apd_valore.Visible = True
        Me.apd_valore.VisibleIndex = 5
        '
        'apd_quantfa
        '
        Me.apd_quantfa.AppearanceCell.Options.UseBackColor = True
        Me.apd_quantfa.AppearanceCell.Options.UseTextOptions = True
        Me.apd_quantfa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.apd_quantfa.Caption = "Qtà fatt."
        Me.apd_quantfa.Enabled = True
        Me.apd_quantfa.FieldName = "apd_quantfa"
        Me.apd_quantfa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apd_quantfa.Name = "apd_quantfa"
        Me.apd_quantfa.NTSRepositoryComboBox = Nothing
        Me.apd_quantfa.NTSRepositoryItemCheck = Nothing
        Me.apd_quantfa.NTSRepositoryItemMemo = Nothing
        Me.apd_quantfa.NTSRepositoryItemText = Nothing
        Me.apd_quantfa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apd_quantfa.OptionsFilter.AllowFilter = False
        Me.apd_quantfa.Visible = True
        Me.apd_quantfa.VisibleIndex = 6
        '
        'apd_prezzofa
        '
        Me.apd_prezzofa.AppearanceCell.Options.UseBackColor = True
        Me.apd_prezzofa.AppearanceCell.Options.UseTextOptions = True
        Me.apd_prezzofa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.apd_prezzofa.Caption = "Prezzo fatt."
        Me.apd_prezzofa.Enabled = True
        Me.apd_prezzofa.FieldName = "apd_prezzofa"
        Me.apd_prezzofa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apd_prezzofa.Name = "apd_prezzofa"
        Me.apd_prezzofa.NTSRepositoryComboBox = Nothing
        Me.apd_prezzofa.NTSRepositoryItemCheck = Nothing
        Me.apd_prezzofa.NTSRepositoryItemMemo = Nothing
        Me.apd_prezzofa.NTSRepositoryItemText = Nothing
        Me.apd_prezzofa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apd_prezzofa.OptionsFilter.AllowFilter = False
        Me.apd_prezzofa.Visible = True
        Me.apd_prezzofa.VisibleIndex = 7
        '
        'apd_valorefa
        '
        Me.apd_valorefa.AppearanceCell.Options.UseBackColor = True
        Me.apd_valorefa.AppearanceCell.Options.UseTextOptions = True
        Me.apd_valorefa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.apd_valorefa.Caption = "Valore fatt."
        Me.apd_valorefa.Enabled = True
        Me.apd_valorefa.FieldName = "apd_valorefa"
        Me.apd_valorefa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apd_valorefa.Name = "apd_valorefa"
        Me.apd_valorefa.NTSRepositoryComboBox = Nothing
        Me.apd_valorefa.NTSRepositoryItemCheck = Nothing
        Me.apd_valorefa.NTSRepositoryItemMemo = Nothing
        Me.apd_valorefa.NTSRepositoryItemText = Nothing
        Me.apd_valorefa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apd_valorefa.OptionsFilter.AllowFilter = False
        Me.apd_valorefa.Visible = True
        Me.apd_valorefa.VisibleIndex = 8
        '
        'apd_contoca
        '
        Me.apd_contoca.AppearanceCell.Options.UseBackColor = True
        Me.apd_contoca.AppearanceCell.Options.UseTextOptions = True
        Me.apd_contoca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.apd_contoca.Caption = "Conto CA"
        Me.apd_contoca.Enabled = True
        Me.apd_contoca.FieldName = "apd_contoca"
        Me.apd_contoca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apd_contoca.Name = "apd_contoca"
        Me.apd_contoca.NTSRepositoryComboBox = Nothing
        Me.apd_contoca.NTSRepositoryItemCheck = Nothing
        Me.apd_contoca.NTSRepositoryItemMemo = Nothing
        Me.apd_contoca.NTSRepositoryItemText = Nothing
        Me.apd_contoca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apd_contoca.OptionsFilter.AllowFilter = False
        Me.apd_contoca.Visible = True
        Me.apd_contoca.VisibleIndex = 9
        '
        'ac_descr1
        '
        Me.ac_descr1.AppearanceCell.Options.UseBackColor = True
        Me.ac_descr1.AppearanceCell.Options.UseTextOptions = True
        Me.ac_descr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ac_descr1.Caption = "Descr. conto CA"
        Me.ac_descr1.Enabled = True
        Me.ac_descr1.FieldName = "ac_descr1"
        Me.ac_descr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ac_descr1.Name = "ac_descr1"
        Me.ac_descr1.NTSRepositoryComboBox = Nothing
        Me.ac_descr1.NTSRepositoryItemCheck = Nothing
        Me.ac_descr1.NTSRepositoryItemMemo = Nothing
        Me.ac_descr1.NTSRepositoryItemText = Nothing
        Me.ac_descr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ac_descr1.OptionsFilter.AllowFilter = False
        Me.ac_descr1.Visible = True
        Me.ac_descr1.VisibleIndex = 10
        '
        'apd_codlavo
        '
        Me.apd_codlavo.AppearanceCell.Options.UseBackColor = True
        Me.apd_codlavo.AppearanceCell.Options.UseTextOptions = True
        Me.apd_codlavo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.apd_codlavo.Caption = "Lavorazione"
        Me.apd_codlavo.Enabled = True
        Me.apd_codlavo.FieldName = "apd_codlavo"
        Me.apd_codlavo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apd_codlavo.Name = "apd_codlavo"
        Me.apd_codlavo.NTSRepositoryComboBox = Nothing
        Me.apd_codlavo.NTSRepositoryItemCheck = Nothing
        Me.apd_codlavo.NTSRepositoryItemMemo = Nothing
        Me.apd_codlavo.NTSRepositoryItemText = Nothing
        Me.apd_codlavo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apd_codlavo.OptionsFilter.AllowFilter = False
        Me.apd_codlavo.Visible = True
        Me.apd_codlavo.VisibleIndex = 11
        '
        'tb_deslavo
        '
        Me.tb_deslavo.AppearanceCell.Options.UseBackColor = True
        Me.tb_deslavo.AppearanceCell.Options.UseTextOptions = True
        Me.tb_deslavo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_deslavo.Caption = "Descr. lavorazione"
        Me.tb_deslavo.Enabled = True
        Me.tb_deslavo.FieldName = "tb_deslavo"
        Me.tb_deslavo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_deslavo.Name = "tb_deslavo"
        Me.tb_deslavo.NTSRepositoryComboBox = Nothing
        Me.tb_deslavo.NTSRepositoryItemCheck = Nothing
        Me.tb_deslavo.NTSRepositoryItemMemo = Nothing
        Me.tb_deslavo.NTSRepositoryItemText = Nothing
        Me.tb_deslavo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_deslavo.OptionsFilter.AllowFilter = False
        Me.tb_deslavo.Visible = True
        Me.tb_deslavo.VisibleIndex = 12
        '
        'ar_unmis
        '
        Me.ar_unmis.AppearanceCell.Options.UseBackColor = True
        Me.ar_unmis.AppearanceCell.Options.UseTextOptions = True
        Me.ar_unmis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_unmis.Caption = "U.M."
        Me.ar_unmis.Enabled = True
        Me.ar_unmis.FieldName = "ar_unmis"
        Me.ar_unmis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_unmis.Name = "ar_unmis"
        Me.ar_unmis.NTSRepositoryComboBox = Nothing
        Me.ar_unmis.NTSRepositoryItemCheck = Nothing
        Me.ar_unmis.NTSRepositoryItemMemo = Nothing
        Me.ar_unmis.NTSRepositoryItemText = Nothing
        Me.ar_unmis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_unmis.OptionsFilter.AllowFilter = False
        Me.ar_unmis.Visible = True
        Me.ar_unmis.VisibleIndex = 13
        '
        'apd_codart
        '
        Me.apd_codart.AppearanceCell.Options.UseBackColor = True
        Me.apd_codart.AppearanceCell.Options.UseTextOptions = True
        Me.apd_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.apd_codart.Caption = "Articolo"
        Me.apd_codart.Enabled = True
        Me.apd_codart.FieldName = "apd_codart"
        Me.apd_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apd_codart.Name = "apd_codart"
        Me.apd_codart.NTSRepositoryComboBox = Nothing
        Me.apd_codart.NTSRepositoryItemCheck = Nothing
        Me.apd_codart.NTSRepositoryItemMemo = Nothing
        Me.apd_codart.NTSRepositoryItemText = Nothing
        Me.apd_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apd_codart.OptionsFilter.AllowFilter = False
        Me.apd_codart.Visible = True
        Me.apd_codart.VisibleIndex = 14
        '
        'ar_descr
        '
        Me.ar_descr.AppearanceCell.Options.UseBackColor = True
        Me.ar_descr.AppearanceCell.Options.UseTextOptions = True
        Me.ar_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_descr.Caption = "Descr. articolo"
        Me.ar_descr.Enabled = True
        Me.ar_descr.FieldName = "ar_descr"
        Me.ar_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_descr.Name = "ar_descr"
        Me.ar_descr.NTSRepositoryComboBox = Nothing
        Me.ar_descr.NTSRepositoryItemCheck = Nothing
        Me.ar_descr.NTSRepositoryItemMemo = Nothing
        Me.ar_descr.NTSRepositoryItemText = Nothing
        Me.ar_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_descr.OptionsFilter.AllowFilter = False
        Me.ar_descr.Visible = True
        Me.ar_descr.VisibleIndex = 15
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbZoom, Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti})
        Me.NtsBarManager1.MaxItemId = 16
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbZoom, False), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 4
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = False
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 14
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = False
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 9
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 10
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'FRMCSDET1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(667, 366)
        Me.Controls.Add(Me.grDett)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMCSDET1"
        Me.NTSLastControlFocussed = Me.grDett
        Me.Text = "DETTAGLIO"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grDett, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvDett, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
