Partial Class FRMRESCCL
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata mediante Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRESCCL))
        Me.pnAll = New SytaVan.NTSPanel()
        Me.pnDettaglio = New SytaVan.NTSPanel()
        Me.pnDocumentoVend = New SytaVan.NTSPanel()
        Me.grDoc = New SytaVan.NTSGrid()
        Me.grvDoc = New SytaVan.NTSGridView()
        Me.xx_rimanenza = New SytaVan.NTSGridColumn()
        Me.tm_datdoc = New SytaVan.NTSGridColumn()
        Me.tm_importo = New SytaVan.NTSGridColumn()
        Me.tm_tipork = New SytaVan.NTSGridColumn()
        Me.tm_anno = New SytaVan.NTSGridColumn()
        Me.tm_serie = New SytaVan.NTSGridColumn()
        Me.tm_numdoc = New SytaVan.NTSGridColumn()
        Me.tm_codpaga2 = New SytaVan.NTSGridColumn()
        Me.xx_despaga2 = New SytaVan.NTSGridColumn()
        Me.tm_pagato2 = New SytaVan.NTSGridColumn()
        Me.tm_codpaga = New SytaVan.NTSGridColumn()
        Me.xx_despag = New SytaVan.NTSGridColumn()
        Me.tm_pagato = New SytaVan.NTSGridColumn()
        Me.tm_resto = New SytaVan.NTSGridColumn()
        Me.tm_opnome = New SytaVan.NTSGridColumn()
        Me.tm_codrepc = New SytaVan.NTSGridColumn()
        Me.pnCreditiClie = New SytaVan.NTSPanel()
        Me.grCreditiClie = New SytaVan.NTSGrid()
        Me.grvCreditiClie = New SytaVan.NTSGridView()
        Me.mc_datmov = New SytaVan.NTSGridColumn()
        Me.mc_oramovi = New SytaVan.NTSGridColumn()
        Me.mc_importo = New SytaVan.NTSGridColumn()
        Me.mc_codpaga = New SytaVan.NTSGridColumn()
        Me.xx_despagamento = New SytaVan.NTSGridColumn()
        Me.mc_opnome = New SytaVan.NTSGridColumn()
        Me.mc_codrepc = New SytaVan.NTSGridColumn()
        Me.mc_note = New SytaVan.NTSGridColumn()
        Me.mc_abbuono = New SytaVan.NTSGridColumn()
        Me.pnContabile = New SytaVan.NTSPanel()
        Me.grContabile = New SytaVan.NTSGrid()
        Me.grvContabile = New SytaVan.NTSGridView()
        Me.pn_datreg = New SytaVan.NTSGridColumn()
        Me.pn_numreg = New SytaVan.NTSGridColumn()
        Me.pn_causale = New SytaVan.NTSGridColumn()
        Me.xx_causale = New SytaVan.NTSGridColumn()
        Me.pn_numpar = New SytaVan.NTSGridColumn()
        Me.pn_alfpar = New SytaVan.NTSGridColumn()
        Me.pn_annpar = New SytaVan.NTSGridColumn()
        Me.pn_impval = New SytaVan.NTSGridColumn()
        Me.pn_importo = New SytaVan.NTSGridColumn()
        Me.pn_numpro = New SytaVan.NTSGridColumn()
        Me.pn_descr = New SytaVan.NTSGridColumn()
        Me.pn_codvalu = New SytaVan.NTSGridColumn()
        Me.xx_codvalu = New SytaVan.NTSGridColumn()
        Me.pn_cambio = New SytaVan.NTSGridColumn()
        Me.pn_conto = New SytaVan.NTSGridColumn()
        Me.xx_conto = New SytaVan.NTSGridColumn()
        Me.pn_datdoc = New SytaVan.NTSGridColumn()
        Me.pnTopContabile = New SytaVan.NTSPanel()
        Me.opCronologico = New SytaVan.NTSRadioButton()
        Me.opPartite = New SytaVan.NTSRadioButton()
        Me.pnSaldoTotale = New SytaVan.NTSPanel()
        Me.grTotale = New SytaVan.NTSGrid()
        Me.grvSaldoTotale = New SytaVan.NTSGridView()
        Me.xx_datdoc = New SytaVan.NTSGridColumn()
        Me.xx_totale = New SytaVan.NTSGridColumn()
        Me.xx_tipork = New SytaVan.NTSGridColumn()
        Me.xx_anno = New SytaVan.NTSGridColumn()
        Me.xx_serie = New SytaVan.NTSGridColumn()
        Me.xx_numdoc = New SytaVan.NTSGridColumn()
        Me.xx_codcauc = New SytaVan.NTSGridColumn()
        Me.xx_descauc = New SytaVan.NTSGridColumn()
        Me.xx_opnome = New SytaVan.NTSGridColumn()
        Me.xx_codrepc = New SytaVan.NTSGridColumn()
        Me.xx_saldop = New SytaVan.NTSGridColumn()
        Me.pnTopSaldoTotale = New SytaVan.NTSPanel()
        Me.cmdCercaDoc = New SytaVan.NTSButton()
        Me.edAData = New SytaVan.NTSTextBoxData()
        Me.edDaData = New SytaVan.NTSTextBoxData()
        Me.lbAData = New SytaVan.NTSLabel()
        Me.lbDaData = New SytaVan.NTSLabel()
        Me.pnTotali = New SytaVan.NTSPanel()
        Me.lbTotDoc = New SytaVan.NTSLabel()
        Me.cmdStoricoAcquisti = New SytaVan.NTSButton()
        Me.cmdEsci = New SytaVan.NTSButton()
        Me.cmdNuovoIncasso = New SytaVan.NTSButton()
        Me.edAdOggi = New SytaVan.NTSTextBoxNum()
        Me.edTotale = New SytaVan.NTSTextBoxNum()
        Me.edTotaleDoc = New SytaVan.NTSTextBoxNum()
        Me.edDocVendita = New SytaVan.NTSTextBoxNum()
        Me.edCreditiClie = New SytaVan.NTSTextBoxNum()
        Me.edContabile = New SytaVan.NTSTextBoxNum()
        Me.opTotale = New SytaVan.NTSRadioButton()
        Me.opDocVendita = New SytaVan.NTSRadioButton()
        Me.opCreditiClie = New SytaVan.NTSRadioButton()
        Me.opContabile = New SytaVan.NTSRadioButton()
        Me.lbAdOggi = New SytaVan.NTSLabel()
        Me.lbCliente = New SytaVan.NTSLabel()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAll.SuspendLayout()
        CType(Me.pnDettaglio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDettaglio.SuspendLayout()
        CType(Me.pnDocumentoVend, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDocumentoVend.SuspendLayout()
        CType(Me.grDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCreditiClie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCreditiClie.SuspendLayout()
        CType(Me.grCreditiClie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvCreditiClie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnContabile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnContabile.SuspendLayout()
        CType(Me.grContabile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvContabile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTopContabile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTopContabile.SuspendLayout()
        CType(Me.opCronologico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opPartite.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnSaldoTotale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnSaldoTotale.SuspendLayout()
        CType(Me.grTotale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvSaldoTotale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTopSaldoTotale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTopSaldoTotale.SuspendLayout()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTotali, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTotali.SuspendLayout()
        CType(Me.edAdOggi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTotale.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTotaleDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDocVendita.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCreditiClie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edContabile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opTotale.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opDocVendita.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opCreditiClie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opContabile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'pnAll
        '
        Me.pnAll.AllowDrop = True
        Me.pnAll.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAll.Appearance.Options.UseBackColor = True
        Me.pnAll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAll.Controls.Add(Me.pnDettaglio)
        Me.pnAll.Controls.Add(Me.pnTotali)
        Me.pnAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAll.Location = New System.Drawing.Point(0, 0)
        Me.pnAll.Name = "pnAll"
        Me.pnAll.NTSActiveTrasparency = True
        Me.pnAll.Size = New System.Drawing.Size(688, 496)
        Me.pnAll.TabIndex = 0
        Me.pnAll.Text = "NtsPanel1"
        '
        'pnDettaglio
        '
        Me.pnDettaglio.AllowDrop = True
        Me.pnDettaglio.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDettaglio.Appearance.Options.UseBackColor = True
        Me.pnDettaglio.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDettaglio.Controls.Add(Me.pnDocumentoVend)
        Me.pnDettaglio.Controls.Add(Me.pnCreditiClie)
        Me.pnDettaglio.Controls.Add(Me.pnContabile)
        Me.pnDettaglio.Controls.Add(Me.pnSaldoTotale)
        Me.pnDettaglio.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDettaglio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnDettaglio.Location = New System.Drawing.Point(0, 139)
        Me.pnDettaglio.Name = "pnDettaglio"
        Me.pnDettaglio.NTSActiveTrasparency = True
        Me.pnDettaglio.Size = New System.Drawing.Size(688, 357)
        Me.pnDettaglio.TabIndex = 1
        Me.pnDettaglio.Text = "NtsPanel2"
        '
        'pnDocumentoVend
        '
        Me.pnDocumentoVend.AllowDrop = True
        Me.pnDocumentoVend.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDocumentoVend.Appearance.Options.UseBackColor = True
        Me.pnDocumentoVend.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDocumentoVend.Controls.Add(Me.grDoc)
        Me.pnDocumentoVend.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDocumentoVend.Location = New System.Drawing.Point(228, 44)
        Me.pnDocumentoVend.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnDocumentoVend.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnDocumentoVend.Name = "pnDocumentoVend"
        Me.pnDocumentoVend.NTSActiveTrasparency = True
        Me.pnDocumentoVend.Size = New System.Drawing.Size(386, 379)
        Me.pnDocumentoVend.TabIndex = 4
        Me.pnDocumentoVend.Text = "NtsPanel1"
        '
        'grDoc
        '
        Me.grDoc.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grDoc.EmbeddedNavigator
        '
        Me.grDoc.EmbeddedNavigator.Name = ""
        Me.grDoc.Location = New System.Drawing.Point(0, 0)
        Me.grDoc.MainView = Me.grvDoc
        Me.grDoc.Name = "grDoc"
        Me.grDoc.Size = New System.Drawing.Size(386, 379)
        Me.grDoc.TabIndex = 0
        Me.grDoc.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvDoc})
        '
        'grvDoc
        '
        Me.grvDoc.ActiveFilterEnabled = False
        '
        'xx_rimanenza
        '
        Me.xx_rimanenza.AppearanceCell.Options.UseBackColor = True
        Me.xx_rimanenza.AppearanceCell.Options.UseTextOptions = True
        Me.xx_rimanenza.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_rimanenza.Caption = "Rimanenza"
        Me.xx_rimanenza.Enabled = True
        Me.xx_rimanenza.FieldName = "xx_rimanenza"
        Me.xx_rimanenza.Name = "xx_rimanenza"
        Me.xx_rimanenza.NTSRepositoryComboBox = Nothing
        Me.xx_rimanenza.NTSRepositoryItemCheck = Nothing
        Me.xx_rimanenza.NTSRepositoryItemMemo = Nothing
        Me.xx_rimanenza.NTSRepositoryItemText = Nothing
        Me.xx_rimanenza.Visible = True
        Me.xx_rimanenza.VisibleIndex = 15
        Me.grvDoc.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tm_datdoc, Me.tm_importo, Me.tm_tipork, Me.tm_anno, Me.tm_serie, Me.tm_numdoc, Me.tm_codpaga2, Me.xx_despaga2, Me.tm_pagato2, Me.tm_codpaga, Me.xx_despag, Me.tm_pagato, Me.tm_resto, Me.tm_opnome, Me.tm_codrepc, Me.xx_rimanenza})
        Me.grvDoc.Enabled = True
        Me.grvDoc.GridControl = Me.grDoc
        Me.grvDoc.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvDoc.MinRowHeight = 14
        Me.grvDoc.Name = "grvDoc"
        Me.grvDoc.NTSAllowDelete = True
        Me.grvDoc.NTSAllowInsert = True
        Me.grvDoc.NTSAllowUpdate = True
        Me.grvDoc.NTSMenuContext = Nothing
        Me.grvDoc.OptionsCustomization.AllowRowSizing = True
        Me.grvDoc.OptionsFilter.AllowFilterEditor = False
        Me.grvDoc.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvDoc.OptionsNavigation.UseTabKey = False
        Me.grvDoc.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvDoc.OptionsView.ColumnAutoWidth = False
        Me.grvDoc.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvDoc.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvDoc.OptionsView.ShowGroupPanel = False
        Me.grvDoc.RowHeight = 14
        '
        'tm_datdoc
        '
        Me.tm_datdoc.AppearanceCell.Options.UseBackColor = True
        Me.tm_datdoc.AppearanceCell.Options.UseTextOptions = True
        Me.tm_datdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_datdoc.Caption = "Data"
        Me.tm_datdoc.Enabled = True
        Me.tm_datdoc.FieldName = "tm_datdoc"
        Me.tm_datdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_datdoc.Name = "tm_datdoc"
        Me.tm_datdoc.NTSRepositoryComboBox = Nothing
        Me.tm_datdoc.NTSRepositoryItemCheck = Nothing
        Me.tm_datdoc.NTSRepositoryItemMemo = Nothing
        Me.tm_datdoc.NTSRepositoryItemText = Nothing
        Me.tm_datdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_datdoc.OptionsFilter.AllowFilter = False
        Me.tm_datdoc.Visible = True
        Me.tm_datdoc.VisibleIndex = 0
        '
        'tm_importo
        '
        Me.tm_importo.AppearanceCell.Options.UseBackColor = True
        Me.tm_importo.AppearanceCell.Options.UseTextOptions = True
        Me.tm_importo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_importo.Caption = "Totale"
        Me.tm_importo.Enabled = True
        Me.tm_importo.FieldName = "tm_importo"
        Me.tm_importo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_importo.Name = "tm_importo"
        Me.tm_importo.NTSRepositoryComboBox = Nothing
        Me.tm_importo.NTSRepositoryItemCheck = Nothing
        Me.tm_importo.NTSRepositoryItemMemo = Nothing
        Me.tm_importo.NTSRepositoryItemText = Nothing
        Me.tm_importo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_importo.OptionsFilter.AllowFilter = False
        Me.tm_importo.Visible = True
        Me.tm_importo.VisibleIndex = 1
        '
        'tm_tipork
        '
        Me.tm_tipork.AppearanceCell.Options.UseBackColor = True
        Me.tm_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.tm_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_tipork.Caption = "Tipo"
        Me.tm_tipork.Enabled = True
        Me.tm_tipork.FieldName = "tm_tipork"
        Me.tm_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_tipork.Name = "tm_tipork"
        Me.tm_tipork.NTSRepositoryComboBox = Nothing
        Me.tm_tipork.NTSRepositoryItemCheck = Nothing
        Me.tm_tipork.NTSRepositoryItemMemo = Nothing
        Me.tm_tipork.NTSRepositoryItemText = Nothing
        Me.tm_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_tipork.OptionsFilter.AllowFilter = False
        Me.tm_tipork.Visible = True
        Me.tm_tipork.VisibleIndex = 2
        '
        'tm_anno
        '
        Me.tm_anno.AppearanceCell.Options.UseBackColor = True
        Me.tm_anno.AppearanceCell.Options.UseTextOptions = True
        Me.tm_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_anno.Caption = "Anno"
        Me.tm_anno.Enabled = True
        Me.tm_anno.FieldName = "tm_anno"
        Me.tm_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_anno.Name = "tm_anno"
        Me.tm_anno.NTSRepositoryComboBox = Nothing
        Me.tm_anno.NTSRepositoryItemCheck = Nothing
        Me.tm_anno.NTSRepositoryItemMemo = Nothing
        Me.tm_anno.NTSRepositoryItemText = Nothing
        Me.tm_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_anno.OptionsFilter.AllowFilter = False
        Me.tm_anno.Visible = True
        Me.tm_anno.VisibleIndex = 3
        '
        'tm_serie
        '
        Me.tm_serie.AppearanceCell.Options.UseBackColor = True
        Me.tm_serie.AppearanceCell.Options.UseTextOptions = True
        Me.tm_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_serie.Caption = "Serie"
        Me.tm_serie.Enabled = True
        Me.tm_serie.FieldName = "tm_serie"
        Me.tm_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_serie.Name = "tm_serie"
        Me.tm_serie.NTSRepositoryComboBox = Nothing
        Me.tm_serie.NTSRepositoryItemCheck = Nothing
        Me.tm_serie.NTSRepositoryItemMemo = Nothing
        Me.tm_serie.NTSRepositoryItemText = Nothing
        Me.tm_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_serie.OptionsFilter.AllowFilter = False
        Me.tm_serie.Visible = True
        Me.tm_serie.VisibleIndex = 4
        '
        'tm_numdoc
        '
        Me.tm_numdoc.AppearanceCell.Options.UseBackColor = True
        Me.tm_numdoc.AppearanceCell.Options.UseTextOptions = True
        Me.tm_numdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_numdoc.Caption = "Numero"
        Me.tm_numdoc.Enabled = True
        Me.tm_numdoc.FieldName = "tm_numdoc"
        Me.tm_numdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_numdoc.Name = "tm_numdoc"
        Me.tm_numdoc.NTSRepositoryComboBox = Nothing
        Me.tm_numdoc.NTSRepositoryItemCheck = Nothing
        Me.tm_numdoc.NTSRepositoryItemMemo = Nothing
        Me.tm_numdoc.NTSRepositoryItemText = Nothing
        Me.tm_numdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_numdoc.OptionsFilter.AllowFilter = False
        Me.tm_numdoc.Visible = True
        Me.tm_numdoc.VisibleIndex = 5
        '
        'tm_codpaga2
        '
        Me.tm_codpaga2.AppearanceCell.Options.UseBackColor = True
        Me.tm_codpaga2.AppearanceCell.Options.UseTextOptions = True
        Me.tm_codpaga2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_codpaga2.Caption = "Cod. pagamento"
        Me.tm_codpaga2.Enabled = True
        Me.tm_codpaga2.FieldName = "tm_codpaga2"
        Me.tm_codpaga2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_codpaga2.Name = "tm_codpaga2"
        Me.tm_codpaga2.NTSRepositoryComboBox = Nothing
        Me.tm_codpaga2.NTSRepositoryItemCheck = Nothing
        Me.tm_codpaga2.NTSRepositoryItemMemo = Nothing
        Me.tm_codpaga2.NTSRepositoryItemText = Nothing
        Me.tm_codpaga2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_codpaga2.OptionsFilter.AllowFilter = False
        Me.tm_codpaga2.Visible = True
        Me.tm_codpaga2.VisibleIndex = 6
        '
        'xx_despaga2
        '
        Me.xx_despaga2.AppearanceCell.Options.UseBackColor = True
        Me.xx_despaga2.AppearanceCell.Options.UseTextOptions = True
        Me.xx_despaga2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_despaga2.Caption = "Des. pagamento"
        Me.xx_despaga2.Enabled = True
        Me.xx_despaga2.FieldName = "xx_despaga2"
        Me.xx_despaga2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_despaga2.Name = "xx_despaga2"
        Me.xx_despaga2.NTSRepositoryComboBox = Nothing
        Me.xx_despaga2.NTSRepositoryItemCheck = Nothing
        Me.xx_despaga2.NTSRepositoryItemMemo = Nothing
        Me.xx_despaga2.NTSRepositoryItemText = Nothing
        Me.xx_despaga2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_despaga2.OptionsFilter.AllowFilter = False
        Me.xx_despaga2.Visible = True
        Me.xx_despaga2.VisibleIndex = 7
        '
        'tm_pagato2
        '
        Me.tm_pagato2.AppearanceCell.Options.UseBackColor = True
        Me.tm_pagato2.AppearanceCell.Options.UseTextOptions = True
        Me.tm_pagato2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_pagato2.Caption = "Pagato"
        Me.tm_pagato2.Enabled = True
        Me.tm_pagato2.FieldName = "tm_pagato2"
        Me.tm_pagato2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_pagato2.Name = "tm_pagato2"
        Me.tm_pagato2.NTSRepositoryComboBox = Nothing
        Me.tm_pagato2.NTSRepositoryItemCheck = Nothing
        Me.tm_pagato2.NTSRepositoryItemMemo = Nothing
        Me.tm_pagato2.NTSRepositoryItemText = Nothing
        Me.tm_pagato2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_pagato2.OptionsFilter.AllowFilter = False
        Me.tm_pagato2.Visible = True
        Me.tm_pagato2.VisibleIndex = 8
        '
        'tm_codpaga
        '
        Me.tm_codpaga.AppearanceCell.Options.UseBackColor = True
        Me.tm_codpaga.AppearanceCell.Options.UseTextOptions = True
        Me.tm_codpaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_codpaga.Caption = "Cod. pagamento"
        Me.tm_codpaga.Enabled = True
        Me.tm_codpaga.FieldName = "tm_codpaga"
        Me.tm_codpaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_codpaga.Name = "tm_codpaga"
        Me.tm_codpaga.NTSRepositoryComboBox = Nothing
        Me.tm_codpaga.NTSRepositoryItemCheck = Nothing
        Me.tm_codpaga.NTSRepositoryItemMemo = Nothing
        Me.tm_codpaga.NTSRepositoryItemText = Nothing
        Me.tm_codpaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_codpaga.OptionsFilter.AllowFilter = False
        Me.tm_codpaga.Visible = True
        Me.tm_codpaga.VisibleIndex = 9
        '
        'xx_despag
        '
        Me.xx_despag.AppearanceCell.Options.UseBackColor = True
        Me.xx_despag.AppearanceCell.Options.UseTextOptions = True
        Me.xx_despag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_despag.Caption = "Des. pagamento"
        Me.xx_despag.Enabled = True
        Me.xx_despag.FieldName = "xx_despag"
        Me.xx_despag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_despag.Name = "xx_despag"
        Me.xx_despag.NTSRepositoryComboBox = Nothing
        Me.xx_despag.NTSRepositoryItemCheck = Nothing
        Me.xx_despag.NTSRepositoryItemMemo = Nothing
        Me.xx_despag.NTSRepositoryItemText = Nothing
        Me.xx_despag.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_despag.OptionsFilter.AllowFilter = False
        Me.xx_despag.Visible = True
        Me.xx_despag.VisibleIndex = 10
        '
        'tm_pagato
        '
        Me.tm_pagato.AppearanceCell.Options.UseBackColor = True
        Me.tm_pagato.AppearanceCell.Options.UseTextOptions = True
        Me.tm_pagato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_pagato.Caption = "Pagato 2"
        Me.tm_pagato.Enabled = True
        Me.tm_pagato.FieldName = "tm_pagato"
        Me.tm_pagato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_pagato.Name = "tm_pagato"
        Me.tm_pagato.NTSRepositoryComboBox = Nothing
        Me.tm_pagato.NTSRepositoryItemCheck = Nothing
        Me.tm_pagato.NTSRepositoryItemMemo = Nothing
        Me.tm_pagato.NTSRepositoryItemText = Nothing
        Me.tm_pagato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_pagato.OptionsFilter.AllowFilter = False
        Me.tm_pagato.Visible = True
        Me.tm_pagato.VisibleIndex = 11
        '
        'tm_resto
        '
        Me.tm_resto.AppearanceCell.Options.UseBackColor = True
        Me.tm_resto.AppearanceCell.Options.UseTextOptions = True
        Me.tm_resto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_resto.Caption = "Resto"
        Me.tm_resto.Enabled = True
        Me.tm_resto.FieldName = "tm_resto"
        Me.tm_resto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_resto.Name = "tm_resto"
        Me.tm_resto.NTSRepositoryComboBox = Nothing
        Me.tm_resto.NTSRepositoryItemCheck = Nothing
        Me.tm_resto.NTSRepositoryItemMemo = Nothing
        Me.tm_resto.NTSRepositoryItemText = Nothing
        Me.tm_resto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_resto.OptionsFilter.AllowFilter = False
        Me.tm_resto.Visible = True
        Me.tm_resto.VisibleIndex = 12
        '
        'tm_opnome
        '
        Me.tm_opnome.AppearanceCell.Options.UseBackColor = True
        Me.tm_opnome.AppearanceCell.Options.UseTextOptions = True
        Me.tm_opnome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_opnome.Caption = "Operatore"
        Me.tm_opnome.Enabled = True
        Me.tm_opnome.FieldName = "tm_opnome"
        Me.tm_opnome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_opnome.Name = "tm_opnome"
        Me.tm_opnome.NTSRepositoryComboBox = Nothing
        Me.tm_opnome.NTSRepositoryItemCheck = Nothing
        Me.tm_opnome.NTSRepositoryItemMemo = Nothing
        Me.tm_opnome.NTSRepositoryItemText = Nothing
        Me.tm_opnome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_opnome.OptionsFilter.AllowFilter = False
        Me.tm_opnome.Visible = True
        Me.tm_opnome.VisibleIndex = 13
        '
        'tm_codrepc
        '
        Me.tm_codrepc.AppearanceCell.Options.UseBackColor = True
        Me.tm_codrepc.AppearanceCell.Options.UseTextOptions = True
        Me.tm_codrepc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_codrepc.Caption = "Punto cassa"
        Me.tm_codrepc.Enabled = True
        Me.tm_codrepc.FieldName = "tm_codrepc"
        Me.tm_codrepc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_codrepc.Name = "tm_codrepc"
        Me.tm_codrepc.NTSRepositoryComboBox = Nothing
        Me.tm_codrepc.NTSRepositoryItemCheck = Nothing
        Me.tm_codrepc.NTSRepositoryItemMemo = Nothing
        Me.tm_codrepc.NTSRepositoryItemText = Nothing
        Me.tm_codrepc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_codrepc.OptionsFilter.AllowFilter = False
        Me.tm_codrepc.Visible = True
        Me.tm_codrepc.VisibleIndex = 14
        '
        'pnCreditiClie
        '
        Me.pnCreditiClie.AllowDrop = True
        Me.pnCreditiClie.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCreditiClie.Appearance.Options.UseBackColor = True
        Me.pnCreditiClie.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCreditiClie.Controls.Add(Me.grCreditiClie)
        Me.pnCreditiClie.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCreditiClie.Location = New System.Drawing.Point(28, 84)
        Me.pnCreditiClie.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnCreditiClie.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnCreditiClie.Name = "pnCreditiClie"
        Me.pnCreditiClie.NTSActiveTrasparency = True
        Me.pnCreditiClie.Size = New System.Drawing.Size(386, 379)
        Me.pnCreditiClie.TabIndex = 2
        Me.pnCreditiClie.Text = "NtsPanel1"
        '
        'grCreditiClie
        '
        Me.grCreditiClie.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grCreditiClie.EmbeddedNavigator
        '
        Me.grCreditiClie.EmbeddedNavigator.Name = ""
        Me.grCreditiClie.Location = New System.Drawing.Point(0, 0)
        Me.grCreditiClie.MainView = Me.grvCreditiClie
        Me.grCreditiClie.Name = "grCreditiClie"
        Me.grCreditiClie.Size = New System.Drawing.Size(386, 379)
        Me.grCreditiClie.TabIndex = 0
        Me.grCreditiClie.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvCreditiClie})
        '
        'grvCreditiClie
        '
        Me.grvCreditiClie.ActiveFilterEnabled = False
        Me.grvCreditiClie.Appearance.FocusedCell.BackColor = System.Drawing.Color.FloralWhite
        Me.grvCreditiClie.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvCreditiClie.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.mc_datmov, Me.mc_oramovi, Me.mc_importo, Me.mc_codpaga, Me.xx_despagamento, Me.mc_opnome, Me.mc_codrepc, Me.mc_note, Me.mc_abbuono})
        Me.grvCreditiClie.Enabled = True
        Me.grvCreditiClie.GridControl = Me.grCreditiClie
        Me.grvCreditiClie.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvCreditiClie.MinRowHeight = 14
        Me.grvCreditiClie.Name = "grvCreditiClie"
        Me.grvCreditiClie.NTSAllowDelete = True
        Me.grvCreditiClie.NTSAllowInsert = True
        Me.grvCreditiClie.NTSAllowUpdate = True
        Me.grvCreditiClie.NTSMenuContext = Nothing
        Me.grvCreditiClie.OptionsCustomization.AllowRowSizing = True
        Me.grvCreditiClie.OptionsFilter.AllowFilterEditor = False
        Me.grvCreditiClie.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvCreditiClie.OptionsNavigation.UseTabKey = False
        Me.grvCreditiClie.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvCreditiClie.OptionsView.ColumnAutoWidth = False
        Me.grvCreditiClie.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvCreditiClie.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvCreditiClie.OptionsView.ShowGroupPanel = False
        Me.grvCreditiClie.RowHeight = 14
        '
        'mc_datmov
        '
        Me.mc_datmov.AppearanceCell.Options.UseBackColor = True
        Me.mc_datmov.AppearanceCell.Options.UseTextOptions = True
        Me.mc_datmov.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_datmov.Caption = "Data"
        Me.mc_datmov.Enabled = True
        Me.mc_datmov.FieldName = "mc_datmov"
        Me.mc_datmov.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_datmov.Name = "mc_datmov"
        Me.mc_datmov.NTSRepositoryComboBox = Nothing
        Me.mc_datmov.NTSRepositoryItemCheck = Nothing
        Me.mc_datmov.NTSRepositoryItemMemo = Nothing
        Me.mc_datmov.NTSRepositoryItemText = Nothing
        Me.mc_datmov.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_datmov.OptionsFilter.AllowFilter = False
        Me.mc_datmov.Visible = True
        Me.mc_datmov.VisibleIndex = 0
        '
        'mc_oramovi
        '
        Me.mc_oramovi.AppearanceCell.Options.UseBackColor = True
        Me.mc_oramovi.AppearanceCell.Options.UseTextOptions = True
        Me.mc_oramovi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_oramovi.Caption = "Ora"
        Me.mc_oramovi.Enabled = True
        Me.mc_oramovi.FieldName = "mc_oramovi"
        Me.mc_oramovi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_oramovi.Name = "mc_oramovi"
        Me.mc_oramovi.NTSRepositoryComboBox = Nothing
        Me.mc_oramovi.NTSRepositoryItemCheck = Nothing
        Me.mc_oramovi.NTSRepositoryItemMemo = Nothing
        Me.mc_oramovi.NTSRepositoryItemText = Nothing
        Me.mc_oramovi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_oramovi.OptionsFilter.AllowFilter = False
        Me.mc_oramovi.Visible = True
        Me.mc_oramovi.VisibleIndex = 1
        '
        'mc_importo
        '
        Me.mc_importo.AppearanceCell.Options.UseBackColor = True
        Me.mc_importo.AppearanceCell.Options.UseTextOptions = True
        Me.mc_importo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_importo.Caption = "Importo"
        Me.mc_importo.Enabled = True
        Me.mc_importo.FieldName = "mc_importo"
        Me.mc_importo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_importo.Name = "mc_importo"
        Me.mc_importo.NTSRepositoryComboBox = Nothing
        Me.mc_importo.NTSRepositoryItemCheck = Nothing
        Me.mc_importo.NTSRepositoryItemMemo = Nothing
        Me.mc_importo.NTSRepositoryItemText = Nothing
        Me.mc_importo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_importo.OptionsFilter.AllowFilter = False
        Me.mc_importo.Visible = True
        Me.mc_importo.VisibleIndex = 2
        '
        'mc_codpaga
        '
        Me.mc_codpaga.AppearanceCell.Options.UseBackColor = True
        Me.mc_codpaga.AppearanceCell.Options.UseTextOptions = True
        Me.mc_codpaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_codpaga.Caption = "Cod. Pagamento"
        Me.mc_codpaga.Enabled = True
        Me.mc_codpaga.FieldName = "mc_codpaga"
        Me.mc_codpaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_codpaga.Name = "mc_codpaga"
        Me.mc_codpaga.NTSRepositoryComboBox = Nothing
        Me.mc_codpaga.NTSRepositoryItemCheck = Nothing
        Me.mc_codpaga.NTSRepositoryItemMemo = Nothing
        Me.mc_codpaga.NTSRepositoryItemText = Nothing
        Me.mc_codpaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_codpaga.OptionsFilter.AllowFilter = False
        Me.mc_codpaga.Visible = True
        Me.mc_codpaga.VisibleIndex = 3
        '
        'xx_despagamento
        '
        Me.xx_despagamento.AppearanceCell.Options.UseBackColor = True
        Me.xx_despagamento.AppearanceCell.Options.UseTextOptions = True
        Me.xx_despagamento.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_despagamento.Caption = "Des. Pagamento"
        Me.xx_despagamento.Enabled = True
        Me.xx_despagamento.FieldName = "xx_despagamento"
        Me.xx_despagamento.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_despagamento.Name = "xx_despagamento"
        Me.xx_despagamento.NTSRepositoryComboBox = Nothing
        Me.xx_despagamento.NTSRepositoryItemCheck = Nothing
        Me.xx_despagamento.NTSRepositoryItemMemo = Nothing
        Me.xx_despagamento.NTSRepositoryItemText = Nothing
        Me.xx_despagamento.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_despagamento.OptionsFilter.AllowFilter = False
        Me.xx_despagamento.Visible = True
        Me.xx_despagamento.VisibleIndex = 4
        '
        'mc_opnome
        '
        Me.mc_opnome.AppearanceCell.Options.UseBackColor = True
        Me.mc_opnome.AppearanceCell.Options.UseTextOptions = True
        Me.mc_opnome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_opnome.Caption = "Operatore"
        Me.mc_opnome.Enabled = True
        Me.mc_opnome.FieldName = "mc_opnome"
        Me.mc_opnome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_opnome.Name = "mc_opnome"
        Me.mc_opnome.NTSRepositoryComboBox = Nothing
        Me.mc_opnome.NTSRepositoryItemCheck = Nothing
        Me.mc_opnome.NTSRepositoryItemMemo = Nothing
        Me.mc_opnome.NTSRepositoryItemText = Nothing
        Me.mc_opnome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_opnome.OptionsFilter.AllowFilter = False
        Me.mc_opnome.Visible = True
        Me.mc_opnome.VisibleIndex = 5
        '
        'mc_codrepc
        '
        Me.mc_codrepc.AppearanceCell.Options.UseBackColor = True
        Me.mc_codrepc.AppearanceCell.Options.UseTextOptions = True
        Me.mc_codrepc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_codrepc.Caption = "Punto Cassa"
        Me.mc_codrepc.Enabled = True
        Me.mc_codrepc.FieldName = "mc_codrepc"
        Me.mc_codrepc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_codrepc.Name = "mc_codrepc"
        Me.mc_codrepc.NTSRepositoryComboBox = Nothing
        Me.mc_codrepc.NTSRepositoryItemCheck = Nothing
        Me.mc_codrepc.NTSRepositoryItemMemo = Nothing
        Me.mc_codrepc.NTSRepositoryItemText = Nothing
        Me.mc_codrepc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_codrepc.OptionsFilter.AllowFilter = False
        Me.mc_codrepc.Visible = True
        Me.mc_codrepc.VisibleIndex = 6
        '
        'mc_note
        '
        Me.mc_note.AppearanceCell.Options.UseBackColor = True
        Me.mc_note.AppearanceCell.Options.UseTextOptions = True
        Me.mc_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_note.Caption = "Note"
        Me.mc_note.Enabled = True
        Me.mc_note.FieldName = "mc_note"
        Me.mc_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_note.Name = "mc_note"
        Me.mc_note.NTSRepositoryComboBox = Nothing
        Me.mc_note.NTSRepositoryItemCheck = Nothing
        Me.mc_note.NTSRepositoryItemMemo = Nothing
        Me.mc_note.NTSRepositoryItemText = Nothing
        Me.mc_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_note.OptionsFilter.AllowFilter = False
        Me.mc_note.Visible = True
        Me.mc_note.VisibleIndex = 7
        '
        'mc_abbuono
        '
        Me.mc_abbuono.AppearanceCell.Options.UseBackColor = True
        Me.mc_abbuono.AppearanceCell.Options.UseTextOptions = True
        Me.mc_abbuono.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mc_abbuono.Caption = "Abbuono"
        Me.mc_abbuono.Enabled = True
        Me.mc_abbuono.FieldName = "mc_abbuono"
        Me.mc_abbuono.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_abbuono.Name = "mc_abbuono"
        Me.mc_abbuono.NTSRepositoryComboBox = Nothing
        Me.mc_abbuono.NTSRepositoryItemCheck = Nothing
        Me.mc_abbuono.NTSRepositoryItemMemo = Nothing
        Me.mc_abbuono.NTSRepositoryItemText = Nothing
        Me.mc_abbuono.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_abbuono.OptionsFilter.AllowFilter = False
        Me.mc_abbuono.Visible = True
        Me.mc_abbuono.VisibleIndex = 8
        '
        'pnContabile
        '
        Me.pnContabile.AllowDrop = True
        Me.pnContabile.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnContabile.Appearance.Options.UseBackColor = True
        Me.pnContabile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnContabile.Controls.Add(Me.grContabile)
        Me.pnContabile.Controls.Add(Me.pnTopContabile)
        Me.pnContabile.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnContabile.Location = New System.Drawing.Point(4, 239)
        Me.pnContabile.Name = "pnContabile"
        Me.pnContabile.NTSActiveTrasparency = True
        Me.pnContabile.Size = New System.Drawing.Size(386, 379)
        Me.pnContabile.TabIndex = 1
        Me.pnContabile.Text = "NtsPanel1"
        '
        'grContabile
        '
        Me.grContabile.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grContabile.EmbeddedNavigator
        '
        Me.grContabile.EmbeddedNavigator.Name = ""
        Me.grContabile.Location = New System.Drawing.Point(0, 33)
        Me.grContabile.MainView = Me.grvContabile
        Me.grContabile.Name = "grContabile"
        Me.grContabile.Size = New System.Drawing.Size(386, 346)
        Me.grContabile.TabIndex = 0
        Me.grContabile.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvContabile})
        '
        'grvContabile
        '
        Me.grvContabile.ActiveFilterEnabled = False
        Me.grvContabile.Appearance.FocusedCell.BackColor = System.Drawing.Color.FloralWhite
        Me.grvContabile.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvContabile.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.pn_datreg, Me.pn_numreg, Me.pn_causale, Me.xx_causale, Me.pn_numpar, Me.pn_alfpar, Me.pn_annpar, Me.pn_impval, Me.pn_importo, Me.pn_numpro, Me.pn_descr, Me.pn_codvalu, Me.xx_codvalu, Me.pn_cambio, Me.pn_conto, Me.xx_conto, Me.pn_datdoc})
        Me.grvContabile.Enabled = True
        Me.grvContabile.GridControl = Me.grContabile
        Me.grvContabile.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvContabile.MinRowHeight = 14
        Me.grvContabile.Name = "grvContabile"
        Me.grvContabile.NTSAllowDelete = True
        Me.grvContabile.NTSAllowInsert = True
        Me.grvContabile.NTSAllowUpdate = True
        Me.grvContabile.NTSMenuContext = Nothing
        Me.grvContabile.OptionsCustomization.AllowRowSizing = True
        Me.grvContabile.OptionsFilter.AllowFilterEditor = False
        Me.grvContabile.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvContabile.OptionsNavigation.UseTabKey = False
        Me.grvContabile.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvContabile.OptionsView.ColumnAutoWidth = False
        Me.grvContabile.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvContabile.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvContabile.OptionsView.ShowGroupPanel = False
        Me.grvContabile.RowHeight = 14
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
        'pnTopContabile
        '
        Me.pnTopContabile.AllowDrop = True
        Me.pnTopContabile.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTopContabile.Appearance.Options.UseBackColor = True
        Me.pnTopContabile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTopContabile.Controls.Add(Me.opCronologico)
        Me.pnTopContabile.Controls.Add(Me.opPartite)
        Me.pnTopContabile.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTopContabile.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTopContabile.Location = New System.Drawing.Point(0, 0)
        Me.pnTopContabile.Name = "pnTopContabile"
        Me.pnTopContabile.NTSActiveTrasparency = True
        Me.pnTopContabile.Size = New System.Drawing.Size(386, 33)
        Me.pnTopContabile.TabIndex = 2
        Me.pnTopContabile.Text = "NtsPanel2"
        '
        'opCronologico
        '
        Me.opCronologico.Cursor = System.Windows.Forms.Cursors.Default
        Me.opCronologico.EditValue = True
        Me.opCronologico.Location = New System.Drawing.Point(4, 4)
        Me.opCronologico.Name = "opCronologico"
        Me.opCronologico.NTSCheckValue = "S"
        Me.opCronologico.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opCronologico.Properties.Appearance.Options.UseBackColor = True
        Me.opCronologico.Properties.AutoHeight = False
        Me.opCronologico.Properties.Caption = "Cronologico"
        Me.opCronologico.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opCronologico.Size = New System.Drawing.Size(126, 26)
        Me.opCronologico.TabIndex = 1
        '
        'opPartite
        '
        Me.opPartite.Cursor = System.Windows.Forms.Cursors.Default
        Me.opPartite.Location = New System.Drawing.Point(136, 4)
        Me.opPartite.Name = "opPartite"
        Me.opPartite.NTSCheckValue = "S"
        Me.opPartite.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opPartite.Properties.Appearance.Options.UseBackColor = True
        Me.opPartite.Properties.AutoHeight = False
        Me.opPartite.Properties.Caption = "Solo Partite aperte"
        Me.opPartite.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opPartite.Size = New System.Drawing.Size(131, 26)
        Me.opPartite.TabIndex = 0
        '
        'pnSaldoTotale
        '
        Me.pnSaldoTotale.AllowDrop = True
        Me.pnSaldoTotale.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnSaldoTotale.Appearance.Options.UseBackColor = True
        Me.pnSaldoTotale.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnSaldoTotale.Controls.Add(Me.grTotale)
        Me.pnSaldoTotale.Controls.Add(Me.pnTopSaldoTotale)
        Me.pnSaldoTotale.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnSaldoTotale.Location = New System.Drawing.Point(595, 47)
        Me.pnSaldoTotale.Name = "pnSaldoTotale"
        Me.pnSaldoTotale.NTSActiveTrasparency = True
        Me.pnSaldoTotale.Size = New System.Drawing.Size(386, 379)
        Me.pnSaldoTotale.TabIndex = 3
        Me.pnSaldoTotale.Text = "NtsPanel1"
        '
        'grTotale
        '
        Me.grTotale.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grTotale.EmbeddedNavigator
        '
        Me.grTotale.EmbeddedNavigator.Name = ""
        Me.grTotale.Location = New System.Drawing.Point(0, 33)
        Me.grTotale.MainView = Me.grvSaldoTotale
        Me.grTotale.Name = "grTotale"
        Me.grTotale.Size = New System.Drawing.Size(386, 346)
        Me.grTotale.TabIndex = 0
        Me.grTotale.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvSaldoTotale})
        '
        'grvSaldoTotale
        '
        Me.grvSaldoTotale.ActiveFilterEnabled = False
        Me.grvSaldoTotale.Appearance.FocusedCell.BackColor = System.Drawing.Color.FloralWhite
        Me.grvSaldoTotale.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvSaldoTotale.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_datdoc, Me.xx_totale, Me.xx_tipork, Me.xx_anno, Me.xx_serie, Me.xx_numdoc, Me.xx_codcauc, Me.xx_descauc, Me.xx_opnome, Me.xx_codrepc, Me.xx_saldop})
        Me.grvSaldoTotale.Enabled = True
        Me.grvSaldoTotale.GridControl = Me.grTotale
        Me.grvSaldoTotale.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvSaldoTotale.MinRowHeight = 14
        Me.grvSaldoTotale.Name = "grvSaldoTotale"
        Me.grvSaldoTotale.NTSAllowDelete = True
        Me.grvSaldoTotale.NTSAllowInsert = True
        Me.grvSaldoTotale.NTSAllowUpdate = True
        Me.grvSaldoTotale.NTSMenuContext = Nothing
        Me.grvSaldoTotale.OptionsCustomization.AllowRowSizing = True
        Me.grvSaldoTotale.OptionsFilter.AllowFilterEditor = False
        Me.grvSaldoTotale.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvSaldoTotale.OptionsNavigation.UseTabKey = False
        Me.grvSaldoTotale.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvSaldoTotale.OptionsView.ColumnAutoWidth = False
        Me.grvSaldoTotale.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvSaldoTotale.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvSaldoTotale.OptionsView.ShowGroupPanel = False
        Me.grvSaldoTotale.RowHeight = 14
        '
        'xx_datdoc
        '
        Me.xx_datdoc.AppearanceCell.Options.UseBackColor = True
        Me.xx_datdoc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_datdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_datdoc.Caption = "Data"
        Me.xx_datdoc.Enabled = True
        Me.xx_datdoc.FieldName = "xx_datdoc"
        Me.xx_datdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_datdoc.Name = "xx_datdoc"
        Me.xx_datdoc.NTSRepositoryComboBox = Nothing
        Me.xx_datdoc.NTSRepositoryItemCheck = Nothing
        Me.xx_datdoc.NTSRepositoryItemMemo = Nothing
        Me.xx_datdoc.NTSRepositoryItemText = Nothing
        Me.xx_datdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_datdoc.OptionsFilter.AllowFilter = False
        Me.xx_datdoc.Visible = True
        Me.xx_datdoc.VisibleIndex = 0
        '
        'xx_totale
        '
        Me.xx_totale.AppearanceCell.Options.UseBackColor = True
        Me.xx_totale.AppearanceCell.Options.UseTextOptions = True
        Me.xx_totale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_totale.Caption = "Importo"
        Me.xx_totale.Enabled = True
        Me.xx_totale.FieldName = "xx_totale"
        Me.xx_totale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_totale.Name = "xx_totale"
        Me.xx_totale.NTSRepositoryComboBox = Nothing
        Me.xx_totale.NTSRepositoryItemCheck = Nothing
        Me.xx_totale.NTSRepositoryItemMemo = Nothing
        Me.xx_totale.NTSRepositoryItemText = Nothing
        Me.xx_totale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_totale.OptionsFilter.AllowFilter = False
        Me.xx_totale.Visible = True
        Me.xx_totale.VisibleIndex = 1
        '
        'xx_tipork
        '
        Me.xx_tipork.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_tipork.Caption = "Tipo"
        Me.xx_tipork.Enabled = True
        Me.xx_tipork.FieldName = "xx_tipork"
        Me.xx_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipork.Name = "xx_tipork"
        Me.xx_tipork.NTSRepositoryComboBox = Nothing
        Me.xx_tipork.NTSRepositoryItemCheck = Nothing
        Me.xx_tipork.NTSRepositoryItemMemo = Nothing
        Me.xx_tipork.NTSRepositoryItemText = Nothing
        Me.xx_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tipork.OptionsFilter.AllowFilter = False
        Me.xx_tipork.Visible = True
        Me.xx_tipork.VisibleIndex = 2
        '
        'xx_anno
        '
        Me.xx_anno.AppearanceCell.Options.UseBackColor = True
        Me.xx_anno.AppearanceCell.Options.UseTextOptions = True
        Me.xx_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_anno.Caption = "Anno"
        Me.xx_anno.Enabled = True
        Me.xx_anno.FieldName = "xx_anno"
        Me.xx_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_anno.Name = "xx_anno"
        Me.xx_anno.NTSRepositoryComboBox = Nothing
        Me.xx_anno.NTSRepositoryItemCheck = Nothing
        Me.xx_anno.NTSRepositoryItemMemo = Nothing
        Me.xx_anno.NTSRepositoryItemText = Nothing
        Me.xx_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_anno.OptionsFilter.AllowFilter = False
        Me.xx_anno.Visible = True
        Me.xx_anno.VisibleIndex = 3
        '
        'xx_serie
        '
        Me.xx_serie.AppearanceCell.Options.UseBackColor = True
        Me.xx_serie.AppearanceCell.Options.UseTextOptions = True
        Me.xx_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_serie.Caption = "Serie"
        Me.xx_serie.Enabled = True
        Me.xx_serie.FieldName = "xx_serie"
        Me.xx_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_serie.Name = "xx_serie"
        Me.xx_serie.NTSRepositoryComboBox = Nothing
        Me.xx_serie.NTSRepositoryItemCheck = Nothing
        Me.xx_serie.NTSRepositoryItemMemo = Nothing
        Me.xx_serie.NTSRepositoryItemText = Nothing
        Me.xx_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_serie.OptionsFilter.AllowFilter = False
        Me.xx_serie.Visible = True
        Me.xx_serie.VisibleIndex = 4
        '
        'xx_numdoc
        '
        Me.xx_numdoc.AppearanceCell.Options.UseBackColor = True
        Me.xx_numdoc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_numdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_numdoc.Caption = "Numero"
        Me.xx_numdoc.Enabled = True
        Me.xx_numdoc.FieldName = "xx_numdoc"
        Me.xx_numdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_numdoc.Name = "xx_numdoc"
        Me.xx_numdoc.NTSRepositoryComboBox = Nothing
        Me.xx_numdoc.NTSRepositoryItemCheck = Nothing
        Me.xx_numdoc.NTSRepositoryItemMemo = Nothing
        Me.xx_numdoc.NTSRepositoryItemText = Nothing
        Me.xx_numdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_numdoc.OptionsFilter.AllowFilter = False
        Me.xx_numdoc.Visible = True
        Me.xx_numdoc.VisibleIndex = 5
        '
        'xx_codcauc
        '
        Me.xx_codcauc.AppearanceCell.Options.UseBackColor = True
        Me.xx_codcauc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codcauc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codcauc.Caption = "Causale"
        Me.xx_codcauc.Enabled = True
        Me.xx_codcauc.FieldName = "xx_codcauc"
        Me.xx_codcauc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codcauc.Name = "xx_codcauc"
        Me.xx_codcauc.NTSRepositoryComboBox = Nothing
        Me.xx_codcauc.NTSRepositoryItemCheck = Nothing
        Me.xx_codcauc.NTSRepositoryItemMemo = Nothing
        Me.xx_codcauc.NTSRepositoryItemText = Nothing
        Me.xx_codcauc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codcauc.OptionsFilter.AllowFilter = False
        Me.xx_codcauc.Visible = True
        Me.xx_codcauc.VisibleIndex = 6
        '
        'xx_descauc
        '
        Me.xx_descauc.AppearanceCell.Options.UseBackColor = True
        Me.xx_descauc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descauc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_descauc.Caption = "Descr. Causale"
        Me.xx_descauc.Enabled = True
        Me.xx_descauc.FieldName = "xx_descauc"
        Me.xx_descauc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descauc.Name = "xx_descauc"
        Me.xx_descauc.NTSRepositoryComboBox = Nothing
        Me.xx_descauc.NTSRepositoryItemCheck = Nothing
        Me.xx_descauc.NTSRepositoryItemMemo = Nothing
        Me.xx_descauc.NTSRepositoryItemText = Nothing
        Me.xx_descauc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_descauc.OptionsFilter.AllowFilter = False
        Me.xx_descauc.Visible = True
        Me.xx_descauc.VisibleIndex = 7
        '
        'xx_opnome
        '
        Me.xx_opnome.AppearanceCell.Options.UseBackColor = True
        Me.xx_opnome.AppearanceCell.Options.UseTextOptions = True
        Me.xx_opnome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_opnome.Caption = "Operatore"
        Me.xx_opnome.Enabled = True
        Me.xx_opnome.FieldName = "xx_opnome"
        Me.xx_opnome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_opnome.Name = "xx_opnome"
        Me.xx_opnome.NTSRepositoryComboBox = Nothing
        Me.xx_opnome.NTSRepositoryItemCheck = Nothing
        Me.xx_opnome.NTSRepositoryItemMemo = Nothing
        Me.xx_opnome.NTSRepositoryItemText = Nothing
        Me.xx_opnome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_opnome.OptionsFilter.AllowFilter = False
        Me.xx_opnome.Visible = True
        Me.xx_opnome.VisibleIndex = 8
        '
        'xx_codrepc
        '
        Me.xx_codrepc.AppearanceCell.Options.UseBackColor = True
        Me.xx_codrepc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codrepc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codrepc.Caption = "Punto cassa"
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
        Me.xx_codrepc.VisibleIndex = 9
        '
        'xx_saldop
        '
        Me.xx_saldop.AppearanceCell.Options.UseBackColor = True
        Me.xx_saldop.AppearanceCell.Options.UseTextOptions = True
        Me.xx_saldop.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_saldop.Caption = "Saldo Progressivo"
        Me.xx_saldop.Enabled = True
        Me.xx_saldop.FieldName = "xx_saldop"
        Me.xx_saldop.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_saldop.Name = "xx_saldop"
        Me.xx_saldop.NTSRepositoryComboBox = Nothing
        Me.xx_saldop.NTSRepositoryItemCheck = Nothing
        Me.xx_saldop.NTSRepositoryItemMemo = Nothing
        Me.xx_saldop.NTSRepositoryItemText = Nothing
        Me.xx_saldop.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_saldop.OptionsFilter.AllowFilter = False
        Me.xx_saldop.Visible = True
        Me.xx_saldop.VisibleIndex = 10
        '
        'pnTopSaldoTotale
        '
        Me.pnTopSaldoTotale.AllowDrop = True
        Me.pnTopSaldoTotale.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTopSaldoTotale.Appearance.Options.UseBackColor = True
        Me.pnTopSaldoTotale.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTopSaldoTotale.Controls.Add(Me.cmdCercaDoc)
        Me.pnTopSaldoTotale.Controls.Add(Me.edAData)
        Me.pnTopSaldoTotale.Controls.Add(Me.edDaData)
        Me.pnTopSaldoTotale.Controls.Add(Me.lbAData)
        Me.pnTopSaldoTotale.Controls.Add(Me.lbDaData)
        Me.pnTopSaldoTotale.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTopSaldoTotale.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTopSaldoTotale.Location = New System.Drawing.Point(0, 0)
        Me.pnTopSaldoTotale.Name = "pnTopSaldoTotale"
        Me.pnTopSaldoTotale.NTSActiveTrasparency = True
        Me.pnTopSaldoTotale.Size = New System.Drawing.Size(386, 33)
        Me.pnTopSaldoTotale.TabIndex = 2
        Me.pnTopSaldoTotale.Text = "NtsPanel2"
        '
        'cmdCercaDoc
        '
        Me.cmdCercaDoc.Image = CType(resources.GetObject("cmdCercaDoc.Image"), System.Drawing.Image)
        Me.cmdCercaDoc.ImagePath = ""
        Me.cmdCercaDoc.ImageText = ""
        Me.cmdCercaDoc.Location = New System.Drawing.Point(245, 1)
        Me.cmdCercaDoc.Name = "cmdCercaDoc"
        Me.cmdCercaDoc.NTSContextMenu = Nothing
        Me.cmdCercaDoc.Size = New System.Drawing.Size(92, 30)
        Me.cmdCercaDoc.TabIndex = 4
        Me.cmdCercaDoc.Text = "Cerca"
        '
        'edAData
        '
        Me.edAData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAData.EditValue = "31/12/2099"
        Me.edAData.Location = New System.Drawing.Point(159, 4)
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
        Me.edAData.Size = New System.Drawing.Size(80, 24)
        Me.edAData.TabIndex = 3
        '
        'edDaData
        '
        Me.edDaData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaData.EditValue = "01/01/1900"
        Me.edDaData.Location = New System.Drawing.Point(54, 4)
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
        Me.edDaData.Size = New System.Drawing.Size(80, 24)
        Me.edDaData.TabIndex = 2
        '
        'lbAData
        '
        Me.lbAData.AutoSize = True
        Me.lbAData.BackColor = System.Drawing.Color.Transparent
        Me.lbAData.Location = New System.Drawing.Point(140, 9)
        Me.lbAData.Name = "lbAData"
        Me.lbAData.NTSDbField = ""
        Me.lbAData.Size = New System.Drawing.Size(13, 13)
        Me.lbAData.TabIndex = 1
        Me.lbAData.Text = "a"
        Me.lbAData.Tooltip = ""
        Me.lbAData.UseMnemonic = False
        '
        'lbDaData
        '
        Me.lbDaData.AutoSize = True
        Me.lbDaData.BackColor = System.Drawing.Color.Transparent
        Me.lbDaData.Location = New System.Drawing.Point(3, 10)
        Me.lbDaData.Name = "lbDaData"
        Me.lbDaData.NTSDbField = ""
        Me.lbDaData.Size = New System.Drawing.Size(45, 13)
        Me.lbDaData.TabIndex = 0
        Me.lbDaData.Text = "Da data"
        Me.lbDaData.Tooltip = ""
        Me.lbDaData.UseMnemonic = False
        '
        'pnTotali
        '
        Me.pnTotali.AllowDrop = True
        Me.pnTotali.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTotali.Appearance.Options.UseBackColor = True
        Me.pnTotali.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTotali.Controls.Add(Me.lbTotDoc)
        Me.pnTotali.Controls.Add(Me.cmdStoricoAcquisti)
        Me.pnTotali.Controls.Add(Me.cmdEsci)
        Me.pnTotali.Controls.Add(Me.cmdNuovoIncasso)
        Me.pnTotali.Controls.Add(Me.edAdOggi)
        Me.pnTotali.Controls.Add(Me.edTotale)
        Me.pnTotali.Controls.Add(Me.edTotaleDoc)
        Me.pnTotali.Controls.Add(Me.edDocVendita)
        Me.pnTotali.Controls.Add(Me.edCreditiClie)
        Me.pnTotali.Controls.Add(Me.edContabile)
        Me.pnTotali.Controls.Add(Me.opTotale)
        Me.pnTotali.Controls.Add(Me.opDocVendita)
        Me.pnTotali.Controls.Add(Me.opCreditiClie)
        Me.pnTotali.Controls.Add(Me.opContabile)
        Me.pnTotali.Controls.Add(Me.lbAdOggi)
        Me.pnTotali.Controls.Add(Me.lbCliente)
        Me.pnTotali.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTotali.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTotali.Location = New System.Drawing.Point(0, 0)
        Me.pnTotali.Name = "pnTotali"
        Me.pnTotali.NTSActiveTrasparency = True
        Me.pnTotali.Size = New System.Drawing.Size(688, 139)
        Me.pnTotali.TabIndex = 0
        Me.pnTotali.Text = "NtsPanel1"
        '
        'lbTotDoc
        '
        Me.lbTotDoc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTotDoc.AutoSize = True
        Me.lbTotDoc.BackColor = System.Drawing.Color.Transparent
        Me.lbTotDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotDoc.Location = New System.Drawing.Point(341, 87)
        Me.lbTotDoc.Name = "lbTotDoc"
        Me.lbTotDoc.NTSDbField = ""
        Me.lbTotDoc.Size = New System.Drawing.Size(89, 13)
        Me.lbTotDoc.TabIndex = 11
        Me.lbTotDoc.Text = "Totale documenti"
        Me.lbTotDoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbTotDoc.Tooltip = ""
        Me.lbTotDoc.UseMnemonic = False
        '
        'cmdStoricoAcquisti
        '
        Me.cmdStoricoAcquisti.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdStoricoAcquisti.Appearance.Options.UseTextOptions = True
        Me.cmdStoricoAcquisti.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdStoricoAcquisti.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdStoricoAcquisti.Image = CType(resources.GetObject("cmdStoricoAcquisti.Image"), System.Drawing.Image)
        Me.cmdStoricoAcquisti.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdStoricoAcquisti.ImagePath = ""
        Me.cmdStoricoAcquisti.ImageText = "Storico Acquisti"
        Me.cmdStoricoAcquisti.Location = New System.Drawing.Point(519, 3)
        Me.cmdStoricoAcquisti.Name = "cmdStoricoAcquisti"
        Me.cmdStoricoAcquisti.NTSContextMenu = Nothing
        Me.cmdStoricoAcquisti.Size = New System.Drawing.Size(80, 60)
        Me.cmdStoricoAcquisti.TabIndex = 10
        Me.cmdStoricoAcquisti.Text = "Storico Acquisti"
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
        Me.cmdEsci.Location = New System.Drawing.Point(605, 3)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.NTSContextMenu = Nothing
        Me.cmdEsci.Size = New System.Drawing.Size(80, 60)
        Me.cmdEsci.TabIndex = 10
        Me.cmdEsci.Text = "Esci"
        '
        'cmdNuovoIncasso
        '
        Me.cmdNuovoIncasso.Appearance.Options.UseTextOptions = True
        Me.cmdNuovoIncasso.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdNuovoIncasso.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdNuovoIncasso.Image = CType(resources.GetObject("cmdNuovoIncasso.Image"), System.Drawing.Image)
        Me.cmdNuovoIncasso.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdNuovoIncasso.ImagePath = ""
        Me.cmdNuovoIncasso.ImageText = "Mov. di Cassa"
        Me.cmdNuovoIncasso.Location = New System.Drawing.Point(433, 3)
        Me.cmdNuovoIncasso.Name = "cmdNuovoIncasso"
        Me.cmdNuovoIncasso.NTSContextMenu = Nothing
        Me.cmdNuovoIncasso.Size = New System.Drawing.Size(80, 60)
        Me.cmdNuovoIncasso.TabIndex = 9
        Me.cmdNuovoIncasso.Text = "Movimenti Cassa"
        '
        'edAdOggi
        '
        Me.edAdOggi.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edAdOggi.EditValue = "0"
        Me.edAdOggi.Location = New System.Drawing.Point(433, 108)
        Me.edAdOggi.Name = "edAdOggi"
        Me.edAdOggi.NTSDbField = ""
        Me.edAdOggi.NTSFormat = "0"
        Me.edAdOggi.NTSForzaVisZoom = False
        Me.edAdOggi.NTSOldValue = ""
        Me.edAdOggi.Properties.Appearance.BackColor = System.Drawing.Color.MistyRose
        Me.edAdOggi.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edAdOggi.Properties.Appearance.Options.UseBackColor = True
        Me.edAdOggi.Properties.Appearance.Options.UseFont = True
        Me.edAdOggi.Properties.Appearance.Options.UseTextOptions = True
        Me.edAdOggi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAdOggi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAdOggi.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAdOggi.Properties.AutoHeight = False
        Me.edAdOggi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAdOggi.Properties.MaxLength = 65536
        Me.edAdOggi.Properties.ReadOnly = True
        Me.edAdOggi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAdOggi.Size = New System.Drawing.Size(92, 26)
        Me.edAdOggi.TabIndex = 8
        Me.edAdOggi.Visible = False
        '
        'edTotale
        '
        Me.edTotale.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotale.EditValue = "0"
        Me.edTotale.Location = New System.Drawing.Point(245, 108)
        Me.edTotale.Name = "edTotale"
        Me.edTotale.NTSDbField = ""
        Me.edTotale.NTSFormat = "0"
        Me.edTotale.NTSForzaVisZoom = False
        Me.edTotale.NTSOldValue = ""
        Me.edTotale.Properties.Appearance.BackColor = System.Drawing.Color.MistyRose
        Me.edTotale.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edTotale.Properties.Appearance.Options.UseBackColor = True
        Me.edTotale.Properties.Appearance.Options.UseFont = True
        Me.edTotale.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotale.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotale.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotale.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotale.Properties.AutoHeight = False
        Me.edTotale.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotale.Properties.MaxLength = 65536
        Me.edTotale.Properties.ReadOnly = True
        Me.edTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotale.Size = New System.Drawing.Size(92, 26)
        Me.edTotale.TabIndex = 8
        '
        'edTotaleDoc
        '
        Me.edTotaleDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTotaleDoc.EditValue = "0"
        Me.edTotaleDoc.Location = New System.Drawing.Point(433, 81)
        Me.edTotaleDoc.Name = "edTotaleDoc"
        Me.edTotaleDoc.NTSDbField = ""
        Me.edTotaleDoc.NTSFormat = "0"
        Me.edTotaleDoc.NTSForzaVisZoom = False
        Me.edTotaleDoc.NTSOldValue = ""
        Me.edTotaleDoc.Properties.Appearance.BackColor = System.Drawing.Color.MistyRose
        Me.edTotaleDoc.Properties.Appearance.Options.UseBackColor = True
        Me.edTotaleDoc.Properties.Appearance.Options.UseTextOptions = True
        Me.edTotaleDoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTotaleDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTotaleDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTotaleDoc.Properties.AutoHeight = False
        Me.edTotaleDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTotaleDoc.Properties.MaxLength = 65536
        Me.edTotaleDoc.Properties.ReadOnly = True
        Me.edTotaleDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTotaleDoc.Size = New System.Drawing.Size(92, 24)
        Me.edTotaleDoc.TabIndex = 7
        '
        'edDocVendita
        '
        Me.edDocVendita.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDocVendita.EditValue = "0"
        Me.edDocVendita.Location = New System.Drawing.Point(245, 81)
        Me.edDocVendita.Name = "edDocVendita"
        Me.edDocVendita.NTSDbField = ""
        Me.edDocVendita.NTSFormat = "0"
        Me.edDocVendita.NTSForzaVisZoom = False
        Me.edDocVendita.NTSOldValue = ""
        Me.edDocVendita.Properties.Appearance.BackColor = System.Drawing.Color.MistyRose
        Me.edDocVendita.Properties.Appearance.Options.UseBackColor = True
        Me.edDocVendita.Properties.Appearance.Options.UseTextOptions = True
        Me.edDocVendita.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDocVendita.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDocVendita.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDocVendita.Properties.AutoHeight = False
        Me.edDocVendita.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDocVendita.Properties.MaxLength = 65536
        Me.edDocVendita.Properties.ReadOnly = True
        Me.edDocVendita.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDocVendita.Size = New System.Drawing.Size(92, 24)
        Me.edDocVendita.TabIndex = 7
        '
        'edCreditiClie
        '
        Me.edCreditiClie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCreditiClie.EditValue = "0"
        Me.edCreditiClie.Location = New System.Drawing.Point(245, 54)
        Me.edCreditiClie.Name = "edCreditiClie"
        Me.edCreditiClie.NTSDbField = ""
        Me.edCreditiClie.NTSFormat = "0"
        Me.edCreditiClie.NTSForzaVisZoom = False
        Me.edCreditiClie.NTSOldValue = ""
        Me.edCreditiClie.Properties.Appearance.BackColor = System.Drawing.Color.PaleGreen
        Me.edCreditiClie.Properties.Appearance.Options.UseBackColor = True
        Me.edCreditiClie.Properties.Appearance.Options.UseTextOptions = True
        Me.edCreditiClie.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCreditiClie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCreditiClie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCreditiClie.Properties.AutoHeight = False
        Me.edCreditiClie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCreditiClie.Properties.MaxLength = 65536
        Me.edCreditiClie.Properties.ReadOnly = True
        Me.edCreditiClie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCreditiClie.Size = New System.Drawing.Size(92, 24)
        Me.edCreditiClie.TabIndex = 6
        '
        'edContabile
        '
        Me.edContabile.Cursor = System.Windows.Forms.Cursors.Default
        Me.edContabile.EditValue = "0"
        Me.edContabile.Location = New System.Drawing.Point(245, 27)
        Me.edContabile.Name = "edContabile"
        Me.edContabile.NTSDbField = ""
        Me.edContabile.NTSFormat = "0"
        Me.edContabile.NTSForzaVisZoom = False
        Me.edContabile.NTSOldValue = ""
        Me.edContabile.Properties.Appearance.BackColor = System.Drawing.Color.MistyRose
        Me.edContabile.Properties.Appearance.Options.UseBackColor = True
        Me.edContabile.Properties.Appearance.Options.UseTextOptions = True
        Me.edContabile.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edContabile.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edContabile.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edContabile.Properties.AutoHeight = False
        Me.edContabile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edContabile.Properties.MaxLength = 65536
        Me.edContabile.Properties.ReadOnly = True
        Me.edContabile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edContabile.Size = New System.Drawing.Size(92, 24)
        Me.edContabile.TabIndex = 5
        '
        'opTotale
        '
        Me.opTotale.Cursor = System.Windows.Forms.Cursors.Default
        Me.opTotale.Location = New System.Drawing.Point(4, 110)
        Me.opTotale.Name = "opTotale"
        Me.opTotale.NTSCheckValue = "S"
        Me.opTotale.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opTotale.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opTotale.Properties.Appearance.Options.UseBackColor = True
        Me.opTotale.Properties.Appearance.Options.UseFont = True
        Me.opTotale.Properties.AutoHeight = False
        Me.opTotale.Properties.Caption = "Saldo Totale"
        Me.opTotale.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opTotale.Size = New System.Drawing.Size(220, 24)
        Me.opTotale.TabIndex = 4
        '
        'opDocVendita
        '
        Me.opDocVendita.Cursor = System.Windows.Forms.Cursors.Default
        Me.opDocVendita.Location = New System.Drawing.Point(4, 82)
        Me.opDocVendita.Name = "opDocVendita"
        Me.opDocVendita.NTSCheckValue = "S"
        Me.opDocVendita.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opDocVendita.Properties.Appearance.Options.UseBackColor = True
        Me.opDocVendita.Properties.AutoHeight = False
        Me.opDocVendita.Properties.Caption = "Saldo Documenti di Vendita"
        Me.opDocVendita.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opDocVendita.Size = New System.Drawing.Size(220, 24)
        Me.opDocVendita.TabIndex = 3
        '
        'opCreditiClie
        '
        Me.opCreditiClie.Cursor = System.Windows.Forms.Cursors.Default
        Me.opCreditiClie.Location = New System.Drawing.Point(4, 55)
        Me.opCreditiClie.Name = "opCreditiClie"
        Me.opCreditiClie.NTSCheckValue = "S"
        Me.opCreditiClie.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opCreditiClie.Properties.Appearance.Options.UseBackColor = True
        Me.opCreditiClie.Properties.AutoHeight = False
        Me.opCreditiClie.Properties.Caption = "Saldo Incasso (+)\Pagamenti (-) Crediti"
        Me.opCreditiClie.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opCreditiClie.Size = New System.Drawing.Size(220, 24)
        Me.opCreditiClie.TabIndex = 2
        '
        'opContabile
        '
        Me.opContabile.Cursor = System.Windows.Forms.Cursors.Default
        Me.opContabile.Location = New System.Drawing.Point(4, 28)
        Me.opContabile.Name = "opContabile"
        Me.opContabile.NTSCheckValue = "S"
        Me.opContabile.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opContabile.Properties.Appearance.Options.UseBackColor = True
        Me.opContabile.Properties.AutoHeight = False
        Me.opContabile.Properties.Caption = "Saldo Contabile"
        Me.opContabile.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opContabile.Size = New System.Drawing.Size(220, 24)
        Me.opContabile.TabIndex = 1
        '
        'lbAdOggi
        '
        Me.lbAdOggi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbAdOggi.AutoSize = True
        Me.lbAdOggi.BackColor = System.Drawing.Color.Transparent
        Me.lbAdOggi.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAdOggi.Location = New System.Drawing.Point(358, 112)
        Me.lbAdOggi.Name = "lbAdOggi"
        Me.lbAdOggi.NTSDbField = ""
        Me.lbAdOggi.Size = New System.Drawing.Size(73, 19)
        Me.lbAdOggi.TabIndex = 0
        Me.lbAdOggi.Text = "Ad Oggi"
        Me.lbAdOggi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbAdOggi.Tooltip = ""
        Me.lbAdOggi.UseMnemonic = False
        Me.lbAdOggi.Visible = False
        '
        'lbCliente
        '
        Me.lbCliente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCliente.BackColor = System.Drawing.Color.Transparent
        Me.lbCliente.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCliente.Location = New System.Drawing.Point(4, 6)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.NTSDbField = ""
        Me.lbCliente.Size = New System.Drawing.Size(423, 16)
        Me.lbCliente.TabIndex = 0
        Me.lbCliente.Text = "4010000 Descrizione cliente"
        Me.lbCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbCliente.Tooltip = ""
        Me.lbCliente.UseMnemonic = False
        '
        'FRMRESCCL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(688, 496)
        Me.Controls.Add(Me.pnAll)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMRESCCL"
        Me.NTSLastControlFocussed = Me.grCreditiClie
        Me.Text = "SCHEDA CLIENTE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        CType(Me.pnDettaglio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDettaglio.ResumeLayout(False)
        CType(Me.pnDocumentoVend, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDocumentoVend.ResumeLayout(False)
        CType(Me.grDoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvDoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCreditiClie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCreditiClie.ResumeLayout(False)
        CType(Me.grCreditiClie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvCreditiClie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnContabile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnContabile.ResumeLayout(False)
        CType(Me.grContabile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvContabile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTopContabile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTopContabile.ResumeLayout(False)
        Me.pnTopContabile.PerformLayout()
        CType(Me.opCronologico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opPartite.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnSaldoTotale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnSaldoTotale.ResumeLayout(False)
        CType(Me.grTotale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvSaldoTotale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTopSaldoTotale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTopSaldoTotale.ResumeLayout(False)
        Me.pnTopSaldoTotale.PerformLayout()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTotali, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTotali.ResumeLayout(False)
        Me.pnTotali.PerformLayout()
        CType(Me.edAdOggi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotale.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTotaleDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDocVendita.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCreditiClie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edContabile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opTotale.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opDocVendita.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opCreditiClie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opContabile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
