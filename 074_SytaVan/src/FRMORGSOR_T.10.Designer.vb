Partial Class FRMORGSOR_T
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart9()
        '
        'ec_flprzmod
        '
        Me.ec_flprzmod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flprzmod.Name = "ec_flprzmod"
        Me.ec_flprzmod.NTSRepositoryComboBox = Nothing
        Me.ec_flprzmod.NTSRepositoryItemCheck = Nothing
        Me.ec_flprzmod.NTSRepositoryItemMemo = Nothing
        Me.ec_flprzmod.NTSRepositoryItemText = Nothing
        Me.ec_flprzmod.OptionsColumn.AllowEdit = False
        Me.ec_flprzmod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_flprzmod.OptionsColumn.ReadOnly = True
        Me.ec_flprzmod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc1mod
        '
        Me.ec_flsc1mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc1mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc1mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flsc1mod.Caption = "Sconto 1 modificato"
        Me.ec_flsc1mod.Enabled = False
        Me.ec_flsc1mod.FieldName = "ec_flsc1mod"
        Me.ec_flsc1mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc1mod.Name = "ec_flsc1mod"
        Me.ec_flsc1mod.NTSRepositoryComboBox = Nothing
        Me.ec_flsc1mod.NTSRepositoryItemCheck = Nothing
        Me.ec_flsc1mod.NTSRepositoryItemMemo = Nothing
        Me.ec_flsc1mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc1mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc1mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_flsc1mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc1mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc2mod
        '
        Me.ec_flsc2mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc2mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc2mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flsc2mod.Caption = "Sconto 2 modificato"
        Me.ec_flsc2mod.Enabled = False
        Me.ec_flsc2mod.FieldName = "ec_flsc2mod"
        Me.ec_flsc2mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc2mod.Name = "ec_flsc2mod"
        Me.ec_flsc2mod.NTSRepositoryComboBox = Nothing
        Me.ec_flsc2mod.NTSRepositoryItemCheck = Nothing
        Me.ec_flsc2mod.NTSRepositoryItemMemo = Nothing
        Me.ec_flsc2mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc2mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc2mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_flsc2mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc2mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc3mod
        '
        Me.ec_flsc3mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc3mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc3mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flsc3mod.Caption = "Sconto 3 modificato"
        Me.ec_flsc3mod.Enabled = False
        Me.ec_flsc3mod.FieldName = "ec_flsc3mod"
        Me.ec_flsc3mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc3mod.Name = "ec_flsc3mod"
        Me.ec_flsc3mod.NTSRepositoryComboBox = Nothing
        Me.ec_flsc3mod.NTSRepositoryItemCheck = Nothing
        Me.ec_flsc3mod.NTSRepositoryItemMemo = Nothing
        Me.ec_flsc3mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc3mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc3mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_flsc3mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc3mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc4mod
        '
        Me.ec_flsc4mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc4mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc4mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flsc4mod.Caption = "Sconto 4 modificato"
        Me.ec_flsc4mod.Enabled = False
        Me.ec_flsc4mod.FieldName = "ec_flsc4mod"
        Me.ec_flsc4mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc4mod.Name = "ec_flsc4mod"
        Me.ec_flsc4mod.NTSRepositoryComboBox = Nothing
        Me.ec_flsc4mod.NTSRepositoryItemCheck = Nothing
        Me.ec_flsc4mod.NTSRepositoryItemMemo = Nothing
        Me.ec_flsc4mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc4mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc4mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_flsc4mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc4mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc5mod
        '
        Me.ec_flsc5mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc5mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc5mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flsc5mod.Caption = "Sconto 5 modificato"
        Me.ec_flsc5mod.Enabled = False
        Me.ec_flsc5mod.FieldName = "ec_flsc5mod"
        Me.ec_flsc5mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc5mod.Name = "ec_flsc5mod"
        Me.ec_flsc5mod.NTSRepositoryComboBox = Nothing
        Me.ec_flsc5mod.NTSRepositoryItemCheck = Nothing
        Me.ec_flsc5mod.NTSRepositoryItemMemo = Nothing
        Me.ec_flsc5mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc5mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc5mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_flsc5mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc5mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc6mod
        '
        Me.ec_flsc6mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc6mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc6mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flsc6mod.Caption = "Sconto 6 modificato"
        Me.ec_flsc6mod.Enabled = False
        Me.ec_flsc6mod.FieldName = "ec_flsc6mod"
        Me.ec_flsc6mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc6mod.Name = "ec_flsc6mod"
        Me.ec_flsc6mod.NTSRepositoryComboBox = Nothing
        Me.ec_flsc6mod.NTSRepositoryItemCheck = Nothing
        Me.ec_flsc6mod.NTSRepositoryItemMemo = Nothing
        Me.ec_flsc6mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc6mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc6mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_flsc6mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc6mod.OptionsFilter.AllowFilter = False
        '
        'ec_flprov1mod
        '
        Me.ec_flprov1mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flprov1mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flprov1mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flprov1mod.Caption = "Provvigione agente 1 modificata"
        Me.ec_flprov1mod.Enabled = False
        Me.ec_flprov1mod.FieldName = "ec_flprov1mod"
        Me.ec_flprov1mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flprov1mod.Name = "ec_flprov1mod"
        Me.ec_flprov1mod.NTSRepositoryComboBox = Nothing
        Me.ec_flprov1mod.NTSRepositoryItemCheck = Nothing
        Me.ec_flprov1mod.NTSRepositoryItemMemo = Nothing
        Me.ec_flprov1mod.NTSRepositoryItemText = Nothing
        Me.ec_flprov1mod.OptionsColumn.AllowEdit = False
        Me.ec_flprov1mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_flprov1mod.OptionsColumn.ReadOnly = True
        Me.ec_flprov1mod.OptionsFilter.AllowFilter = False
        '
        'ec_flprov2mod
        '
        Me.ec_flprov2mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flprov2mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flprov2mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flprov2mod.Caption = "Provvigione agente 2 modificata"
        Me.ec_flprov2mod.Enabled = False
        Me.ec_flprov2mod.FieldName = "ec_flprov2mod"
        Me.ec_flprov2mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flprov2mod.Name = "ec_flprov2mod"
        Me.ec_flprov2mod.NTSRepositoryComboBox = Nothing
        Me.ec_flprov2mod.NTSRepositoryItemCheck = Nothing
        Me.ec_flprov2mod.NTSRepositoryItemMemo = Nothing
        Me.ec_flprov2mod.NTSRepositoryItemText = Nothing
        Me.ec_flprov2mod.OptionsColumn.AllowEdit = False
        Me.ec_flprov2mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_flprov2mod.OptionsColumn.ReadOnly = True
        Me.ec_flprov2mod.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr1
        '
        Me.ec_codrepr1.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr1.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_codrepr1.Caption = "Codice promozione 1"
        Me.ec_codrepr1.Enabled = False
        Me.ec_codrepr1.FieldName = "ec_codrepr1"
        Me.ec_codrepr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr1.Name = "ec_codrepr1"
        Me.ec_codrepr1.NTSRepositoryComboBox = Nothing
        Me.ec_codrepr1.NTSRepositoryItemCheck = Nothing
        Me.ec_codrepr1.NTSRepositoryItemMemo = Nothing
        Me.ec_codrepr1.NTSRepositoryItemText = Nothing
        Me.ec_codrepr1.OptionsColumn.AllowEdit = False
        Me.ec_codrepr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codrepr1.OptionsColumn.ReadOnly = True
        Me.ec_codrepr1.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr2
        '
        Me.ec_codrepr2.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr2.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_codrepr2.Caption = "Codice promozione 2"
        Me.ec_codrepr2.Enabled = False
        Me.ec_codrepr2.FieldName = "ec_codrepr2"
        Me.ec_codrepr2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr2.Name = "ec_codrepr2"
        Me.ec_codrepr2.NTSRepositoryComboBox = Nothing
        Me.ec_codrepr2.NTSRepositoryItemCheck = Nothing
        Me.ec_codrepr2.NTSRepositoryItemMemo = Nothing
        Me.ec_codrepr2.NTSRepositoryItemText = Nothing
        Me.ec_codrepr2.OptionsColumn.AllowEdit = False
        Me.ec_codrepr2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codrepr2.OptionsColumn.ReadOnly = True
        Me.ec_codrepr2.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr3
        '
        Me.ec_codrepr3.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr3.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_codrepr3.Caption = "Codice promozione 3"
        Me.ec_codrepr3.Enabled = False
        Me.ec_codrepr3.FieldName = "ec_codrepr3"
        Me.ec_codrepr3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr3.Name = "ec_codrepr3"
        Me.ec_codrepr3.NTSRepositoryComboBox = Nothing
        Me.ec_codrepr3.NTSRepositoryItemCheck = Nothing
        Me.ec_codrepr3.NTSRepositoryItemMemo = Nothing
        Me.ec_codrepr3.NTSRepositoryItemText = Nothing
        Me.ec_codrepr3.OptionsColumn.AllowEdit = False
        Me.ec_codrepr3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codrepr3.OptionsColumn.ReadOnly = True
        Me.ec_codrepr3.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr4
        '
        Me.ec_codrepr4.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr4.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_codrepr4.Caption = "Codice promozione 4"
        Me.ec_codrepr4.Enabled = False
        Me.ec_codrepr4.FieldName = "ec_codrepr4"
        Me.ec_codrepr4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr4.Name = "ec_codrepr4"
        Me.ec_codrepr4.NTSRepositoryComboBox = Nothing
        Me.ec_codrepr4.NTSRepositoryItemCheck = Nothing
        Me.ec_codrepr4.NTSRepositoryItemMemo = Nothing
        Me.ec_codrepr4.NTSRepositoryItemText = Nothing
        Me.ec_codrepr4.OptionsColumn.AllowEdit = False
        Me.ec_codrepr4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codrepr4.OptionsColumn.ReadOnly = True
        Me.ec_codrepr4.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr5
        '
        Me.ec_codrepr5.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr5.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr5.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_codrepr5.Caption = "Codice promozione 5"
        Me.ec_codrepr5.Enabled = False
        Me.ec_codrepr5.FieldName = "ec_codrepr5"
        Me.ec_codrepr5.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr5.Name = "ec_codrepr5"
        Me.ec_codrepr5.NTSRepositoryComboBox = Nothing
        Me.ec_codrepr5.NTSRepositoryItemCheck = Nothing
        Me.ec_codrepr5.NTSRepositoryItemMemo = Nothing
        Me.ec_codrepr5.NTSRepositoryItemText = Nothing
        Me.ec_codrepr5.OptionsColumn.AllowEdit = False
        Me.ec_codrepr5.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codrepr5.OptionsColumn.ReadOnly = True
        Me.ec_codrepr5.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr6
        '
        Me.ec_codrepr6.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr6.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr6.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_codrepr6.Caption = "Codice promozione 6"
        Me.ec_codrepr6.Enabled = False
        Me.ec_codrepr6.FieldName = "ec_codrepr6"
        Me.ec_codrepr6.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr6.Name = "ec_codrepr6"
        Me.ec_codrepr6.NTSRepositoryComboBox = Nothing
        Me.ec_codrepr6.NTSRepositoryItemCheck = Nothing
        Me.ec_codrepr6.NTSRepositoryItemMemo = Nothing
        Me.ec_codrepr6.NTSRepositoryItemText = Nothing
        Me.ec_codrepr6.OptionsColumn.AllowEdit = False
        Me.ec_codrepr6.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codrepr6.OptionsColumn.ReadOnly = True
        Me.ec_codrepr6.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr1out
        '
        Me.ec_codrepr1out.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr1out.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr1out.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_codrepr1out.Caption = "1° promozione applicata"
        Me.ec_codrepr1out.Enabled = False
        Me.ec_codrepr1out.FieldName = "ec_codrepr1out"
        Me.ec_codrepr1out.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr1out.Name = "ec_codrepr1out"
        Me.ec_codrepr1out.NTSRepositoryComboBox = Nothing
        Me.ec_codrepr1out.NTSRepositoryItemCheck = Nothing
        Me.ec_codrepr1out.NTSRepositoryItemMemo = Nothing
        Me.ec_codrepr1out.NTSRepositoryItemText = Nothing
        Me.ec_codrepr1out.OptionsColumn.AllowEdit = False
        Me.ec_codrepr1out.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codrepr1out.OptionsColumn.ReadOnly = True
        Me.ec_codrepr1out.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr2out
        '
        Me.ec_codrepr2out.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr2out.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr2out.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_codrepr2out.Caption = "2° promozione applicata"
        Me.ec_codrepr2out.Enabled = False
        Me.ec_codrepr2out.FieldName = "ec_codrepr2out"
        Me.ec_codrepr2out.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr2out.Name = "ec_codrepr2out"
        Me.ec_codrepr2out.NTSRepositoryComboBox = Nothing
        Me.ec_codrepr2out.NTSRepositoryItemCheck = Nothing
        Me.ec_codrepr2out.NTSRepositoryItemMemo = Nothing
        Me.ec_codrepr2out.NTSRepositoryItemText = Nothing
        Me.ec_codrepr2out.OptionsColumn.AllowEdit = False
        Me.ec_codrepr2out.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codrepr2out.OptionsColumn.ReadOnly = True
        Me.ec_codrepr2out.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr3out
        '
        Me.ec_codrepr3out.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr3out.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr3out.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_codrepr3out.Caption = "3° promozione applicata"
        Me.ec_codrepr3out.Enabled = False
        Me.ec_codrepr3out.FieldName = "ec_codrepr3out"
        Me.ec_codrepr3out.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr3out.Name = "ec_codrepr3out"
        Me.ec_codrepr3out.NTSRepositoryComboBox = Nothing
        Me.ec_codrepr3out.NTSRepositoryItemCheck = Nothing
        Me.ec_codrepr3out.NTSRepositoryItemMemo = Nothing
        Me.ec_codrepr3out.NTSRepositoryItemText = Nothing
        Me.ec_codrepr3out.OptionsColumn.AllowEdit = False
        Me.ec_codrepr3out.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codrepr3out.OptionsColumn.ReadOnly = True
        Me.ec_codrepr3out.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr4out
        '
        Me.ec_codrepr4out.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr4out.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr4out.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_codrepr4out.Caption = "4° promozione applicata"
        Me.ec_codrepr4out.Enabled = False
        Me.ec_codrepr4out.FieldName = "ec_codrepr4out"
        Me.ec_codrepr4out.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr4out.Name = "ec_codrepr4out"
        Me.ec_codrepr4out.NTSRepositoryComboBox = Nothing
        Me.ec_codrepr4out.NTSRepositoryItemCheck = Nothing
        Me.ec_codrepr4out.NTSRepositoryItemMemo = Nothing
        Me.ec_codrepr4out.NTSRepositoryItemText = Nothing
        Me.ec_codrepr4out.OptionsColumn.AllowEdit = False
        Me.ec_codrepr4out.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codrepr4out.OptionsColumn.ReadOnly = True
        Me.ec_codrepr4out.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr5out
        '
        Me.ec_codrepr5out.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr5out.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr5out.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_codrepr5out.Caption = "5° promozione applicata"
        Me.ec_codrepr5out.Enabled = False
        Me.ec_codrepr5out.FieldName = "ec_codrepr5out"
        Me.ec_codrepr5out.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr5out.Name = "ec_codrepr5out"
        Me.ec_codrepr5out.NTSRepositoryComboBox = Nothing
        Me.ec_codrepr5out.NTSRepositoryItemCheck = Nothing
        Me.ec_codrepr5out.NTSRepositoryItemMemo = Nothing
        Me.ec_codrepr5out.NTSRepositoryItemText = Nothing
        Me.ec_codrepr5out.OptionsColumn.AllowEdit = False
        Me.ec_codrepr5out.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codrepr5out.OptionsColumn.ReadOnly = True
        Me.ec_codrepr5out.OptionsFilter.AllowFilter = False
        '
        'ec_codrepr6out
        '
        Me.ec_codrepr6out.AppearanceCell.Options.UseBackColor = True
        Me.ec_codrepr6out.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codrepr6out.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_codrepr6out.Caption = "6° promozione applicata"
        Me.ec_codrepr6out.Enabled = False
        Me.ec_codrepr6out.FieldName = "ec_codrepr6out"
        Me.ec_codrepr6out.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codrepr6out.Name = "ec_codrepr6out"
        Me.ec_codrepr6out.NTSRepositoryComboBox = Nothing
        Me.ec_codrepr6out.NTSRepositoryItemCheck = Nothing
        Me.ec_codrepr6out.NTSRepositoryItemMemo = Nothing
        Me.ec_codrepr6out.NTSRepositoryItemText = Nothing
        Me.ec_codrepr6out.OptionsColumn.AllowEdit = False
        Me.ec_codrepr6out.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codrepr6out.OptionsColumn.ReadOnly = True
        Me.ec_codrepr6out.OptionsFilter.AllowFilter = False
        '
        'ec_tiporiga
        '
        Me.ec_tiporiga.AppearanceCell.Options.UseBackColor = True
        Me.ec_tiporiga.AppearanceCell.Options.UseTextOptions = True
        Me.ec_tiporiga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_tiporiga.Caption = "Tipo riga"
        Me.ec_tiporiga.Enabled = False
        Me.ec_tiporiga.FieldName = "ec_tiporiga"
        Me.ec_tiporiga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_tiporiga.Name = "ec_tiporiga"
        Me.ec_tiporiga.NTSRepositoryComboBox = Nothing
        Me.ec_tiporiga.NTSRepositoryItemCheck = Nothing
        Me.ec_tiporiga.NTSRepositoryItemMemo = Nothing
        Me.ec_tiporiga.NTSRepositoryItemText = Nothing
        Me.ec_tiporiga.OptionsColumn.AllowEdit = False
        Me.ec_tiporiga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_tiporiga.OptionsColumn.ReadOnly = True
        Me.ec_tiporiga.OptionsFilter.AllowFilter = False
        '
        'ec_scpercdiff
        '
        Me.ec_scpercdiff.AppearanceCell.Options.UseBackColor = True
        Me.ec_scpercdiff.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scpercdiff.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_scpercdiff.Caption = "Valore sconto % Differito"
        Me.ec_scpercdiff.Enabled = False
        Me.ec_scpercdiff.FieldName = "ec_scpercdiff"
        Me.ec_scpercdiff.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scpercdiff.Name = "ec_scpercdiff"
        Me.ec_scpercdiff.NTSRepositoryComboBox = Nothing
        Me.ec_scpercdiff.NTSRepositoryItemCheck = Nothing
        Me.ec_scpercdiff.NTSRepositoryItemMemo = Nothing
        Me.ec_scpercdiff.NTSRepositoryItemText = Nothing
        Me.ec_scpercdiff.OptionsColumn.AllowEdit = False
        Me.ec_scpercdiff.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_scpercdiff.OptionsColumn.ReadOnly = True
        Me.ec_scpercdiff.OptionsFilter.AllowFilter = False
        '
        'ec_prov1percdiff
        '
        Me.ec_prov1percdiff.AppearanceCell.Options.UseBackColor = True
        Me.ec_prov1percdiff.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prov1percdiff.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_prov1percdiff.Caption = "Valore provv. % Differita (agente 1)"
        Me.ec_prov1percdiff.Enabled = False
        Me.ec_prov1percdiff.FieldName = "ec_prov1percdiff"
        Me.ec_prov1percdiff.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prov1percdiff.Name = "ec_prov1percdiff"
        Me.ec_prov1percdiff.NTSRepositoryComboBox = Nothing
        Me.ec_prov1percdiff.NTSRepositoryItemCheck = Nothing
        Me.ec_prov1percdiff.NTSRepositoryItemMemo = Nothing
        Me.ec_prov1percdiff.NTSRepositoryItemText = Nothing
        Me.ec_prov1percdiff.OptionsColumn.AllowEdit = False
        Me.ec_prov1percdiff.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_prov1percdiff.OptionsColumn.ReadOnly = True
        Me.ec_prov1percdiff.OptionsFilter.AllowFilter = False
        '
        'ec_prov2percdiff
        '
        Me.ec_prov2percdiff.AppearanceCell.Options.UseBackColor = True
        Me.ec_prov2percdiff.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prov2percdiff.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_prov2percdiff.Caption = "Valore provv. % Differita (agente 2)"
        Me.ec_prov2percdiff.Enabled = False
        Me.ec_prov2percdiff.FieldName = "ec_prov2percdiff"
        Me.ec_prov2percdiff.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prov2percdiff.Name = "ec_prov2percdiff"
        Me.ec_prov2percdiff.NTSRepositoryComboBox = Nothing
        Me.ec_prov2percdiff.NTSRepositoryItemCheck = Nothing
        Me.ec_prov2percdiff.NTSRepositoryItemMemo = Nothing
        Me.ec_prov2percdiff.NTSRepositoryItemText = Nothing
        Me.ec_prov2percdiff.OptionsColumn.AllowEdit = False
        Me.ec_prov2percdiff.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_prov2percdiff.OptionsColumn.ReadOnly = True
        Me.ec_prov2percdiff.OptionsFilter.AllowFilter = False
        '
        'xxo_valoreiva
        '
        Me.xxo_valoreiva.AppearanceCell.Options.UseBackColor = True
        Me.xxo_valoreiva.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_valoreiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_valoreiva.Caption = "Valore Ivato"
        Me.xxo_valoreiva.Enabled = False
        Me.xxo_valoreiva.FieldName = "xxo_valoreiva"
        Me.xxo_valoreiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_valoreiva.Name = "xxo_valoreiva"
        Me.xxo_valoreiva.NTSRepositoryComboBox = Nothing
        Me.xxo_valoreiva.NTSRepositoryItemCheck = Nothing
        Me.xxo_valoreiva.NTSRepositoryItemMemo = Nothing
        Me.xxo_valoreiva.NTSRepositoryItemText = Nothing
        Me.xxo_valoreiva.OptionsColumn.AllowEdit = False
        Me.xxo_valoreiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_valoreiva.OptionsColumn.ReadOnly = True
        Me.xxo_valoreiva.OptionsFilter.AllowFilter = False
        '
        'xxo_percricarico
        '
        Me.xxo_percricarico.AppearanceCell.Options.UseBackColor = True
        Me.xxo_percricarico.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_percricarico.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_percricarico.Caption = "% Ricarico"
        Me.xxo_percricarico.Enabled = False
        Me.xxo_percricarico.FieldName = "xxo_percricarico"
        Me.xxo_percricarico.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_percricarico.Name = "xxo_percricarico"
        Me.xxo_percricarico.NTSRepositoryComboBox = Nothing
        Me.xxo_percricarico.NTSRepositoryItemCheck = Nothing
        Me.xxo_percricarico.NTSRepositoryItemMemo = Nothing
        Me.xxo_percricarico.NTSRepositoryItemText = Nothing
        Me.xxo_percricarico.OptionsColumn.AllowEdit = False
        Me.xxo_percricarico.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_percricarico.OptionsColumn.ReadOnly = True
        Me.xxo_percricarico.OptionsFilter.AllowFilter = False
        '
        'xxo_percmargine
        '
        Me.xxo_percmargine.AppearanceCell.Options.UseBackColor = True
        Me.xxo_percmargine.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_percmargine.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_percmargine.Caption = "% Margine"
        Me.xxo_percmargine.Enabled = False
        Me.xxo_percmargine.FieldName = "xxo_percmargine"
        Me.xxo_percmargine.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_percmargine.Name = "xxo_percmargine"
        Me.xxo_percmargine.NTSRepositoryComboBox = Nothing
        Me.xxo_percmargine.NTSRepositoryItemCheck = Nothing
        Me.xxo_percmargine.NTSRepositoryItemMemo = Nothing
        Me.xxo_percmargine.NTSRepositoryItemText = Nothing
        Me.xxo_percmargine.OptionsColumn.AllowEdit = False
        Me.xxo_percmargine.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_percmargine.OptionsColumn.ReadOnly = True
        Me.xxo_percmargine.OptionsFilter.AllowFilter = False
        '
        'xxo_marginevalore
        '
        Me.xxo_marginevalore.AppearanceCell.Options.UseBackColor = True
        Me.xxo_marginevalore.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_marginevalore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_marginevalore.Caption = "Margine valore"
        Me.xxo_marginevalore.Enabled = False
        Me.xxo_marginevalore.FieldName = "xxo_marginevalore"
        Me.xxo_marginevalore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_marginevalore.Name = "xxo_marginevalore"
        Me.xxo_marginevalore.NTSRepositoryComboBox = Nothing
        Me.xxo_marginevalore.NTSRepositoryItemCheck = Nothing
        Me.xxo_marginevalore.NTSRepositoryItemMemo = Nothing
        Me.xxo_marginevalore.NTSRepositoryItemText = Nothing
        Me.xxo_marginevalore.OptionsColumn.AllowEdit = False
        Me.xxo_marginevalore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_marginevalore.OptionsColumn.ReadOnly = True
        Me.xxo_marginevalore.OptionsFilter.AllowFilter = False
        '
        'pnTCO
        '
        Me.pnTCO.AllowDrop = True
        Me.pnTCO.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTCO.Appearance.Options.UseBackColor = True
        Me.pnTCO.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTCO.Controls.Add(Me.grTco)
        Me.pnTCO.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTCO.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnTCO.Location = New System.Drawing.Point(0, 309)
        Me.pnTCO.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTCO.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTCO.Name = "pnTCO"
        Me.pnTCO.NTSActiveTrasparency = True
        Me.pnTCO.Size = New System.Drawing.Size(722, 75)
        Me.pnTCO.TabIndex = 3
        Me.pnTCO.Text = "pnTCO"
        '
        'grTco
        '
        Me.grTco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grTco.EmbeddedNavigator.Name = ""
        Me.grTco.Location = New System.Drawing.Point(0, 0)
        Me.grTco.MainView = Me.grvTco
        Me.grTco.Name = "grTco"
        Me.grTco.Size = New System.Drawing.Size(722, 75)
        Me.grTco.TabIndex = 0
        Me.grTco.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvTco})
        '
        'grvTco
        '
        Me.grvTco.ActiveFilterEnabled = False
        Me.grvTco.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ec_quant01, Me.ec_quant02, Me.ec_quant03, Me.ec_quant04, Me.ec_quant05, Me.ec_quant06, Me.ec_quant07, Me.ec_quant08, Me.ec_quant09, Me.ec_quant10, Me.ec_quant11, Me.ec_quant12, Me.ec_quant13, Me.ec_quant14, Me.ec_quant15, Me.ec_quant16, Me.ec_quant17, Me.ec_quant18, Me.ec_quant19, Me.ec_quant20, Me.ec_quant21, Me.ec_quant22, Me.ec_quant23, Me.ec_quant24})
        Me.grvTco.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvTco.Enabled = True
        Me.grvTco.GridControl = Me.grTco
        Me.grvTco.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvTco.MinRowHeight = 14
        Me.grvTco.Name = "grvTco"
        Me.grvTco.NTSAllowDelete = True
        Me.grvTco.NTSAllowInsert = True
        Me.grvTco.NTSAllowUpdate = True
        Me.grvTco.NTSMenuContext = Nothing
        Me.grvTco.OptionsCustomization.AllowRowSizing = True
        Me.grvTco.OptionsFilter.AllowFilterEditor = False
        Me.grvTco.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvTco.OptionsNavigation.UseTabKey = False
        Me.grvTco.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvTco.OptionsView.ColumnAutoWidth = False
        Me.grvTco.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvTco.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvTco.OptionsView.ShowGroupPanel = False
        Me.grvTco.RowHeight = 14
        '
        'ec_quant01
        '
        Me.ec_quant01.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant01.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant01.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant01.Caption = "QTA1"
        Me.ec_quant01.Enabled = True
        Me.ec_quant01.FieldName = "ec_quant01"
        Me.ec_quant01.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant01.Name = "ec_quant01"
        Me.ec_quant01.NTSRepositoryComboBox = Nothing
        Me.ec_quant01.NTSRepositoryItemCheck = Nothing
        Me.ec_quant01.NTSRepositoryItemMemo = Nothing
        Me.ec_quant01.NTSRepositoryItemText = Nothing
        Me.ec_quant01.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant01.OptionsFilter.AllowFilter = False
        Me.ec_quant01.Visible = True
        Me.ec_quant01.VisibleIndex = 0
        '
        'ec_quant02
        '
        Me.ec_quant02.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant02.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant02.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant02.Caption = "QTA2"
        Me.ec_quant02.Enabled = True
        Me.ec_quant02.FieldName = "ec_quant02"
        Me.ec_quant02.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant02.Name = "ec_quant02"
    End Sub

End Class
