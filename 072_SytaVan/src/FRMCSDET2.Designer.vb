Partial Public Class FRMCSDET2

#Region " Windows Form Designer generated code "

  'NOTA: la procedura che segue è richiesta da Windows Form Designer
  'Può essere modificata in Windows Form Designer.  
  'Non modificarla nell'editor del codice.
  Public WithEvents grDett As NTSGrid
  Public WithEvents grvDett As NTSGridView
  Public WithEvents NtsBarManager1 As NTSBarManager
  Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  Public WithEvents tlbMain As NTSBar
  Public WithEvents tlbZoom As NTSBarButtonItem
  Public WithEvents tlbGuida As NTSBarButtonItem
  Public WithEvents tlbEsci As NTSBarButtonItem
  Public WithEvents codditt As NTSGridColumn
  Public WithEvents acd_codattc As NTSGridColumn
  Public WithEvents acd_riga As NTSGridColumn
  Public WithEvents acd_tiporiga As NTSGridColumn
  Public WithEvents acd_tipoadde As NTSGridColumn
  Public WithEvents acd_quant As NTSGridColumn
  Public WithEvents acd_prezzo As NTSGridColumn
  Public WithEvents acd_valore As NTSGridColumn
  Public WithEvents acd_quantfa As NTSGridColumn
  Public WithEvents acd_prezzofa As NTSGridColumn
  Public WithEvents acd_valorefa As NTSGridColumn
  Public WithEvents acd_contoca As NTSGridColumn
  Public WithEvents ac_descr1 As NTSGridColumn
  Public WithEvents acd_codlavo As NTSGridColumn
  Public WithEvents tb_deslavo As NTSGridColumn
  Public WithEvents ar_unmis As NTSGridColumn
  Public WithEvents acd_codart As NTSGridColumn
  Public WithEvents ar_descr As NTSGridColumn
  Public WithEvents tlbStrumenti As NTSBarSubItem
  Private components As System.ComponentModel.IContainer

  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  Public Overridable Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCSDET2))
    Me.grDett = New SytaVan.NTSGrid
    Me.grvDett = New SytaVan.NTSGridView
    Me.codditt = New SytaVan.NTSGridColumn
    Me.acd_codattc = New SytaVan.NTSGridColumn
    Me.acd_riga = New SytaVan.NTSGridColumn
    Me.acd_tiporiga = New SytaVan.NTSGridColumn
    Me.acd_tipoadde = New SytaVan.NTSGridColumn
    Me.acd_quant = New SytaVan.NTSGridColumn
    Me.acd_prezzo = New SytaVan.NTSGridColumn
    Me.acd_valore = New SytaVan.NTSGridColumn
    Me.acd_quantfa = New SytaVan.NTSGridColumn
    Me.acd_prezzofa = New SytaVan.NTSGridColumn
    Me.acd_valorefa = New SytaVan.NTSGridColumn
    Me.acd_contoca = New SytaVan.NTSGridColumn
    Me.ac_descr1 = New SytaVan.NTSGridColumn
    Me.acd_codlavo = New SytaVan.NTSGridColumn
    Me.tb_deslavo = New SytaVan.NTSGridColumn
    Me.ar_unmis = New SytaVan.NTSGridColumn
    Me.acd_codart = New SytaVan.NTSGridColumn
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
    Me.grvDett.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codditt, Me.acd_codattc, Me.acd_riga, Me.acd_tiporiga, Me.acd_tipoadde, Me.acd_quant, Me.acd_prezzo, Me.acd_valore, Me.acd_quantfa, Me.acd_prezzofa, Me.acd_valorefa, Me.acd_contoca, Me.ac_descr1, Me.acd_codlavo, Me.tb_deslavo, Me.ar_unmis, Me.acd_codart, Me.ar_descr})
    Me.grvDett.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
    Me.grvDett.Enabled = True
    Me.grvDett.GridControl = Me.grDett
    Me.grvDett.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleIfExpanded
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
    Me.codditt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.codditt.OptionsFilter.AllowFilter = False
    '
    'acd_codattc
    '
    Me.acd_codattc.AppearanceCell.Options.UseBackColor = True
    Me.acd_codattc.AppearanceCell.Options.UseTextOptions = True
    Me.acd_codattc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.acd_codattc.Caption = "acd_codattc"
    Me.acd_codattc.Enabled = True
    Me.acd_codattc.FieldName = "acd_codattc"
    Me.acd_codattc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.acd_codattc.Name = "acd_codattc"
    Me.acd_codattc.NTSRepositoryComboBox = Nothing
    Me.acd_codattc.NTSRepositoryItemCheck = Nothing
    Me.acd_codattc.NTSRepositoryItemMemo = Nothing
    Me.acd_codattc.NTSRepositoryItemText = Nothing
    Me.acd_codattc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.acd_codattc.OptionsFilter.AllowFilter = False
    '
    'acd_riga
    '
    Me.acd_riga.AppearanceCell.Options.UseBackColor = True
    Me.acd_riga.AppearanceCell.Options.UseTextOptions = True
    Me.acd_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.acd_riga.Caption = "Riga"
    Me.acd_riga.Enabled = True
    Me.acd_riga.FieldName = "acd_riga"
    Me.acd_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.acd_riga.Name = "acd_riga"
    Me.acd_riga.NTSRepositoryComboBox = Nothing
    Me.acd_riga.NTSRepositoryItemCheck = Nothing
    Me.acd_riga.NTSRepositoryItemMemo = Nothing
    Me.acd_riga.NTSRepositoryItemText = Nothing
    Me.acd_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.acd_riga.OptionsFilter.AllowFilter = False
    Me.acd_riga.Visible = True
    Me.acd_riga.VisibleIndex = 0
    '
    'acd_tiporiga
    '
    Me.acd_tiporiga.AppearanceCell.Options.UseBackColor = True
    Me.acd_tiporiga.AppearanceCell.Options.UseTextOptions = True
    Me.acd_tiporiga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.acd_tiporiga.Caption = "Tipo riga"
    Me.acd_tiporiga.Enabled = True
    Me.acd_tiporiga.FieldName = "acd_tiporiga"
    Me.acd_tiporiga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.acd_tiporiga.Name = "acd_tiporiga"
    Me.acd_tiporiga.NTSRepositoryComboBox = Nothing
    Me.acd_tiporiga.NTSRepositoryItemCheck = Nothing
    Me.acd_tiporiga.NTSRepositoryItemMemo = Nothing
    Me.acd_tiporiga.NTSRepositoryItemText = Nothing
    Me.acd_tiporiga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.acd_tiporiga.OptionsFilter.AllowFilter = False
    Me.acd_tiporiga.Visible = True
    Me.acd_tiporiga.VisibleIndex = 1
    '
    'acd_tipoadde
    '
    Me.acd_tipoadde.AppearanceCell.Options.UseBackColor = True
    Me.acd_tipoadde.AppearanceCell.Options.UseTextOptions = True
    Me.acd_tipoadde.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.acd_tipoadde.Caption = "Tipo addebito"
    Me.acd_tipoadde.Enabled = True
    Me.acd_tipoadde.FieldName = "acd_tipoadde"
    Me.acd_tipoadde.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.acd_tipoadde.Name = "acd_tipoadde"
    Me.acd_tipoadde.NTSRepositoryComboBox = Nothing
    Me.acd_tipoadde.NTSRepositoryItemCheck = Nothing
    Me.acd_tipoadde.NTSRepositoryItemMemo = Nothing
    Me.acd_tipoadde.NTSRepositoryItemText = Nothing
    Me.acd_tipoadde.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.acd_tipoadde.OptionsFilter.AllowFilter = False
    Me.acd_tipoadde.Visible = True
    Me.acd_tipoadde.VisibleIndex = 2
    '
    'acd_quant
    '
    Me.acd_quant.AppearanceCell.Options.UseBackColor = True
    Me.acd_quant.AppearanceCell.Options.UseTextOptions = True
    Me.acd_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.acd_quant.Caption = "Quantità"
    Me.acd_quant.Enabled = True
    Me.acd_quant.FieldName = "acd_quant"
    Me.acd_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.acd_quant.Name = "acd_quant"
    Me.acd_quant.NTSRepositoryComboBox = Nothing
    Me.acd_quant.NTSRepositoryItemCheck = Nothing
    Me.acd_quant.NTSRepositoryItemMemo = Nothing
    Me.acd_quant.NTSRepositoryItemText = Nothing
    Me.acd_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.acd_quant.OptionsFilter.AllowFilter = False
    Me.acd_quant.Visible = True
    Me.acd_quant.VisibleIndex = 3
    '
    'acd_prezzo
    '
    Me.acd_prezzo.AppearanceCell.Options.UseBackColor = True
    Me.acd_prezzo.AppearanceCell.Options.UseTextOptions = True
    Me.acd_prezzo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.acd_prezzo.Caption = "Costo un."
    Me.acd_prezzo.Enabled = True
    Me.acd_prezzo.FieldName = "acd_prezzo"
    Me.acd_prezzo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.acd_prezzo.Name = "acd_prezzo"
    Me.acd_prezzo.NTSRepositoryComboBox = Nothing
    Me.acd_prezzo.NTSRepositoryItemCheck = Nothing
    Me.acd_prezzo.NTSRepositoryItemMemo = Nothing
    Me.acd_prezzo.NTSRepositoryItemText = Nothing
    Me.acd_prezzo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.acd_prezzo.OptionsFilter.AllowFilter = False
    Me.acd_prezzo.Visible = True
    Me.acd_prezzo.VisibleIndex = 4
    '
    'acd_valore
    '
    Me.acd_valore.AppearanceCell.Options.UseBackColor = True
    Me.acd_valore.AppearanceCell.Options.UseTextOptions = True
    Me.acd_valore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.acd_valore.Caption = "Valore"
    Me.acd_valore.Enabled = True
    Me.acd_valore.FieldName = "acd_valore"
    Me.acd_valore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.acd_valore.Name = "acd_valore"
    Me.acd_valore.NTSRepositoryComboBox = Nothing
    Me.acd_valore.NTSRepositoryItemCheck = Nothing
    Me.acd_valore.NTSRepositoryItemMemo = Nothing
    Me.acd_valore.NTSRepositoryItemText = Nothing
    Me.acd_valore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.acd_valore.OptionsFilter.AllowFilter = False
    Me.acd_valore.Visible = True
    Me.acd_valore.VisibleIndex = 5
    '
    'acd_quantfa
    '
    Me.acd_quantfa.AppearanceCell.Options.UseBackColor = True
    Me.acd_quantfa.AppearanceCell.Options.UseTextOptions = True
    Me.acd_quantfa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.acd_quantfa.Caption = "Qtà fatt."
    Me.acd_quantfa.Enabled = True
    Me.acd_quantfa.FieldName = "acd_quantfa"
    Me.acd_quantfa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.acd_quantfa.Name = "acd_quantfa"
    Me.acd_quantfa.NTSRepositoryComboBox = Nothing
    Me.acd_quantfa.NTSRepositoryItemCheck = Nothing
    Me.acd_quantfa.NTSRepositoryItemMemo = Nothing
    Me.acd_quantfa.NTSRepositoryItemText = Nothing
    Me.acd_quantfa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.acd_quantfa.OptionsFilter.AllowFilter = False
    Me.acd_quantfa.Visible = True
    Me.acd_quantfa.VisibleIndex = 6
    '
    'acd_prezzofa
    '
    Me.acd_prezzofa.AppearanceCell.Options.UseBackColor = True
    Me.acd_prezzofa.AppearanceCell.Options.UseTextOptions = True
    Me.acd_prezzofa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.acd_prezzofa.Caption = "Prezzo fatt."
    Me.acd_prezzofa.Enabled = True
    Me.acd_prezzofa.FieldName = "acd_prezzofa"
    Me.acd_prezzofa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.acd_prezzofa.Name = "acd_prezzofa"
    Me.acd_prezzofa.NTSRepositoryComboBox = Nothing
    Me.acd_prezzofa.NTSRepositoryItemCheck = Nothing
    Me.acd_prezzofa.NTSRepositoryItemMemo = Nothing
    Me.acd_prezzofa.NTSRepositoryItemText = Nothing
    Me.acd_prezzofa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.acd_prezzofa.OptionsFilter.AllowFilter = False
    Me.acd_prezzofa.Visible = True
    Me.acd_prezzofa.VisibleIndex = 7
    '
    'acd_valorefa
    '
    Me.acd_valorefa.AppearanceCell.Options.UseBackColor = True
    Me.acd_valorefa.AppearanceCell.Options.UseTextOptions = True
    Me.acd_valorefa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.acd_valorefa.Caption = "Valore fatt."
    Me.acd_valorefa.Enabled = True
    Me.acd_valorefa.FieldName = "acd_valorefa"
    Me.acd_valorefa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.acd_valorefa.Name = "acd_valorefa"
    Me.acd_valorefa.NTSRepositoryComboBox = Nothing
    Me.acd_valorefa.NTSRepositoryItemCheck = Nothing
    Me.acd_valorefa.NTSRepositoryItemMemo = Nothing
    Me.acd_valorefa.NTSRepositoryItemText = Nothing
    Me.acd_valorefa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.acd_valorefa.OptionsFilter.AllowFilter = False
    Me.acd_valorefa.Visible = True
    Me.acd_valorefa.VisibleIndex = 8
    '
    'acd_contoca
    '
    Me.acd_contoca.AppearanceCell.Options.UseBackColor = True
    Me.acd_contoca.AppearanceCell.Options.UseTextOptions = True
    Me.acd_contoca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.acd_contoca.Caption = "Conto CA"
    Me.acd_contoca.Enabled = True
    Me.acd_contoca.FieldName = "acd_contoca"
    Me.acd_contoca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.acd_contoca.Name = "acd_contoca"
    Me.acd_contoca.NTSRepositoryComboBox = Nothing
    Me.acd_contoca.NTSRepositoryItemCheck = Nothing
    Me.acd_contoca.NTSRepositoryItemMemo = Nothing
    Me.acd_contoca.NTSRepositoryItemText = Nothing
    Me.acd_contoca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.acd_contoca.OptionsFilter.AllowFilter = False
    Me.acd_contoca.Visible = True
    Me.acd_contoca.VisibleIndex = 9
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
    Me.ac_descr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.ac_descr1.OptionsFilter.AllowFilter = False
    Me.ac_descr1.Visible = True
    Me.ac_descr1.VisibleIndex = 10
    '
    'acd_codlavo
    '
    Me.acd_codlavo.AppearanceCell.Options.UseBackColor = True
    Me.acd_codlavo.AppearanceCell.Options.UseTextOptions = True
    Me.acd_codlavo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.acd_codlavo.Caption = "Lavorazione"
    Me.acd_codlavo.Enabled = True
    Me.acd_codlavo.FieldName = "acd_codlavo"
    Me.acd_codlavo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.acd_codlavo.Name = "acd_codlavo"
    Me.acd_codlavo.NTSRepositoryComboBox = Nothing
    Me.acd_codlavo.NTSRepositoryItemCheck = Nothing
    Me.acd_codlavo.NTSRepositoryItemMemo = Nothing
    Me.acd_codlavo.NTSRepositoryItemText = Nothing
    Me.acd_codlavo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.acd_codlavo.OptionsFilter.AllowFilter = False
    Me.acd_codlavo.Visible = True
    Me.acd_codlavo.VisibleIndex = 11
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
    Me.tb_deslavo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
    Me.ar_unmis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.ar_unmis.OptionsFilter.AllowFilter = False
    Me.ar_unmis.Visible = True
    Me.ar_unmis.VisibleIndex = 13
    '
    'acd_codart
    '
    Me.acd_codart.AppearanceCell.Options.UseBackColor = True
    Me.acd_codart.AppearanceCell.Options.UseTextOptions = True
    Me.acd_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.acd_codart.Caption = "Articolo"
    Me.acd_codart.Enabled = True
    Me.acd_codart.FieldName = "acd_codart"
    Me.acd_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.acd_codart.Name = "acd_codart"
    Me.acd_codart.NTSRepositoryComboBox = Nothing
    Me.acd_codart.NTSRepositoryItemCheck = Nothing
    Me.acd_codart.NTSRepositoryItemMemo = Nothing
    Me.acd_codart.NTSRepositoryItemText = Nothing
    Me.acd_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.acd_codart.OptionsFilter.AllowFilter = False
    Me.acd_codart.Visible = True
    Me.acd_codart.VisibleIndex = 14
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
    Me.ar_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
    Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(CType(0, DevExpress.XtraBars.BarLinkUserDefines), False, Me.tlbZoom, False), New DevExpress.XtraBars.LinkPersistInfo(CType(0, DevExpress.XtraBars.BarLinkUserDefines), False, Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
    'FRMCSDET2
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.ClientSize = New System.Drawing.Size(667, 366)
    Me.Controls.Add(Me.grDett)
    Me.Controls.Add(Me.barDockControlLeft)
    Me.Controls.Add(Me.barDockControlRight)
    Me.Controls.Add(Me.barDockControlBottom)
    Me.Controls.Add(Me.barDockControlTop)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Name = "FRMCSDET2"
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
