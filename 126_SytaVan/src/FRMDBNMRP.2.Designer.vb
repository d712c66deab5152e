Partial Class FRMDBNMRP
  Inherits SytaVan.FRM__CHIL

  'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
  'Può essere modificata in Progettazione Windows Form.  
  'Non modificarla mediante l'editor del codice.
#Region " Codice generato da Progettazione Windows Form "

  Private Sub InitializeComponentPart3()
    '
    'lbMemo
    '
    CType(Me.lbMemo, System.Windows.Forms.Label).Text = "Doppio click sull'immagine per aprire il documento, click singolo sulla descrizione " & _
        "per aprire/chiudere informazioni aggiuntive sul nodo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Alt+Clic" & _
        "k sullo sfondo stampa il flusso a video"
    Me.lbMemo.Tooltip = ""
    CType(Me.lbMemo, System.Windows.Forms.Label).UseMnemonic = False
    '
    'HScrool
    '
    Me.HScrool.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.HScrool.LargeChange = 101
    Me.HScrool.Location = New System.Drawing.Point(0, 148)
    Me.HScrool.Name = "HScrool"
    Me.HScrool.Size = New System.Drawing.Size(608, 17)
    Me.HScrool.SmallChange = 50
    Me.HScrool.TabIndex = 1
    '
    'VScrool
    '
    Me.VScrool.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.VScrool.LargeChange = 101
    Me.VScrool.Location = New System.Drawing.Point(607, 0)
    Me.VScrool.Name = "VScrool"
    Me.VScrool.Size = New System.Drawing.Size(17, 147)
    Me.VScrool.SmallChange = 50
    Me.VScrool.TabIndex = 0
    '
    'pnFlussoTopDx
    '
    Me.pnFlussoTopDx.AllowDrop = True
    Me.pnFlussoTopDx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.pnFlussoTopDx.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnFlussoTopDx.Appearance.Options.UseBackColor = True
    Me.pnFlussoTopDx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnFlussoTopDx.Controls.Add(Me.grOrd)
    Me.pnFlussoTopDx.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnFlussoTopDx.Location = New System.Drawing.Point(384, 34)
    Me.pnFlussoTopDx.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
    Me.pnFlussoTopDx.LookAndFeel.UseDefaultLookAndFeel = False
    Me.pnFlussoTopDx.Name = "pnFlussoTopDx"
    Me.pnFlussoTopDx.NTSActiveTrasparency = True
    Me.pnFlussoTopDx.Size = New System.Drawing.Size(244, 180)
    Me.pnFlussoTopDx.TabIndex = 10
    Me.pnFlussoTopDx.Text = "NtsPanel2"
    '
    'grOrd
    '
    Me.grOrd.Dock = System.Windows.Forms.DockStyle.Fill
    '
    '
    '
    Me.grOrd.EmbeddedNavigator.Name = ""
    Me.grOrd.Location = New System.Drawing.Point(0, 0)
    Me.grOrd.MainView = Me.grvOrd
    Me.grOrd.Name = "grOrd"
    Me.grOrd.Size = New System.Drawing.Size(244, 180)
    Me.grOrd.TabIndex = 8
    Me.grOrd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvOrd})
    '
    'grvOrd
    '
    Me.grvOrd.ActiveFilterEnabled = False
    Me.grvOrd.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.oxx_tipork, Me.oxx_ident, Me.ocodart, Me.oar_descr, Me.ofase, Me.oaf_descr, Me.oxx_qtaord, Me.oxx_quaeva, Me.omo_flevas, Me.oxx_qtapre, Me.omo_flevapre, Me.oxx_qtares, Me.ocodmaga, Me.oxx_codmaga, Me.ocommeca, Me.oxx_descomme, Me.odatcons, Me.odatord, Me.oconto, Me.oxx_desconto, Me.otctaglia})
    Me.grvOrd.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
    Me.grvOrd.Enabled = True
    Me.grvOrd.GridControl = Me.grOrd
    Me.grvOrd.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
    Me.grvOrd.MinRowHeight = 14
    Me.grvOrd.Name = "grvOrd"
    Me.grvOrd.NTSAllowDelete = True
    Me.grvOrd.NTSAllowInsert = True
    Me.grvOrd.NTSAllowUpdate = True
    Me.grvOrd.NTSMenuContext = Nothing
    Me.grvOrd.OptionsCustomization.AllowRowSizing = True
    Me.grvOrd.OptionsFilter.AllowFilterEditor = False
    Me.grvOrd.OptionsNavigation.EnterMoveNextColumn = True
    Me.grvOrd.OptionsNavigation.UseTabKey = False
    Me.grvOrd.OptionsSelection.EnableAppearanceFocusedRow = False
    Me.grvOrd.OptionsView.ColumnAutoWidth = False
    Me.grvOrd.OptionsView.EnableAppearanceEvenRow = True
    Me.grvOrd.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
    Me.grvOrd.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
    Me.grvOrd.OptionsView.ShowGroupPanel = False
    Me.grvOrd.RowHeight = 16
    '
    'oxx_tipork
    '
    Me.oxx_tipork.AppearanceCell.Options.UseBackColor = True
    Me.oxx_tipork.AppearanceCell.Options.UseTextOptions = True
    Me.oxx_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.oxx_tipork.Caption = "Tipo"
    Me.oxx_tipork.Enabled = True
    Me.oxx_tipork.FieldName = "oxx_tipork"
    Me.oxx_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.oxx_tipork.Name = "oxx_tipork"
    Me.oxx_tipork.NTSRepositoryComboBox = Nothing
    Me.oxx_tipork.NTSRepositoryItemCheck = Nothing
    Me.oxx_tipork.NTSRepositoryItemMemo = Nothing
    Me.oxx_tipork.NTSRepositoryItemText = Nothing
    Me.oxx_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.oxx_tipork.OptionsFilter.AllowFilter = False
    Me.oxx_tipork.Visible = True
    Me.oxx_tipork.VisibleIndex = 0
    '
    'oxx_ident
    '
    Me.oxx_ident.AppearanceCell.Options.UseBackColor = True
    Me.oxx_ident.AppearanceCell.Options.UseTextOptions = True
    Me.oxx_ident.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.oxx_ident.Caption = "Identificativo"
    Me.oxx_ident.Enabled = True
    Me.oxx_ident.FieldName = "oxx_ident"
    Me.oxx_ident.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.oxx_ident.Name = "oxx_ident"
    Me.oxx_ident.NTSRepositoryComboBox = Nothing
    Me.oxx_ident.NTSRepositoryItemCheck = Nothing
    Me.oxx_ident.NTSRepositoryItemMemo = Nothing
    Me.oxx_ident.NTSRepositoryItemText = Nothing
    Me.oxx_ident.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.oxx_ident.OptionsFilter.AllowFilter = False
    Me.oxx_ident.Visible = True
    Me.oxx_ident.VisibleIndex = 1
    '
    'ocodart
    '
    Me.ocodart.AppearanceCell.Options.UseBackColor = True
    Me.ocodart.AppearanceCell.Options.UseTextOptions = True
    Me.ocodart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ocodart.Caption = "Articolo"
    Me.ocodart.Enabled = True
    Me.ocodart.FieldName = "ocodart"
    Me.ocodart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ocodart.Name = "ocodart"
    Me.ocodart.NTSRepositoryComboBox = Nothing
    Me.ocodart.NTSRepositoryItemCheck = Nothing
    Me.ocodart.NTSRepositoryItemMemo = Nothing
    Me.ocodart.NTSRepositoryItemText = Nothing
    Me.ocodart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.ocodart.OptionsFilter.AllowFilter = False
    Me.ocodart.Visible = True
    Me.ocodart.VisibleIndex = 2
    '
    'oar_descr
    '
    Me.oar_descr.AppearanceCell.Options.UseBackColor = True
    Me.oar_descr.AppearanceCell.Options.UseTextOptions = True
    Me.oar_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.oar_descr.Caption = "Descr. art."
    Me.oar_descr.Enabled = True
    Me.oar_descr.FieldName = "oar_descr"
    Me.oar_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.oar_descr.Name = "oar_descr"
    Me.oar_descr.NTSRepositoryComboBox = Nothing
    Me.oar_descr.NTSRepositoryItemCheck = Nothing
    Me.oar_descr.NTSRepositoryItemMemo = Nothing
    Me.oar_descr.NTSRepositoryItemText = Nothing
    Me.oar_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.oar_descr.OptionsFilter.AllowFilter = False
    Me.oar_descr.Visible = True
    Me.oar_descr.VisibleIndex = 3
    '
    'ofase
    '
    Me.ofase.AppearanceCell.Options.UseBackColor = True
    Me.ofase.AppearanceCell.Options.UseTextOptions = True
    Me.ofase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ofase.Caption = "Fase"
    Me.ofase.Enabled = True
    Me.ofase.FieldName = "ofase"
    Me.ofase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ofase.Name = "ofase"
    Me.ofase.NTSRepositoryComboBox = Nothing
    Me.ofase.NTSRepositoryItemCheck = Nothing
    Me.ofase.NTSRepositoryItemMemo = Nothing
    Me.ofase.NTSRepositoryItemText = Nothing
    Me.ofase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.ofase.OptionsFilter.AllowFilter = False
    Me.ofase.Visible = True
    Me.ofase.VisibleIndex = 4
    '
    'oaf_descr
    '
    Me.oaf_descr.AppearanceCell.Options.UseBackColor = True
    Me.oaf_descr.AppearanceCell.Options.UseTextOptions = True
    Me.oaf_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.oaf_descr.Caption = "Descr. fase"
    Me.oaf_descr.Enabled = True
    Me.oaf_descr.FieldName = "oaf_descr"
    Me.oaf_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.oaf_descr.Name = "oaf_descr"
    Me.oaf_descr.NTSRepositoryComboBox = Nothing
    Me.oaf_descr.NTSRepositoryItemCheck = Nothing
    Me.oaf_descr.NTSRepositoryItemMemo = Nothing
    Me.oaf_descr.NTSRepositoryItemText = Nothing
    Me.oaf_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.oaf_descr.OptionsFilter.AllowFilter = False
    Me.oaf_descr.Visible = True
    Me.oaf_descr.VisibleIndex = 5
    '
    'oxx_qtaord
    '
    Me.oxx_qtaord.AppearanceCell.Options.UseBackColor = True
    Me.oxx_qtaord.AppearanceCell.Options.UseTextOptions = True
    Me.oxx_qtaord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.oxx_qtaord.Caption = "Q.tà ord."
    Me.oxx_qtaord.Enabled = True
    Me.oxx_qtaord.FieldName = "oxx_qtaord"
    Me.oxx_qtaord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.oxx_qtaord.Name = "oxx_qtaord"
    Me.oxx_qtaord.NTSRepositoryComboBox = Nothing
    Me.oxx_qtaord.NTSRepositoryItemCheck = Nothing
    Me.oxx_qtaord.NTSRepositoryItemMemo = Nothing
    Me.oxx_qtaord.NTSRepositoryItemText = Nothing
    Me.oxx_qtaord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.oxx_qtaord.OptionsFilter.AllowFilter = False
    Me.oxx_qtaord.Visible = True
    Me.oxx_qtaord.VisibleIndex = 6
    '
    'oxx_quaeva
    '
    Me.oxx_quaeva.AppearanceCell.Options.UseBackColor = True
    Me.oxx_quaeva.AppearanceCell.Options.UseTextOptions = True
    Me.oxx_quaeva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.oxx_quaeva.Caption = "Q.tà evasa"
    Me.oxx_quaeva.Enabled = True
    Me.oxx_quaeva.FieldName = "oxx_quaeva"
    Me.oxx_quaeva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.oxx_quaeva.Name = "oxx_quaeva"
    Me.oxx_quaeva.NTSRepositoryComboBox = Nothing
    Me.oxx_quaeva.NTSRepositoryItemCheck = Nothing
    Me.oxx_quaeva.NTSRepositoryItemMemo = Nothing
    Me.oxx_quaeva.NTSRepositoryItemText = Nothing
    Me.oxx_quaeva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.oxx_quaeva.OptionsFilter.AllowFilter = False
    Me.oxx_quaeva.Visible = True
    Me.oxx_quaeva.VisibleIndex = 7
    '
    'omo_flevas
    '
    Me.omo_flevas.AppearanceCell.Options.UseBackColor = True
    Me.omo_flevas.AppearanceCell.Options.UseTextOptions = True
    Me.omo_flevas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.omo_flevas.Caption = "Evaso"
    Me.omo_flevas.Enabled = True
    Me.omo_flevas.FieldName = "omo_flevas"
    Me.omo_flevas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.omo_flevas.Name = "omo_flevas"
    Me.omo_flevas.NTSRepositoryComboBox = Nothing
    Me.omo_flevas.NTSRepositoryItemCheck = Nothing
    Me.omo_flevas.NTSRepositoryItemMemo = Nothing
    Me.omo_flevas.NTSRepositoryItemText = Nothing
    Me.omo_flevas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.omo_flevas.OptionsFilter.AllowFilter = False
    Me.omo_flevas.Visible = True
    Me.omo_flevas.VisibleIndex = 8
    '
    'oxx_qtapre
    '
    Me.oxx_qtapre.AppearanceCell.Options.UseBackColor = True
    Me.oxx_qtapre.AppearanceCell.Options.UseTextOptions = True
    Me.oxx_qtapre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.oxx_qtapre.Caption = "Q.tà pren."
    Me.oxx_qtapre.Enabled = True
    Me.oxx_qtapre.FieldName = "oxx_qtapre"
    Me.oxx_qtapre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.oxx_qtapre.Name = "oxx_qtapre"
    Me.oxx_qtapre.NTSRepositoryComboBox = Nothing
    Me.oxx_qtapre.NTSRepositoryItemCheck = Nothing
    Me.oxx_qtapre.NTSRepositoryItemMemo = Nothing
    Me.oxx_qtapre.NTSRepositoryItemText = Nothing
    Me.oxx_qtapre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.oxx_qtapre.OptionsFilter.AllowFilter = False
    Me.oxx_qtapre.Visible = True
    Me.oxx_qtapre.VisibleIndex = 9
    '
    'omo_flevapre
    '
    Me.omo_flevapre.AppearanceCell.Options.UseBackColor = True
    Me.omo_flevapre.AppearanceCell.Options.UseTextOptions = True
    Me.omo_flevapre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.omo_flevapre.Caption = "Pren."
    Me.omo_flevapre.Enabled = True
    Me.omo_flevapre.FieldName = "omo_flevapre"
    Me.omo_flevapre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.omo_flevapre.Name = "omo_flevapre"
    Me.omo_flevapre.NTSRepositoryComboBox = Nothing
    Me.omo_flevapre.NTSRepositoryItemCheck = Nothing
    Me.omo_flevapre.NTSRepositoryItemMemo = Nothing
    Me.omo_flevapre.NTSRepositoryItemText = Nothing
    Me.omo_flevapre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.omo_flevapre.OptionsFilter.AllowFilter = False
    Me.omo_flevapre.Visible = True
    Me.omo_flevapre.VisibleIndex = 10
    '
    'oxx_qtares
    '
    Me.oxx_qtares.AppearanceCell.Options.UseBackColor = True
    Me.oxx_qtares.AppearanceCell.Options.UseTextOptions = True
    Me.oxx_qtares.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.oxx_qtares.Caption = "Q.tà residua"
    Me.oxx_qtares.Enabled = True
    Me.oxx_qtares.FieldName = "oxx_qtares"
    Me.oxx_qtares.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.oxx_qtares.Name = "oxx_qtares"
    Me.oxx_qtares.NTSRepositoryComboBox = Nothing
    Me.oxx_qtares.NTSRepositoryItemCheck = Nothing
    Me.oxx_qtares.NTSRepositoryItemMemo = Nothing
    Me.oxx_qtares.NTSRepositoryItemText = Nothing
    Me.oxx_qtares.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.oxx_qtares.OptionsFilter.AllowFilter = False
    Me.oxx_qtares.Visible = True
    Me.oxx_qtares.VisibleIndex = 11
    '
    'ocodmaga
    '
    Me.ocodmaga.AppearanceCell.Options.UseBackColor = True
    Me.ocodmaga.AppearanceCell.Options.UseTextOptions = True
    Me.ocodmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ocodmaga.Caption = "Mag."
    Me.ocodmaga.Enabled = True
    Me.ocodmaga.FieldName = "ocodmaga"
    Me.ocodmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ocodmaga.Name = "ocodmaga"
    Me.ocodmaga.NTSRepositoryComboBox = Nothing
    Me.ocodmaga.NTSRepositoryItemCheck = Nothing
    Me.ocodmaga.NTSRepositoryItemMemo = Nothing
    Me.ocodmaga.NTSRepositoryItemText = Nothing
    Me.ocodmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.ocodmaga.OptionsFilter.AllowFilter = False
    Me.ocodmaga.Visible = True
    Me.ocodmaga.VisibleIndex = 12
    '
    'oxx_codmaga
    '
    Me.oxx_codmaga.AppearanceCell.Options.UseBackColor = True
    Me.oxx_codmaga.AppearanceCell.Options.UseTextOptions = True
    Me.oxx_codmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.oxx_codmaga.Caption = "Descr. Mag."
    Me.oxx_codmaga.Enabled = True
    Me.oxx_codmaga.FieldName = "oxx_codmaga"
    Me.oxx_codmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.oxx_codmaga.Name = "oxx_codmaga"
    Me.oxx_codmaga.NTSRepositoryComboBox = Nothing
    Me.oxx_codmaga.NTSRepositoryItemCheck = Nothing
    Me.oxx_codmaga.NTSRepositoryItemMemo = Nothing
    Me.oxx_codmaga.NTSRepositoryItemText = Nothing
    Me.oxx_codmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.oxx_codmaga.OptionsFilter.AllowFilter = False
    Me.oxx_codmaga.Visible = True
    Me.oxx_codmaga.VisibleIndex = 13
    '
    'ocommeca
    '
    Me.ocommeca.AppearanceCell.Options.UseBackColor = True
    Me.ocommeca.AppearanceCell.Options.UseTextOptions = True
    Me.ocommeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.ocommeca.Caption = "Comm. M."
    Me.ocommeca.Enabled = True
    Me.ocommeca.FieldName = "ocommeca"
    Me.ocommeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.ocommeca.Name = "ocommeca"
    Me.ocommeca.NTSRepositoryComboBox = Nothing
    Me.ocommeca.NTSRepositoryItemCheck = Nothing
    Me.ocommeca.NTSRepositoryItemMemo = Nothing
    Me.ocommeca.NTSRepositoryItemText = Nothing
    Me.ocommeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.ocommeca.OptionsFilter.AllowFilter = False
    Me.ocommeca.Visible = True
    Me.ocommeca.VisibleIndex = 14
    '
    'oxx_descomme
    '
    Me.oxx_descomme.AppearanceCell.Options.UseBackColor = True
    Me.oxx_descomme.AppearanceCell.Options.UseTextOptions = True
    Me.oxx_descomme.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.oxx_descomme.Caption = "Descr. Comm. M."
    Me.oxx_descomme.Enabled = True
    Me.oxx_descomme.FieldName = "oxx_descomme"
    Me.oxx_descomme.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.oxx_descomme.Name = "oxx_descomme"
    Me.oxx_descomme.NTSRepositoryComboBox = Nothing
    Me.oxx_descomme.NTSRepositoryItemCheck = Nothing
    Me.oxx_descomme.NTSRepositoryItemMemo = Nothing
    Me.oxx_descomme.NTSRepositoryItemText = Nothing
    Me.oxx_descomme.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.oxx_descomme.OptionsFilter.AllowFilter = False
    Me.oxx_descomme.Visible = True
    Me.oxx_descomme.VisibleIndex = 15
    '
    'odatcons
    '
    Me.odatcons.AppearanceCell.Options.UseBackColor = True
    Me.odatcons.AppearanceCell.Options.UseTextOptions = True
    Me.odatcons.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.odatcons.Caption = "Data cons."
    Me.odatcons.Enabled = True
    Me.odatcons.FieldName = "odatcons"
    Me.odatcons.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.odatcons.Name = "odatcons"
    Me.odatcons.NTSRepositoryComboBox = Nothing
    Me.odatcons.NTSRepositoryItemCheck = Nothing
    Me.odatcons.NTSRepositoryItemMemo = Nothing
    Me.odatcons.NTSRepositoryItemText = Nothing
    Me.odatcons.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.odatcons.OptionsFilter.AllowFilter = False
    Me.odatcons.Visible = True
    Me.odatcons.VisibleIndex = 16
    '
    'odatord
    '
    Me.odatord.AppearanceCell.Options.UseBackColor = True
    Me.odatord.AppearanceCell.Options.UseTextOptions = True
    Me.odatord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.odatord.Caption = "Data ord."
    Me.odatord.Enabled = True
    Me.odatord.FieldName = "odatord"
    Me.odatord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.odatord.Name = "odatord"
    Me.odatord.NTSRepositoryComboBox = Nothing
    Me.odatord.NTSRepositoryItemCheck = Nothing
    Me.odatord.NTSRepositoryItemMemo = Nothing
    Me.odatord.NTSRepositoryItemText = Nothing
    Me.odatord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.odatord.OptionsFilter.AllowFilter = False
    Me.odatord.Visible = True
    Me.odatord.VisibleIndex = 17
    '
    'oconto
    '
    Me.oconto.AppearanceCell.Options.UseBackColor = True
    Me.oconto.AppearanceCell.Options.UseTextOptions = True
    Me.oconto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.oconto.Caption = "Cliente/Forn."
    Me.oconto.Enabled = True
    Me.oconto.FieldName = "oconto"
    Me.oconto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.oconto.Name = "oconto"
    Me.oconto.NTSRepositoryComboBox = Nothing
    Me.oconto.NTSRepositoryItemCheck = Nothing
    Me.oconto.NTSRepositoryItemMemo = Nothing
    Me.oconto.NTSRepositoryItemText = Nothing
    Me.oconto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.oconto.OptionsFilter.AllowFilter = False
    Me.oconto.Visible = True
    Me.oconto.VisibleIndex = 18
    '
    'oxx_desconto
    '
    Me.oxx_desconto.AppearanceCell.Options.UseBackColor = True
    Me.oxx_desconto.AppearanceCell.Options.UseTextOptions = True
    Me.oxx_desconto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.oxx_desconto.Caption = "Descr. Cliente/Forn."
    Me.oxx_desconto.Enabled = True
    Me.oxx_desconto.FieldName = "oxx_desconto"
    Me.oxx_desconto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.oxx_desconto.Name = "oxx_desconto"
    Me.oxx_desconto.NTSRepositoryComboBox = Nothing
    Me.oxx_desconto.NTSRepositoryItemCheck = Nothing
    Me.oxx_desconto.NTSRepositoryItemMemo = Nothing
    Me.oxx_desconto.NTSRepositoryItemText = Nothing
    Me.oxx_desconto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.oxx_desconto.OptionsFilter.AllowFilter = False
    Me.oxx_desconto.Visible = True
    Me.oxx_desconto.VisibleIndex = 19
    '
    'otctaglia
    '
    Me.otctaglia.AppearanceCell.Options.UseBackColor = True
    Me.otctaglia.AppearanceCell.Options.UseTextOptions = True
    Me.otctaglia.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.otctaglia.Caption = "Taglia"
    Me.otctaglia.Enabled = True
    Me.otctaglia.FieldName = "otctaglia"
    Me.otctaglia.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.otctaglia.Name = "otctaglia"
    Me.otctaglia.NTSRepositoryComboBox = Nothing
    Me.otctaglia.NTSRepositoryItemCheck = Nothing
    Me.otctaglia.NTSRepositoryItemMemo = Nothing
    Me.otctaglia.NTSRepositoryItemText = Nothing
    Me.otctaglia.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.otctaglia.OptionsFilter.AllowFilter = False
    Me.otctaglia.Visible = True
    Me.otctaglia.VisibleIndex = 20
    '
    'pnFlussoTopSx
    '
    Me.pnFlussoTopSx.AllowDrop = True
    Me.pnFlussoTopSx.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnFlussoTopSx.Appearance.Options.UseBackColor = True
    Me.pnFlussoTopSx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnFlussoTopSx.Controls.Add(Me.grImp)
    Me.pnFlussoTopSx.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnFlussoTopSx.Location = New System.Drawing.Point(0, 34)
    Me.pnFlussoTopSx.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
    Me.pnFlussoTopSx.LookAndFeel.UseDefaultLookAndFeel = False
    Me.pnFlussoTopSx.Name = "pnFlussoTopSx"
    Me.pnFlussoTopSx.NTSActiveTrasparency = True
    Me.pnFlussoTopSx.Size = New System.Drawing.Size(380, 180)
    Me.pnFlussoTopSx.TabIndex = 9
    Me.pnFlussoTopSx.Text = "pnTab3Gri1"
    '
    'grImp
    '
    Me.grImp.Dock = System.Windows.Forms.DockStyle.Fill
    '
    '
    '
    Me.grImp.EmbeddedNavigator.Name = ""
    Me.grImp.Location = New System.Drawing.Point(0, 0)
    Me.grImp.MainView = Me.grvImp
    Me.grImp.Name = "grImp"
    Me.grImp.Size = New System.Drawing.Size(380, 180)
    Me.grImp.TabIndex = 6
    Me.grImp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvImp})
    '
    'grvImp
    '
    Me.grvImp.ActiveFilterEnabled = False
    Me.grvImp.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ixx_dstipork, Me.ixx_canc, Me.ixx_ident, Me.itta_quant, Me.ixx_qtaord, Me.imo_quaeva, Me.imo_flevas, Me.imo_quapre, Me.imo_flevapre, Me.ixx_qtares, Me.itta_codmaga, Me.ixx_codmaga, Me.itta_commeca, Me.ixx_commeca, Me.ixx_datcons, Me.ixx_datord, Me.ixx_conto, Me.ixx_desconto, Me.itta_tctaglia})
    Me.grvImp.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
    Me.grvImp.Enabled = True
    Me.grvImp.GridControl = Me.grImp
    Me.grvImp.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
    Me.grvImp.MinRowHeight = 14
    Me.grvImp.Name = "grvImp"
    Me.grvImp.NTSAllowDelete = True
    Me.grvImp.NTSAllowInsert = True
    Me.grvImp.NTSAllowUpdate = True
    Me.grvImp.NTSMenuContext = Nothing
    Me.grvImp.OptionsCustomization.AllowRowSizing = True
    Me.grvImp.OptionsFilter.AllowFilterEditor = False
    Me.grvImp.OptionsNavigation.EnterMoveNextColumn = True
    Me.grvImp.OptionsNavigation.UseTabKey = False
    Me.grvImp.OptionsSelection.EnableAppearanceFocusedRow = False
    Me.grvImp.OptionsView.ColumnAutoWidth = False
    Me.grvImp.OptionsView.EnableAppearanceEvenRow = True
    Me.grvImp.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
    Me.grvImp.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
    Me.grvImp.OptionsView.ShowGroupPanel = False
    Me.grvImp.RowHeight = 16
    '
    'NtsTabPage1
    '
    Me.NtsTabPage1.AllowDrop = True
    Me.NtsTabPage1.Controls.Add(Me.pnTab1)
    Me.NtsTabPage1.Enable = True
    Me.NtsTabPage1.Name = "NtsTabPage1"
    Me.NtsTabPage1.Size = New System.Drawing.Size(629, 384)
    Me.NtsTabPage1.Text = "&1 - Filtri"
    '
    'pnTab1
    '
    Me.pnTab1.AllowDrop = True
    Me.pnTab1.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnTab1.Appearance.Options.UseBackColor = True
    Me.pnTab1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.pnTab1.Controls.Add(Me.fmImpegno)
    Me.pnTab1.Controls.Add(Me.fmOrdine)
    Me.pnTab1.Controls.Add(Me.ckEscludi)
    Me.pnTab1.Controls.Add(Me.lbAdata)
    Me.pnTab1.Controls.Add(Me.lbDadata)
    Me.pnTab1.Controls.Add(Me.edAdata)
    Me.pnTab1.Controls.Add(Me.edDadata)
    Me.pnTab1.Controls.Add(Me.lbCommeca)
    Me.pnTab1.Controls.Add(Me.edCommeca)
    Me.pnTab1.Controls.Add(Me.lbCommecaLabel)
    Me.pnTab1.Controls.Add(Me.lbMagaz)
    Me.pnTab1.Controls.Add(Me.edMagaz)
    Me.pnTab1.Controls.Add(Me.lbMagazLabel)
    Me.pnTab1.Controls.Add(Me.lbTagliaLabel)
    Me.pnTab1.Controls.Add(Me.edTaglia)
    Me.pnTab1.Controls.Add(Me.lbDirezione)
    Me.pnTab1.Controls.Add(Me.lbFase)
    Me.pnTab1.Controls.Add(Me.cbDirezione)
    Me.pnTab1.Controls.Add(Me.edFase)
    Me.pnTab1.Controls.Add(Me.lbFaseLabel)
    Me.pnTab1.Controls.Add(Me.lbArticoloLabel)
    Me.pnTab1.Controls.Add(Me.lbArticolo)
    Me.pnTab1.Controls.Add(Me.edArticolo)
    Me.pnTab1.Controls.Add(Me.lbLastElab)
    Me.pnTab1.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnTab1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnTab1.Location = New System.Drawing.Point(0, 0)
    Me.pnTab1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
    Me.pnTab1.LookAndFeel.UseDefaultLookAndFeel = False
    Me.pnTab1.Name = "pnTab1"
    Me.pnTab1.NTSActiveTrasparency = True
    Me.pnTab1.Size = New System.Drawing.Size(629, 384)
    Me.pnTab1.TabIndex = 7
    Me.pnTab1.Text = "NtsPanel1"
    '
    'fmImpegno
    '
    Me.fmImpegno.AllowDrop = True
    Me.fmImpegno.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.fmImpegno.Appearance.Options.UseBackColor = True
    Me.fmImpegno.Controls.Add(Me.ckIm10)
    Me.fmImpegno.Controls.Add(Me.ckIm9)
    Me.fmImpegno.Controls.Add(Me.ckIm8)
    Me.fmImpegno.Controls.Add(Me.ckIm7)
    Me.fmImpegno.Controls.Add(Me.ckIm6)
    Me.fmImpegno.Controls.Add(Me.ckIm5)
    Me.fmImpegno.Controls.Add(Me.ckIm4)
    Me.fmImpegno.Controls.Add(Me.ckIm3)
    Me.fmImpegno.Controls.Add(Me.ckIm2)
    Me.fmImpegno.Controls.Add(Me.ckIm1)
    Me.fmImpegno.Cursor = System.Windows.Forms.Cursors.Default
    Me.fmImpegno.Location = New System.Drawing.Point(293, 188)
    Me.fmImpegno.Name = "fmImpegno"
    Me.fmImpegno.Size = New System.Drawing.Size(278, 192)
    Me.fmImpegno.TabIndex = 23
    Me.fmImpegno.Text = "Tipo impegno/fabbisogno"
    '
    'ckIm10
    '
    Me.ckIm10.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckIm10.EditValue = True
    Me.ckIm10.Location = New System.Drawing.Point(6, 168)
    Me.ckIm10.Name = "ckIm10"
    Me.ckIm10.NTSCheckValue = "S"
    Me.ckIm10.NTSUnCheckValue = "N"
    Me.ckIm10.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckIm10.Properties.Appearance.Options.UseBackColor = True
    Me.ckIm10.Properties.AutoHeight = False
    Me.ckIm10.Properties.Caption = "Prop. d'impegno di trasferimento (scarico)"
    Me.ckIm10.Size = New System.Drawing.Size(224, 19)
    Me.ckIm10.TabIndex = 9
    '
    'ckIm9
    '
    Me.ckIm9.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckIm9.EditValue = True
    Me.ckIm9.Location = New System.Drawing.Point(6, 152)
    Me.ckIm9.Name = "ckIm9"
    Me.ckIm9.NTSCheckValue = "S"
    Me.ckIm9.NTSUnCheckValue = "N"
    Me.ckIm9.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckIm9.Properties.Appearance.Options.UseBackColor = True
    Me.ckIm9.Properties.AutoHeight = False
    Me.ckIm9.Properties.Caption = "Impegno di trasferimento (scarico)"
    Me.ckIm9.Size = New System.Drawing.Size(188, 19)
    Me.ckIm9.TabIndex = 8
    '
    'ckIm8
    '
    Me.ckIm8.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckIm8.EditValue = True
    Me.ckIm8.Location = New System.Drawing.Point(6, 136)
    Me.ckIm8.Name = "ckIm8"
    Me.ckIm8.NTSCheckValue = "S"
    Me.ckIm8.NTSUnCheckValue = "N"
    Me.ckIm8.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckIm8.Properties.Appearance.Options.UseBackColor = True
    Me.ckIm8.Properties.AutoHeight = False
    Me.ckIm8.Properties.Caption = "Proposta d'impegno di produzione"
    Me.ckIm8.Size = New System.Drawing.Size(188, 19)
    Me.ckIm8.TabIndex = 7
    '
    'ckIm7
    '
    Me.ckIm7.Cursor = System.Windows.Forms.Cursors.Default
    Me.ckIm7.EditValue = True
    Me.ckIm7.Location = New System.Drawing.Point(6, 120)
    Me.ckIm7.Name = "ckIm7"
    Me.ckIm7.NTSCheckValue = "S"
    Me.ckIm7.NTSUnCheckValue = "N"
    Me.ckIm7.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.ckIm7.Properties.Appearance.Options.UseBackColor = True
    Me.ckIm7.Properties.AutoHeight = False
    Me.ckIm7.Properties.Caption = "Impegno di produzione"
    Me.ckIm7.Size = New System.Drawing.Size(130, 19)
    Me.ckIm7.TabIndex = 6
  End Sub

#End Region

End Class
