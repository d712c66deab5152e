Partial Public Class FRMREIMPE
    Inherits FRM__CHIL

#Region "Codice generato dalla Windows Form Designer"

    Private Sub InitializeComponentPart8()

        'Inserire il codice di inizializzazione sotto questa riga
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMREIMPE))
        'td_numord
        '
        Me.td_numord.Enabled = False
        Me.td_numord.FieldName = "ec_numord"
        Me.td_numord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_numord.Name = "td_numord"
        Me.td_numord.NTSRepositoryComboBox = Nothing
        Me.td_numord.NTSRepositoryItemCheck = Nothing
        Me.td_numord.NTSRepositoryItemMemo = Nothing
        Me.td_numord.NTSRepositoryItemText = Nothing
        Me.td_numord.OptionsColumn.AllowEdit = False
        Me.td_numord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_numord.OptionsColumn.ReadOnly = True
        Me.td_numord.OptionsFilter.AllowFilter = False
        Me.td_numord.Visible = True
        Me.td_numord.VisibleIndex = 8
        '
        'td_totdoc
        '
        Me.td_totdoc.AppearanceCell.Options.UseBackColor = True
        Me.td_totdoc.AppearanceCell.Options.UseTextOptions = True
        Me.td_totdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_totdoc.Caption = "Tot. ordine"
        Me.td_totdoc.Enabled = False
        Me.td_totdoc.FieldName = "td_totdoc"
        Me.td_totdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_totdoc.Name = "td_totdoc"
        Me.td_totdoc.NTSRepositoryComboBox = Nothing
        Me.td_totdoc.NTSRepositoryItemCheck = Nothing
        Me.td_totdoc.NTSRepositoryItemMemo = Nothing
        Me.td_totdoc.NTSRepositoryItemText = Nothing
        Me.td_totdoc.OptionsColumn.AllowEdit = False
        Me.td_totdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_totdoc.OptionsColumn.ReadOnly = True
        Me.td_totdoc.OptionsFilter.AllowFilter = False
        Me.td_totdoc.Visible = True
        Me.td_totdoc.VisibleIndex = 9
        '
        'td_datcons
        '
        Me.td_datcons.AppearanceCell.Options.UseBackColor = True
        Me.td_datcons.AppearanceCell.Options.UseTextOptions = True
        Me.td_datcons.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_datcons.Caption = "Data cons."
        Me.td_datcons.Enabled = False
        Me.td_datcons.FieldName = "td_datcons"
        Me.td_datcons.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_datcons.Name = "td_datcons"
        Me.td_datcons.NTSRepositoryComboBox = Nothing
        Me.td_datcons.NTSRepositoryItemCheck = Nothing
        Me.td_datcons.NTSRepositoryItemMemo = Nothing
        Me.td_datcons.NTSRepositoryItemText = Nothing
        Me.td_datcons.OptionsColumn.AllowEdit = False
        Me.td_datcons.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_datcons.OptionsColumn.ReadOnly = True
        Me.td_datcons.OptionsFilter.AllowFilter = False
        '
        'td_coddest
        '
        Me.td_coddest.AppearanceCell.Options.UseBackColor = True
        Me.td_coddest.AppearanceCell.Options.UseTextOptions = True
        Me.td_coddest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_coddest.Caption = "Cod. destinaz."
        Me.td_coddest.Enabled = False
        Me.td_coddest.FieldName = "td_coddest"
        Me.td_coddest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_coddest.Name = "td_coddest"
        Me.td_coddest.NTSRepositoryComboBox = Nothing
        Me.td_coddest.NTSRepositoryItemCheck = Nothing
        Me.td_coddest.NTSRepositoryItemMemo = Nothing
        Me.td_coddest.NTSRepositoryItemText = Nothing
        Me.td_coddest.OptionsColumn.AllowEdit = False
        Me.td_coddest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_coddest.OptionsColumn.ReadOnly = True
        Me.td_coddest.OptionsFilter.AllowFilter = False
        '
        'xx_coddest
        '
        Me.xx_coddest.AppearanceCell.Options.UseBackColor = True
        Me.xx_coddest.AppearanceCell.Options.UseTextOptions = True
        Me.xx_coddest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_coddest.Caption = "Descr. destinaz."
        Me.xx_coddest.Enabled = False
        Me.xx_coddest.FieldName = "xx_coddest"
        Me.xx_coddest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_coddest.Name = "xx_coddest"
        Me.xx_coddest.NTSRepositoryComboBox = Nothing
        Me.xx_coddest.NTSRepositoryItemCheck = Nothing
        Me.xx_coddest.NTSRepositoryItemMemo = Nothing
        Me.xx_coddest.NTSRepositoryItemText = Nothing
        Me.xx_coddest.OptionsColumn.AllowEdit = False
        Me.xx_coddest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_coddest.OptionsColumn.ReadOnly = True
        Me.xx_coddest.OptionsFilter.AllowFilter = False
        '
        'td_confermato
        '
        Me.td_confermato.AppearanceCell.Options.UseBackColor = True
        Me.td_confermato.AppearanceCell.Options.UseTextOptions = True
        Me.td_confermato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_confermato.Caption = "Confermato"
        Me.td_confermato.Enabled = False
        Me.td_confermato.FieldName = "td_confermato"
        Me.td_confermato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_confermato.Name = "td_confermato"
        Me.td_confermato.NTSRepositoryComboBox = Nothing
        Me.td_confermato.NTSRepositoryItemCheck = Nothing
        Me.td_confermato.NTSRepositoryItemMemo = Nothing
        Me.td_confermato.NTSRepositoryItemText = Nothing
        Me.td_confermato.OptionsColumn.AllowEdit = False
        Me.td_confermato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_confermato.OptionsColumn.ReadOnly = True
        Me.td_confermato.OptionsFilter.AllowFilter = False
        '
        'td_rilasciato
        '
        Me.td_rilasciato.AppearanceCell.Options.UseBackColor = True
        Me.td_rilasciato.AppearanceCell.Options.UseTextOptions = True
        Me.td_rilasciato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_rilasciato.Caption = "Rilasciato"
        Me.td_rilasciato.Enabled = False
        Me.td_rilasciato.FieldName = "td_rilasciato"
        Me.td_rilasciato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_rilasciato.Name = "td_rilasciato"
        Me.td_rilasciato.NTSRepositoryComboBox = Nothing
        Me.td_rilasciato.NTSRepositoryItemCheck = Nothing
        Me.td_rilasciato.NTSRepositoryItemMemo = Nothing
        Me.td_rilasciato.NTSRepositoryItemText = Nothing
        Me.td_rilasciato.OptionsColumn.AllowEdit = False
        Me.td_rilasciato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_rilasciato.OptionsColumn.ReadOnly = True
        Me.td_rilasciato.OptionsFilter.AllowFilter = False
        '
        'td_aperto
        '
        Me.td_aperto.AppearanceCell.Options.UseBackColor = True
        Me.td_aperto.AppearanceCell.Options.UseTextOptions = True
        Me.td_aperto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_aperto.Caption = "Aperto"
        Me.td_aperto.Enabled = False
        Me.td_aperto.FieldName = "td_aperto"
        Me.td_aperto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_aperto.Name = "td_aperto"
        Me.td_aperto.NTSRepositoryComboBox = Nothing
        Me.td_aperto.NTSRepositoryItemCheck = Nothing
        Me.td_aperto.NTSRepositoryItemMemo = Nothing
        Me.td_aperto.NTSRepositoryItemText = Nothing
        Me.td_aperto.OptionsColumn.AllowEdit = False
        Me.td_aperto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_aperto.OptionsColumn.ReadOnly = True
        Me.td_aperto.OptionsFilter.AllowFilter = False
        '
        'td_sospeso
        '
        Me.td_sospeso.AppearanceCell.Options.UseBackColor = True
        Me.td_sospeso.AppearanceCell.Options.UseTextOptions = True
        Me.td_sospeso.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_sospeso.Caption = "Sospeso"
        Me.td_sospeso.Enabled = False
        Me.td_sospeso.FieldName = "td_sospeso"
        Me.td_sospeso.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_sospeso.Name = "td_sospeso"
        Me.td_sospeso.NTSRepositoryComboBox = Nothing
        Me.td_sospeso.NTSRepositoryItemCheck = Nothing
        Me.td_sospeso.NTSRepositoryItemMemo = Nothing
        Me.td_sospeso.NTSRepositoryItemText = Nothing
        Me.td_sospeso.OptionsColumn.AllowEdit = False
        Me.td_sospeso.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_sospeso.OptionsColumn.ReadOnly = True
        Me.td_sospeso.OptionsFilter.AllowFilter = False
        '
        'td_annotco
        '
        Me.td_annotco.AppearanceCell.Options.UseBackColor = True
        Me.td_annotco.AppearanceCell.Options.UseTextOptions = True
        Me.td_annotco.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_annotco.Caption = "Anno TC"
        Me.td_annotco.Enabled = False
        Me.td_annotco.FieldName = "td_annotco"
        Me.td_annotco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_annotco.Name = "td_annotco"
        Me.td_annotco.NTSRepositoryComboBox = Nothing
        Me.td_annotco.NTSRepositoryItemCheck = Nothing
        Me.td_annotco.NTSRepositoryItemMemo = Nothing
        Me.td_annotco.NTSRepositoryItemText = Nothing
        Me.td_annotco.OptionsColumn.AllowEdit = False
        Me.td_annotco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_annotco.OptionsColumn.ReadOnly = True
        Me.td_annotco.OptionsFilter.AllowFilter = False
        '
        'td_codstag
        '
        Me.td_codstag.AppearanceCell.Options.UseBackColor = True
        Me.td_codstag.AppearanceCell.Options.UseTextOptions = True
        Me.td_codstag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_codstag.Caption = "Stagione"
        Me.td_codstag.Enabled = False
        Me.td_codstag.FieldName = "td_codstag"
        Me.td_codstag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_codstag.Name = "td_codstag"
        Me.td_codstag.NTSRepositoryComboBox = Nothing
        Me.td_codstag.NTSRepositoryItemCheck = Nothing
        Me.td_codstag.NTSRepositoryItemMemo = Nothing
        Me.td_codstag.NTSRepositoryItemText = Nothing
        Me.td_codstag.OptionsColumn.AllowEdit = False
        Me.td_codstag.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_codstag.OptionsColumn.ReadOnly = True
        Me.td_codstag.OptionsFilter.AllowFilter = False
        '
        'xx_codstag
        '
        Me.xx_codstag.AppearanceCell.Options.UseBackColor = True
        Me.xx_codstag.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codstag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codstag.Caption = "Descr. stagione"
        Me.xx_codstag.Enabled = False
        Me.xx_codstag.FieldName = "xx_codstag"
        Me.xx_codstag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codstag.Name = "xx_codstag"
        Me.xx_codstag.NTSRepositoryComboBox = Nothing
        Me.xx_codstag.NTSRepositoryItemCheck = Nothing
        Me.xx_codstag.NTSRepositoryItemMemo = Nothing
        Me.xx_codstag.NTSRepositoryItemText = Nothing
        Me.xx_codstag.OptionsColumn.AllowEdit = False
        Me.xx_codstag.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codstag.OptionsColumn.ReadOnly = True
        Me.xx_codstag.OptionsFilter.AllowFilter = False
        '
        'td_alfpar
        '
        Me.td_alfpar.AppearanceCell.Options.UseBackColor = True
        Me.td_alfpar.AppearanceCell.Options.UseTextOptions = True
        Me.td_alfpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_alfpar.Caption = "Serie P."
        Me.td_alfpar.Enabled = False
        Me.td_alfpar.FieldName = "td_alfpar"
        Me.td_alfpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_alfpar.Name = "td_alfpar"
        Me.td_alfpar.NTSRepositoryComboBox = Nothing
        Me.td_alfpar.NTSRepositoryItemCheck = Nothing
        Me.td_alfpar.NTSRepositoryItemMemo = Nothing
        Me.td_alfpar.NTSRepositoryItemText = Nothing
        Me.td_alfpar.OptionsColumn.AllowEdit = False
        Me.td_alfpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_alfpar.OptionsColumn.ReadOnly = True
        Me.td_alfpar.OptionsFilter.AllowFilter = False
        '
        'td_numpar
        '
        Me.td_numpar.AppearanceCell.Options.UseBackColor = True
        Me.td_numpar.AppearanceCell.Options.UseTextOptions = True
        Me.td_numpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_numpar.Caption = "Num. P."
        Me.td_numpar.Enabled = False
        Me.td_numpar.FieldName = "td_numpar"
        Me.td_numpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_numpar.Name = "td_numpar"
        Me.td_numpar.NTSRepositoryComboBox = Nothing
        Me.td_numpar.NTSRepositoryItemCheck = Nothing
        Me.td_numpar.NTSRepositoryItemMemo = Nothing
        Me.td_numpar.NTSRepositoryItemText = Nothing
        Me.td_numpar.OptionsColumn.AllowEdit = False
        Me.td_numpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_numpar.OptionsColumn.ReadOnly = True
        Me.td_numpar.OptionsFilter.AllowFilter = False
        '
        'td_riferim
        '
        Me.td_riferim.AppearanceCell.Options.UseBackColor = True
        Me.td_riferim.AppearanceCell.Options.UseTextOptions = True
        Me.td_riferim.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_riferim.Caption = "Riferimenti"
        Me.td_riferim.Enabled = False
        Me.td_riferim.FieldName = "td_riferim"
        Me.td_riferim.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_riferim.Name = "td_riferim"
        Me.td_riferim.NTSRepositoryComboBox = Nothing
        Me.td_riferim.NTSRepositoryItemCheck = Nothing
        Me.td_riferim.NTSRepositoryItemMemo = Nothing
        Me.td_riferim.NTSRepositoryItemText = Nothing
        Me.td_riferim.OptionsColumn.AllowEdit = False
        Me.td_riferim.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_riferim.OptionsColumn.ReadOnly = True
        Me.td_riferim.OptionsFilter.AllowFilter = False
        '
        'td_annpar
        '
        Me.td_annpar.AppearanceCell.Options.UseBackColor = True
        Me.td_annpar.AppearanceCell.Options.UseTextOptions = True
        Me.td_annpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_annpar.Caption = "Anno P."
        Me.td_annpar.Enabled = False
        Me.td_annpar.FieldName = "td_annpar"
        Me.td_annpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_annpar.Name = "td_annpar"
        Me.td_annpar.NTSRepositoryComboBox = Nothing
        Me.td_annpar.NTSRepositoryItemCheck = Nothing
        Me.td_annpar.NTSRepositoryItemMemo = Nothing
        Me.td_annpar.NTSRepositoryItemText = Nothing
        Me.td_annpar.OptionsColumn.AllowEdit = False
        Me.td_annpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_annpar.OptionsColumn.ReadOnly = True
        Me.td_annpar.OptionsFilter.AllowFilter = False
        '
        'td_datpar
        '
        Me.td_datpar.AppearanceCell.Options.UseBackColor = True
        Me.td_datpar.AppearanceCell.Options.UseTextOptions = True
        Me.td_datpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_datpar.Caption = "Data P."
        Me.td_datpar.Enabled = False
        Me.td_datpar.FieldName = "td_datpar"
        Me.td_datpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_datpar.Name = "td_datpar"
        Me.td_datpar.NTSRepositoryComboBox = Nothing
        Me.td_datpar.NTSRepositoryItemCheck = Nothing
        Me.td_datpar.NTSRepositoryItemMemo = Nothing
        Me.td_datpar.NTSRepositoryItemText = Nothing
        Me.td_datpar.OptionsColumn.AllowEdit = False
        Me.td_datpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_datpar.OptionsColumn.ReadOnly = True
        Me.td_datpar.OptionsFilter.AllowFilter = False
        '
        'td_commeca
        '
        Me.td_commeca.AppearanceCell.Options.UseBackColor = True
        Me.td_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.td_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_commeca.Caption = "Commessa"
        Me.td_commeca.Enabled = False
        Me.td_commeca.FieldName = "td_commeca"
        Me.td_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_commeca.Name = "td_commeca"
        Me.td_commeca.NTSRepositoryComboBox = Nothing
        Me.td_commeca.NTSRepositoryItemCheck = Nothing
        Me.td_commeca.NTSRepositoryItemMemo = Nothing
        Me.td_commeca.NTSRepositoryItemText = Nothing
        Me.td_commeca.OptionsColumn.AllowEdit = False
        Me.td_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_commeca.OptionsColumn.ReadOnly = True
        Me.td_commeca.OptionsFilter.AllowFilter = False
        '
        'xx_commeca
        '
        Me.xx_commeca.AppearanceCell.Options.UseBackColor = True
        Me.xx_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.xx_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_commeca.Caption = "Descr. commessa"
        Me.xx_commeca.Enabled = False
        Me.xx_commeca.FieldName = "xx_commeca"
        Me.xx_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_commeca.Name = "xx_commeca"
        Me.xx_commeca.NTSRepositoryComboBox = Nothing
        Me.xx_commeca.NTSRepositoryItemCheck = Nothing
        Me.xx_commeca.NTSRepositoryItemMemo = Nothing
        Me.xx_commeca.NTSRepositoryItemText = Nothing
        Me.xx_commeca.OptionsColumn.AllowEdit = False
        Me.xx_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_commeca.OptionsColumn.ReadOnly = True
        Me.xx_commeca.OptionsFilter.AllowFilter = False
        '
        'td_tipobf
        '
        Me.td_tipobf.AppearanceCell.Options.UseBackColor = True
        Me.td_tipobf.AppearanceCell.Options.UseTextOptions = True
        Me.td_tipobf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_tipobf.Caption = "Tipo BF"
        Me.td_tipobf.Enabled = False
        Me.td_tipobf.FieldName = "td_tipobf"
        Me.td_tipobf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_tipobf.Name = "td_tipobf"
        Me.td_tipobf.NTSRepositoryComboBox = Nothing
        Me.td_tipobf.NTSRepositoryItemCheck = Nothing
        Me.td_tipobf.NTSRepositoryItemMemo = Nothing
        Me.td_tipobf.NTSRepositoryItemText = Nothing
        Me.td_tipobf.OptionsColumn.AllowEdit = False
        Me.td_tipobf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_tipobf.OptionsColumn.ReadOnly = True
        Me.td_tipobf.OptionsFilter.AllowFilter = False
        '
        'xx_tipobf
        '
        Me.xx_tipobf.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipobf.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipobf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tipobf.Caption = "Descr. tipo BF"
        Me.xx_tipobf.Enabled = False
        Me.xx_tipobf.FieldName = "xx_tipobf"
        Me.xx_tipobf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipobf.Name = "xx_tipobf"
        Me.xx_tipobf.NTSRepositoryComboBox = Nothing
        Me.xx_tipobf.NTSRepositoryItemCheck = Nothing
        Me.xx_tipobf.NTSRepositoryItemMemo = Nothing
        Me.xx_tipobf.NTSRepositoryItemText = Nothing
        Me.xx_tipobf.OptionsColumn.AllowEdit = False
        Me.xx_tipobf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tipobf.OptionsColumn.ReadOnly = True
        Me.xx_tipobf.OptionsFilter.AllowFilter = False
        '
        'td_magaz2
        '
        Me.td_magaz2.AppearanceCell.Options.UseBackColor = True
        Me.td_magaz2.AppearanceCell.Options.UseTextOptions = True
        Me.td_magaz2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_magaz2.Caption = "Magaz. 2"
        Me.td_magaz2.Enabled = False
        Me.td_magaz2.FieldName = "td_magaz2"
        Me.td_magaz2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_magaz2.Name = "td_magaz2"
        Me.td_magaz2.NTSRepositoryComboBox = Nothing
        Me.td_magaz2.NTSRepositoryItemCheck = Nothing
        Me.td_magaz2.NTSRepositoryItemMemo = Nothing
        Me.td_magaz2.NTSRepositoryItemText = Nothing
        Me.td_magaz2.OptionsColumn.AllowEdit = False
        Me.td_magaz2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_magaz2.OptionsColumn.ReadOnly = True
        Me.td_magaz2.OptionsFilter.AllowFilter = False
        '
        'xx_magaz2
        '
        Me.xx_magaz2.AppearanceCell.Options.UseBackColor = True
        Me.xx_magaz2.AppearanceCell.Options.UseTextOptions = True
        Me.xx_magaz2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_magaz2.Caption = "Descr. magaz. 2"
        Me.xx_magaz2.Enabled = False
        Me.xx_magaz2.FieldName = "xx_magaz2"
        Me.xx_magaz2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_magaz2.Name = "xx_magaz2"
        Me.xx_magaz2.NTSRepositoryComboBox = Nothing
        Me.xx_magaz2.NTSRepositoryItemCheck = Nothing
        Me.xx_magaz2.NTSRepositoryItemMemo = Nothing
        Me.xx_magaz2.NTSRepositoryItemText = Nothing
        Me.xx_magaz2.OptionsColumn.AllowEdit = False
        Me.xx_magaz2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_magaz2.OptionsColumn.ReadOnly = True
        Me.xx_magaz2.OptionsFilter.AllowFilter = False
        '
        'td_magaz
        '
        Me.td_magaz.AppearanceCell.Options.UseBackColor = True
        Me.td_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.td_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_magaz.Caption = "Magazzino"
        Me.td_magaz.Enabled = False
        Me.td_magaz.FieldName = "td_magaz"
        Me.td_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_magaz.Name = "td_magaz"
        Me.td_magaz.NTSRepositoryComboBox = Nothing
        Me.td_magaz.NTSRepositoryItemCheck = Nothing
        Me.td_magaz.NTSRepositoryItemMemo = Nothing
        Me.td_magaz.NTSRepositoryItemText = Nothing
        Me.td_magaz.OptionsColumn.AllowEdit = False
        Me.td_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_magaz.OptionsColumn.ReadOnly = True
        Me.td_magaz.OptionsFilter.AllowFilter = False
        '
        'xx_magaz
        '
        Me.xx_magaz.AppearanceCell.Options.UseBackColor = True
        Me.xx_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.xx_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_magaz.Caption = "Descr. magazzino"
        Me.xx_magaz.Enabled = False
        Me.xx_magaz.FieldName = "xx_magaz"
        Me.xx_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_magaz.Name = "xx_magaz"
        Me.xx_magaz.NTSRepositoryComboBox = Nothing
        Me.xx_magaz.NTSRepositoryItemCheck = Nothing
        Me.xx_magaz.NTSRepositoryItemMemo = Nothing
        Me.xx_magaz.NTSRepositoryItemText = Nothing
        Me.xx_magaz.OptionsColumn.AllowEdit = False
        Me.xx_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_magaz.OptionsColumn.ReadOnly = True
        Me.xx_magaz.OptionsFilter.AllowFilter = False
        '
        'td_magimp
        '
        Me.td_magimp.AppearanceCell.Options.UseBackColor = True
        Me.td_magimp.AppearanceCell.Options.UseTextOptions = True
        Me.td_magimp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_magimp.Caption = "Magaz. impegni"
        Me.td_magimp.Enabled = False
        Me.td_magimp.FieldName = "td_magimp"
        Me.td_magimp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_magimp.Name = "td_magimp"
        Me.td_magimp.NTSRepositoryComboBox = Nothing
        Me.td_magimp.NTSRepositoryItemCheck = Nothing
        Me.td_magimp.NTSRepositoryItemMemo = Nothing
        Me.td_magimp.NTSRepositoryItemText = Nothing
        Me.td_magimp.OptionsColumn.AllowEdit = False
        Me.td_magimp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_magimp.OptionsColumn.ReadOnly = True
        Me.td_magimp.OptionsFilter.AllowFilter = False
        '
        'xx_magimp
        '
        Me.xx_magimp.AppearanceCell.Options.UseBackColor = True
        Me.xx_magimp.AppearanceCell.Options.UseTextOptions = True
        Me.xx_magimp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_magimp.Caption = "Descr. magaz. imp."
        Me.xx_magimp.Enabled = False
        Me.xx_magimp.FieldName = "xx_magimp"
        Me.xx_magimp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_magimp.Name = "xx_magimp"
        Me.xx_magimp.NTSRepositoryComboBox = Nothing
        Me.xx_magimp.NTSRepositoryItemCheck = Nothing
        Me.xx_magimp.NTSRepositoryItemMemo = Nothing
        Me.xx_magimp.NTSRepositoryItemText = Nothing
        Me.xx_magimp.OptionsColumn.AllowEdit = False
        Me.xx_magimp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_magimp.OptionsColumn.ReadOnly = True
        Me.xx_magimp.OptionsFilter.AllowFilter = False
        '
        'xx_numcom
        '
        Me.xx_numcom.AppearanceCell.Options.UseBackColor = True
        Me.xx_numcom.AppearanceCell.Options.UseTextOptions = True
        Me.xx_numcom.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_numcom.Caption = "Comanda"
        Me.xx_numcom.Enabled = False
        Me.xx_numcom.FieldName = "xx_numcom"
        Me.xx_numcom.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_numcom.Name = "xx_numcom"
        Me.xx_numcom.NTSRepositoryComboBox = Nothing
        Me.xx_numcom.NTSRepositoryItemCheck = Nothing
        Me.xx_numcom.NTSRepositoryItemMemo = Nothing
        Me.xx_numcom.NTSRepositoryItemText = Nothing
        Me.xx_numcom.OptionsColumn.AllowEdit = False
        Me.xx_numcom.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_numcom.OptionsColumn.ReadOnly = True
        Me.xx_numcom.OptionsFilter.AllowFilter = False
        Me.xx_numcom.Visible = True
        Me.xx_numcom.VisibleIndex = 10
        '
        'td_note
        '
        Me.td_note.AppearanceCell.Options.UseBackColor = True
        Me.td_note.AppearanceCell.Options.UseTextOptions = True
        Me.td_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_note.Caption = "Note"
        Me.td_note.Enabled = False
        Me.td_note.FieldName = "td_note"
        Me.td_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_note.Name = "td_note"
        Me.td_note.NTSRepositoryComboBox = Nothing
        Me.td_note.NTSRepositoryItemCheck = Nothing
        Me.td_note.NTSRepositoryItemMemo = Nothing
        Me.td_note.NTSRepositoryItemText = Nothing
        Me.td_note.OptionsColumn.AllowEdit = False
        Me.td_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_note.OptionsColumn.ReadOnly = True
        Me.td_note.OptionsFilter.AllowFilter = False
        Me.td_note.Visible = True
        Me.td_note.VisibleIndex = 11
        '
        'td_scorpo
        '
        Me.td_scorpo.AppearanceCell.Options.UseBackColor = True
        Me.td_scorpo.AppearanceCell.Options.UseTextOptions = True
        Me.td_scorpo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_scorpo.Caption = "Scorporo"
        Me.td_scorpo.Enabled = True
        Me.td_scorpo.FieldName = "td_scorpo"
        Me.td_scorpo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_scorpo.Name = "td_scorpo"
        Me.td_scorpo.NTSRepositoryComboBox = Nothing
        Me.td_scorpo.NTSRepositoryItemCheck = Nothing
        Me.td_scorpo.NTSRepositoryItemMemo = Nothing
        Me.td_scorpo.NTSRepositoryItemText = Nothing
        Me.td_scorpo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_scorpo.OptionsFilter.AllowFilter = False
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.opComande)
        Me.pnTop.Controls.Add(Me.opAcconti)
        Me.pnTop.Controls.Add(Me.cmdSelTutti)
        Me.pnTop.Controls.Add(Me.cmdDeselTutti)
        Me.pnTop.Controls.Add(Me.opRighe)
        Me.pnTop.Controls.Add(Me.opTestate)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 0)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.NTSActiveTrasparency = True
        Me.pnTop.Size = New System.Drawing.Size(792, 54)
        Me.pnTop.TabIndex = 12
        Me.pnTop.Text = "NtsPanel1"
        '
        'opComande
        '
        Me.opComande.Cursor = System.Windows.Forms.Cursors.Default
        Me.opComande.Location = New System.Drawing.Point(477, 2)
        Me.opComande.Name = "opComande"
        Me.opComande.NTSCheckValue = "S"
        Me.opComande.Properties.AllowFocused = False
        Me.opComande.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opComande.Properties.Appearance.Options.UseBackColor = True
        Me.opComande.Properties.AutoHeight = False
        Me.opComande.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.opComande.Properties.Caption = "Comande"
        Me.opComande.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opComande.Size = New System.Drawing.Size(155, 49)
        Me.opComande.TabIndex = 23
        '
        'opAcconti
        '
        Me.opAcconti.Cursor = System.Windows.Forms.Cursors.Default
        Me.opAcconti.Location = New System.Drawing.Point(319, 2)
        Me.opAcconti.Name = "opAcconti"
        Me.opAcconti.NTSCheckValue = "S"
        Me.opAcconti.Properties.AllowFocused = False
        Me.opAcconti.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opAcconti.Properties.Appearance.Options.UseBackColor = True
        Me.opAcconti.Properties.AutoHeight = False
        Me.opAcconti.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.opAcconti.Properties.Caption = "Acconti"
        Me.opAcconti.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opAcconti.Size = New System.Drawing.Size(155, 49)
        Me.opAcconti.TabIndex = 23
        '
        'cmdSelTutti
        '
        Me.cmdSelTutti.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSelTutti.Appearance.Options.UseTextOptions = True
        Me.cmdSelTutti.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSelTutti.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdSelTutti.Image = CType(resources.GetObject("cmdSelTutti.Image"), System.Drawing.Image)
        Me.cmdSelTutti.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
    End Sub

#End Region

End Class
