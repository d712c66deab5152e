Partial Class FRMVEBOLL_T
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart7()
        '
        'ec_provv
        '
        Me.ec_provv.VisibleIndex = 14
        '
        'ec_vprovv
        '
        Me.ec_vprovv.AppearanceCell.Options.UseBackColor = True
        Me.ec_vprovv.AppearanceCell.Options.UseTextOptions = True
        Me.ec_vprovv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_vprovv.Caption = "Importo provv. 1"
        Me.ec_vprovv.Enabled = False
        Me.ec_vprovv.FieldName = "ec_vprovv"
        Me.ec_vprovv.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_vprovv.Name = "ec_vprovv"
        Me.ec_vprovv.NTSRepositoryComboBox = Nothing
        Me.ec_vprovv.NTSRepositoryItemCheck = Nothing
        Me.ec_vprovv.NTSRepositoryItemMemo = Nothing
        Me.ec_vprovv.NTSRepositoryItemText = Nothing
        Me.ec_vprovv.OptionsColumn.AllowEdit = False
        Me.ec_vprovv.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_vprovv.OptionsColumn.ReadOnly = True
        Me.ec_vprovv.OptionsFilter.AllowFilter = False
        '
        'ec_provv2
        '
        Me.ec_provv2.AppearanceCell.Options.UseBackColor = True
        Me.ec_provv2.AppearanceCell.Options.UseTextOptions = True
        Me.ec_provv2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_provv2.Caption = "Provv. 2"
        Me.ec_provv2.Enabled = True
        Me.ec_provv2.FieldName = "ec_provv2"
        Me.ec_provv2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_provv2.Name = "ec_provv2"
        Me.ec_provv2.NTSRepositoryComboBox = Nothing
        Me.ec_provv2.NTSRepositoryItemCheck = Nothing
        Me.ec_provv2.NTSRepositoryItemMemo = Nothing
        Me.ec_provv2.NTSRepositoryItemText = Nothing
        Me.ec_provv2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_provv2.OptionsFilter.AllowFilter = False
        Me.ec_provv2.Visible = True
        Me.ec_provv2.VisibleIndex = 15
        '
        'ec_vprovv2
        '
        Me.ec_vprovv2.AppearanceCell.Options.UseBackColor = True
        Me.ec_vprovv2.AppearanceCell.Options.UseTextOptions = True
        Me.ec_vprovv2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_vprovv2.Caption = "Importo provv. 2"
        Me.ec_vprovv2.Enabled = False
        Me.ec_vprovv2.FieldName = "ec_vprovv2"
        Me.ec_vprovv2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_vprovv2.Name = "ec_vprovv2"
        Me.ec_vprovv2.NTSRepositoryComboBox = Nothing
        Me.ec_vprovv2.NTSRepositoryItemCheck = Nothing
        Me.ec_vprovv2.NTSRepositoryItemMemo = Nothing
        Me.ec_vprovv2.NTSRepositoryItemText = Nothing
        Me.ec_vprovv2.OptionsColumn.AllowEdit = False
        Me.ec_vprovv2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_vprovv2.OptionsColumn.ReadOnly = True
        Me.ec_vprovv2.OptionsFilter.AllowFilter = False
        '
        'ec_controp
        '
        Me.ec_controp.AppearanceCell.Options.UseBackColor = True
        Me.ec_controp.AppearanceCell.Options.UseTextOptions = True
        Me.ec_controp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_controp.Caption = "Controp."
        Me.ec_controp.Enabled = True
        Me.ec_controp.FieldName = "ec_controp"
        Me.ec_controp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_controp.Name = "ec_controp"
        Me.ec_controp.NTSRepositoryComboBox = Nothing
        Me.ec_controp.NTSRepositoryItemCheck = Nothing
        Me.ec_controp.NTSRepositoryItemMemo = Nothing
        Me.ec_controp.NTSRepositoryItemText = Nothing
        Me.ec_controp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_controp.OptionsFilter.AllowFilter = False
        Me.ec_controp.Visible = True
        Me.ec_controp.VisibleIndex = 16
        '
        'xxo_controp
        '
        Me.xxo_controp.AppearanceCell.Options.UseBackColor = True
        Me.xxo_controp.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_controp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_controp.Caption = "Descr. controp."
        Me.xxo_controp.Enabled = False
        Me.xxo_controp.FieldName = "xxo_controp"
        Me.xxo_controp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_controp.Name = "xxo_controp"
        Me.xxo_controp.NTSRepositoryComboBox = Nothing
        Me.xxo_controp.NTSRepositoryItemCheck = Nothing
        Me.xxo_controp.NTSRepositoryItemMemo = Nothing
        Me.xxo_controp.NTSRepositoryItemText = Nothing
        Me.xxo_controp.OptionsColumn.AllowEdit = False
        Me.xxo_controp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_controp.OptionsColumn.ReadOnly = True
        Me.xxo_controp.OptionsFilter.AllowFilter = False
        Me.xxo_controp.Visible = True
        Me.xxo_controp.VisibleIndex = 17
        '
        'ec_codiva
        '
        Me.ec_codiva.AppearanceCell.Options.UseBackColor = True
        Me.ec_codiva.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codiva.Caption = "Cod. IVA"
        Me.ec_codiva.Enabled = True
        Me.ec_codiva.FieldName = "ec_codiva"
        Me.ec_codiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codiva.Name = "ec_codiva"
        Me.ec_codiva.NTSRepositoryComboBox = Nothing
        Me.ec_codiva.NTSRepositoryItemCheck = Nothing
        Me.ec_codiva.NTSRepositoryItemMemo = Nothing
        Me.ec_codiva.NTSRepositoryItemText = Nothing
        Me.ec_codiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codiva.OptionsFilter.AllowFilter = False
        Me.ec_codiva.Visible = True
        Me.ec_codiva.VisibleIndex = 18
        '
        'xxo_codiva
        '
        Me.xxo_codiva.AppearanceCell.Options.UseBackColor = True
        Me.xxo_codiva.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_codiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_codiva.Caption = "Descr. IVA"
        Me.xxo_codiva.Enabled = False
        Me.xxo_codiva.FieldName = "xxo_codiva"
        Me.xxo_codiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_codiva.Name = "xxo_codiva"
        Me.xxo_codiva.NTSRepositoryComboBox = Nothing
        Me.xxo_codiva.NTSRepositoryItemCheck = Nothing
        Me.xxo_codiva.NTSRepositoryItemMemo = Nothing
        Me.xxo_codiva.NTSRepositoryItemText = Nothing
        Me.xxo_codiva.OptionsColumn.AllowEdit = False
        Me.xxo_codiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_codiva.OptionsColumn.ReadOnly = True
        Me.xxo_codiva.OptionsFilter.AllowFilter = False
        Me.xxo_codiva.Visible = True
        Me.xxo_codiva.VisibleIndex = 19
        '
        'ec_stasino
        '
        Me.ec_stasino.AppearanceCell.Options.UseBackColor = True
        Me.ec_stasino.AppearanceCell.Options.UseTextOptions = True
        Me.ec_stasino.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_stasino.Caption = "Stampa riga"
        Me.ec_stasino.Enabled = True
        Me.ec_stasino.FieldName = "ec_stasino"
        Me.ec_stasino.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_stasino.Name = "ec_stasino"
        Me.ec_stasino.NTSRepositoryComboBox = Nothing
        Me.ec_stasino.NTSRepositoryItemCheck = Nothing
        Me.ec_stasino.NTSRepositoryItemMemo = Nothing
        Me.ec_stasino.NTSRepositoryItemText = Nothing
        Me.ec_stasino.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_stasino.OptionsFilter.AllowFilter = False
        Me.ec_stasino.Visible = True
        Me.ec_stasino.VisibleIndex = 20
        '
        'ec_codcfam
        '
        Me.ec_codcfam.AppearanceCell.Options.UseBackColor = True
        Me.ec_codcfam.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codcfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codcfam.Caption = "Linea/Fam."
        Me.ec_codcfam.Enabled = True
        Me.ec_codcfam.FieldName = "ec_codcfam"
        Me.ec_codcfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codcfam.Name = "ec_codcfam"
        Me.ec_codcfam.NTSRepositoryComboBox = Nothing
        Me.ec_codcfam.NTSRepositoryItemCheck = Nothing
        Me.ec_codcfam.NTSRepositoryItemMemo = Nothing
        Me.ec_codcfam.NTSRepositoryItemText = Nothing
        Me.ec_codcfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codcfam.OptionsFilter.AllowFilter = False
        Me.ec_codcfam.Visible = True
        Me.ec_codcfam.VisibleIndex = 21
        '
        'xxo_codcfam
        '
        Me.xxo_codcfam.AppearanceCell.Options.UseBackColor = True
        Me.xxo_codcfam.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_codcfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_codcfam.Caption = "Descr. linea/fam"
        Me.xxo_codcfam.Enabled = False
        Me.xxo_codcfam.FieldName = "xxo_codcfam"
        Me.xxo_codcfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_codcfam.Name = "xxo_codcfam"
        Me.xxo_codcfam.NTSRepositoryComboBox = Nothing
        Me.xxo_codcfam.NTSRepositoryItemCheck = Nothing
        Me.xxo_codcfam.NTSRepositoryItemMemo = Nothing
        Me.xxo_codcfam.NTSRepositoryItemText = Nothing
        Me.xxo_codcfam.OptionsColumn.AllowEdit = False
        Me.xxo_codcfam.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_codcfam.OptionsColumn.ReadOnly = True
        Me.xxo_codcfam.OptionsFilter.AllowFilter = False
        Me.xxo_codcfam.Visible = True
        Me.xxo_codcfam.VisibleIndex = 22
        '
        'ec_commeca
        '
        Me.ec_commeca.AppearanceCell.Options.UseBackColor = True
        Me.ec_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.ec_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_commeca.Caption = "Comm. C.A."
        Me.ec_commeca.Enabled = True
        Me.ec_commeca.FieldName = "ec_commeca"
        Me.ec_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_commeca.Name = "ec_commeca"
        Me.ec_commeca.NTSRepositoryComboBox = Nothing
        Me.ec_commeca.NTSRepositoryItemCheck = Nothing
        Me.ec_commeca.NTSRepositoryItemMemo = Nothing
        Me.ec_commeca.NTSRepositoryItemText = Nothing
        Me.ec_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_commeca.OptionsFilter.AllowFilter = False
        Me.ec_commeca.Visible = True
        Me.ec_commeca.VisibleIndex = 23
        '
        'xxo_commeca
        '
        Me.xxo_commeca.AppearanceCell.Options.UseBackColor = True
        Me.xxo_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_commeca.Caption = "Descr. commessa"
        Me.xxo_commeca.Enabled = False
        Me.xxo_commeca.FieldName = "xxo_commeca"
        Me.xxo_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_commeca.Name = "xxo_commeca"
        Me.xxo_commeca.NTSRepositoryComboBox = Nothing
        Me.xxo_commeca.NTSRepositoryItemCheck = Nothing
        Me.xxo_commeca.NTSRepositoryItemMemo = Nothing
        Me.xxo_commeca.NTSRepositoryItemText = Nothing
        Me.xxo_commeca.OptionsColumn.AllowEdit = False
        Me.xxo_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_commeca.OptionsColumn.ReadOnly = True
        Me.xxo_commeca.OptionsFilter.AllowFilter = False
        '
        'ec_subcommeca
        '
        Me.ec_subcommeca.AppearanceCell.Options.UseBackColor = True
        Me.ec_subcommeca.AppearanceCell.Options.UseTextOptions = True
        Me.ec_subcommeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_subcommeca.Caption = "Sub C."
        Me.ec_subcommeca.Enabled = True
        Me.ec_subcommeca.FieldName = "ec_subcommeca"
        Me.ec_subcommeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_subcommeca.Name = "ec_subcommeca"
        Me.ec_subcommeca.NTSRepositoryComboBox = Nothing
        Me.ec_subcommeca.NTSRepositoryItemCheck = Nothing
        Me.ec_subcommeca.NTSRepositoryItemMemo = Nothing
        Me.ec_subcommeca.NTSRepositoryItemText = Nothing
        Me.ec_subcommeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_subcommeca.OptionsFilter.AllowFilter = False
        Me.ec_subcommeca.Visible = True
        Me.ec_subcommeca.VisibleIndex = 24
        '
        'xxo_lottox
        '
        Me.xxo_lottox.AppearanceCell.Options.UseBackColor = True
        Me.xxo_lottox.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_lottox.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_lottox.Caption = "Lotto"
        Me.xxo_lottox.Enabled = True
        Me.xxo_lottox.FieldName = "xxo_lottox"
        Me.xxo_lottox.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_lottox.Name = "xxo_lottox"
        Me.xxo_lottox.NTSRepositoryComboBox = Nothing
        Me.xxo_lottox.NTSRepositoryItemCheck = Nothing
        Me.xxo_lottox.NTSRepositoryItemMemo = Nothing
        Me.xxo_lottox.NTSRepositoryItemText = Nothing
        Me.xxo_lottox.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_lottox.OptionsFilter.AllowFilter = False
        Me.xxo_lottox.Visible = True
        Me.xxo_lottox.VisibleIndex = 25
        '
        'ec_codcena
        '
        Me.ec_codcena.AppearanceCell.Options.UseBackColor = True
        Me.ec_codcena.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codcena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codcena.Caption = "Centro C.A."
        Me.ec_codcena.Enabled = True
        Me.ec_codcena.FieldName = "ec_codcena"
        Me.ec_codcena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codcena.Name = "ec_codcena"
        Me.ec_codcena.NTSRepositoryComboBox = Nothing
        Me.ec_codcena.NTSRepositoryItemCheck = Nothing
        Me.ec_codcena.NTSRepositoryItemMemo = Nothing
        Me.ec_codcena.NTSRepositoryItemText = Nothing
        Me.ec_codcena.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codcena.OptionsFilter.AllowFilter = False
        Me.ec_codcena.Visible = True
        Me.ec_codcena.VisibleIndex = 26
        '
        'xxo_codcena
        '
        Me.xxo_codcena.AppearanceCell.Options.UseBackColor = True
        Me.xxo_codcena.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_codcena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_codcena.Caption = "Descr. centro"
        Me.xxo_codcena.Enabled = False
        Me.xxo_codcena.FieldName = "xxo_codcena"
        Me.xxo_codcena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_codcena.Name = "xxo_codcena"
        Me.xxo_codcena.NTSRepositoryComboBox = Nothing
        Me.xxo_codcena.NTSRepositoryItemCheck = Nothing
        Me.xxo_codcena.NTSRepositoryItemMemo = Nothing
        Me.xxo_codcena.NTSRepositoryItemText = Nothing
        Me.xxo_codcena.OptionsColumn.AllowEdit = False
        Me.xxo_codcena.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_codcena.OptionsColumn.ReadOnly = True
        Me.xxo_codcena.OptionsFilter.AllowFilter = False
        Me.xxo_codcena.Visible = True
        Me.xxo_codcena.VisibleIndex = 27
        '
        'ec_note
        '
        Me.ec_note.AppearanceCell.Options.UseBackColor = True
        Me.ec_note.AppearanceCell.Options.UseTextOptions = True
        Me.ec_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_note.Caption = "Note"
        Me.ec_note.Enabled = True
        Me.ec_note.FieldName = "ec_note"
        Me.ec_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_note.Name = "ec_note"
        Me.ec_note.NTSRepositoryComboBox = Nothing
        Me.ec_note.NTSRepositoryItemCheck = Nothing
        Me.ec_note.NTSRepositoryItemMemo = Nothing
        Me.ec_note.NTSRepositoryItemText = Nothing
        Me.ec_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_note.OptionsFilter.AllowFilter = False
        Me.ec_note.Visible = True
        Me.ec_note.VisibleIndex = 28
        '
        'ec_causale2
        '
        Me.ec_causale2.AppearanceCell.Options.UseBackColor = True
        Me.ec_causale2.AppearanceCell.Options.UseTextOptions = True
        Me.ec_causale2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_causale2.Caption = "Causale 2"
        Me.ec_causale2.Enabled = True
        Me.ec_causale2.FieldName = "ec_causale2"
        Me.ec_causale2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_causale2.Name = "ec_causale2"
        Me.ec_causale2.NTSRepositoryComboBox = Nothing
        Me.ec_causale2.NTSRepositoryItemCheck = Nothing
        Me.ec_causale2.NTSRepositoryItemMemo = Nothing
        Me.ec_causale2.NTSRepositoryItemText = Nothing
        Me.ec_causale2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_causale2.OptionsFilter.AllowFilter = False
        Me.ec_causale2.Visible = True
        Me.ec_causale2.VisibleIndex = 29
        '
        'xxo_causale2
        '
        Me.xxo_causale2.AppearanceCell.Options.UseBackColor = True
        Me.xxo_causale2.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_causale2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_causale2.Caption = "Descr. causale 2"
        Me.xxo_causale2.Enabled = False
        Me.xxo_causale2.FieldName = "xxo_causale2"
        Me.xxo_causale2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_causale2.Name = "xxo_causale2"
        Me.xxo_causale2.NTSRepositoryComboBox = Nothing
        Me.xxo_causale2.NTSRepositoryItemCheck = Nothing
        Me.xxo_causale2.NTSRepositoryItemMemo = Nothing
        Me.xxo_causale2.NTSRepositoryItemText = Nothing
        Me.xxo_causale2.OptionsColumn.AllowEdit = False
        Me.xxo_causale2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_causale2.OptionsColumn.ReadOnly = True
        Me.xxo_causale2.OptionsFilter.AllowFilter = False
        Me.xxo_causale2.Visible = True
        Me.xxo_causale2.VisibleIndex = 30
        '
        'ec_magaz2
        '
        Me.ec_magaz2.AppearanceCell.Options.UseBackColor = True
        Me.ec_magaz2.AppearanceCell.Options.UseTextOptions = True
        Me.ec_magaz2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_magaz2.Caption = "Magaz 2"
        Me.ec_magaz2.Enabled = True
        Me.ec_magaz2.FieldName = "ec_magaz2"
        Me.ec_magaz2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_magaz2.Name = "ec_magaz2"
        Me.ec_magaz2.NTSRepositoryComboBox = Nothing
        Me.ec_magaz2.NTSRepositoryItemCheck = Nothing
        Me.ec_magaz2.NTSRepositoryItemMemo = Nothing
        Me.ec_magaz2.NTSRepositoryItemText = Nothing
        Me.ec_magaz2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_magaz2.OptionsFilter.AllowFilter = False
        '
        'xxo_magaz2
        '
        Me.xxo_magaz2.AppearanceCell.Options.UseBackColor = True
        Me.xxo_magaz2.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_magaz2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_magaz2.Caption = "Descr. magaz. 2"
        Me.xxo_magaz2.Enabled = False
        Me.xxo_magaz2.FieldName = "xxo_magaz2"
        Me.xxo_magaz2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_magaz2.Name = "xxo_magaz2"
        Me.xxo_magaz2.NTSRepositoryComboBox = Nothing
        Me.xxo_magaz2.NTSRepositoryItemCheck = Nothing
        Me.xxo_magaz2.NTSRepositoryItemMemo = Nothing
        Me.xxo_magaz2.NTSRepositoryItemText = Nothing
        Me.xxo_magaz2.OptionsColumn.AllowEdit = False
        Me.xxo_magaz2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_magaz2.OptionsColumn.ReadOnly = True
        Me.xxo_magaz2.OptionsFilter.AllowFilter = False
        '
        'ec_valore
        '
        Me.ec_valore.AppearanceCell.Options.UseBackColor = True
        Me.ec_valore.AppearanceCell.Options.UseTextOptions = True
        Me.ec_valore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_valore.Caption = "Valore riga"
        Me.ec_valore.Enabled = True
        Me.ec_valore.FieldName = "ec_valore"
        Me.ec_valore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_valore.Name = "ec_valore"
        Me.ec_valore.NTSRepositoryComboBox = Nothing
        Me.ec_valore.NTSRepositoryItemCheck = Nothing
        Me.ec_valore.NTSRepositoryItemMemo = Nothing
        Me.ec_valore.NTSRepositoryItemText = Nothing
        Me.ec_valore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_valore.OptionsFilter.AllowFilter = False
        Me.ec_valore.Visible = True
        Me.ec_valore.VisibleIndex = 31
        '
        'ec_contocontr
        '
        Me.ec_contocontr.AppearanceCell.Options.UseBackColor = True
        Me.ec_contocontr.AppearanceCell.Options.UseTextOptions = True
        Me.ec_contocontr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_contocontr.Caption = "Conto controp."
        Me.ec_contocontr.Enabled = True
        Me.ec_contocontr.FieldName = "ec_contocontr"
        Me.ec_contocontr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_contocontr.Name = "ec_contocontr"
        Me.ec_contocontr.NTSRepositoryComboBox = Nothing
        Me.ec_contocontr.NTSRepositoryItemCheck = Nothing
        Me.ec_contocontr.NTSRepositoryItemMemo = Nothing
        Me.ec_contocontr.NTSRepositoryItemText = Nothing
        Me.ec_contocontr.OptionsColumn.AllowEdit = False
        Me.ec_contocontr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_contocontr.OptionsFilter.AllowFilter = False
        '
        'xxo_contocon
        '
        Me.xxo_contocon.AppearanceCell.Options.UseBackColor = True
        Me.xxo_contocon.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_contocon.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_contocon.Caption = "Descr. conto controp."
        Me.xxo_contocon.Enabled = False
        Me.xxo_contocon.FieldName = "xxo_contocon"
        Me.xxo_contocon.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_contocon.Name = "xxo_contocon"
        Me.xxo_contocon.NTSRepositoryComboBox = Nothing
        Me.xxo_contocon.NTSRepositoryItemCheck = Nothing
        Me.xxo_contocon.NTSRepositoryItemMemo = Nothing
        Me.xxo_contocon.NTSRepositoryItemText = Nothing
        Me.xxo_contocon.OptionsColumn.AllowEdit = False
        Me.xxo_contocon.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_contocon.OptionsColumn.ReadOnly = True
        Me.xxo_contocon.OptionsFilter.AllowFilter = False
        '
        'ec_codclie
        '
        Me.ec_codclie.AppearanceCell.Options.UseBackColor = True
        Me.ec_codclie.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codclie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codclie.Caption = "Cod. cliente"
        Me.ec_codclie.Enabled = True
        Me.ec_codclie.FieldName = "ec_codclie"
        Me.ec_codclie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codclie.Name = "ec_codclie"
        Me.ec_codclie.NTSRepositoryComboBox = Nothing
        Me.ec_codclie.NTSRepositoryItemCheck = Nothing
        Me.ec_codclie.NTSRepositoryItemMemo = Nothing
        Me.ec_codclie.NTSRepositoryItemText = Nothing
        Me.ec_codclie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codclie.OptionsFilter.AllowFilter = False
        '
        'xxo_codclie
        '
        Me.xxo_codclie.AppearanceCell.Options.UseBackColor = True
        Me.xxo_codclie.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_codclie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_codclie.Caption = "Descr. cliente"
        Me.xxo_codclie.Enabled = False
        Me.xxo_codclie.FieldName = "xxo_codclie"
        Me.xxo_codclie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_codclie.Name = "xxo_codclie"
        Me.xxo_codclie.NTSRepositoryComboBox = Nothing
        Me.xxo_codclie.NTSRepositoryItemCheck = Nothing
        Me.xxo_codclie.NTSRepositoryItemMemo = Nothing
        Me.xxo_codclie.NTSRepositoryItemText = Nothing
        Me.xxo_codclie.OptionsColumn.AllowEdit = False
        Me.xxo_codclie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_codclie.OptionsColumn.ReadOnly = True
        Me.xxo_codclie.OptionsFilter.AllowFilter = False
        '
        'ec_misura1
        '
        Me.ec_misura1.AppearanceCell.Options.UseBackColor = True
        Me.ec_misura1.AppearanceCell.Options.UseTextOptions = True
        Me.ec_misura1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_misura1.Caption = "Misura 1"
        Me.ec_misura1.Enabled = True
        Me.ec_misura1.FieldName = "ec_misura1"
        Me.ec_misura1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_misura1.Name = "ec_misura1"
        Me.ec_misura1.NTSRepositoryComboBox = Nothing
        Me.ec_misura1.NTSRepositoryItemCheck = Nothing
        Me.ec_misura1.NTSRepositoryItemMemo = Nothing
        Me.ec_misura1.NTSRepositoryItemText = Nothing
        Me.ec_misura1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_misura1.OptionsFilter.AllowFilter = False
        '
        'ec_misura2
        '
        Me.ec_misura2.AppearanceCell.Options.UseBackColor = True
        Me.ec_misura2.AppearanceCell.Options.UseTextOptions = True
        Me.ec_misura2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_misura2.Caption = "Misura 2"
        Me.ec_misura2.Enabled = True
        Me.ec_misura2.FieldName = "ec_misura2"
        Me.ec_misura2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_misura2.Name = "ec_misura2"
        Me.ec_misura2.NTSRepositoryComboBox = Nothing
        Me.ec_misura2.NTSRepositoryItemCheck = Nothing
        Me.ec_misura2.NTSRepositoryItemMemo = Nothing
        Me.ec_misura2.NTSRepositoryItemText = Nothing
        Me.ec_misura2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_misura2.OptionsFilter.AllowFilter = False
        '
        'ec_misura3
        '
        Me.ec_misura3.AppearanceCell.Options.UseBackColor = True
        Me.ec_misura3.AppearanceCell.Options.UseTextOptions = True
        Me.ec_misura3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_misura3.Caption = "Misura 3"
        Me.ec_misura3.Enabled = True
        Me.ec_misura3.FieldName = "ec_misura3"
        Me.ec_misura3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_misura3.Name = "ec_misura3"
        Me.ec_misura3.NTSRepositoryComboBox = Nothing
        Me.ec_misura3.NTSRepositoryItemCheck = Nothing
        Me.ec_misura3.NTSRepositoryItemMemo = Nothing
        Me.ec_misura3.NTSRepositoryItemText = Nothing
        Me.ec_misura3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_misura3.OptionsFilter.AllowFilter = False
        '
        'xxo_codarfo
        '
        Me.xxo_codarfo.AppearanceCell.Options.UseBackColor = True
        Me.xxo_codarfo.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_codarfo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_codarfo.Caption = "Cod.Art.cli/forn"
        Me.xxo_codarfo.Enabled = True
        Me.xxo_codarfo.FieldName = "xxo_codarfo"
        Me.xxo_codarfo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_codarfo.Name = "xxo_codarfo"
        Me.xxo_codarfo.NTSRepositoryComboBox = Nothing
        Me.xxo_codarfo.NTSRepositoryItemCheck = Nothing
        Me.xxo_codarfo.NTSRepositoryItemMemo = Nothing
        Me.xxo_codarfo.NTSRepositoryItemText = Nothing
        Me.xxo_codarfo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_codarfo.OptionsFilter.AllowFilter = False
        '
        'ec_perqta
        '
        Me.ec_perqta.AppearanceCell.Options.UseBackColor = True
        Me.ec_perqta.AppearanceCell.Options.UseTextOptions = True
        Me.ec_perqta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_perqta.Caption = "Prz/Qta"
        Me.ec_perqta.Enabled = False
        Me.ec_perqta.FieldName = "ec_perqta"
        Me.ec_perqta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_perqta.Name = "ec_perqta"
        Me.ec_perqta.NTSRepositoryComboBox = Nothing
        Me.ec_perqta.NTSRepositoryItemCheck = Nothing
        Me.ec_perqta.NTSRepositoryItemMemo = Nothing
        Me.ec_perqta.NTSRepositoryItemText = Nothing
        Me.ec_perqta.OptionsColumn.AllowEdit = False
        Me.ec_perqta.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_perqta.OptionsColumn.ReadOnly = True
        Me.ec_perqta.OptionsFilter.AllowFilter = False
        Me.ec_perqta.Visible = True
        Me.ec_perqta.VisibleIndex = 32
        '
        'ec_flkit
        '
        Me.ec_flkit.AppearanceCell.Options.UseBackColor = True
        Me.ec_flkit.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flkit.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flkit.Caption = "Tipo Kit"
        Me.ec_flkit.Enabled = True
        Me.ec_flkit.FieldName = "ec_flkit"
        Me.ec_flkit.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flkit.Name = "ec_flkit"
        Me.ec_flkit.NTSRepositoryComboBox = Nothing
        Me.ec_flkit.NTSRepositoryItemCheck = Nothing
        Me.ec_flkit.NTSRepositoryItemMemo = Nothing
        Me.ec_flkit.NTSRepositoryItemText = Nothing
        Me.ec_flkit.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_flkit.OptionsFilter.AllowFilter = False
        Me.ec_flkit.Visible = True
        Me.ec_flkit.VisibleIndex = 33
        '
        'ec_ktriga
        '
        Me.ec_ktriga.AppearanceCell.Options.UseBackColor = True
        Me.ec_ktriga.AppearanceCell.Options.UseTextOptions = True
        Me.ec_ktriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_ktriga.Caption = "Rif. riga kit"
        Me.ec_ktriga.Enabled = True
        Me.ec_ktriga.FieldName = "ec_ktriga"
        Me.ec_ktriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_ktriga.Name = "ec_ktriga"
        Me.ec_ktriga.NTSRepositoryComboBox = Nothing
        Me.ec_ktriga.NTSRepositoryItemCheck = Nothing
        Me.ec_ktriga.NTSRepositoryItemMemo = Nothing
        Me.ec_ktriga.NTSRepositoryItemText = Nothing
        Me.ec_ktriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_ktriga.OptionsFilter.AllowFilter = False
        Me.ec_ktriga.Visible = True
        Me.ec_ktriga.VisibleIndex = 34
        '
        'ec_umprz
        '
        Me.ec_umprz.AppearanceCell.Options.UseBackColor = True
        Me.ec_umprz.AppearanceCell.Options.UseTextOptions = True
        Me.ec_umprz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_umprz.Caption = "Prezzi x u.d.m."
        Me.ec_umprz.Enabled = False
        Me.ec_umprz.FieldName = "ec_umprz"
        Me.ec_umprz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_umprz.Name = "ec_umprz"
        Me.ec_umprz.NTSRepositoryComboBox = Nothing
        Me.ec_umprz.NTSRepositoryItemCheck = Nothing
        Me.ec_umprz.NTSRepositoryItemMemo = Nothing
        Me.ec_umprz.NTSRepositoryItemText = Nothing
        Me.ec_umprz.OptionsColumn.AllowEdit = False
        Me.ec_umprz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_umprz.OptionsColumn.ReadOnly = True
        Me.ec_umprz.OptionsFilter.AllowFilter = False
        '
        'ec_fase
        '
        Me.ec_fase.AppearanceCell.Options.UseBackColor = True
        Me.ec_fase.AppearanceCell.Options.UseTextOptions = True
        Me.ec_fase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_fase.Caption = "Fase"
        Me.ec_fase.Enabled = True
        Me.ec_fase.FieldName = "ec_fase"
        Me.ec_fase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_fase.Name = "ec_fase"
        Me.ec_fase.NTSRepositoryComboBox = Nothing
        Me.ec_fase.NTSRepositoryItemCheck = Nothing
        Me.ec_fase.NTSRepositoryItemMemo = Nothing
        Me.ec_fase.NTSRepositoryItemText = Nothing
        Me.ec_fase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_fase.OptionsFilter.AllowFilter = False
        '
        'xxo_fase
        '
        Me.xxo_fase.AppearanceCell.Options.UseBackColor = True
        Me.xxo_fase.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_fase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_fase.Caption = "Descr. fase"
        Me.xxo_fase.Enabled = False
        Me.xxo_fase.FieldName = "xxo_fase"

    End Sub

End Class
