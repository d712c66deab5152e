Partial Class FRMREIMPE
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponentPart2()
        '
        'xxa_accresiduo
        '
        Me.xxa_accresiduo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.xxa_accresiduo.Name = "xxa_accresiduo"
        Me.xxa_accresiduo.NTSRepositoryComboBox = Nothing
        Me.xxa_accresiduo.NTSRepositoryItemCheck = Nothing
        Me.xxa_accresiduo.NTSRepositoryItemMemo = Nothing
        Me.xxa_accresiduo.NTSRepositoryItemText = Nothing
        Me.xxa_accresiduo.OptionsColumn.AllowEdit = False
        Me.xxa_accresiduo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxa_accresiduo.OptionsColumn.ReadOnly = True
        Me.xxa_accresiduo.OptionsFilter.AllowFilter = False
        Me.xxa_accresiduo.Visible = True
        Me.xxa_accresiduo.VisibleIndex = 10
        '
        'tm_annpar
        '
        Me.tm_annpar.AppearanceCell.Options.UseBackColor = True
        Me.tm_annpar.AppearanceCell.Options.UseTextOptions = True
        Me.tm_annpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_annpar.Caption = "Anno P."
        Me.tm_annpar.Enabled = False
        Me.tm_annpar.FieldName = "tm_annpar"
        Me.tm_annpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.tm_annpar.Name = "tm_annpar"
        Me.tm_annpar.NTSRepositoryComboBox = Nothing
        Me.tm_annpar.NTSRepositoryItemCheck = Nothing
        Me.tm_annpar.NTSRepositoryItemMemo = Nothing
        Me.tm_annpar.NTSRepositoryItemText = Nothing
        Me.tm_annpar.OptionsColumn.AllowEdit = False
        Me.tm_annpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_annpar.OptionsColumn.ReadOnly = True
        Me.tm_annpar.OptionsFilter.AllowFilter = False
        Me.tm_annpar.Visible = True
        Me.tm_annpar.VisibleIndex = 11
        '
        'tm_alfpar
        '
        Me.tm_alfpar.AppearanceCell.Options.UseBackColor = True
        Me.tm_alfpar.AppearanceCell.Options.UseTextOptions = True
        Me.tm_alfpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_alfpar.Caption = "Serie P."
        Me.tm_alfpar.Enabled = False
        Me.tm_alfpar.FieldName = "tm_alfpar"
        Me.tm_alfpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.tm_alfpar.Name = "tm_alfpar"
        Me.tm_alfpar.NTSRepositoryComboBox = Nothing
        Me.tm_alfpar.NTSRepositoryItemCheck = Nothing
        Me.tm_alfpar.NTSRepositoryItemMemo = Nothing
        Me.tm_alfpar.NTSRepositoryItemText = Nothing
        Me.tm_alfpar.OptionsColumn.AllowEdit = False
        Me.tm_alfpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_alfpar.OptionsColumn.ReadOnly = True
        Me.tm_alfpar.OptionsFilter.AllowFilter = False
        Me.tm_alfpar.Visible = True
        Me.tm_alfpar.VisibleIndex = 12
        '
        'tm_numpar
        '
        Me.tm_numpar.AppearanceCell.Options.UseBackColor = True
        Me.tm_numpar.AppearanceCell.Options.UseTextOptions = True
        Me.tm_numpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_numpar.Caption = "Num. P."
        Me.tm_numpar.Enabled = False
        Me.tm_numpar.FieldName = "tm_numpar"
        Me.tm_numpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.tm_numpar.Name = "tm_numpar"
        Me.tm_numpar.NTSRepositoryComboBox = Nothing
        Me.tm_numpar.NTSRepositoryItemCheck = Nothing
        Me.tm_numpar.NTSRepositoryItemMemo = Nothing
        Me.tm_numpar.NTSRepositoryItemText = Nothing
        Me.tm_numpar.OptionsColumn.AllowEdit = False
        Me.tm_numpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_numpar.OptionsColumn.ReadOnly = True
        Me.tm_numpar.OptionsFilter.AllowFilter = False
        Me.tm_numpar.Visible = True
        Me.tm_numpar.VisibleIndex = 13
        '
        'tm_datpar
        '
        Me.tm_datpar.AppearanceCell.Options.UseBackColor = True
        Me.tm_datpar.AppearanceCell.Options.UseTextOptions = True
        Me.tm_datpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_datpar.Caption = "Data P."
        Me.tm_datpar.Enabled = False
        Me.tm_datpar.FieldName = "tm_datpar"
        Me.tm_datpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.tm_datpar.Name = "tm_datpar"
        Me.tm_datpar.NTSRepositoryComboBox = Nothing
        Me.tm_datpar.NTSRepositoryItemCheck = Nothing
        Me.tm_datpar.NTSRepositoryItemMemo = Nothing
        Me.tm_datpar.NTSRepositoryItemText = Nothing
        Me.tm_datpar.OptionsColumn.AllowEdit = False
        Me.tm_datpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_datpar.OptionsColumn.ReadOnly = True
        Me.tm_datpar.OptionsFilter.AllowFilter = False
        Me.tm_datpar.Visible = True
        Me.tm_datpar.VisibleIndex = 14
        '
        'tm_riferim
        '
        Me.tm_riferim.AppearanceCell.Options.UseBackColor = True
        Me.tm_riferim.AppearanceCell.Options.UseTextOptions = True
        Me.tm_riferim.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_riferim.Caption = "Riferimenti"
        Me.tm_riferim.Enabled = False
        Me.tm_riferim.FieldName = "tm_riferim"
        Me.tm_riferim.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.tm_riferim.Name = "tm_riferim"
        Me.tm_riferim.NTSRepositoryComboBox = Nothing
        Me.tm_riferim.NTSRepositoryItemCheck = Nothing
        Me.tm_riferim.NTSRepositoryItemMemo = Nothing
        Me.tm_riferim.NTSRepositoryItemText = Nothing
        Me.tm_riferim.OptionsColumn.AllowEdit = False
        Me.tm_riferim.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_riferim.OptionsColumn.ReadOnly = True
        Me.tm_riferim.OptionsFilter.AllowFilter = False
        Me.tm_riferim.Visible = True
        Me.tm_riferim.VisibleIndex = 15
        '
        'tm_commeca
        '
        Me.tm_commeca.AppearanceCell.Options.UseBackColor = True
        Me.tm_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.tm_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_commeca.Caption = "Commessa"
        Me.tm_commeca.Enabled = False
        Me.tm_commeca.FieldName = "tm_commeca"
        Me.tm_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.tm_commeca.Name = "tm_commeca"
        Me.tm_commeca.NTSRepositoryComboBox = Nothing
        Me.tm_commeca.NTSRepositoryItemCheck = Nothing
        Me.tm_commeca.NTSRepositoryItemMemo = Nothing
        Me.tm_commeca.NTSRepositoryItemText = Nothing
        Me.tm_commeca.OptionsColumn.AllowEdit = False
        Me.tm_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_commeca.OptionsColumn.ReadOnly = True
        Me.tm_commeca.OptionsFilter.AllowFilter = False
        Me.tm_commeca.Visible = True
        Me.tm_commeca.VisibleIndex = 16
        '
        'xxa_commeca
        '
        Me.xxa_commeca.AppearanceCell.Options.UseBackColor = True
        Me.xxa_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.xxa_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxa_commeca.Caption = "Descr. commessa"
        Me.xxa_commeca.Enabled = False
        Me.xxa_commeca.FieldName = "xxa_commeca"
        Me.xxa_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.xxa_commeca.Name = "xxa_commeca"
        Me.xxa_commeca.NTSRepositoryComboBox = Nothing
        Me.xxa_commeca.NTSRepositoryItemCheck = Nothing
        Me.xxa_commeca.NTSRepositoryItemMemo = Nothing
        Me.xxa_commeca.NTSRepositoryItemText = Nothing
        Me.xxa_commeca.OptionsColumn.AllowEdit = False
        Me.xxa_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxa_commeca.OptionsColumn.ReadOnly = True
        Me.xxa_commeca.OptionsFilter.AllowFilter = False
        Me.xxa_commeca.Visible = True
        Me.xxa_commeca.VisibleIndex = 17
        '
        'tm_tipobf
        '
        Me.tm_tipobf.AppearanceCell.Options.UseBackColor = True
        Me.tm_tipobf.AppearanceCell.Options.UseTextOptions = True
        Me.tm_tipobf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_tipobf.Caption = "Tipo BF"
        Me.tm_tipobf.Enabled = False
        Me.tm_tipobf.FieldName = "tm_tipobf"
        Me.tm_tipobf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.tm_tipobf.Name = "tm_tipobf"
        Me.tm_tipobf.NTSRepositoryComboBox = Nothing
        Me.tm_tipobf.NTSRepositoryItemCheck = Nothing
        Me.tm_tipobf.NTSRepositoryItemMemo = Nothing
        Me.tm_tipobf.NTSRepositoryItemText = Nothing
        Me.tm_tipobf.OptionsColumn.AllowEdit = False
        Me.tm_tipobf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_tipobf.OptionsColumn.ReadOnly = True
        Me.tm_tipobf.OptionsFilter.AllowFilter = False
        Me.tm_tipobf.Visible = True
        Me.tm_tipobf.VisibleIndex = 18
        '
        'xxa_tipobf
        '
        Me.xxa_tipobf.AppearanceCell.Options.UseBackColor = True
        Me.xxa_tipobf.AppearanceCell.Options.UseTextOptions = True
        Me.xxa_tipobf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxa_tipobf.Caption = "Descr. tipo BF"
        Me.xxa_tipobf.Enabled = False
        Me.xxa_tipobf.FieldName = "xxa_tipobf"
        Me.xxa_tipobf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.xxa_tipobf.Name = "xxa_tipobf"
        Me.xxa_tipobf.NTSRepositoryComboBox = Nothing
        Me.xxa_tipobf.NTSRepositoryItemCheck = Nothing
        Me.xxa_tipobf.NTSRepositoryItemMemo = Nothing
        Me.xxa_tipobf.NTSRepositoryItemText = Nothing
        Me.xxa_tipobf.OptionsColumn.AllowEdit = False
        Me.xxa_tipobf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxa_tipobf.OptionsColumn.ReadOnly = True
        Me.xxa_tipobf.OptionsFilter.AllowFilter = False
        Me.xxa_tipobf.Visible = True
        Me.xxa_tipobf.VisibleIndex = 19
        '
        'tm_magaz
        '
        Me.tm_magaz.AppearanceCell.Options.UseBackColor = True
        Me.tm_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.tm_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_magaz.Caption = "Magazzino"
        Me.tm_magaz.Enabled = False
        Me.tm_magaz.FieldName = "tm_magaz"
        Me.tm_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.tm_magaz.Name = "tm_magaz"
        Me.tm_magaz.NTSRepositoryComboBox = Nothing
        Me.tm_magaz.NTSRepositoryItemCheck = Nothing
        Me.tm_magaz.NTSRepositoryItemMemo = Nothing
        Me.tm_magaz.NTSRepositoryItemText = Nothing
        Me.tm_magaz.OptionsColumn.AllowEdit = False
        Me.tm_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_magaz.OptionsColumn.ReadOnly = True
        Me.tm_magaz.OptionsFilter.AllowFilter = False
        Me.tm_magaz.Visible = True
        Me.tm_magaz.VisibleIndex = 20
        '
        'xxa_magaz
        '
        Me.xxa_magaz.AppearanceCell.Options.UseBackColor = True
        Me.xxa_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.xxa_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxa_magaz.Caption = "Descr. magazzino"
        Me.xxa_magaz.Enabled = False
        Me.xxa_magaz.FieldName = "xxa_magaz"
        Me.xxa_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.xxa_magaz.Name = "xxa_magaz"
        Me.xxa_magaz.NTSRepositoryComboBox = Nothing
        Me.xxa_magaz.NTSRepositoryItemCheck = Nothing
        Me.xxa_magaz.NTSRepositoryItemMemo = Nothing
        Me.xxa_magaz.NTSRepositoryItemText = Nothing
        Me.xxa_magaz.OptionsColumn.AllowEdit = False
        Me.xxa_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxa_magaz.OptionsColumn.ReadOnly = True
        Me.xxa_magaz.OptionsFilter.AllowFilter = False
        Me.xxa_magaz.Visible = True
        Me.xxa_magaz.VisibleIndex = 21
        '
        'tm_magaz2
        '
        Me.tm_magaz2.AppearanceCell.Options.UseBackColor = True
        Me.tm_magaz2.AppearanceCell.Options.UseTextOptions = True
        Me.tm_magaz2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_magaz2.Caption = "Magaz. 2"
        Me.tm_magaz2.Enabled = False
        Me.tm_magaz2.FieldName = "tm_magaz2"
        Me.tm_magaz2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.tm_magaz2.Name = "tm_magaz2"
        Me.tm_magaz2.NTSRepositoryComboBox = Nothing
        Me.tm_magaz2.NTSRepositoryItemCheck = Nothing
        Me.tm_magaz2.NTSRepositoryItemMemo = Nothing
        Me.tm_magaz2.NTSRepositoryItemText = Nothing
        Me.tm_magaz2.OptionsColumn.AllowEdit = False
        Me.tm_magaz2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_magaz2.OptionsColumn.ReadOnly = True
        Me.tm_magaz2.OptionsFilter.AllowFilter = False
        Me.tm_magaz2.Visible = True
        Me.tm_magaz2.VisibleIndex = 22
        '
        'xxa_magaz2
        '
        Me.xxa_magaz2.AppearanceCell.Options.UseBackColor = True
        Me.xxa_magaz2.AppearanceCell.Options.UseTextOptions = True
        Me.xxa_magaz2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxa_magaz2.Caption = "Descr. magaz. 2"
        Me.xxa_magaz2.Enabled = False
        Me.xxa_magaz2.FieldName = "xxa_magaz2"
        Me.xxa_magaz2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.xxa_magaz2.Name = "xxa_magaz2"
        Me.xxa_magaz2.NTSRepositoryComboBox = Nothing
        Me.xxa_magaz2.NTSRepositoryItemCheck = Nothing
        Me.xxa_magaz2.NTSRepositoryItemMemo = Nothing
        Me.xxa_magaz2.NTSRepositoryItemText = Nothing
        Me.xxa_magaz2.OptionsColumn.AllowEdit = False
        Me.xxa_magaz2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxa_magaz2.OptionsColumn.ReadOnly = True
        Me.xxa_magaz2.OptionsFilter.AllowFilter = False
        Me.xxa_magaz2.Visible = True
        Me.xxa_magaz2.VisibleIndex = 23
        '
        'tm_magimp
        '
        Me.tm_magimp.AppearanceCell.Options.UseBackColor = True
        Me.tm_magimp.AppearanceCell.Options.UseTextOptions = True
        Me.tm_magimp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_magimp.Caption = "Magaz. impegni"
        Me.tm_magimp.Enabled = False
        Me.tm_magimp.FieldName = "tm_magimp"
        Me.tm_magimp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.tm_magimp.Name = "tm_magimp"
        Me.tm_magimp.NTSRepositoryComboBox = Nothing
        Me.tm_magimp.NTSRepositoryItemCheck = Nothing
        Me.tm_magimp.NTSRepositoryItemMemo = Nothing
        Me.tm_magimp.NTSRepositoryItemText = Nothing
        Me.tm_magimp.OptionsColumn.AllowEdit = False
        Me.tm_magimp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_magimp.OptionsColumn.ReadOnly = True
        Me.tm_magimp.OptionsFilter.AllowFilter = False
        Me.tm_magimp.Visible = True
        Me.tm_magimp.VisibleIndex = 24
        '
        'xxa_magimp
        '
        Me.xxa_magimp.AppearanceCell.Options.UseBackColor = True
        Me.xxa_magimp.AppearanceCell.Options.UseTextOptions = True
        Me.xxa_magimp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxa_magimp.Caption = "Descr. magaz. imp."
        Me.xxa_magimp.Enabled = False
        Me.xxa_magimp.FieldName = "xxa_magimp"
        Me.xxa_magimp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.xxa_magimp.Name = "xxa_magimp"
        Me.xxa_magimp.NTSRepositoryComboBox = Nothing
        Me.xxa_magimp.NTSRepositoryItemCheck = Nothing
        Me.xxa_magimp.NTSRepositoryItemMemo = Nothing
        Me.xxa_magimp.NTSRepositoryItemText = Nothing
        Me.xxa_magimp.OptionsColumn.AllowEdit = False
        Me.xxa_magimp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxa_magimp.OptionsColumn.ReadOnly = True
        Me.xxa_magimp.OptionsFilter.AllowFilter = False
        Me.xxa_magimp.Visible = True
        Me.xxa_magimp.VisibleIndex = 25
        '
        'tm_coddest
        '
        Me.tm_coddest.AppearanceCell.Options.UseBackColor = True
        Me.tm_coddest.AppearanceCell.Options.UseTextOptions = True
        Me.tm_coddest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_coddest.Caption = "Cod. destinaz."
        Me.tm_coddest.Enabled = False
        Me.tm_coddest.FieldName = "tm_coddest"
        Me.tm_coddest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.tm_coddest.Name = "tm_coddest"
        Me.tm_coddest.NTSRepositoryComboBox = Nothing
        Me.tm_coddest.NTSRepositoryItemCheck = Nothing
        Me.tm_coddest.NTSRepositoryItemMemo = Nothing
        Me.tm_coddest.NTSRepositoryItemText = Nothing
        Me.tm_coddest.OptionsColumn.AllowEdit = False
        Me.tm_coddest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_coddest.OptionsColumn.ReadOnly = True
        Me.tm_coddest.OptionsFilter.AllowFilter = False
        Me.tm_coddest.Visible = True
        Me.tm_coddest.VisibleIndex = 26
        '
        'tm_codpaga
        '
        Me.tm_codpaga.AppearanceCell.Options.UseBackColor = True
        Me.tm_codpaga.AppearanceCell.Options.UseTextOptions = True
        Me.tm_codpaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_codpaga.Caption = "Cod. pagamento"
        Me.tm_codpaga.Enabled = False
        Me.tm_codpaga.FieldName = "tm_codpaga"
        Me.tm_codpaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.tm_codpaga.Name = "tm_codpaga"
        Me.tm_codpaga.NTSRepositoryComboBox = Nothing
        Me.tm_codpaga.NTSRepositoryItemCheck = Nothing
        Me.tm_codpaga.NTSRepositoryItemMemo = Nothing
        Me.tm_codpaga.NTSRepositoryItemText = Nothing
        Me.tm_codpaga.OptionsColumn.AllowEdit = False
        Me.tm_codpaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_codpaga.OptionsColumn.ReadOnly = True
        Me.tm_codpaga.OptionsFilter.AllowFilter = False
        Me.tm_codpaga.Visible = True
        Me.tm_codpaga.VisibleIndex = 27
        '
        'xxa_codpaga
        '
        Me.xxa_codpaga.AppearanceCell.Options.UseBackColor = True
        Me.xxa_codpaga.AppearanceCell.Options.UseTextOptions = True
        Me.xxa_codpaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxa_codpaga.Caption = "Descr. pagamento"
        Me.xxa_codpaga.Enabled = False
        Me.xxa_codpaga.FieldName = "xxa_codpaga"
        Me.xxa_codpaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.xxa_codpaga.Name = "xxa_codpaga"
        Me.xxa_codpaga.NTSRepositoryComboBox = Nothing
        Me.xxa_codpaga.NTSRepositoryItemCheck = Nothing
        Me.xxa_codpaga.NTSRepositoryItemMemo = Nothing
        Me.xxa_codpaga.NTSRepositoryItemText = Nothing
        Me.xxa_codpaga.OptionsColumn.AllowEdit = False
        Me.xxa_codpaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxa_codpaga.OptionsColumn.ReadOnly = True
        Me.xxa_codpaga.OptionsFilter.AllowFilter = False
        Me.xxa_codpaga.Visible = True
        Me.xxa_codpaga.VisibleIndex = 28
        '
        'xxa_coddest
        '
        Me.xxa_coddest.AppearanceCell.Options.UseBackColor = True
        Me.xxa_coddest.AppearanceCell.Options.UseTextOptions = True
        Me.xxa_coddest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxa_coddest.Caption = "Descr. destinaz."
        Me.xxa_coddest.Enabled = False
        Me.xxa_coddest.FieldName = "xxa_coddest"
        Me.xxa_coddest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.xxa_coddest.Name = "xxa_coddest"
        Me.xxa_coddest.NTSRepositoryComboBox = Nothing
        Me.xxa_coddest.NTSRepositoryItemCheck = Nothing
        Me.xxa_coddest.NTSRepositoryItemMemo = Nothing
        Me.xxa_coddest.NTSRepositoryItemText = Nothing
        Me.xxa_coddest.OptionsColumn.AllowEdit = False
        Me.xxa_coddest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxa_coddest.OptionsColumn.ReadOnly = True
        Me.xxa_coddest.OptionsFilter.AllowFilter = False
        Me.xxa_coddest.Visible = True
        Me.xxa_coddest.VisibleIndex = 29
        '
        'tm_vistato
        '
        Me.tm_vistato.AppearanceCell.Options.UseBackColor = True
        Me.tm_vistato.AppearanceCell.Options.UseTextOptions = True
        Me.tm_vistato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_vistato.Caption = "Confermato"
        Me.tm_vistato.Enabled = False
        Me.tm_vistato.FieldName = "tm_vistato"
        Me.tm_vistato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.tm_vistato.Name = "tm_vistato"
        Me.tm_vistato.NTSRepositoryComboBox = Nothing
        Me.tm_vistato.NTSRepositoryItemCheck = Nothing
        Me.tm_vistato.NTSRepositoryItemMemo = Nothing
        Me.tm_vistato.NTSRepositoryItemText = Nothing
        Me.tm_vistato.OptionsColumn.AllowEdit = False
        Me.tm_vistato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_vistato.OptionsColumn.ReadOnly = True
        Me.tm_vistato.OptionsFilter.AllowFilter = False
        Me.tm_vistato.Visible = True
        Me.tm_vistato.VisibleIndex = 30
        '
        'tm_annotco
        '
        Me.tm_annotco.AppearanceCell.Options.UseBackColor = True
        Me.tm_annotco.AppearanceCell.Options.UseTextOptions = True
        Me.tm_annotco.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_annotco.Caption = "Anno TC"
        Me.tm_annotco.Enabled = False
        Me.tm_annotco.FieldName = "tm_annotco"
        Me.tm_annotco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.tm_annotco.Name = "tm_annotco"
        Me.tm_annotco.NTSRepositoryComboBox = Nothing
        Me.tm_annotco.NTSRepositoryItemCheck = Nothing
        Me.tm_annotco.NTSRepositoryItemMemo = Nothing
        Me.tm_annotco.NTSRepositoryItemText = Nothing
        Me.tm_annotco.OptionsColumn.AllowEdit = False
        Me.tm_annotco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_annotco.OptionsColumn.ReadOnly = True
        Me.tm_annotco.OptionsFilter.AllowFilter = False
        Me.tm_annotco.Visible = True
        Me.tm_annotco.VisibleIndex = 31
        '
        'tm_codstag
        '
        Me.tm_codstag.AppearanceCell.Options.UseBackColor = True
        Me.tm_codstag.AppearanceCell.Options.UseTextOptions = True
        Me.tm_codstag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_codstag.Caption = "Stagione"
        Me.tm_codstag.Enabled = False
        Me.tm_codstag.FieldName = "tm_codstag"
        Me.tm_codstag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.tm_codstag.Name = "tm_codstag"
        Me.tm_codstag.NTSRepositoryComboBox = Nothing
        Me.tm_codstag.NTSRepositoryItemCheck = Nothing
        Me.tm_codstag.NTSRepositoryItemMemo = Nothing
        Me.tm_codstag.NTSRepositoryItemText = Nothing
        Me.tm_codstag.OptionsColumn.AllowEdit = False
        Me.tm_codstag.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_codstag.OptionsColumn.ReadOnly = True
        Me.tm_codstag.OptionsFilter.AllowFilter = False
        Me.tm_codstag.Visible = True
        Me.tm_codstag.VisibleIndex = 32
        '
        'xxa_codstag
        '
        Me.xxa_codstag.AppearanceCell.Options.UseBackColor = True
        Me.xxa_codstag.AppearanceCell.Options.UseTextOptions = True
        Me.xxa_codstag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxa_codstag.Caption = "Descr. stagione"
        Me.xxa_codstag.Enabled = False
        Me.xxa_codstag.FieldName = "xxa_codstag"
        Me.xxa_codstag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.xxa_codstag.Name = "xxa_codstag"
        Me.xxa_codstag.NTSRepositoryComboBox = Nothing
        Me.xxa_codstag.NTSRepositoryItemCheck = Nothing
        Me.xxa_codstag.NTSRepositoryItemMemo = Nothing
        Me.xxa_codstag.NTSRepositoryItemText = Nothing
        Me.xxa_codstag.OptionsColumn.AllowEdit = False
        Me.xxa_codstag.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxa_codstag.OptionsColumn.ReadOnly = True
        Me.xxa_codstag.OptionsFilter.AllowFilter = False
        Me.xxa_codstag.Visible = True
        Me.xxa_codstag.VisibleIndex = 33
        '
        'grRighe
        '
        Me.grRighe.EmbeddedNavigator.Name = ""
        Me.grRighe.Location = New System.Drawing.Point(89, 100)
        Me.grRighe.MainView = Me.grvRighe
        Me.grRighe.Name = "grRighe"
        Me.grRighe.Size = New System.Drawing.Size(305, 272)
        Me.grRighe.TabIndex = 13
        Me.grRighe.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRighe})
        '
        'grvRighe
        '
        Me.grvRighe.ActiveFilterEnabled = False
        Me.grvRighe.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_seleziona, Me.xx_quadaeva, Me.xx_flevasdaeva, Me.xx_contor, Me.xx_desconto, Me.mo_codart, Me.mo_descr, Me.mo_magaz, Me.xx_magazr, Me.mo_fase, Me.mo_tipork, Me.mo_anno, Me.mo_serie, Me.mo_numord, Me.mo_riga, Me.xx_datord, Me.mo_datcons, Me.mo_quant, Me.mo_quapre, Me.mo_quaeva, Me.xx_qtares, Me.mo_valore, Me.xx_annpar, Me.xx_alfpar, Me.xx_numpar, Me.xx_riferim, Me.mo_note, Me.mo_prezzo, Me.mo_scont1, Me.mo_scont2, Me.mo_scont3, Me.mo_scont4, Me.mo_scont5, Me.mo_scont6, Me.xx_prezzonetto, Me.mo_commeca, Me.mo_subcommeca, Me.xx_commecar, Me.xx_articopadre, Me.xx_desarticopadre, Me.xx_agente, Me.xx_desagente, Me.xx_codappr, Me.xx_desappr, Me.mo_desint, Me.xx_codalt, Me.xx_comanda, Me.mo_quant01, Me.mo_quant02, Me.mo_quant03, Me.mo_quant04, Me.mo_quant05, Me.mo_quant06, Me.mo_quant07, Me.mo_quant08, Me.mo_quant09, Me.mo_quant10, Me.mo_quant11, Me.mo_quant12, Me.mo_quant13, Me.mo_quant14, Me.mo_quant15, Me.mo_quant16, Me.mo_quant17, Me.mo_quant18, Me.mo_quant19, Me.mo_quant20, Me.mo_quant21, Me.mo_quant22, Me.mo_quant23, Me.mo_quant24, Me.mo_quaeva01, Me.mo_quaeva02, Me.mo_quaeva03, Me.mo_quaeva04, Me.mo_quaeva05, Me.mo_quaeva06, Me.mo_quaeva07, Me.mo_quaeva08, Me.mo_quaeva09, Me.mo_quaeva10, Me.mo_quaeva11, Me.mo_quaeva12, Me.mo_quaeva13, Me.mo_quaeva14, Me.mo_quaeva15, Me.mo_quaeva16, Me.mo_quaeva17, Me.mo_quaeva18, Me.mo_quaeva19, Me.mo_quaeva20, Me.mo_quaeva21, Me.mo_quaeva22, Me.mo_quaeva23, Me.mo_quaeva24, Me.mo_quapre01, Me.mo_quapre02, Me.mo_quapre03, Me.mo_quapre04, Me.mo_quapre05, Me.mo_quapre06, Me.mo_quapre07, Me.mo_quapre08, Me.mo_quapre09, Me.mo_quapre10, Me.mo_quapre11, Me.mo_quapre12, Me.mo_quapre13, Me.mo_quapre14, Me.mo_quapre15, Me.mo_quapre16, Me.mo_quapre17, Me.mo_quapre18, Me.mo_quapre19, Me.mo_quapre20, Me.mo_quapre21, Me.mo_quapre22, Me.mo_quapre23, Me.mo_quapre24, Me.xx_quadaeva01, Me.xx_quadaeva02, Me.xx_quadaeva03, Me.xx_quadaeva04, Me.xx_quadaeva05, Me.xx_quadaeva06, Me.xx_quadaeva07, Me.xx_quadaeva08, Me.xx_quadaeva09, Me.xx_quadaeva10, Me.xx_quadaeva11, Me.xx_quadaeva12, Me.xx_quadaeva13, Me.xx_quadaeva14, Me.xx_quadaeva15, Me.xx_quadaeva16, Me.xx_quadaeva17, Me.xx_quadaeva18, Me.xx_quadaeva19, Me.xx_quadaeva20, Me.xx_quadaeva21, Me.xx_quadaeva22, Me.xx_quadaeva23, Me.xx_quadaeva24, Me.xx_scorpo})
        Me.grvRighe.Enabled = True
        Me.grvRighe.GridControl = Me.grRighe
        Me.grvRighe.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvRighe.MinRowHeight = 14
        Me.grvRighe.Name = "grvRighe"
        Me.grvRighe.NTSAllowDelete = True
        Me.grvRighe.NTSAllowInsert = True
        Me.grvRighe.NTSAllowUpdate = True
        Me.grvRighe.NTSMenuContext = Nothing
        Me.grvRighe.OptionsCustomization.AllowRowSizing = True
        Me.grvRighe.OptionsFilter.AllowFilterEditor = False
        Me.grvRighe.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvRighe.OptionsNavigation.UseTabKey = False
        Me.grvRighe.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvRighe.OptionsView.ColumnAutoWidth = False
        Me.grvRighe.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvRighe.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvRighe.OptionsView.ShowGroupPanel = False
        Me.grvRighe.RowHeight = 30
        '
        'xx_seleziona
        '
        Me.xx_seleziona.AppearanceCell.Options.UseBackColor = True
        Me.xx_seleziona.AppearanceCell.Options.UseTextOptions = True
        Me.xx_seleziona.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_seleziona.Caption = "Seleziona"
        Me.xx_seleziona.Enabled = True
        Me.xx_seleziona.FieldName = "xx_seleziona"
        Me.xx_seleziona.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.xx_seleziona.Name = "xx_seleziona"
        Me.xx_seleziona.NTSRepositoryComboBox = Nothing
        Me.xx_seleziona.NTSRepositoryItemCheck = Nothing
        Me.xx_seleziona.NTSRepositoryItemMemo = Nothing
        Me.xx_seleziona.NTSRepositoryItemText = Nothing
        Me.xx_seleziona.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_seleziona.OptionsFilter.AllowFilter = False
        Me.xx_seleziona.Visible = True
        Me.xx_seleziona.VisibleIndex = 0
        '
        'xx_quadaeva
        '
        Me.xx_quadaeva.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva.Caption = "Qta da evadere"
        Me.xx_quadaeva.Enabled = True
        Me.xx_quadaeva.FieldName = "xx_quadaeva"
        Me.xx_quadaeva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.xx_quadaeva.Name = "xx_quadaeva"
        Me.xx_quadaeva.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva.Visible = True
        Me.xx_quadaeva.VisibleIndex = 1
        '
        'xx_flevasdaeva
        '
        Me.xx_flevasdaeva.AppearanceCell.Options.UseBackColor = True
        Me.xx_flevasdaeva.AppearanceCell.Options.UseTextOptions = True
        Me.xx_flevasdaeva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_flevasdaeva.Caption = "Evaso C/S"
        Me.xx_flevasdaeva.Enabled = True
        Me.xx_flevasdaeva.FieldName = "xx_flevasdaeva"
        Me.xx_flevasdaeva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.[Default]
        Me.xx_flevasdaeva.Name = "xx_flevasdaeva"
        Me.xx_flevasdaeva.NTSRepositoryComboBox = Nothing
        Me.xx_flevasdaeva.NTSRepositoryItemCheck = Nothing
        Me.xx_flevasdaeva.NTSRepositoryItemMemo = Nothing
        Me.xx_flevasdaeva.NTSRepositoryItemText = Nothing
        Me.xx_flevasdaeva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_flevasdaeva.OptionsFilter.AllowFilter = False
        Me.xx_flevasdaeva.Visible = True
        Me.xx_flevasdaeva.VisibleIndex = 2
        '
        'xx_contor
        '
        Me.xx_contor.AppearanceCell.Options.UseBackColor = True
    End Sub

End Class
