Partial Class FRMREIMPE
    Inherits FRM__CHIL
#Region " Codice generato da Progettazione Windows Form "

    'Richiesto da Progettazione Windows Form
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  Non modificarla nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.pnAll = New SytaVan.NTSPanel
        Me.grComm = New SytaVan.NTSGrid
        Me.grvComm = New SytaVan.NTSGridView
        Me.xxt_sel = New SytaVan.NTSGridColumn
        Me.tc_conto = New SytaVan.NTSGridColumn
        Me.xxt_conto = New SytaVan.NTSGridColumn
        Me.tc_datcom = New SytaVan.NTSGridColumn
        Me.tc_codrepc = New SytaVan.NTSGridColumn
        Me.tc_numcom = New SytaVan.NTSGridColumn
        Me.tc_andescr1 = New SytaVan.NTSGridColumn
        Me.tc_andescr2 = New SytaVan.NTSGridColumn
        Me.grAcc = New SytaVan.NTSGrid
        Me.grvAcc = New SytaVan.NTSGridView
        Me.tm_tipork = New SytaVan.NTSGridColumn
        Me.tm_anno = New SytaVan.NTSGridColumn
        Me.tm_serie = New SytaVan.NTSGridColumn
        Me.tm_numdoc = New SytaVan.NTSGridColumn
        Me.tm_datdoc = New SytaVan.NTSGridColumn
        Me.tm_conto = New SytaVan.NTSGridColumn
        Me.xxa_conto = New SytaVan.NTSGridColumn
        Me.tm_totdoc = New SytaVan.NTSGridColumn
        Me.tm_totacceva = New SytaVan.NTSGridColumn
        Me.tm_totaccevav = New SytaVan.NTSGridColumn
        Me.xxa_accresiduo = New SytaVan.NTSGridColumn
        Me.tm_annpar = New SytaVan.NTSGridColumn
        Me.tm_alfpar = New SytaVan.NTSGridColumn
        Me.tm_numpar = New SytaVan.NTSGridColumn
        Me.tm_datpar = New SytaVan.NTSGridColumn
        Me.tm_riferim = New SytaVan.NTSGridColumn
        Me.tm_commeca = New SytaVan.NTSGridColumn
        Me.xxa_commeca = New SytaVan.NTSGridColumn
        Me.tm_tipobf = New SytaVan.NTSGridColumn
        Me.xxa_tipobf = New SytaVan.NTSGridColumn
        Me.tm_magaz = New SytaVan.NTSGridColumn
        Me.xxa_magaz = New SytaVan.NTSGridColumn
        Me.tm_magaz2 = New SytaVan.NTSGridColumn
        Me.xxa_magaz2 = New SytaVan.NTSGridColumn
        Me.tm_magimp = New SytaVan.NTSGridColumn
        Me.xxa_magimp = New SytaVan.NTSGridColumn
        Me.tm_coddest = New SytaVan.NTSGridColumn
        Me.tm_codpaga = New SytaVan.NTSGridColumn
        Me.xxa_codpaga = New SytaVan.NTSGridColumn
        Me.xxa_coddest = New SytaVan.NTSGridColumn
        Me.tm_vistato = New SytaVan.NTSGridColumn
        Me.tm_annotco = New SytaVan.NTSGridColumn
        Me.tm_codstag = New SytaVan.NTSGridColumn
        Me.xxa_codstag = New SytaVan.NTSGridColumn
        Me.grRighe = New SytaVan.NTSGrid
        Me.grvRighe = New SytaVan.NTSGridView
        Me.xx_seleziona = New SytaVan.NTSGridColumn
        Me.xx_quadaeva = New SytaVan.NTSGridColumn
        Me.xx_flevasdaeva = New SytaVan.NTSGridColumn
        Me.xx_contor = New SytaVan.NTSGridColumn
        Me.xx_desconto = New SytaVan.NTSGridColumn
        Me.mo_codart = New SytaVan.NTSGridColumn
        Me.mo_descr = New SytaVan.NTSGridColumn
        Me.mo_magaz = New SytaVan.NTSGridColumn
        Me.xx_magazr = New SytaVan.NTSGridColumn
        Me.mo_fase = New SytaVan.NTSGridColumn
        Me.mo_tipork = New SytaVan.NTSGridColumn
        Me.mo_anno = New SytaVan.NTSGridColumn
        Me.mo_serie = New SytaVan.NTSGridColumn
        Me.mo_numord = New SytaVan.NTSGridColumn
        Me.mo_riga = New SytaVan.NTSGridColumn
        Me.xx_datord = New SytaVan.NTSGridColumn
        Me.mo_datcons = New SytaVan.NTSGridColumn
        Me.mo_quant = New SytaVan.NTSGridColumn
        Me.mo_quapre = New SytaVan.NTSGridColumn
        Me.mo_quaeva = New SytaVan.NTSGridColumn
        Me.xx_qtares = New SytaVan.NTSGridColumn
        Me.mo_valore = New SytaVan.NTSGridColumn
        Me.xx_annpar = New SytaVan.NTSGridColumn
        Me.xx_alfpar = New SytaVan.NTSGridColumn
        Me.xx_numpar = New SytaVan.NTSGridColumn
        Me.xx_riferim = New SytaVan.NTSGridColumn
        Me.mo_note = New SytaVan.NTSGridColumn
        Me.mo_prezzo = New SytaVan.NTSGridColumn
        Me.mo_scont1 = New SytaVan.NTSGridColumn
        Me.mo_scont2 = New SytaVan.NTSGridColumn
        Me.mo_scont3 = New SytaVan.NTSGridColumn
        Me.mo_scont4 = New SytaVan.NTSGridColumn
        Me.mo_scont5 = New SytaVan.NTSGridColumn
        Me.mo_scont6 = New SytaVan.NTSGridColumn
        Me.xx_prezzonetto = New SytaVan.NTSGridColumn
        Me.mo_commeca = New SytaVan.NTSGridColumn
        Me.mo_subcommeca = New SytaVan.NTSGridColumn
        Me.xx_commecar = New SytaVan.NTSGridColumn
        Me.xx_articopadre = New SytaVan.NTSGridColumn
        Me.xx_desarticopadre = New SytaVan.NTSGridColumn
        Me.xx_agente = New SytaVan.NTSGridColumn
        Me.xx_desagente = New SytaVan.NTSGridColumn
        Me.xx_codappr = New SytaVan.NTSGridColumn
        Me.xx_desappr = New SytaVan.NTSGridColumn
        Me.mo_desint = New SytaVan.NTSGridColumn
        Me.xx_codalt = New SytaVan.NTSGridColumn
        Me.xx_comanda = New SytaVan.NTSGridColumn
        Me.mo_quant01 = New SytaVan.NTSGridColumn
        Me.mo_quant02 = New SytaVan.NTSGridColumn
        Me.mo_quant03 = New SytaVan.NTSGridColumn
        Me.mo_quant04 = New SytaVan.NTSGridColumn
        Me.mo_quant05 = New SytaVan.NTSGridColumn
        Me.mo_quant06 = New SytaVan.NTSGridColumn
        Me.mo_quant07 = New SytaVan.NTSGridColumn
        Me.mo_quant08 = New SytaVan.NTSGridColumn
        Me.mo_quant09 = New SytaVan.NTSGridColumn
        Me.mo_quant10 = New SytaVan.NTSGridColumn
        Me.mo_quant11 = New SytaVan.NTSGridColumn
        Me.mo_quant12 = New SytaVan.NTSGridColumn
        Me.mo_quant13 = New SytaVan.NTSGridColumn
        Me.mo_quant14 = New SytaVan.NTSGridColumn
        Me.mo_quant15 = New SytaVan.NTSGridColumn
        Me.mo_quant16 = New SytaVan.NTSGridColumn
        Me.mo_quant17 = New SytaVan.NTSGridColumn
        Me.mo_quant18 = New SytaVan.NTSGridColumn
        Me.mo_quant19 = New SytaVan.NTSGridColumn
        Me.mo_quant20 = New SytaVan.NTSGridColumn
        Me.mo_quant21 = New SytaVan.NTSGridColumn
        Me.mo_quant22 = New SytaVan.NTSGridColumn
        Me.mo_quant23 = New SytaVan.NTSGridColumn
        Me.mo_quant24 = New SytaVan.NTSGridColumn
        Me.mo_quaeva01 = New SytaVan.NTSGridColumn
        Me.mo_quaeva02 = New SytaVan.NTSGridColumn
        Me.mo_quaeva03 = New SytaVan.NTSGridColumn
        Me.mo_quaeva04 = New SytaVan.NTSGridColumn
        Me.mo_quaeva05 = New SytaVan.NTSGridColumn
        Me.mo_quaeva06 = New SytaVan.NTSGridColumn
        Me.mo_quaeva07 = New SytaVan.NTSGridColumn
        Me.mo_quaeva08 = New SytaVan.NTSGridColumn
        Me.mo_quaeva09 = New SytaVan.NTSGridColumn
        Me.mo_quaeva10 = New SytaVan.NTSGridColumn
        Me.mo_quaeva11 = New SytaVan.NTSGridColumn
        Me.mo_quaeva12 = New SytaVan.NTSGridColumn
        Me.mo_quaeva13 = New SytaVan.NTSGridColumn
        Me.mo_quaeva14 = New SytaVan.NTSGridColumn
        Me.mo_quaeva15 = New SytaVan.NTSGridColumn
        Me.mo_quaeva16 = New SytaVan.NTSGridColumn
        Me.mo_quaeva17 = New SytaVan.NTSGridColumn
        Me.mo_quaeva18 = New SytaVan.NTSGridColumn
        Me.mo_quaeva19 = New SytaVan.NTSGridColumn
        Me.mo_quaeva20 = New SytaVan.NTSGridColumn
        Me.mo_quaeva21 = New SytaVan.NTSGridColumn
        Me.mo_quaeva22 = New SytaVan.NTSGridColumn
        Me.mo_quaeva23 = New SytaVan.NTSGridColumn
        Me.mo_quaeva24 = New SytaVan.NTSGridColumn
        Me.mo_quapre01 = New SytaVan.NTSGridColumn
        Me.mo_quapre02 = New SytaVan.NTSGridColumn
        Me.mo_quapre03 = New SytaVan.NTSGridColumn
        Me.mo_quapre04 = New SytaVan.NTSGridColumn
        Me.mo_quapre05 = New SytaVan.NTSGridColumn
        Me.mo_quapre06 = New SytaVan.NTSGridColumn
        Me.mo_quapre07 = New SytaVan.NTSGridColumn
        Me.mo_quapre08 = New SytaVan.NTSGridColumn
        Me.mo_quapre09 = New SytaVan.NTSGridColumn
        Me.mo_quapre10 = New SytaVan.NTSGridColumn
        Me.mo_quapre11 = New SytaVan.NTSGridColumn
        Me.mo_quapre12 = New SytaVan.NTSGridColumn
        Me.mo_quapre13 = New SytaVan.NTSGridColumn
        Me.mo_quapre14 = New SytaVan.NTSGridColumn
        Me.mo_quapre15 = New SytaVan.NTSGridColumn
        Me.mo_quapre16 = New SytaVan.NTSGridColumn
        Me.mo_quapre17 = New SytaVan.NTSGridColumn
        Me.mo_quapre18 = New SytaVan.NTSGridColumn
        Me.mo_quapre19 = New SytaVan.NTSGridColumn
        Me.mo_quapre20 = New SytaVan.NTSGridColumn
        Me.mo_quapre21 = New SytaVan.NTSGridColumn
        Me.mo_quapre22 = New SytaVan.NTSGridColumn
        Me.mo_quapre23 = New SytaVan.NTSGridColumn
        Me.mo_quapre24 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva01 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva02 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva03 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva04 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva05 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva06 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva07 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva08 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva09 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva10 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva11 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva12 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva13 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva14 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva15 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva16 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva17 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva18 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva19 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva20 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva21 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva22 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva23 = New SytaVan.NTSGridColumn
        Me.xx_quadaeva24 = New SytaVan.NTSGridColumn
        Me.xx_scorpo = New SytaVan.NTSGridColumn
        Me.grTesta = New SytaVan.NTSGrid
        Me.grvTesta = New SytaVan.NTSGridView
        Me.xx_sel = New SytaVan.NTSGridColumn
        Me.td_conto = New SytaVan.NTSGridColumn
        Me.xx_conto = New SytaVan.NTSGridColumn
        Me.td_datord = New SytaVan.NTSGridColumn
        Me.td_opnome = New SytaVan.NTSGridColumn
        Me.td_codrepc = New SytaVan.NTSGridColumn
        Me.xx_codrepc = New SytaVan.NTSGridColumn
        Me.td_tipork = New SytaVan.NTSGridColumn
        Me.td_anno = New SytaVan.NTSGridColumn
        Me.td_serie = New SytaVan.NTSGridColumn
        Me.td_numord = New SytaVan.NTSGridColumn
        Me.td_totdoc = New SytaVan.NTSGridColumn
        Me.td_datcons = New SytaVan.NTSGridColumn
        Me.td_coddest = New SytaVan.NTSGridColumn
        Me.xx_coddest = New SytaVan.NTSGridColumn
        Me.td_confermato = New SytaVan.NTSGridColumn
        Me.td_rilasciato = New SytaVan.NTSGridColumn
        Me.td_aperto = New SytaVan.NTSGridColumn
        Me.td_sospeso = New SytaVan.NTSGridColumn
        Me.td_annotco = New SytaVan.NTSGridColumn
        Me.td_codstag = New SytaVan.NTSGridColumn
        Me.xx_codstag = New SytaVan.NTSGridColumn
        Me.td_alfpar = New SytaVan.NTSGridColumn
        Me.td_numpar = New SytaVan.NTSGridColumn
        Me.td_riferim = New SytaVan.NTSGridColumn
        Me.td_annpar = New SytaVan.NTSGridColumn
        Me.td_datpar = New SytaVan.NTSGridColumn
        Me.td_commeca = New SytaVan.NTSGridColumn
        Me.xx_commeca = New SytaVan.NTSGridColumn
        Me.td_tipobf = New SytaVan.NTSGridColumn
        Me.xx_tipobf = New SytaVan.NTSGridColumn
        Me.td_magaz2 = New SytaVan.NTSGridColumn
        Me.xx_magaz2 = New SytaVan.NTSGridColumn
        Me.td_magaz = New SytaVan.NTSGridColumn
        Me.xx_magaz = New SytaVan.NTSGridColumn
        Me.td_magimp = New SytaVan.NTSGridColumn
        Me.xx_magimp = New SytaVan.NTSGridColumn
        Me.xx_numcom = New SytaVan.NTSGridColumn
        Me.td_note = New SytaVan.NTSGridColumn
        Me.td_scorpo = New SytaVan.NTSGridColumn
        Me.pnTop = New SytaVan.NTSPanel
        Me.opComande = New SytaVan.NTSRadioButton
        Me.opAcconti = New SytaVan.NTSRadioButton
        Me.cmdSelTutti = New SytaVan.NTSButton
        Me.cmdDeselTutti = New SytaVan.NTSButton
        Me.opRighe = New SytaVan.NTSRadioButton
        Me.opTestate = New SytaVan.NTSRadioButton
        Me.pnBottom = New SytaVan.NTSPanel
        Me.edBarcode = New SytaVan.NTSTextBoxStr
        Me.lbTipo = New SytaVan.NTSLabel
        Me.cmdEsci = New SytaVan.NTSButton
        Me.cmdCancella = New SytaVan.NTSButton
        Me.cmdDaFile = New SytaVan.NTSButton
        Me.cmdAcquisisci = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        Me.xxa_seleziona = New SytaVan.NTSGridColumn
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAll.SuspendLayout()
        CType(Me.grComm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvComm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grAcc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvAcc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grTesta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvTesta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.opComande.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opAcconti.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opRighe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opTestate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
        CType(Me.edBarcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pnAll.Controls.Add(Me.grComm)
        Me.pnAll.Controls.Add(Me.grAcc)
        Me.pnAll.Controls.Add(Me.grRighe)
        Me.pnAll.Controls.Add(Me.grTesta)
        Me.pnAll.Controls.Add(Me.pnTop)
        Me.pnAll.Controls.Add(Me.pnBottom)
        Me.pnAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAll.Location = New System.Drawing.Point(0, 0)
        Me.pnAll.Name = "pnAll"
        Me.pnAll.NTSActiveTrasparency = True
        Me.pnAll.Size = New System.Drawing.Size(792, 466)
        Me.pnAll.TabIndex = 0
        Me.pnAll.Text = "NtsPanel1"
        '
        'grComm
        '
        Me.grComm.EmbeddedNavigator.Name = ""
        Me.grComm.Location = New System.Drawing.Point(454, 99)
        Me.grComm.MainView = Me.grvComm
        Me.grComm.Name = "grComm"
        Me.grComm.Size = New System.Drawing.Size(301, 280)
        Me.grComm.TabIndex = 15
        Me.grComm.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvComm})
        '
        'grvComm
        '
        Me.grvComm.ActiveFilterEnabled = False
        Me.grvComm.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xxt_sel, Me.tc_conto, Me.xxt_conto, Me.tc_datcom, Me.tc_codrepc, Me.tc_numcom, Me.tc_andescr1, Me.tc_andescr2})
        Me.grvComm.Enabled = False
        Me.grvComm.GridControl = Me.grComm
        Me.grvComm.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvComm.MinRowHeight = 14
        Me.grvComm.Name = "grvComm"
        Me.grvComm.NTSAllowDelete = True
        Me.grvComm.NTSAllowInsert = True
        Me.grvComm.NTSAllowUpdate = True
        Me.grvComm.NTSMenuContext = Nothing
        Me.grvComm.OptionsBehavior.Editable = False
        Me.grvComm.OptionsCustomization.AllowRowSizing = True
        Me.grvComm.OptionsFilter.AllowFilterEditor = False
        Me.grvComm.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvComm.OptionsNavigation.UseTabKey = False
        Me.grvComm.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvComm.OptionsView.ColumnAutoWidth = False
        Me.grvComm.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvComm.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvComm.OptionsView.ShowGroupPanel = False
        Me.grvComm.RowHeight = 14
        '
        'xxt_sel
        '
        Me.xxt_sel.AppearanceCell.Options.UseBackColor = True
        Me.xxt_sel.AppearanceCell.Options.UseTextOptions = True
        Me.xxt_sel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxt_sel.Caption = "Seleziona"
        Me.xxt_sel.Enabled = True
        Me.xxt_sel.FieldName = "xxt_sel"
        Me.xxt_sel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxt_sel.Name = "xxt_sel"
        Me.xxt_sel.NTSRepositoryComboBox = Nothing
        Me.xxt_sel.NTSRepositoryItemCheck = Nothing
        Me.xxt_sel.NTSRepositoryItemMemo = Nothing
        Me.xxt_sel.NTSRepositoryItemText = Nothing
        Me.xxt_sel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxt_sel.OptionsFilter.AllowFilter = False
        Me.xxt_sel.Visible = True
        Me.xxt_sel.VisibleIndex = 0
        '
        'tc_conto
        '
        Me.tc_conto.AppearanceCell.Options.UseBackColor = True
        Me.tc_conto.AppearanceCell.Options.UseTextOptions = True
        Me.tc_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tc_conto.Caption = "Cliente"
        Me.tc_conto.Enabled = True
        Me.tc_conto.FieldName = "tc_conto"
        Me.tc_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tc_conto.Name = "tc_conto"
        Me.tc_conto.NTSRepositoryComboBox = Nothing
        Me.tc_conto.NTSRepositoryItemCheck = Nothing
        Me.tc_conto.NTSRepositoryItemMemo = Nothing
        Me.tc_conto.NTSRepositoryItemText = Nothing
        Me.tc_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tc_conto.OptionsFilter.AllowFilter = False
        Me.tc_conto.Visible = True
        Me.tc_conto.VisibleIndex = 1
        '
        'xxt_conto
        '
        Me.xxt_conto.AppearanceCell.Options.UseBackColor = True
        Me.xxt_conto.AppearanceCell.Options.UseTextOptions = True
        Me.xxt_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxt_conto.Caption = "Descr. Cliente"
        Me.xxt_conto.Enabled = True
        Me.xxt_conto.FieldName = "xxt_conto"
        Me.xxt_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxt_conto.Name = "xxt_conto"
        Me.xxt_conto.NTSRepositoryComboBox = Nothing
        Me.xxt_conto.NTSRepositoryItemCheck = Nothing
        Me.xxt_conto.NTSRepositoryItemMemo = Nothing
        Me.xxt_conto.NTSRepositoryItemText = Nothing
        Me.xxt_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxt_conto.OptionsFilter.AllowFilter = False
        Me.xxt_conto.Visible = True
        Me.xxt_conto.VisibleIndex = 2
        '
        'tc_datcom
        '
        Me.tc_datcom.AppearanceCell.Options.UseBackColor = True
        Me.tc_datcom.AppearanceCell.Options.UseTextOptions = True
        Me.tc_datcom.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tc_datcom.Caption = "Data comanda"
        Me.tc_datcom.Enabled = True
        Me.tc_datcom.FieldName = "tc_datcom"
        Me.tc_datcom.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tc_datcom.Name = "tc_datcom"
        Me.tc_datcom.NTSRepositoryComboBox = Nothing
        Me.tc_datcom.NTSRepositoryItemCheck = Nothing
        Me.tc_datcom.NTSRepositoryItemMemo = Nothing
        Me.tc_datcom.NTSRepositoryItemText = Nothing
        Me.tc_datcom.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tc_datcom.OptionsFilter.AllowFilter = False
        Me.tc_datcom.Visible = True
        Me.tc_datcom.VisibleIndex = 3
        '
        'tc_codrepc
        '
        Me.tc_codrepc.AppearanceCell.Options.UseBackColor = True
        Me.tc_codrepc.AppearanceCell.Options.UseTextOptions = True
        Me.tc_codrepc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tc_codrepc.Caption = "Punto cassa"
        Me.tc_codrepc.Enabled = True
        Me.tc_codrepc.FieldName = "tc_codrepc"
        Me.tc_codrepc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tc_codrepc.Name = "tc_codrepc"
        Me.tc_codrepc.NTSRepositoryComboBox = Nothing
        Me.tc_codrepc.NTSRepositoryItemCheck = Nothing
        Me.tc_codrepc.NTSRepositoryItemMemo = Nothing
        Me.tc_codrepc.NTSRepositoryItemText = Nothing
        Me.tc_codrepc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tc_codrepc.OptionsFilter.AllowFilter = False
        Me.tc_codrepc.Visible = True
        Me.tc_codrepc.VisibleIndex = 4
        '
        'tc_numcom
        '
        Me.tc_numcom.AppearanceCell.Options.UseBackColor = True
        Me.tc_numcom.AppearanceCell.Options.UseTextOptions = True
        Me.tc_numcom.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tc_numcom.Caption = "Numero Comanda"
        Me.tc_numcom.Enabled = True
        Me.tc_numcom.FieldName = "tc_numcom"
        Me.tc_numcom.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tc_numcom.Name = "tc_numcom"
        Me.tc_numcom.NTSRepositoryComboBox = Nothing
        Me.tc_numcom.NTSRepositoryItemCheck = Nothing
        Me.tc_numcom.NTSRepositoryItemMemo = Nothing
        Me.tc_numcom.NTSRepositoryItemText = Nothing
        Me.tc_numcom.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tc_numcom.OptionsFilter.AllowFilter = False
        Me.tc_numcom.Visible = True
        Me.tc_numcom.VisibleIndex = 5
        '
        'tc_andescr1
        '
        Me.tc_andescr1.AppearanceCell.Options.UseBackColor = True
        Me.tc_andescr1.AppearanceCell.Options.UseTextOptions = True
        Me.tc_andescr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tc_andescr1.Caption = "Descrizione 1"
        Me.tc_andescr1.Enabled = True
        Me.tc_andescr1.FieldName = "tc_andescr1"
        Me.tc_andescr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tc_andescr1.Name = "tc_andescr1"
        Me.tc_andescr1.NTSRepositoryComboBox = Nothing
        Me.tc_andescr1.NTSRepositoryItemCheck = Nothing
        Me.tc_andescr1.NTSRepositoryItemMemo = Nothing
        Me.tc_andescr1.NTSRepositoryItemText = Nothing
        Me.tc_andescr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tc_andescr1.OptionsFilter.AllowFilter = False
        Me.tc_andescr1.Visible = True
        Me.tc_andescr1.VisibleIndex = 6
        '
        'tc_andescr2
        '
        Me.tc_andescr2.AppearanceCell.Options.UseBackColor = True
        Me.tc_andescr2.AppearanceCell.Options.UseTextOptions = True
        Me.tc_andescr2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tc_andescr2.Caption = "Descrizione 2"
        Me.tc_andescr2.Enabled = True
        Me.tc_andescr2.FieldName = "tc_andescr2"
        Me.tc_andescr2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tc_andescr2.Name = "tc_andescr2"
        Me.tc_andescr2.NTSRepositoryComboBox = Nothing
        Me.tc_andescr2.NTSRepositoryItemCheck = Nothing
        Me.tc_andescr2.NTSRepositoryItemMemo = Nothing
        Me.tc_andescr2.NTSRepositoryItemText = Nothing
        Me.tc_andescr2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tc_andescr2.OptionsFilter.AllowFilter = False
        Me.tc_andescr2.Visible = True
        Me.tc_andescr2.VisibleIndex = 7
        '
        'grAcc
        '
        Me.grAcc.EmbeddedNavigator.Name = ""
        Me.grAcc.Location = New System.Drawing.Point(317, 59)
        Me.grAcc.MainView = Me.grvAcc
        Me.grAcc.Name = "grAcc"
        Me.grAcc.Size = New System.Drawing.Size(301, 280)
        Me.grAcc.TabIndex = 14
        Me.grAcc.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvAcc})
        '
        'grvAcc
        '
        Me.grvAcc.ActiveFilterEnabled = False
        Me.grvAcc.Appearance.FocusedCell.BackColor = System.Drawing.Color.FloralWhite
        Me.grvAcc.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvAcc.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tm_tipork, Me.tm_anno, Me.tm_serie, Me.tm_numdoc, Me.tm_datdoc, Me.tm_conto, Me.xxa_conto, Me.tm_totdoc, Me.tm_totacceva, Me.tm_totaccevav, Me.xxa_accresiduo, Me.tm_annpar, Me.tm_alfpar, Me.tm_numpar, Me.tm_datpar, Me.tm_riferim, Me.tm_commeca, Me.xxa_commeca, Me.tm_tipobf, Me.xxa_tipobf, Me.tm_magaz, Me.xxa_magaz, Me.tm_magaz2, Me.xxa_magaz2, Me.tm_magimp, Me.xxa_magimp, Me.tm_coddest, Me.tm_codpaga, Me.xxa_codpaga, Me.xxa_coddest, Me.tm_vistato, Me.tm_annotco, Me.tm_codstag, Me.xxa_codstag})
        Me.grvAcc.CustomizationFormBounds = New System.Drawing.Rectangle(592, 326, 208, 170)
        Me.grvAcc.Enabled = True
        Me.grvAcc.GridControl = Me.grAcc
        Me.grvAcc.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvAcc.MinRowHeight = 14
        Me.grvAcc.Name = "grvAcc"
        Me.grvAcc.NTSAllowDelete = True
        Me.grvAcc.NTSAllowInsert = True
        Me.grvAcc.NTSAllowUpdate = True
        Me.grvAcc.NTSMenuContext = Nothing
        Me.grvAcc.OptionsCustomization.AllowRowSizing = True
        Me.grvAcc.OptionsFilter.AllowFilterEditor = False
        Me.grvAcc.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvAcc.OptionsNavigation.UseTabKey = False
        Me.grvAcc.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvAcc.OptionsView.ColumnAutoWidth = False
        Me.grvAcc.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvAcc.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvAcc.OptionsView.ShowGroupPanel = False
        Me.grvAcc.RowHeight = 14
        '
        'tm_tipork
        '
        Me.tm_tipork.AppearanceCell.Options.UseBackColor = True
        Me.tm_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.tm_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_tipork.Caption = "Tipo"
        Me.tm_tipork.Enabled = False
        Me.tm_tipork.FieldName = "tm_tipork"
        Me.tm_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_tipork.Name = "tm_tipork"
        Me.tm_tipork.NTSRepositoryComboBox = Nothing
        Me.tm_tipork.NTSRepositoryItemCheck = Nothing
        Me.tm_tipork.NTSRepositoryItemMemo = Nothing
        Me.tm_tipork.NTSRepositoryItemText = Nothing
        Me.tm_tipork.OptionsColumn.AllowEdit = False
        Me.tm_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_tipork.OptionsColumn.ReadOnly = True
        Me.tm_tipork.OptionsFilter.AllowFilter = False
        Me.tm_tipork.Visible = True
        Me.tm_tipork.VisibleIndex = 0
        '
        'tm_anno
        '
        Me.tm_anno.AppearanceCell.Options.UseBackColor = True
        Me.tm_anno.AppearanceCell.Options.UseTextOptions = True
        Me.tm_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_anno.Caption = "Anno"
        Me.tm_anno.Enabled = False
        Me.tm_anno.FieldName = "tm_anno"
        Me.tm_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_anno.Name = "tm_anno"
        Me.tm_anno.NTSRepositoryComboBox = Nothing
        Me.tm_anno.NTSRepositoryItemCheck = Nothing
        Me.tm_anno.NTSRepositoryItemMemo = Nothing
        Me.tm_anno.NTSRepositoryItemText = Nothing
        Me.tm_anno.OptionsColumn.AllowEdit = False
        Me.tm_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_anno.OptionsColumn.ReadOnly = True
        Me.tm_anno.OptionsFilter.AllowFilter = False
        Me.tm_anno.Visible = True
        Me.tm_anno.VisibleIndex = 1
        '
        'tm_serie
        '
        Me.tm_serie.AppearanceCell.Options.UseBackColor = True
        Me.tm_serie.AppearanceCell.Options.UseTextOptions = True
        Me.tm_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_serie.Caption = "Serie"
        Me.tm_serie.Enabled = False
        Me.tm_serie.FieldName = "tm_serie"
        Me.tm_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_serie.Name = "tm_serie"
        Me.tm_serie.NTSRepositoryComboBox = Nothing
        Me.tm_serie.NTSRepositoryItemCheck = Nothing
        Me.tm_serie.NTSRepositoryItemMemo = Nothing
        Me.tm_serie.NTSRepositoryItemText = Nothing
        Me.tm_serie.OptionsColumn.AllowEdit = False
        Me.tm_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_serie.OptionsColumn.ReadOnly = True
        Me.tm_serie.OptionsFilter.AllowFilter = False
        Me.tm_serie.Visible = True
        Me.tm_serie.VisibleIndex = 2
        '
        'tm_numdoc
        '
        Me.tm_numdoc.AppearanceCell.Options.UseBackColor = True
        Me.tm_numdoc.AppearanceCell.Options.UseTextOptions = True
        Me.tm_numdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_numdoc.Caption = "Numero"
        Me.tm_numdoc.Enabled = False
        Me.tm_numdoc.FieldName = "tm_numdoc"
        Me.tm_numdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_numdoc.Name = "tm_numdoc"
        Me.tm_numdoc.NTSRepositoryComboBox = Nothing
        Me.tm_numdoc.NTSRepositoryItemCheck = Nothing
        Me.tm_numdoc.NTSRepositoryItemMemo = Nothing
        Me.tm_numdoc.NTSRepositoryItemText = Nothing
        Me.tm_numdoc.OptionsColumn.AllowEdit = False
        Me.tm_numdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_numdoc.OptionsColumn.ReadOnly = True
        Me.tm_numdoc.OptionsFilter.AllowFilter = False
        Me.tm_numdoc.Visible = True
        Me.tm_numdoc.VisibleIndex = 3
        '
        'tm_datdoc
        '
        Me.tm_datdoc.AppearanceCell.Options.UseBackColor = True
        Me.tm_datdoc.AppearanceCell.Options.UseTextOptions = True
        Me.tm_datdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_datdoc.Caption = "Data doc."
        Me.tm_datdoc.Enabled = False
        Me.tm_datdoc.FieldName = "tm_datdoc"
        Me.tm_datdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_datdoc.Name = "tm_datdoc"
        Me.tm_datdoc.NTSRepositoryComboBox = Nothing
        Me.tm_datdoc.NTSRepositoryItemCheck = Nothing
        Me.tm_datdoc.NTSRepositoryItemMemo = Nothing
        Me.tm_datdoc.NTSRepositoryItemText = Nothing
        Me.tm_datdoc.OptionsColumn.AllowEdit = False
        Me.tm_datdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_datdoc.OptionsColumn.ReadOnly = True
        Me.tm_datdoc.OptionsFilter.AllowFilter = False
        Me.tm_datdoc.Visible = True
        Me.tm_datdoc.VisibleIndex = 4
        '
        'tm_conto
        '
        Me.tm_conto.AppearanceCell.Options.UseBackColor = True
        Me.tm_conto.AppearanceCell.Options.UseTextOptions = True
        Me.tm_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_conto.Caption = "Conto"
        Me.tm_conto.Enabled = False
        Me.tm_conto.FieldName = "tm_conto"
        Me.tm_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_conto.Name = "tm_conto"
        Me.tm_conto.NTSRepositoryComboBox = Nothing
        Me.tm_conto.NTSRepositoryItemCheck = Nothing
        Me.tm_conto.NTSRepositoryItemMemo = Nothing
        Me.tm_conto.NTSRepositoryItemText = Nothing
        Me.tm_conto.OptionsColumn.AllowEdit = False
        Me.tm_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_conto.OptionsColumn.ReadOnly = True
        Me.tm_conto.OptionsFilter.AllowFilter = False
        Me.tm_conto.Visible = True
        Me.tm_conto.VisibleIndex = 5
        '
        'xxa_conto
        '
        Me.xxa_conto.AppearanceCell.Options.UseBackColor = True
        Me.xxa_conto.AppearanceCell.Options.UseTextOptions = True
        Me.xxa_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxa_conto.Caption = "Descr. Conto"
        Me.xxa_conto.Enabled = False
        Me.xxa_conto.FieldName = "xxa_conto"
        Me.xxa_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxa_conto.Name = "xxa_conto"
        Me.xxa_conto.NTSRepositoryComboBox = Nothing
        Me.xxa_conto.NTSRepositoryItemCheck = Nothing
        Me.xxa_conto.NTSRepositoryItemMemo = Nothing
        Me.xxa_conto.NTSRepositoryItemText = Nothing
        Me.xxa_conto.OptionsColumn.AllowEdit = False
        Me.xxa_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxa_conto.OptionsColumn.ReadOnly = True
        Me.xxa_conto.OptionsFilter.AllowFilter = False
        Me.xxa_conto.Visible = True
        Me.xxa_conto.VisibleIndex = 6
        '
        'tm_totdoc
        '
        Me.tm_totdoc.AppearanceCell.Options.UseBackColor = True
        Me.tm_totdoc.AppearanceCell.Options.UseTextOptions = True
        Me.tm_totdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_totdoc.Caption = "Totale documento"
        Me.tm_totdoc.Enabled = False
        Me.tm_totdoc.FieldName = "tm_totdoc"
        Me.tm_totdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_totdoc.Name = "tm_totdoc"
        Me.tm_totdoc.NTSRepositoryComboBox = Nothing
        Me.tm_totdoc.NTSRepositoryItemCheck = Nothing
        Me.tm_totdoc.NTSRepositoryItemMemo = Nothing
        Me.tm_totdoc.NTSRepositoryItemText = Nothing
        Me.tm_totdoc.OptionsColumn.AllowEdit = False
        Me.tm_totdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_totdoc.OptionsColumn.ReadOnly = True
        Me.tm_totdoc.OptionsFilter.AllowFilter = False
        Me.tm_totdoc.Visible = True
        Me.tm_totdoc.VisibleIndex = 7
        '
        'tm_totacceva
        '
        Me.tm_totacceva.AppearanceCell.Options.UseBackColor = True
        Me.tm_totacceva.AppearanceCell.Options.UseTextOptions = True
        Me.tm_totacceva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_totacceva.Caption = "Acconto evaso"
        Me.tm_totacceva.Enabled = False
        Me.tm_totacceva.FieldName = "tm_totacceva"
        Me.tm_totacceva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_totacceva.Name = "tm_totacceva"
        Me.tm_totacceva.NTSRepositoryComboBox = Nothing
        Me.tm_totacceva.NTSRepositoryItemCheck = Nothing
        Me.tm_totacceva.NTSRepositoryItemMemo = Nothing
        Me.tm_totacceva.NTSRepositoryItemText = Nothing
        Me.tm_totacceva.OptionsColumn.AllowEdit = False
        Me.tm_totacceva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_totacceva.OptionsColumn.ReadOnly = True
        Me.tm_totacceva.OptionsFilter.AllowFilter = False
        Me.tm_totacceva.Visible = True
        Me.tm_totacceva.VisibleIndex = 8
        '
        'tm_totaccevav
        '
        Me.tm_totaccevav.AppearanceCell.Options.UseBackColor = True
        Me.tm_totaccevav.AppearanceCell.Options.UseTextOptions = True
        Me.tm_totaccevav.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_totaccevav.Caption = "Acconto evaso val"
        Me.tm_totaccevav.Enabled = False
        Me.tm_totaccevav.FieldName = "tm_totaccevav"
        Me.tm_totaccevav.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_totaccevav.Name = "tm_totaccevav"
        Me.tm_totaccevav.NTSRepositoryComboBox = Nothing
        Me.tm_totaccevav.NTSRepositoryItemCheck = Nothing
        Me.tm_totaccevav.NTSRepositoryItemMemo = Nothing
        Me.tm_totaccevav.NTSRepositoryItemText = Nothing
        Me.tm_totaccevav.OptionsColumn.AllowEdit = False
        Me.tm_totaccevav.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_totaccevav.OptionsColumn.ReadOnly = True
        Me.tm_totaccevav.OptionsFilter.AllowFilter = False
        Me.tm_totaccevav.Visible = True
        Me.tm_totaccevav.VisibleIndex = 9
        '
        'xxa_accresiduo
        '
        Me.xxa_accresiduo.AppearanceCell.Options.UseBackColor = True
        Me.xxa_accresiduo.AppearanceCell.Options.UseTextOptions = True
        Me.xxa_accresiduo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxa_accresiduo.Caption = "Residuo"
        Me.xxa_accresiduo.Enabled = False
        Me.xxa_accresiduo.FieldName = "xxa_accresiduo"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
        InitializeComponentPart8()
        InitializeComponentPart9()
    End Sub
#End Region

End Class
