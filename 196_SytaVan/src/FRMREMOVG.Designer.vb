Partial Class FRMREMOVG
  Inherits SytaVan.FRM__CHIL

  'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub
  Public WithEvents pnTop As SytaVan.NTSPanel
  Public WithEvents cmdEsci As SytaVan.NTSButton
  Public WithEvents edBarcode As SytaVan.NTSTextBoxStr
  Public WithEvents lbTotResiduo As SytaVan.NTSLabel
  Public WithEvents lbTotUtilizzato As SytaVan.NTSLabel
  Public WithEvents lbResiduo As SytaVan.NTSLabel
  Public WithEvents lbTotValore As SytaVan.NTSLabel
  Public WithEvents lbConsumo As SytaVan.NTSLabel
  Public WithEvents lbValore As SytaVan.NTSLabel
  Public WithEvents lbArticolo As SytaVan.NTSLabel
  Public WithEvents lbValida As SytaVan.NTSLabel
  Public WithEvents cmdStampa As SytaVan.NTSButton
  Public WithEvents cmdAVideo As SytaVan.NTSButton
  Public WithEvents pnBottom As SytaVan.NTSPanel
  Public WithEvents cmdRimborso As SytaVan.NTSButton
  Public WithEvents cmdBlocco As SytaVan.NTSButton
  Public WithEvents mg_opnome As SytaVan.NTSGridColumn
  Public WithEvents mg_descr As SytaVan.NTSGridColumn

  'Richiesto da Progettazione Windows Form
  Private components As System.ComponentModel.IContainer

  'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
  'Può essere modificata in Progettazione Windows Form.
  'Non modificarla nell'editor del codice.
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMREMOVG))
    Me.NtsBarManager1 = New SytaVan.NTSBarManager
    Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
    Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
    Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
    Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
    Me.grMovg = New SytaVan.NTSGrid
    Me.grvMovg = New SytaVan.NTSGridView
    Me.mg_fltipo = New SytaVan.NTSGridColumn
    Me.mg_dtmov = New SytaVan.NTSGridColumn
    Me.mg_valore = New SytaVan.NTSGridColumn
    Me.mg_valoreivato = New SytaVan.NTSGridColumn
    Me.mg_tipork = New SytaVan.NTSGridColumn
    Me.mg_anno = New SytaVan.NTSGridColumn
    Me.mg_serie = New SytaVan.NTSGridColumn
    Me.mg_numdoc = New SytaVan.NTSGridColumn
    Me.mg_riga = New SytaVan.NTSGridColumn
    Me.mg_opnome = New SytaVan.NTSGridColumn
    Me.mg_descr = New SytaVan.NTSGridColumn
    Me.pnTop = New SytaVan.NTSPanel
    Me.lbTotResiduo = New SytaVan.NTSLabel
    Me.lbTotUtilizzato = New SytaVan.NTSLabel
    Me.lbResiduo = New SytaVan.NTSLabel
    Me.lbTotValore = New SytaVan.NTSLabel
    Me.lbConsumo = New SytaVan.NTSLabel
    Me.lbValore = New SytaVan.NTSLabel
    Me.edBarcode = New SytaVan.NTSTextBoxStr
    Me.lbValida = New SytaVan.NTSLabel
    Me.lbArticolo = New SytaVan.NTSLabel
    Me.cmdAVideo = New SytaVan.NTSButton
    Me.cmdStampa = New SytaVan.NTSButton
    Me.cmdEsci = New SytaVan.NTSButton
    Me.pnBottom = New SytaVan.NTSPanel
    Me.cmdRimborso = New SytaVan.NTSButton
    Me.cmdBlocco = New SytaVan.NTSButton
    CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grMovg, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grvMovg, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnTop.SuspendLayout()
    CType(Me.edBarcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnBottom.SuspendLayout()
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
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
    Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
    Me.NtsBarManager1.Form = Me
    Me.NtsBarManager1.MaxItemId = 17
    '
    'grMovg
    '
    Me.grMovg.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grMovg.EmbeddedNavigator.Name = ""
    Me.grMovg.Location = New System.Drawing.Point(0, 55)
    Me.grMovg.MainView = Me.grvMovg
    Me.grMovg.Name = "grMovg"
    Me.grMovg.Size = New System.Drawing.Size(773, 332)
    Me.grMovg.TabIndex = 5
    Me.grMovg.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvMovg})
    '
    'grvMovg
    '
    Me.grvMovg.ActiveFilterEnabled = False
    Me.grvMovg.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.mg_fltipo, Me.mg_dtmov, Me.mg_valore, Me.mg_valoreivato, Me.mg_tipork, Me.mg_anno, Me.mg_serie, Me.mg_numdoc, Me.mg_riga, Me.mg_opnome, Me.mg_descr})
    Me.grvMovg.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
    Me.grvMovg.Enabled = True
    Me.grvMovg.GridControl = Me.grMovg
    Me.grvMovg.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
    Me.grvMovg.MinRowHeight = 14
    Me.grvMovg.Name = "grvMovg"
    Me.grvMovg.NTSAllowDelete = True
    Me.grvMovg.NTSAllowInsert = True
    Me.grvMovg.NTSAllowUpdate = True
    Me.grvMovg.NTSMenuContext = Nothing
    Me.grvMovg.OptionsCustomization.AllowRowSizing = True
    Me.grvMovg.OptionsFilter.AllowFilterEditor = False
    Me.grvMovg.OptionsNavigation.EnterMoveNextColumn = True
    Me.grvMovg.OptionsNavigation.UseTabKey = False
    Me.grvMovg.OptionsSelection.EnableAppearanceFocusedRow = False
    Me.grvMovg.OptionsView.ColumnAutoWidth = False
    Me.grvMovg.OptionsView.EnableAppearanceEvenRow = True
    Me.grvMovg.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
    Me.grvMovg.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
    Me.grvMovg.OptionsView.ShowGroupPanel = False
    Me.grvMovg.RowHeight = 16
    '
    'mg_fltipo
    '
    Me.mg_fltipo.AppearanceCell.Options.UseBackColor = True
    Me.mg_fltipo.AppearanceCell.Options.UseTextOptions = True
    Me.mg_fltipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.mg_fltipo.Caption = "Movimento"
    Me.mg_fltipo.Enabled = True
    Me.mg_fltipo.FieldName = "mg_fltipo"
    Me.mg_fltipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mg_fltipo.Name = "mg_fltipo"
    Me.mg_fltipo.NTSRepositoryComboBox = Nothing
    Me.mg_fltipo.NTSRepositoryItemCheck = Nothing
    Me.mg_fltipo.NTSRepositoryItemMemo = Nothing
    Me.mg_fltipo.NTSRepositoryItemText = Nothing
    Me.mg_fltipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mg_fltipo.OptionsFilter.AllowFilter = False
    Me.mg_fltipo.Visible = True
    Me.mg_fltipo.VisibleIndex = 0
    Me.mg_fltipo.Width = 70
    '
    'mg_dtmov
    '
    Me.mg_dtmov.AppearanceCell.Options.UseBackColor = True
    Me.mg_dtmov.AppearanceCell.Options.UseTextOptions = True
    Me.mg_dtmov.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.mg_dtmov.Caption = "Data"
    Me.mg_dtmov.Enabled = True
    Me.mg_dtmov.FieldName = "mg_dtmov"
    Me.mg_dtmov.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mg_dtmov.Name = "mg_dtmov"
    Me.mg_dtmov.NTSRepositoryComboBox = Nothing
    Me.mg_dtmov.NTSRepositoryItemCheck = Nothing
    Me.mg_dtmov.NTSRepositoryItemMemo = Nothing
    Me.mg_dtmov.NTSRepositoryItemText = Nothing
    Me.mg_dtmov.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mg_dtmov.OptionsFilter.AllowFilter = False
    Me.mg_dtmov.Visible = True
    Me.mg_dtmov.VisibleIndex = 1
    Me.mg_dtmov.Width = 70
    '
    'mg_valore
    '
    Me.mg_valore.AppearanceCell.Options.UseBackColor = True
    Me.mg_valore.AppearanceCell.Options.UseTextOptions = True
    Me.mg_valore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.mg_valore.Caption = "Valore"
    Me.mg_valore.Enabled = True
    Me.mg_valore.FieldName = "mg_valore"
    Me.mg_valore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mg_valore.Name = "mg_valore"
    Me.mg_valore.NTSRepositoryComboBox = Nothing
    Me.mg_valore.NTSRepositoryItemCheck = Nothing
    Me.mg_valore.NTSRepositoryItemMemo = Nothing
    Me.mg_valore.NTSRepositoryItemText = Nothing
    Me.mg_valore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mg_valore.OptionsFilter.AllowFilter = False
    Me.mg_valore.Visible = True
    Me.mg_valore.VisibleIndex = 2
    Me.mg_valore.Width = 70
    '
    'mg_valoreivato
    '
    Me.mg_valoreivato.AppearanceCell.Options.UseBackColor = True
    Me.mg_valoreivato.AppearanceCell.Options.UseTextOptions = True
    Me.mg_valoreivato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.mg_valoreivato.Caption = "Valore ivato"
    Me.mg_valoreivato.Enabled = True
    Me.mg_valoreivato.FieldName = "mg_valoreivato"
    Me.mg_valoreivato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mg_valoreivato.Name = "mg_valoreivato"
    Me.mg_valoreivato.NTSRepositoryComboBox = Nothing
    Me.mg_valoreivato.NTSRepositoryItemCheck = Nothing
    Me.mg_valoreivato.NTSRepositoryItemMemo = Nothing
    Me.mg_valoreivato.NTSRepositoryItemText = Nothing
    Me.mg_valoreivato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mg_valoreivato.OptionsFilter.AllowFilter = False
    Me.mg_valoreivato.Visible = True
    Me.mg_valoreivato.VisibleIndex = 3
    Me.mg_valoreivato.Width = 70
    '
    'mg_tipork
    '
    Me.mg_tipork.AppearanceCell.Options.UseBackColor = True
    Me.mg_tipork.AppearanceCell.Options.UseTextOptions = True
    Me.mg_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.mg_tipork.Caption = "Documento"
    Me.mg_tipork.Enabled = True
    Me.mg_tipork.FieldName = "mg_tipork"
    Me.mg_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mg_tipork.Name = "mg_tipork"
    Me.mg_tipork.NTSRepositoryComboBox = Nothing
    Me.mg_tipork.NTSRepositoryItemCheck = Nothing
    Me.mg_tipork.NTSRepositoryItemMemo = Nothing
    Me.mg_tipork.NTSRepositoryItemText = Nothing
    Me.mg_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mg_tipork.OptionsFilter.AllowFilter = False
    Me.mg_tipork.Visible = True
    Me.mg_tipork.VisibleIndex = 4
    Me.mg_tipork.Width = 70
    '
    'mg_anno
    '
    Me.mg_anno.AppearanceCell.Options.UseBackColor = True
    Me.mg_anno.AppearanceCell.Options.UseTextOptions = True
    Me.mg_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.mg_anno.Caption = "Anno"
    Me.mg_anno.Enabled = True
    Me.mg_anno.FieldName = "mg_anno"
    Me.mg_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mg_anno.Name = "mg_anno"
    Me.mg_anno.NTSRepositoryComboBox = Nothing
    Me.mg_anno.NTSRepositoryItemCheck = Nothing
    Me.mg_anno.NTSRepositoryItemMemo = Nothing
    Me.mg_anno.NTSRepositoryItemText = Nothing
    Me.mg_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mg_anno.OptionsFilter.AllowFilter = False
    Me.mg_anno.Visible = True
    Me.mg_anno.VisibleIndex = 5
    Me.mg_anno.Width = 70
    '
    'mg_serie
    '
    Me.mg_serie.AppearanceCell.Options.UseBackColor = True
    Me.mg_serie.AppearanceCell.Options.UseTextOptions = True
    Me.mg_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.mg_serie.Caption = "Serie"
    Me.mg_serie.Enabled = True
    Me.mg_serie.FieldName = "mg_serie"
    Me.mg_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mg_serie.Name = "mg_serie"
    Me.mg_serie.NTSRepositoryComboBox = Nothing
    Me.mg_serie.NTSRepositoryItemCheck = Nothing
    Me.mg_serie.NTSRepositoryItemMemo = Nothing
    Me.mg_serie.NTSRepositoryItemText = Nothing
    Me.mg_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mg_serie.OptionsFilter.AllowFilter = False
    Me.mg_serie.Visible = True
    Me.mg_serie.VisibleIndex = 6
    Me.mg_serie.Width = 70
    '
    'mg_numdoc
    '
    Me.mg_numdoc.AppearanceCell.Options.UseBackColor = True
    Me.mg_numdoc.AppearanceCell.Options.UseTextOptions = True
    Me.mg_numdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.mg_numdoc.Caption = "Numero"
    Me.mg_numdoc.Enabled = True
    Me.mg_numdoc.FieldName = "mg_numdoc"
    Me.mg_numdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mg_numdoc.Name = "mg_numdoc"
    Me.mg_numdoc.NTSRepositoryComboBox = Nothing
    Me.mg_numdoc.NTSRepositoryItemCheck = Nothing
    Me.mg_numdoc.NTSRepositoryItemMemo = Nothing
    Me.mg_numdoc.NTSRepositoryItemText = Nothing
    Me.mg_numdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mg_numdoc.OptionsFilter.AllowFilter = False
    Me.mg_numdoc.Visible = True
    Me.mg_numdoc.VisibleIndex = 7
    Me.mg_numdoc.Width = 70
    '
    'mg_riga
    '
    Me.mg_riga.AppearanceCell.Options.UseBackColor = True
    Me.mg_riga.AppearanceCell.Options.UseTextOptions = True
    Me.mg_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.mg_riga.Caption = "Riga"
    Me.mg_riga.Enabled = True
    Me.mg_riga.FieldName = "mg_riga"
    Me.mg_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mg_riga.Name = "mg_riga"
    Me.mg_riga.NTSRepositoryComboBox = Nothing
    Me.mg_riga.NTSRepositoryItemCheck = Nothing
    Me.mg_riga.NTSRepositoryItemMemo = Nothing
    Me.mg_riga.NTSRepositoryItemText = Nothing
    Me.mg_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mg_riga.OptionsFilter.AllowFilter = False
    Me.mg_riga.Width = 70
    '
    'mg_opnome
    '
    Me.mg_opnome.AppearanceCell.Options.UseBackColor = True
    Me.mg_opnome.AppearanceCell.Options.UseTextOptions = True
    Me.mg_opnome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.mg_opnome.Caption = "Operatore"
    Me.mg_opnome.Enabled = True
    Me.mg_opnome.FieldName = "mg_opnome"
    Me.mg_opnome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mg_opnome.Name = "mg_opnome"
    Me.mg_opnome.NTSRepositoryComboBox = Nothing
    Me.mg_opnome.NTSRepositoryItemCheck = Nothing
    Me.mg_opnome.NTSRepositoryItemMemo = Nothing
    Me.mg_opnome.NTSRepositoryItemText = Nothing
    Me.mg_opnome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mg_opnome.OptionsFilter.AllowFilter = False
    Me.mg_opnome.Visible = True
    Me.mg_opnome.VisibleIndex = 8
    '
    'mg_descr
    '
    Me.mg_descr.AppearanceCell.Options.UseBackColor = True
    Me.mg_descr.AppearanceCell.Options.UseTextOptions = True
    Me.mg_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.mg_descr.Caption = "Descrizione"
    Me.mg_descr.Enabled = True
    Me.mg_descr.FieldName = "mg_descr"
    Me.mg_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mg_descr.Name = "mg_descr"
    Me.mg_descr.NTSRepositoryComboBox = Nothing
    Me.mg_descr.NTSRepositoryItemCheck = Nothing
    Me.mg_descr.NTSRepositoryItemMemo = Nothing
    Me.mg_descr.NTSRepositoryItemText = Nothing
    Me.mg_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mg_descr.OptionsFilter.AllowFilter = False
    Me.mg_descr.Visible = True
    Me.mg_descr.VisibleIndex = 9
    '
    'pnTop
    '
    Me.pnTop.AllowDrop = True
    Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnTop.Appearance.Options.UseBackColor = True
    Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnTop.Controls.Add(Me.lbTotResiduo)
    Me.pnTop.Controls.Add(Me.lbTotUtilizzato)
    Me.pnTop.Controls.Add(Me.lbResiduo)
    Me.pnTop.Controls.Add(Me.lbTotValore)
    Me.pnTop.Controls.Add(Me.lbConsumo)
    Me.pnTop.Controls.Add(Me.lbValore)
    Me.pnTop.Controls.Add(Me.edBarcode)
    Me.pnTop.Controls.Add(Me.lbValida)
    Me.pnTop.Controls.Add(Me.lbArticolo)
    Me.pnTop.Controls.Add(Me.cmdAVideo)
    Me.pnTop.Controls.Add(Me.cmdStampa)
    Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnTop.Location = New System.Drawing.Point(0, 0)
    Me.pnTop.Name = "pnTop"
    Me.pnTop.NTSActiveTrasparency = True
    Me.pnTop.Size = New System.Drawing.Size(773, 55)
    Me.pnTop.TabIndex = 6
    Me.pnTop.Text = "NtsPanel1"
    '
    'lbTotResiduo
    '
    Me.lbTotResiduo.BackColor = System.Drawing.Color.Transparent
    Me.lbTotResiduo.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbTotResiduo.ForeColor = System.Drawing.Color.DarkGreen
    Me.lbTotResiduo.Location = New System.Drawing.Point(519, 25)
    Me.lbTotResiduo.Name = "lbTotResiduo"
    Me.lbTotResiduo.NTSDbField = ""
    Me.lbTotResiduo.Size = New System.Drawing.Size(84, 21)
    Me.lbTotResiduo.TabIndex = 3
    Me.lbTotResiduo.Text = "15.55"
    Me.lbTotResiduo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.lbTotResiduo.Tooltip = ""
    Me.lbTotResiduo.UseMnemonic = False
    Me.lbTotResiduo.Visible = False
    '
    'lbTotUtilizzato
    '
    Me.lbTotUtilizzato.BackColor = System.Drawing.Color.Transparent
    Me.lbTotUtilizzato.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbTotUtilizzato.ForeColor = System.Drawing.Color.Crimson
    Me.lbTotUtilizzato.Location = New System.Drawing.Point(453, 25)
    Me.lbTotUtilizzato.Name = "lbTotUtilizzato"
    Me.lbTotUtilizzato.NTSDbField = ""
    Me.lbTotUtilizzato.Size = New System.Drawing.Size(60, 21)
    Me.lbTotUtilizzato.TabIndex = 3
    Me.lbTotUtilizzato.Text = "24.45"
    Me.lbTotUtilizzato.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.lbTotUtilizzato.Tooltip = ""
    Me.lbTotUtilizzato.UseMnemonic = False
    Me.lbTotUtilizzato.Visible = False
    '
    'lbResiduo
    '
    Me.lbResiduo.BackColor = System.Drawing.Color.Transparent
    Me.lbResiduo.Location = New System.Drawing.Point(519, 12)
    Me.lbResiduo.Name = "lbResiduo"
    Me.lbResiduo.NTSDbField = ""
    Me.lbResiduo.Size = New System.Drawing.Size(84, 13)
    Me.lbResiduo.TabIndex = 3
    Me.lbResiduo.Text = "Residuo"
    Me.lbResiduo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.lbResiduo.Tooltip = ""
    Me.lbResiduo.UseMnemonic = False
    Me.lbResiduo.Visible = False
    '
    'lbTotValore
    '
    Me.lbTotValore.BackColor = System.Drawing.Color.Transparent
    Me.lbTotValore.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbTotValore.ForeColor = System.Drawing.Color.DarkGreen
    Me.lbTotValore.Location = New System.Drawing.Point(387, 25)
    Me.lbTotValore.Name = "lbTotValore"
    Me.lbTotValore.NTSDbField = ""
    Me.lbTotValore.Size = New System.Drawing.Size(60, 21)
    Me.lbTotValore.TabIndex = 3
    Me.lbTotValore.Text = "40.00"
    Me.lbTotValore.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.lbTotValore.Tooltip = ""
    Me.lbTotValore.UseMnemonic = False
    Me.lbTotValore.Visible = False
    '
    'lbConsumo
    '
    Me.lbConsumo.BackColor = System.Drawing.Color.Transparent
    Me.lbConsumo.Location = New System.Drawing.Point(453, 12)
    Me.lbConsumo.Name = "lbConsumo"
    Me.lbConsumo.NTSDbField = ""
    Me.lbConsumo.Size = New System.Drawing.Size(60, 13)
    Me.lbConsumo.TabIndex = 3
    Me.lbConsumo.Text = "Utilizzato"
    Me.lbConsumo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.lbConsumo.Tooltip = ""
    Me.lbConsumo.UseMnemonic = False
    Me.lbConsumo.Visible = False
    '
    'lbValore
    '
    Me.lbValore.BackColor = System.Drawing.Color.Transparent
    Me.lbValore.Location = New System.Drawing.Point(387, 12)
    Me.lbValore.Name = "lbValore"
    Me.lbValore.NTSDbField = ""
    Me.lbValore.Size = New System.Drawing.Size(60, 13)
    Me.lbValore.TabIndex = 3
    Me.lbValore.Text = "Valore"
    Me.lbValore.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.lbValore.Tooltip = ""
    Me.lbValore.UseMnemonic = False
    Me.lbValore.Visible = False
    '
    'edBarcode
    '
    Me.edBarcode.Cursor = System.Windows.Forms.Cursors.Hand
    Me.edBarcode.Location = New System.Drawing.Point(3, 7)
    Me.edBarcode.Name = "edBarcode"
    Me.edBarcode.NTSDbField = ""
    Me.edBarcode.NTSForzaVisZoom = False
    Me.edBarcode.NTSOldValue = ""
    Me.edBarcode.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
    Me.edBarcode.Properties.AppearanceDisabled.Options.UseForeColor = True
    Me.edBarcode.Properties.AutoHeight = False
    Me.edBarcode.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
    Me.edBarcode.Properties.MaxLength = 65536
    Me.edBarcode.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.edBarcode.Size = New System.Drawing.Size(123, 24)
    Me.edBarcode.TabIndex = 2
    '
    'lbValida
    '
    Me.lbValida.AutoSize = True
    Me.lbValida.BackColor = System.Drawing.Color.Transparent
    Me.lbValida.Location = New System.Drawing.Point(132, 33)
    Me.lbValida.Name = "lbValida"
    Me.lbValida.NTSDbField = ""
    Me.lbValida.Size = New System.Drawing.Size(179, 13)
    Me.lbValida.TabIndex = 1
    Me.lbValida.Text = "Valida da 11/12/2012 al 19/06/2013"
    Me.lbValida.Tooltip = ""
    Me.lbValida.UseMnemonic = False
    Me.lbValida.Visible = False
    '
    'lbArticolo
    '
    Me.lbArticolo.AutoSize = True
    Me.lbArticolo.BackColor = System.Drawing.Color.Transparent
    Me.lbArticolo.Location = New System.Drawing.Point(132, 12)
    Me.lbArticolo.Name = "lbArticolo"
    Me.lbArticolo.NTSDbField = ""
    Me.lbArticolo.Size = New System.Drawing.Size(159, 13)
    Me.lbArticolo.TabIndex = 1
    Me.lbArticolo.Text = "Gift Card 25€ - 1234567890123"
    Me.lbArticolo.Tooltip = ""
    Me.lbArticolo.UseMnemonic = False
    Me.lbArticolo.Visible = False
    '
    'cmdAVideo
    '
    Me.cmdAVideo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdAVideo.Appearance.Options.UseTextOptions = True
    Me.cmdAVideo.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
    Me.cmdAVideo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
    Me.cmdAVideo.Image = CType(resources.GetObject("cmdAVideo.Image"), System.Drawing.Image)
    Me.cmdAVideo.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
    Me.cmdAVideo.ImagePath = ""
    Me.cmdAVideo.ImageText = "A Video"
    Me.cmdAVideo.Location = New System.Drawing.Point(648, 3)
    Me.cmdAVideo.Name = "cmdAVideo"
    Me.cmdAVideo.NTSContextMenu = Nothing
    Me.cmdAVideo.Size = New System.Drawing.Size(60, 50)
    Me.cmdAVideo.TabIndex = 0
    Me.cmdAVideo.Text = "Stampa a video"
    Me.cmdAVideo.Visible = False
    '
    'cmdStampa
    '
    Me.cmdStampa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdStampa.Appearance.Options.UseTextOptions = True
    Me.cmdStampa.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
    Me.cmdStampa.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
    Me.cmdStampa.Image = CType(resources.GetObject("cmdStampa.Image"), System.Drawing.Image)
    Me.cmdStampa.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
    Me.cmdStampa.ImagePath = ""
    Me.cmdStampa.ImageText = "Stampa"
    Me.cmdStampa.Location = New System.Drawing.Point(710, 3)
    Me.cmdStampa.Name = "cmdStampa"
    Me.cmdStampa.NTSContextMenu = Nothing
    Me.cmdStampa.Size = New System.Drawing.Size(60, 50)
    Me.cmdStampa.TabIndex = 0
    Me.cmdStampa.Text = "Stampa"
    Me.cmdStampa.Visible = False
    '
    'cmdEsci
    '
    Me.cmdEsci.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdEsci.Appearance.Options.UseTextOptions = True
    Me.cmdEsci.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
    Me.cmdEsci.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
    Me.cmdEsci.Image = CType(resources.GetObject("cmdEsci.Image"), System.Drawing.Image)
    Me.cmdEsci.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
    Me.cmdEsci.ImagePath = ""
    Me.cmdEsci.ImageText = "Esci"
    Me.cmdEsci.Location = New System.Drawing.Point(710, 3)
    Me.cmdEsci.Name = "cmdEsci"
    Me.cmdEsci.NTSContextMenu = Nothing
    Me.cmdEsci.Size = New System.Drawing.Size(60, 50)
    Me.cmdEsci.TabIndex = 0
    Me.cmdEsci.Text = "Esci"
    '
    'pnBottom
    '
    Me.pnBottom.AllowDrop = True
    Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnBottom.Appearance.Options.UseBackColor = True
    Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnBottom.Controls.Add(Me.cmdRimborso)
    Me.pnBottom.Controls.Add(Me.cmdBlocco)
    Me.pnBottom.Controls.Add(Me.cmdEsci)
    Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnBottom.Location = New System.Drawing.Point(0, 387)
    Me.pnBottom.Name = "pnBottom"
    Me.pnBottom.NTSActiveTrasparency = True
    Me.pnBottom.Size = New System.Drawing.Size(773, 55)
    Me.pnBottom.TabIndex = 7
    Me.pnBottom.Text = "NtsPanel1"
    '
    'cmdRimborso
    '
    Me.cmdRimborso.Appearance.Options.UseTextOptions = True
    Me.cmdRimborso.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
    Me.cmdRimborso.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
    Me.cmdRimborso.Image = CType(resources.GetObject("cmdRimborso.Image"), System.Drawing.Image)
    Me.cmdRimborso.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
    Me.cmdRimborso.ImagePath = ""
    Me.cmdRimborso.ImageText = "Rimborso"
    Me.cmdRimborso.Location = New System.Drawing.Point(66, 3)
    Me.cmdRimborso.Name = "cmdRimborso"
    Me.cmdRimborso.NTSContextMenu = Nothing
    Me.cmdRimborso.Size = New System.Drawing.Size(60, 50)
    Me.cmdRimborso.TabIndex = 0
    Me.cmdRimborso.Text = "Rimborso"
    Me.cmdRimborso.Visible = False
    '
    'cmdBlocco
    '
    Me.cmdBlocco.Appearance.Options.UseTextOptions = True
    Me.cmdBlocco.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
    Me.cmdBlocco.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
    Me.cmdBlocco.Image = CType(resources.GetObject("cmdBlocco.Image"), System.Drawing.Image)
    Me.cmdBlocco.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
    Me.cmdBlocco.ImagePath = ""
    Me.cmdBlocco.ImageText = "Blocca"
    Me.cmdBlocco.Location = New System.Drawing.Point(3, 3)
    Me.cmdBlocco.Name = "cmdBlocco"
    Me.cmdBlocco.NTSContextMenu = Nothing
    Me.cmdBlocco.Size = New System.Drawing.Size(60, 50)
    Me.cmdBlocco.TabIndex = 0
    Me.cmdBlocco.Text = "Blocca"
    '
    'FRMREMOVG
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.ClientSize = New System.Drawing.Size(773, 442)
    Me.Controls.Add(Me.grMovg)
    Me.Controls.Add(Me.pnBottom)
    Me.Controls.Add(Me.pnTop)
    Me.Controls.Add(Me.barDockControlLeft)
    Me.Controls.Add(Me.barDockControlRight)
    Me.Controls.Add(Me.barDockControlBottom)
    Me.Controls.Add(Me.barDockControlTop)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Name = "FRMREMOVG"
    Me.NTSLastControlFocussed = Me.grMovg
    Me.Text = "MOVIMENTI TESSERE"
    CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grMovg, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grvMovg, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnTop.ResumeLayout(False)
    Me.pnTop.PerformLayout()
    CType(Me.edBarcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnBottom.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
  Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  Public WithEvents grMovg As SytaVan.NTSGrid
  Public WithEvents grvMovg As SytaVan.NTSGridView
  Public WithEvents mg_valore As SytaVan.NTSGridColumn
  Public WithEvents mg_dtmov As SytaVan.NTSGridColumn
  Public WithEvents mg_tipork As SytaVan.NTSGridColumn
  Public WithEvents mg_anno As SytaVan.NTSGridColumn
  Public WithEvents mg_serie As SytaVan.NTSGridColumn
  Public WithEvents mg_numdoc As SytaVan.NTSGridColumn
  Public WithEvents mg_riga As SytaVan.NTSGridColumn
  Public WithEvents mg_fltipo As SytaVan.NTSGridColumn
  Public WithEvents mg_valoreivato As NTSGridColumn
End Class
