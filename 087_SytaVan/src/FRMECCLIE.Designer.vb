Partial Class FRMECCLIE
    Inherits SytaVan.FRM__CHIL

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
    Public Overridable Sub InitializeComponent()
        Me.grClie = New SytaVan.NTSGrid
        Me.grvClie = New SytaVan.NTSGridView
        Me.codditt = New SytaVan.NTSGridColumn
        Me.an_contox = New SytaVan.NTSGridColumn
        Me.an_dtins = New SytaVan.NTSGridColumn
        Me.an_descr1 = New SytaVan.NTSGridColumn
        Me.an_descr2 = New SytaVan.NTSGridColumn
        Me.an_cognome = New SytaVan.NTSGridColumn
        Me.an_nome = New SytaVan.NTSGridColumn
        Me.an_persfg = New SytaVan.NTSGridColumn
        Me.an_codfis = New SytaVan.NTSGridColumn
        Me.an_pariva = New SytaVan.NTSGridColumn
        Me.an_sesso = New SytaVan.NTSGridColumn
        Me.an_datnasc = New SytaVan.NTSGridColumn
        Me.an_citnasc = New SytaVan.NTSGridColumn
        Me.an_pronasc = New SytaVan.NTSGridColumn
        Me.an_stanasc = New SytaVan.NTSGridColumn
        Me.an_indir = New SytaVan.NTSGridColumn
        Me.an_cap = New SytaVan.NTSGridColumn
        Me.an_citta = New SytaVan.NTSGridColumn
        Me.an_prov = New SytaVan.NTSGridColumn
        Me.an_stato = New SytaVan.NTSGridColumn
        Me.an_telef = New SytaVan.NTSGridColumn
        Me.an_faxtlx = New SytaVan.NTSGridColumn
        Me.an_email = New SytaVan.NTSGridColumn
        Me.an_codese = New SytaVan.NTSGridColumn
        Me.an_codpag = New SytaVan.NTSGridColumn
        Me.an_zona = New SytaVan.NTSGridColumn
        Me.an_categ = New SytaVan.NTSGridColumn
        Me.an_codcana = New SytaVan.NTSGridColumn
        Me.an_codling = New SytaVan.NTSGridColumn
        Me.an_listino = New SytaVan.NTSGridColumn
        Me.an_clascon = New SytaVan.NTSGridColumn
        Me.an_note2 = New SytaVan.NTSGridColumn
        Me.an_porto = New SytaVan.NTSGridColumn
        Me.an_vett = New SytaVan.NTSGridColumn
        Me.an_impbus = New SytaVan.NTSGridColumn
        Me.an_dtimp = New SytaVan.NTSGridColumn
        Me.an_conto = New SytaVan.NTSGridColumn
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
        CType(Me.grClie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvClie, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'grClie
        '
        Me.grClie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grClie.EmbeddedNavigator.Name = ""
        Me.grClie.Location = New System.Drawing.Point(0, 0)
        Me.grClie.MainView = Me.grvClie
        Me.grClie.Name = "grClie"
        Me.grClie.Size = New System.Drawing.Size(971, 359)
        Me.grClie.TabIndex = 5
        Me.grClie.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvClie})
        '
        'grvClie
        '
        Me.grvClie.ActiveFilterEnabled = False
        Me.grvClie.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codditt, Me.an_contox, Me.an_dtins, Me.an_descr1, Me.an_descr2, Me.an_cognome, Me.an_nome, Me.an_persfg, Me.an_codfis, Me.an_pariva, Me.an_sesso, Me.an_datnasc, Me.an_citnasc, Me.an_pronasc, Me.an_stanasc, Me.an_indir, Me.an_cap, Me.an_citta, Me.an_prov, Me.an_stato, Me.an_telef, Me.an_faxtlx, Me.an_email, Me.an_codese, Me.an_codpag, Me.an_zona, Me.an_categ, Me.an_codcana, Me.an_codling, Me.an_listino, Me.an_clascon, Me.an_note2, Me.an_porto, Me.an_vett, Me.an_impbus, Me.an_dtimp, Me.an_conto})
        Me.grvClie.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvClie.Enabled = True
        Me.grvClie.GridControl = Me.grClie
        Me.grvClie.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvClie.MinRowHeight = 14
        Me.grvClie.Name = "grvClie"
        Me.grvClie.NTSAllowDelete = True
        Me.grvClie.NTSAllowInsert = True
        Me.grvClie.NTSAllowUpdate = True
        Me.grvClie.NTSMenuContext = Nothing
        Me.grvClie.OptionsCustomization.AllowRowSizing = True
        Me.grvClie.OptionsFilter.AllowFilterEditor = False
        Me.grvClie.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvClie.OptionsNavigation.UseTabKey = False
        Me.grvClie.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvClie.OptionsView.ColumnAutoWidth = False
        Me.grvClie.OptionsView.EnableAppearanceEvenRow = True
        Me.grvClie.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvClie.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvClie.OptionsView.ShowGroupPanel = False
        Me.grvClie.RowHeight = 16
        '
        'codditt
        '
        Me.codditt.AppearanceCell.Options.UseBackColor = True
        Me.codditt.AppearanceCell.Options.UseTextOptions = True
        Me.codditt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        'an_contox
        '
        Me.an_contox.AppearanceCell.Options.UseBackColor = True
        Me.an_contox.AppearanceCell.Options.UseTextOptions = True
        Me.an_contox.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_contox.Caption = "Cod. cliente App.est."
        Me.an_contox.Enabled = False
        Me.an_contox.FieldName = "an_contox"
        Me.an_contox.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_contox.Name = "an_contox"
        Me.an_contox.NTSRepositoryComboBox = Nothing
        Me.an_contox.NTSRepositoryItemCheck = Nothing
        Me.an_contox.NTSRepositoryItemMemo = Nothing
        Me.an_contox.NTSRepositoryItemText = Nothing
        Me.an_contox.OptionsColumn.AllowEdit = False
        Me.an_contox.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_contox.OptionsColumn.ReadOnly = True
        Me.an_contox.OptionsFilter.AllowFilter = False
        Me.an_contox.Visible = True
        Me.an_contox.VisibleIndex = 1
        Me.an_contox.Width = 49
        '
        'an_dtins
        '
        Me.an_dtins.AppearanceCell.Options.UseBackColor = True
        Me.an_dtins.AppearanceCell.Options.UseTextOptions = True
        Me.an_dtins.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_dtins.Caption = "Data inserimento"
        Me.an_dtins.Enabled = False
        Me.an_dtins.FieldName = "an_dtins"
        Me.an_dtins.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_dtins.Name = "an_dtins"
        Me.an_dtins.NTSRepositoryComboBox = Nothing
        Me.an_dtins.NTSRepositoryItemCheck = Nothing
        Me.an_dtins.NTSRepositoryItemMemo = Nothing
        Me.an_dtins.NTSRepositoryItemText = Nothing
        Me.an_dtins.OptionsColumn.AllowEdit = False
        Me.an_dtins.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_dtins.OptionsColumn.ReadOnly = True
        Me.an_dtins.OptionsFilter.AllowFilter = False
        Me.an_dtins.Visible = True
        Me.an_dtins.VisibleIndex = 2
        '
        'an_descr1
        '
        Me.an_descr1.AppearanceCell.Options.UseBackColor = True
        Me.an_descr1.AppearanceCell.Options.UseTextOptions = True
        Me.an_descr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_descr1.Caption = "Descr.1"
        Me.an_descr1.Enabled = False
        Me.an_descr1.FieldName = "an_descr1"
        Me.an_descr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_descr1.Name = "an_descr1"
        Me.an_descr1.NTSRepositoryComboBox = Nothing
        Me.an_descr1.NTSRepositoryItemCheck = Nothing
        Me.an_descr1.NTSRepositoryItemMemo = Nothing
        Me.an_descr1.NTSRepositoryItemText = Nothing
        Me.an_descr1.OptionsColumn.AllowEdit = False
        Me.an_descr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_descr1.OptionsColumn.ReadOnly = True
        Me.an_descr1.OptionsFilter.AllowFilter = False
        Me.an_descr1.Visible = True
        Me.an_descr1.VisibleIndex = 3
        Me.an_descr1.Width = 130
        '
        'an_descr2
        '
        Me.an_descr2.AppearanceCell.Options.UseBackColor = True
        Me.an_descr2.AppearanceCell.Options.UseTextOptions = True
        Me.an_descr2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_descr2.Caption = "Descr.2"
        Me.an_descr2.Enabled = False
        Me.an_descr2.FieldName = "an_descr2"
        Me.an_descr2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_descr2.Name = "an_descr2"
        Me.an_descr2.NTSRepositoryComboBox = Nothing
        Me.an_descr2.NTSRepositoryItemCheck = Nothing
        Me.an_descr2.NTSRepositoryItemMemo = Nothing
        Me.an_descr2.NTSRepositoryItemText = Nothing
        Me.an_descr2.OptionsColumn.AllowEdit = False
        Me.an_descr2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_descr2.OptionsColumn.ReadOnly = True
        Me.an_descr2.OptionsFilter.AllowFilter = False
        Me.an_descr2.Visible = True
        Me.an_descr2.VisibleIndex = 4
        Me.an_descr2.Width = 105
        '
        'an_cognome
        '
        Me.an_cognome.AppearanceCell.Options.UseBackColor = True
        Me.an_cognome.AppearanceCell.Options.UseTextOptions = True
        Me.an_cognome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_cognome.Caption = "Cognome"
        Me.an_cognome.Enabled = False
        Me.an_cognome.FieldName = "an_cognome"
        Me.an_cognome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_cognome.Name = "an_cognome"
        Me.an_cognome.NTSRepositoryComboBox = Nothing
        Me.an_cognome.NTSRepositoryItemCheck = Nothing
        Me.an_cognome.NTSRepositoryItemMemo = Nothing
        Me.an_cognome.NTSRepositoryItemText = Nothing
        Me.an_cognome.OptionsColumn.AllowEdit = False
        Me.an_cognome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_cognome.OptionsColumn.ReadOnly = True
        Me.an_cognome.OptionsFilter.AllowFilter = False
        Me.an_cognome.Visible = True
        Me.an_cognome.VisibleIndex = 5
        Me.an_cognome.Width = 124
        '
        'an_nome
        '
        Me.an_nome.AppearanceCell.Options.UseBackColor = True
        Me.an_nome.AppearanceCell.Options.UseTextOptions = True
        Me.an_nome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_nome.Caption = "Nome"
        Me.an_nome.Enabled = False
        Me.an_nome.FieldName = "an_nome"
        Me.an_nome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_nome.Name = "an_nome"
        Me.an_nome.NTSRepositoryComboBox = Nothing
        Me.an_nome.NTSRepositoryItemCheck = Nothing
        Me.an_nome.NTSRepositoryItemMemo = Nothing
        Me.an_nome.NTSRepositoryItemText = Nothing
        Me.an_nome.OptionsColumn.AllowEdit = False
        Me.an_nome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_nome.OptionsColumn.ReadOnly = True
        Me.an_nome.OptionsFilter.AllowFilter = False
        Me.an_nome.Visible = True
        Me.an_nome.VisibleIndex = 6
        '
        'an_persfg
        '
        Me.an_persfg.AppearanceCell.Options.UseBackColor = True
        Me.an_persfg.AppearanceCell.Options.UseTextOptions = True
        Me.an_persfg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_persfg.Caption = "Persona F/G"
        Me.an_persfg.Enabled = False
        Me.an_persfg.FieldName = "an_persfg"
        Me.an_persfg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_persfg.Name = "an_persfg"
        Me.an_persfg.NTSRepositoryComboBox = Nothing
        Me.an_persfg.NTSRepositoryItemCheck = Nothing
        Me.an_persfg.NTSRepositoryItemMemo = Nothing
        Me.an_persfg.NTSRepositoryItemText = Nothing
        Me.an_persfg.OptionsColumn.AllowEdit = False
        Me.an_persfg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_persfg.OptionsColumn.ReadOnly = True
        Me.an_persfg.OptionsFilter.AllowFilter = False
        Me.an_persfg.Width = 67
        '
        'an_codfis
        '
        Me.an_codfis.AppearanceCell.Options.UseBackColor = True
        Me.an_codfis.AppearanceCell.Options.UseTextOptions = True
        Me.an_codfis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_codfis.Caption = "Cod.fiscale"
        Me.an_codfis.Enabled = False
        Me.an_codfis.FieldName = "an_codfis"
        Me.an_codfis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_codfis.Name = "an_codfis"
        Me.an_codfis.NTSRepositoryComboBox = Nothing
        Me.an_codfis.NTSRepositoryItemCheck = Nothing
        Me.an_codfis.NTSRepositoryItemMemo = Nothing
        Me.an_codfis.NTSRepositoryItemText = Nothing
        Me.an_codfis.OptionsColumn.AllowEdit = False
        Me.an_codfis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_codfis.OptionsColumn.ReadOnly = True
        Me.an_codfis.OptionsFilter.AllowFilter = False
        Me.an_codfis.Visible = True
        Me.an_codfis.VisibleIndex = 7
        '
        'an_pariva
        '
        Me.an_pariva.AppearanceCell.Options.UseBackColor = True
        Me.an_pariva.AppearanceCell.Options.UseTextOptions = True
        Me.an_pariva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_pariva.Caption = "Partita IVA"
        Me.an_pariva.Enabled = False
        Me.an_pariva.FieldName = "an_pariva"
        Me.an_pariva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_pariva.Name = "an_pariva"
        Me.an_pariva.NTSRepositoryComboBox = Nothing
        Me.an_pariva.NTSRepositoryItemCheck = Nothing
        Me.an_pariva.NTSRepositoryItemMemo = Nothing
        Me.an_pariva.NTSRepositoryItemText = Nothing
        Me.an_pariva.OptionsColumn.AllowEdit = False
        Me.an_pariva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_pariva.OptionsColumn.ReadOnly = True
        Me.an_pariva.OptionsFilter.AllowFilter = False
        Me.an_pariva.Visible = True
        Me.an_pariva.VisibleIndex = 8
        Me.an_pariva.Width = 108
        '
        'an_sesso
        '
        Me.an_sesso.AppearanceCell.Options.UseBackColor = True
        Me.an_sesso.AppearanceCell.Options.UseTextOptions = True
        Me.an_sesso.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_sesso.Caption = "Sesso"
        Me.an_sesso.Enabled = False
        Me.an_sesso.FieldName = "an_sesso"
        Me.an_sesso.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_sesso.Name = "an_sesso"
        Me.an_sesso.NTSRepositoryComboBox = Nothing
        Me.an_sesso.NTSRepositoryItemCheck = Nothing
        Me.an_sesso.NTSRepositoryItemMemo = Nothing
        Me.an_sesso.NTSRepositoryItemText = Nothing
        Me.an_sesso.OptionsColumn.AllowEdit = False
        Me.an_sesso.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_sesso.OptionsColumn.ReadOnly = True
        Me.an_sesso.OptionsFilter.AllowFilter = False
        Me.an_sesso.Visible = True
        Me.an_sesso.VisibleIndex = 9
        Me.an_sesso.Width = 73
        '
        'an_datnasc
        '
        Me.an_datnasc.AppearanceCell.Options.UseBackColor = True
        Me.an_datnasc.AppearanceCell.Options.UseTextOptions = True
        Me.an_datnasc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_datnasc.Caption = "Data nascita"
        Me.an_datnasc.Enabled = False
        Me.an_datnasc.FieldName = "an_datnasc"
        Me.an_datnasc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_datnasc.Name = "an_datnasc"
        Me.an_datnasc.NTSRepositoryComboBox = Nothing
        Me.an_datnasc.NTSRepositoryItemCheck = Nothing
        Me.an_datnasc.NTSRepositoryItemMemo = Nothing
        Me.an_datnasc.NTSRepositoryItemText = Nothing
        Me.an_datnasc.OptionsColumn.AllowEdit = False
        Me.an_datnasc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_datnasc.OptionsColumn.ReadOnly = True
        Me.an_datnasc.OptionsFilter.AllowFilter = False
        Me.an_datnasc.Visible = True
        Me.an_datnasc.VisibleIndex = 10
        '
        'an_citnasc
        '
        Me.an_citnasc.AppearanceCell.Options.UseBackColor = True
        Me.an_citnasc.AppearanceCell.Options.UseTextOptions = True
        Me.an_citnasc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_citnasc.Caption = "Citta nascita"
        Me.an_citnasc.Enabled = False
        Me.an_citnasc.FieldName = "an_citnasc"
        Me.an_citnasc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_citnasc.Name = "an_citnasc"
        Me.an_citnasc.NTSRepositoryComboBox = Nothing
        Me.an_citnasc.NTSRepositoryItemCheck = Nothing
        Me.an_citnasc.NTSRepositoryItemMemo = Nothing
        Me.an_citnasc.NTSRepositoryItemText = Nothing
        Me.an_citnasc.OptionsColumn.AllowEdit = False
        Me.an_citnasc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_citnasc.OptionsColumn.ReadOnly = True
        Me.an_citnasc.OptionsFilter.AllowFilter = False
        Me.an_citnasc.Visible = True
        Me.an_citnasc.VisibleIndex = 11
        '
        'an_pronasc
        '
        Me.an_pronasc.AppearanceCell.Options.UseBackColor = True
        Me.an_pronasc.AppearanceCell.Options.UseTextOptions = True
        Me.an_pronasc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_pronasc.Caption = "Provincia nascita"
        Me.an_pronasc.Enabled = False
        Me.an_pronasc.FieldName = "an_pronasc"
        Me.an_pronasc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_pronasc.Name = "an_pronasc"
        Me.an_pronasc.NTSRepositoryComboBox = Nothing
        Me.an_pronasc.NTSRepositoryItemCheck = Nothing
        Me.an_pronasc.NTSRepositoryItemMemo = Nothing
        Me.an_pronasc.NTSRepositoryItemText = Nothing
        Me.an_pronasc.OptionsColumn.AllowEdit = False
        Me.an_pronasc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_pronasc.OptionsColumn.ReadOnly = True
        Me.an_pronasc.OptionsFilter.AllowFilter = False
        Me.an_pronasc.Visible = True
        Me.an_pronasc.VisibleIndex = 12
        '
        'an_stanasc
        '
        Me.an_stanasc.AppearanceCell.Options.UseBackColor = True
        Me.an_stanasc.AppearanceCell.Options.UseTextOptions = True
        Me.an_stanasc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_stanasc.Caption = "Stato nascita"
        Me.an_stanasc.Enabled = False
        Me.an_stanasc.FieldName = "an_stanasc"
        Me.an_stanasc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_stanasc.Name = "an_stanasc"
        Me.an_stanasc.NTSRepositoryComboBox = Nothing
        Me.an_stanasc.NTSRepositoryItemCheck = Nothing
        Me.an_stanasc.NTSRepositoryItemMemo = Nothing
        Me.an_stanasc.NTSRepositoryItemText = Nothing
        Me.an_stanasc.OptionsColumn.AllowEdit = False
        Me.an_stanasc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_stanasc.OptionsColumn.ReadOnly = True
        Me.an_stanasc.OptionsFilter.AllowFilter = False
        Me.an_stanasc.Visible = True
        Me.an_stanasc.VisibleIndex = 13
        '
        'an_indir
        '
        Me.an_indir.AppearanceCell.Options.UseBackColor = True
        Me.an_indir.AppearanceCell.Options.UseTextOptions = True
        Me.an_indir.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_indir.Caption = "Indirizzo"
        Me.an_indir.Enabled = False
        Me.an_indir.FieldName = "an_indir"
        Me.an_indir.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_indir.Name = "an_indir"
        Me.an_indir.NTSRepositoryComboBox = Nothing
        Me.an_indir.NTSRepositoryItemCheck = Nothing
        Me.an_indir.NTSRepositoryItemMemo = Nothing
        Me.an_indir.NTSRepositoryItemText = Nothing
        Me.an_indir.OptionsColumn.AllowEdit = False
        Me.an_indir.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_indir.OptionsColumn.ReadOnly = True
        Me.an_indir.OptionsFilter.AllowFilter = False
        Me.an_indir.Visible = True
        Me.an_indir.VisibleIndex = 14
        '
        'an_cap
        '
        Me.an_cap.AppearanceCell.Options.UseBackColor = True
        Me.an_cap.AppearanceCell.Options.UseTextOptions = True
        Me.an_cap.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_cap.Caption = "CAP"
        Me.an_cap.Enabled = False
        Me.an_cap.FieldName = "an_cap"
        Me.an_cap.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_cap.Name = "an_cap"
        Me.an_cap.NTSRepositoryComboBox = Nothing
        Me.an_cap.NTSRepositoryItemCheck = Nothing
        Me.an_cap.NTSRepositoryItemMemo = Nothing
        Me.an_cap.NTSRepositoryItemText = Nothing
        Me.an_cap.OptionsColumn.AllowEdit = False
        Me.an_cap.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_cap.OptionsColumn.ReadOnly = True
        Me.an_cap.OptionsFilter.AllowFilter = False
        Me.an_cap.Visible = True
        Me.an_cap.VisibleIndex = 15
        '
        'an_citta
        '
        Me.an_citta.AppearanceCell.Options.UseBackColor = True
        Me.an_citta.AppearanceCell.Options.UseTextOptions = True
        Me.an_citta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_citta.Caption = "Città"
        Me.an_citta.Enabled = False
        Me.an_citta.FieldName = "an_citta"
        Me.an_citta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_citta.Name = "an_citta"
        Me.an_citta.NTSRepositoryComboBox = Nothing
        Me.an_citta.NTSRepositoryItemCheck = Nothing
        Me.an_citta.NTSRepositoryItemMemo = Nothing
        Me.an_citta.NTSRepositoryItemText = Nothing
        Me.an_citta.OptionsColumn.AllowEdit = False
        Me.an_citta.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_citta.OptionsColumn.ReadOnly = True
        Me.an_citta.OptionsFilter.AllowFilter = False
        Me.an_citta.Visible = True
        Me.an_citta.VisibleIndex = 16
        '
        'an_prov
        '
        Me.an_prov.AppearanceCell.Options.UseBackColor = True
        Me.an_prov.AppearanceCell.Options.UseTextOptions = True
        Me.an_prov.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_prov.Caption = "Provincia"
        Me.an_prov.Enabled = False
        Me.an_prov.FieldName = "an_prov"
        Me.an_prov.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_prov.Name = "an_prov"
        Me.an_prov.NTSRepositoryComboBox = Nothing
        Me.an_prov.NTSRepositoryItemCheck = Nothing
        Me.an_prov.NTSRepositoryItemMemo = Nothing
        Me.an_prov.NTSRepositoryItemText = Nothing
        Me.an_prov.OptionsColumn.AllowEdit = False
        Me.an_prov.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_prov.OptionsColumn.ReadOnly = True
        Me.an_prov.OptionsFilter.AllowFilter = False
        Me.an_prov.Visible = True
        Me.an_prov.VisibleIndex = 17
        '
        'an_stato
        '
        Me.an_stato.AppearanceCell.Options.UseBackColor = True
        Me.an_stato.AppearanceCell.Options.UseTextOptions = True
        Me.an_stato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_stato.Caption = "Stato"
        Me.an_stato.Enabled = False
        Me.an_stato.FieldName = "an_stato"
        Me.an_stato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_stato.Name = "an_stato"
        Me.an_stato.NTSRepositoryComboBox = Nothing
        Me.an_stato.NTSRepositoryItemCheck = Nothing
        Me.an_stato.NTSRepositoryItemMemo = Nothing
        Me.an_stato.NTSRepositoryItemText = Nothing
        Me.an_stato.OptionsColumn.AllowEdit = False
        Me.an_stato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_stato.OptionsColumn.ReadOnly = True
        Me.an_stato.OptionsFilter.AllowFilter = False
        Me.an_stato.Visible = True
        Me.an_stato.VisibleIndex = 18
        '
        'an_telef
        '
        Me.an_telef.AppearanceCell.Options.UseBackColor = True
        Me.an_telef.AppearanceCell.Options.UseTextOptions = True
        Me.an_telef.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_telef.Caption = "Telefono"
        Me.an_telef.Enabled = False
        Me.an_telef.FieldName = "an_telef"
        Me.an_telef.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_telef.Name = "an_telef"
        Me.an_telef.NTSRepositoryComboBox = Nothing
        Me.an_telef.NTSRepositoryItemCheck = Nothing
        Me.an_telef.NTSRepositoryItemMemo = Nothing
        Me.an_telef.NTSRepositoryItemText = Nothing
        Me.an_telef.OptionsColumn.AllowEdit = False
        Me.an_telef.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_telef.OptionsColumn.ReadOnly = True
        Me.an_telef.OptionsFilter.AllowFilter = False
        Me.an_telef.Visible = True
        Me.an_telef.VisibleIndex = 19
        '
        'an_faxtlx
        '
        Me.an_faxtlx.AppearanceCell.Options.UseBackColor = True
        Me.an_faxtlx.AppearanceCell.Options.UseTextOptions = True
        Me.an_faxtlx.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_faxtlx.Caption = "Fax"
        Me.an_faxtlx.Enabled = False
        Me.an_faxtlx.FieldName = "an_faxtlx"
        Me.an_faxtlx.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_faxtlx.Name = "an_faxtlx"
        Me.an_faxtlx.NTSRepositoryComboBox = Nothing
        Me.an_faxtlx.NTSRepositoryItemCheck = Nothing
        Me.an_faxtlx.NTSRepositoryItemMemo = Nothing
        Me.an_faxtlx.NTSRepositoryItemText = Nothing
        Me.an_faxtlx.OptionsColumn.AllowEdit = False
        Me.an_faxtlx.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_faxtlx.OptionsColumn.ReadOnly = True
        Me.an_faxtlx.OptionsFilter.AllowFilter = False
        Me.an_faxtlx.Visible = True
        Me.an_faxtlx.VisibleIndex = 20
        '
        'an_email
        '
        Me.an_email.AppearanceCell.Options.UseBackColor = True
        Me.an_email.AppearanceCell.Options.UseTextOptions = True
        Me.an_email.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_email.Caption = "Email"
        Me.an_email.Enabled = False
        Me.an_email.FieldName = "an_email"
        Me.an_email.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_email.Name = "an_email"
        Me.an_email.NTSRepositoryComboBox = Nothing
        Me.an_email.NTSRepositoryItemCheck = Nothing
        Me.an_email.NTSRepositoryItemMemo = Nothing
        Me.an_email.NTSRepositoryItemText = Nothing
        Me.an_email.OptionsColumn.AllowEdit = False
        Me.an_email.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_email.OptionsColumn.ReadOnly = True
        Me.an_email.OptionsFilter.AllowFilter = False
        Me.an_email.Visible = True
        Me.an_email.VisibleIndex = 21
        '
        'an_codese
        '
        Me.an_codese.AppearanceCell.Options.UseBackColor = True
        Me.an_codese.AppearanceCell.Options.UseTextOptions = True
        Me.an_codese.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_codese.Caption = "Esen.IVA"
        Me.an_codese.Enabled = False
        Me.an_codese.FieldName = "an_codese"
        Me.an_codese.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_codese.Name = "an_codese"
        Me.an_codese.NTSRepositoryComboBox = Nothing
        Me.an_codese.NTSRepositoryItemCheck = Nothing
        Me.an_codese.NTSRepositoryItemMemo = Nothing
        Me.an_codese.NTSRepositoryItemText = Nothing
        Me.an_codese.OptionsColumn.AllowEdit = False
        Me.an_codese.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_codese.OptionsColumn.ReadOnly = True
        Me.an_codese.OptionsFilter.AllowFilter = False
        Me.an_codese.Visible = True
        Me.an_codese.VisibleIndex = 22
        '
        'an_codpag
        '
        Me.an_codpag.AppearanceCell.Options.UseBackColor = True
        Me.an_codpag.AppearanceCell.Options.UseTextOptions = True
        Me.an_codpag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_codpag.Caption = "Cod.Pagam."
        Me.an_codpag.Enabled = False
        Me.an_codpag.FieldName = "an_codpag"
        Me.an_codpag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_codpag.Name = "an_codpag"
        Me.an_codpag.NTSRepositoryComboBox = Nothing
        Me.an_codpag.NTSRepositoryItemCheck = Nothing
        Me.an_codpag.NTSRepositoryItemMemo = Nothing
        Me.an_codpag.NTSRepositoryItemText = Nothing
        Me.an_codpag.OptionsColumn.AllowEdit = False
        Me.an_codpag.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_codpag.OptionsColumn.ReadOnly = True
        Me.an_codpag.OptionsFilter.AllowFilter = False
        Me.an_codpag.Visible = True
        Me.an_codpag.VisibleIndex = 23
        '
        'an_zona
        '
        Me.an_zona.AppearanceCell.Options.UseBackColor = True
        Me.an_zona.AppearanceCell.Options.UseTextOptions = True
        Me.an_zona.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_zona.Caption = "Zona"
        Me.an_zona.Enabled = False
        Me.an_zona.FieldName = "an_zona"
        Me.an_zona.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_zona.Name = "an_zona"
        Me.an_zona.NTSRepositoryComboBox = Nothing
        Me.an_zona.NTSRepositoryItemCheck = Nothing
        Me.an_zona.NTSRepositoryItemMemo = Nothing
        Me.an_zona.NTSRepositoryItemText = Nothing
        Me.an_zona.OptionsColumn.AllowEdit = False
        Me.an_zona.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_zona.OptionsColumn.ReadOnly = True
        Me.an_zona.OptionsFilter.AllowFilter = False
        Me.an_zona.Visible = True
        Me.an_zona.VisibleIndex = 24
        '
        'an_categ
        '
        Me.an_categ.AppearanceCell.Options.UseBackColor = True
        Me.an_categ.AppearanceCell.Options.UseTextOptions = True
        Me.an_categ.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_categ.Caption = "Categoria"
        Me.an_categ.Enabled = False
        Me.an_categ.FieldName = "an_categ"
        Me.an_categ.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_categ.Name = "an_categ"
        Me.an_categ.NTSRepositoryComboBox = Nothing
        Me.an_categ.NTSRepositoryItemCheck = Nothing
        Me.an_categ.NTSRepositoryItemMemo = Nothing
        Me.an_categ.NTSRepositoryItemText = Nothing
        Me.an_categ.OptionsColumn.AllowEdit = False
        Me.an_categ.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_categ.OptionsColumn.ReadOnly = True
        Me.an_categ.OptionsFilter.AllowFilter = False
        Me.an_categ.Visible = True
        Me.an_categ.VisibleIndex = 25
        '
        'an_codcana
        '
        Me.an_codcana.AppearanceCell.Options.UseBackColor = True
        Me.an_codcana.AppearanceCell.Options.UseTextOptions = True
        Me.an_codcana.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_codcana.Caption = "Canale"
        Me.an_codcana.Enabled = False
        Me.an_codcana.FieldName = "an_codcana"
        Me.an_codcana.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_codcana.Name = "an_codcana"
        Me.an_codcana.NTSRepositoryComboBox = Nothing
        Me.an_codcana.NTSRepositoryItemCheck = Nothing
        Me.an_codcana.NTSRepositoryItemMemo = Nothing
        Me.an_codcana.NTSRepositoryItemText = Nothing
        Me.an_codcana.OptionsColumn.AllowEdit = False
        Me.an_codcana.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_codcana.OptionsColumn.ReadOnly = True
        Me.an_codcana.OptionsFilter.AllowFilter = False
        Me.an_codcana.Visible = True
        Me.an_codcana.VisibleIndex = 26
        '
        'an_codling
        '
        Me.an_codling.AppearanceCell.Options.UseBackColor = True
        Me.an_codling.AppearanceCell.Options.UseTextOptions = True
        Me.an_codling.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_codling.Caption = "Lingua"
        Me.an_codling.Enabled = False
        Me.an_codling.FieldName = "an_codling"
        Me.an_codling.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_codling.Name = "an_codling"
        Me.an_codling.NTSRepositoryComboBox = Nothing
        Me.an_codling.NTSRepositoryItemCheck = Nothing
        Me.an_codling.NTSRepositoryItemMemo = Nothing
        Me.an_codling.NTSRepositoryItemText = Nothing
        Me.an_codling.OptionsColumn.AllowEdit = False
        Me.an_codling.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_codling.OptionsColumn.ReadOnly = True
        Me.an_codling.OptionsFilter.AllowFilter = False
        Me.an_codling.Visible = True
        Me.an_codling.VisibleIndex = 27
        '
        'an_listino
        '
        Me.an_listino.AppearanceCell.Options.UseBackColor = True
        Me.an_listino.AppearanceCell.Options.UseTextOptions = True
        Me.an_listino.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_listino.Caption = "Listino"
        Me.an_listino.Enabled = False
        Me.an_listino.FieldName = "an_listino"
        Me.an_listino.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_listino.Name = "an_listino"
        Me.an_listino.NTSRepositoryComboBox = Nothing
        Me.an_listino.NTSRepositoryItemCheck = Nothing
        Me.an_listino.NTSRepositoryItemMemo = Nothing
        Me.an_listino.NTSRepositoryItemText = Nothing
        Me.an_listino.OptionsColumn.AllowEdit = False
        Me.an_listino.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_listino.OptionsColumn.ReadOnly = True
        Me.an_listino.OptionsFilter.AllowFilter = False
        Me.an_listino.Visible = True
        Me.an_listino.VisibleIndex = 28
        '
        'an_clascon
        '
        Me.an_clascon.AppearanceCell.Options.UseBackColor = True
        Me.an_clascon.AppearanceCell.Options.UseTextOptions = True
        Me.an_clascon.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_clascon.Caption = "Classe sconto"
        Me.an_clascon.Enabled = False
        Me.an_clascon.FieldName = "an_clascon"
        Me.an_clascon.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_clascon.Name = "an_clascon"
        Me.an_clascon.NTSRepositoryComboBox = Nothing
        Me.an_clascon.NTSRepositoryItemCheck = Nothing
        Me.an_clascon.NTSRepositoryItemMemo = Nothing
        Me.an_clascon.NTSRepositoryItemText = Nothing
        Me.an_clascon.OptionsColumn.AllowEdit = False
        Me.an_clascon.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_clascon.OptionsColumn.ReadOnly = True
        Me.an_clascon.OptionsFilter.AllowFilter = False
        Me.an_clascon.Visible = True
        Me.an_clascon.VisibleIndex = 29
        '
        'an_note2
        '
        Me.an_note2.AppearanceCell.Options.UseBackColor = True
        Me.an_note2.AppearanceCell.Options.UseTextOptions = True
        Me.an_note2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_note2.Caption = "Note lunghe"
        Me.an_note2.Enabled = False
        Me.an_note2.FieldName = "an_note2"
        Me.an_note2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_note2.Name = "an_note2"
        Me.an_note2.NTSRepositoryComboBox = Nothing
        Me.an_note2.NTSRepositoryItemCheck = Nothing
        Me.an_note2.NTSRepositoryItemMemo = Nothing
        Me.an_note2.NTSRepositoryItemText = Nothing
        Me.an_note2.OptionsColumn.AllowEdit = False
        Me.an_note2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_note2.OptionsColumn.ReadOnly = True
        Me.an_note2.OptionsFilter.AllowFilter = False
        Me.an_note2.Visible = True
        Me.an_note2.VisibleIndex = 30
        '
        'an_porto
        '
        Me.an_porto.AppearanceCell.Options.UseBackColor = True
        Me.an_porto.AppearanceCell.Options.UseTextOptions = True
        Me.an_porto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_porto.Caption = "Porto"
        Me.an_porto.Enabled = False
        Me.an_porto.FieldName = "an_porto"
        Me.an_porto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_porto.Name = "an_porto"
        Me.an_porto.NTSRepositoryComboBox = Nothing
        Me.an_porto.NTSRepositoryItemCheck = Nothing
        Me.an_porto.NTSRepositoryItemMemo = Nothing
        Me.an_porto.NTSRepositoryItemText = Nothing
        Me.an_porto.OptionsColumn.AllowEdit = False
        Me.an_porto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_porto.OptionsColumn.ReadOnly = True
        Me.an_porto.OptionsFilter.AllowFilter = False
        Me.an_porto.Visible = True
        Me.an_porto.VisibleIndex = 31
        '
        'an_vett
        '
        Me.an_vett.AppearanceCell.Options.UseBackColor = True
        Me.an_vett.AppearanceCell.Options.UseTextOptions = True
        Me.an_vett.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_vett.Caption = "Vettore"
        Me.an_vett.Enabled = False
        Me.an_vett.FieldName = "an_vett"
        Me.an_vett.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_vett.Name = "an_vett"
        Me.an_vett.NTSRepositoryComboBox = Nothing
        Me.an_vett.NTSRepositoryItemCheck = Nothing
        Me.an_vett.NTSRepositoryItemMemo = Nothing
        Me.an_vett.NTSRepositoryItemText = Nothing
        Me.an_vett.OptionsColumn.AllowEdit = False
        Me.an_vett.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_vett.OptionsColumn.ReadOnly = True
        Me.an_vett.OptionsFilter.AllowFilter = False
        Me.an_vett.Visible = True
        Me.an_vett.VisibleIndex = 32
        '
        'an_impbus
        '
        Me.an_impbus.AppearanceCell.Options.UseBackColor = True
        Me.an_impbus.AppearanceCell.Options.UseTextOptions = True
        Me.an_impbus.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_impbus.Caption = "Tipo dato"
        Me.an_impbus.Enabled = False
        Me.an_impbus.FieldName = "an_impbus"
        Me.an_impbus.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_impbus.Name = "an_impbus"
        Me.an_impbus.NTSRepositoryComboBox = Nothing
        Me.an_impbus.NTSRepositoryItemCheck = Nothing
        Me.an_impbus.NTSRepositoryItemMemo = Nothing
        Me.an_impbus.NTSRepositoryItemText = Nothing
        Me.an_impbus.OptionsColumn.AllowEdit = False
        Me.an_impbus.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_impbus.OptionsColumn.ReadOnly = True
        Me.an_impbus.OptionsFilter.AllowFilter = False
        Me.an_impbus.Visible = True
        Me.an_impbus.VisibleIndex = 33
        '
        'an_dtimp
        '
        Me.an_dtimp.AppearanceCell.Options.UseBackColor = True
        Me.an_dtimp.AppearanceCell.Options.UseTextOptions = True
        Me.an_dtimp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_dtimp.Caption = "Data import"
        Me.an_dtimp.Enabled = False
        Me.an_dtimp.FieldName = "an_dtimp"
        Me.an_dtimp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_dtimp.Name = "an_dtimp"
        Me.an_dtimp.NTSRepositoryComboBox = Nothing
        Me.an_dtimp.NTSRepositoryItemCheck = Nothing
        Me.an_dtimp.NTSRepositoryItemMemo = Nothing
        Me.an_dtimp.NTSRepositoryItemText = Nothing
        Me.an_dtimp.OptionsColumn.AllowEdit = False
        Me.an_dtimp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_dtimp.OptionsColumn.ReadOnly = True
        Me.an_dtimp.OptionsFilter.AllowFilter = False
        Me.an_dtimp.Visible = True
        Me.an_dtimp.VisibleIndex = 34
        '
        'an_conto
        '
        Me.an_conto.AppearanceCell.Options.UseBackColor = True
        Me.an_conto.AppearanceCell.Options.UseTextOptions = True
        Me.an_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_conto.Caption = "Conto Bus"
        Me.an_conto.Enabled = False
        Me.an_conto.FieldName = "an_conto"
        Me.an_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_conto.Name = "an_conto"
        Me.an_conto.NTSRepositoryComboBox = Nothing
        Me.an_conto.NTSRepositoryItemCheck = Nothing
        Me.an_conto.NTSRepositoryItemMemo = Nothing
        Me.an_conto.NTSRepositoryItemText = Nothing
        Me.an_conto.OptionsColumn.AllowEdit = False
        Me.an_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_conto.OptionsColumn.ReadOnly = True
        Me.an_conto.OptionsFilter.AllowFilter = False
        Me.an_conto.Visible = True
        Me.an_conto.VisibleIndex = 35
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
        Me.pnMain.Size = New System.Drawing.Size(971, 442)
        Me.pnMain.TabIndex = 6
        '
        'pnGrid
        '
        Me.pnGrid.AllowDrop = True
        Me.pnGrid.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGrid.Appearance.Options.UseBackColor = True
        Me.pnGrid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGrid.Controls.Add(Me.grClie)
        Me.pnGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGrid.Location = New System.Drawing.Point(0, 83)
        Me.pnGrid.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnGrid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnGrid.Name = "pnGrid"
        Me.pnGrid.NTSActiveTrasparency = True
        Me.pnGrid.Size = New System.Drawing.Size(971, 359)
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
        Me.pnFiltri.Size = New System.Drawing.Size(971, 83)
        Me.pnFiltri.TabIndex = 8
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
        Me.fmDataInserimento.Location = New System.Drawing.Point(225, 3)
        Me.fmDataInserimento.Name = "fmDataInserimento"
        Me.fmDataInserimento.Size = New System.Drawing.Size(160, 75)
        Me.fmDataInserimento.TabIndex = 10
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
        Me.edDaData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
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
        Me.edAData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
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
        Me.fmTipoRecord.Location = New System.Drawing.Point(0, 3)
        Me.fmTipoRecord.Name = "fmTipoRecord"
        Me.fmTipoRecord.Size = New System.Drawing.Size(219, 75)
        Me.fmTipoRecord.TabIndex = 8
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
        Me.opErrato.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Default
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
        Me.opScartato.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Default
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
        Me.opImportato.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Default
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
        Me.opDaImportare.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Default
        Me.opDaImportare.Size = New System.Drawing.Size(90, 19)
        Me.opDaImportare.TabIndex = 0
        '
        'cmdCerca
        '
        Me.cmdCerca.ImageText = ""
        Me.cmdCerca.Location = New System.Drawing.Point(400, 3)
        Me.cmdCerca.Name = "cmdCerca"
        Me.cmdCerca.NTSContextMenu = Nothing
        Me.cmdCerca.Size = New System.Drawing.Size(75, 23)
        Me.cmdCerca.TabIndex = 9
        Me.cmdCerca.Text = "Cerca"
        '
        'FRMECCLIE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(971, 442)
        Me.Controls.Add(Me.pnMain)
        Me.Name = "FRMECCLIE"
        Me.NTSLastControlFocussed = Me.grClie
        Me.Text = "CLIENTI CREATI DA APPLICAZIONE ESTERNA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grClie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvClie, System.ComponentModel.ISupportInitialize).EndInit()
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

    Public WithEvents pnFiltri As SytaVan.NTSPanel
    Public WithEvents fmDataInserimento As SytaVan.NTSGroupBox
    Public WithEvents edDaData As SytaVan.NTSTextBoxData
    Public WithEvents lbDaData As SytaVan.NTSLabel
    Public WithEvents edAData As SytaVan.NTSTextBoxData
    Public WithEvents lbAData As SytaVan.NTSLabel
    Public WithEvents fmTipoRecord As SytaVan.NTSGroupBox
    Public WithEvents opErrato As SytaVan.NTSRadioButton
    Public WithEvents opScartato As SytaVan.NTSRadioButton
    Public WithEvents opImportato As SytaVan.NTSRadioButton
    Public WithEvents opDaImportare As SytaVan.NTSRadioButton
    Public WithEvents cmdCerca As SytaVan.NTSButton
    Public WithEvents grClie As SytaVan.NTSGrid
    Public WithEvents grvClie As SytaVan.NTSGridView
    Public WithEvents an_contox As SytaVan.NTSGridColumn
    Public WithEvents an_descr1 As SytaVan.NTSGridColumn
    Public WithEvents an_descr2 As SytaVan.NTSGridColumn
    Public WithEvents an_cognome As SytaVan.NTSGridColumn
    Public WithEvents an_sesso As SytaVan.NTSGridColumn
    Public WithEvents pnMain As SytaVan.NTSPanel
    Public WithEvents pnGrid As SytaVan.NTSPanel
    Public WithEvents an_nome As SytaVan.NTSGridColumn
    Public WithEvents an_persfg As SytaVan.NTSGridColumn
    Public WithEvents an_codfis As SytaVan.NTSGridColumn
    Public WithEvents an_pariva As SytaVan.NTSGridColumn
    Public WithEvents an_datnasc As SytaVan.NTSGridColumn
    Public WithEvents an_citnasc As SytaVan.NTSGridColumn
    Public WithEvents an_pronasc As SytaVan.NTSGridColumn
    Public WithEvents an_stanasc As SytaVan.NTSGridColumn
    Public WithEvents an_indir As SytaVan.NTSGridColumn
    Public WithEvents an_cap As SytaVan.NTSGridColumn
    Public WithEvents an_citta As SytaVan.NTSGridColumn
    Public WithEvents an_prov As SytaVan.NTSGridColumn
    Public WithEvents an_stato As SytaVan.NTSGridColumn
    Public WithEvents an_telef As SytaVan.NTSGridColumn
    Public WithEvents an_faxtlx As SytaVan.NTSGridColumn
    Public WithEvents an_email As SytaVan.NTSGridColumn
    Public WithEvents an_codese As SytaVan.NTSGridColumn
    Public WithEvents an_codpag As SytaVan.NTSGridColumn
    Public WithEvents an_zona As SytaVan.NTSGridColumn
    Public WithEvents an_categ As SytaVan.NTSGridColumn
    Public WithEvents an_codcana As SytaVan.NTSGridColumn
    Public WithEvents an_codling As SytaVan.NTSGridColumn
    Public WithEvents an_listino As SytaVan.NTSGridColumn
    Public WithEvents an_clascon As SytaVan.NTSGridColumn
    Public WithEvents an_note2 As SytaVan.NTSGridColumn
    Public WithEvents an_porto As SytaVan.NTSGridColumn
    Public WithEvents an_vett As SytaVan.NTSGridColumn
    Public WithEvents an_impbus As SytaVan.NTSGridColumn
    Public WithEvents an_dtimp As SytaVan.NTSGridColumn
    Public WithEvents an_conto As SytaVan.NTSGridColumn
    Public WithEvents codditt As SytaVan.NTSGridColumn
    Public WithEvents an_dtins As SytaVan.NTSGridColumn
End Class
