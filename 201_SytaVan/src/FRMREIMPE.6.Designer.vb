Partial Class FRMREIMPE
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart7()
        '
        'xx_quadaeva07
        '
        Me.xx_quadaeva07.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva07.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva07.Visible = True
        Me.xx_quadaeva07.VisibleIndex = 124
        '
        'xx_quadaeva08
        '
        Me.xx_quadaeva08.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva08.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva08.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva08.Caption = "Q.D.08"
        Me.xx_quadaeva08.Enabled = False
        Me.xx_quadaeva08.FieldName = "xx_quadaeva08"
        Me.xx_quadaeva08.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva08.Name = "xx_quadaeva08"
        Me.xx_quadaeva08.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva08.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva08.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva08.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva08.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva08.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva08.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva08.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva08.Visible = True
        Me.xx_quadaeva08.VisibleIndex = 125
        '
        'xx_quadaeva09
        '
        Me.xx_quadaeva09.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva09.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva09.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva09.Caption = "Q.D.09"
        Me.xx_quadaeva09.Enabled = False
        Me.xx_quadaeva09.FieldName = "xx_quadaeva09"
        Me.xx_quadaeva09.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva09.Name = "xx_quadaeva09"
        Me.xx_quadaeva09.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva09.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva09.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva09.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva09.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva09.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva09.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva09.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva09.Visible = True
        Me.xx_quadaeva09.VisibleIndex = 126
        '
        'xx_quadaeva10
        '
        Me.xx_quadaeva10.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva10.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva10.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva10.Caption = "Q.D.10"
        Me.xx_quadaeva10.Enabled = False
        Me.xx_quadaeva10.FieldName = "xx_quadaeva10"
        Me.xx_quadaeva10.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva10.Name = "xx_quadaeva10"
        Me.xx_quadaeva10.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva10.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva10.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva10.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva10.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva10.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva10.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva10.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva10.Visible = True
        Me.xx_quadaeva10.VisibleIndex = 127
        '
        'xx_quadaeva11
        '
        Me.xx_quadaeva11.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva11.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva11.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva11.Caption = "Q.D.11"
        Me.xx_quadaeva11.Enabled = False
        Me.xx_quadaeva11.FieldName = "xx_quadaeva11"
        Me.xx_quadaeva11.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva11.Name = "xx_quadaeva11"
        Me.xx_quadaeva11.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva11.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva11.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva11.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva11.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva11.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva11.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva11.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva11.Visible = True
        Me.xx_quadaeva11.VisibleIndex = 128
        '
        'xx_quadaeva12
        '
        Me.xx_quadaeva12.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva12.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva12.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva12.Caption = "Q.D.12"
        Me.xx_quadaeva12.Enabled = False
        Me.xx_quadaeva12.FieldName = "xx_quadaeva12"
        Me.xx_quadaeva12.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva12.Name = "xx_quadaeva12"
        Me.xx_quadaeva12.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva12.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva12.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva12.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva12.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva12.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva12.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva12.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva12.Visible = True
        Me.xx_quadaeva12.VisibleIndex = 129
        '
        'xx_quadaeva13
        '
        Me.xx_quadaeva13.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva13.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva13.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva13.Caption = "Q.D.13"
        Me.xx_quadaeva13.Enabled = False
        Me.xx_quadaeva13.FieldName = "xx_quadaeva13"
        Me.xx_quadaeva13.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva13.Name = "xx_quadaeva13"
        Me.xx_quadaeva13.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva13.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva13.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva13.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva13.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva13.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva13.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva13.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva13.Visible = True
        Me.xx_quadaeva13.VisibleIndex = 130
        '
        'xx_quadaeva14
        '
        Me.xx_quadaeva14.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva14.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva14.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva14.Caption = "Q.D.14"
        Me.xx_quadaeva14.Enabled = False
        Me.xx_quadaeva14.FieldName = "xx_quadaeva14"
        Me.xx_quadaeva14.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva14.Name = "xx_quadaeva14"
        Me.xx_quadaeva14.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva14.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva14.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva14.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva14.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva14.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva14.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva14.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva14.Visible = True
        Me.xx_quadaeva14.VisibleIndex = 131
        '
        'xx_quadaeva15
        '
        Me.xx_quadaeva15.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva15.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva15.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva15.Caption = "Q.D.15"
        Me.xx_quadaeva15.Enabled = False
        Me.xx_quadaeva15.FieldName = "xx_quadaeva15"
        Me.xx_quadaeva15.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva15.Name = "xx_quadaeva15"
        Me.xx_quadaeva15.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva15.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva15.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva15.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva15.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva15.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva15.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva15.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva15.Visible = True
        Me.xx_quadaeva15.VisibleIndex = 132
        '
        'xx_quadaeva16
        '
        Me.xx_quadaeva16.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva16.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva16.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva16.Caption = "Q.D.16"
        Me.xx_quadaeva16.Enabled = False
        Me.xx_quadaeva16.FieldName = "xx_quadaeva16"
        Me.xx_quadaeva16.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva16.Name = "xx_quadaeva16"
        Me.xx_quadaeva16.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva16.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva16.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva16.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva16.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva16.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva16.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva16.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva16.Visible = True
        Me.xx_quadaeva16.VisibleIndex = 133
        '
        'xx_quadaeva17
        '
        Me.xx_quadaeva17.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva17.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva17.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva17.Caption = "Q.D.17"
        Me.xx_quadaeva17.Enabled = False
        Me.xx_quadaeva17.FieldName = "xx_quadaeva17"
        Me.xx_quadaeva17.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva17.Name = "xx_quadaeva17"
        Me.xx_quadaeva17.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva17.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva17.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva17.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva17.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva17.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva17.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva17.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva17.Visible = True
        Me.xx_quadaeva17.VisibleIndex = 134
        '
        'xx_quadaeva18
        '
        Me.xx_quadaeva18.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva18.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva18.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva18.Caption = "Q.D.18"
        Me.xx_quadaeva18.Enabled = False
        Me.xx_quadaeva18.FieldName = "xx_quadaeva18"
        Me.xx_quadaeva18.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva18.Name = "xx_quadaeva18"
        Me.xx_quadaeva18.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva18.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva18.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva18.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva18.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva18.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva18.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva18.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva18.Visible = True
        Me.xx_quadaeva18.VisibleIndex = 135
        '
        'xx_quadaeva19
        '
        Me.xx_quadaeva19.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva19.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva19.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva19.Caption = "Q.D.19"
        Me.xx_quadaeva19.Enabled = False
        Me.xx_quadaeva19.FieldName = "xx_quadaeva19"
        Me.xx_quadaeva19.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva19.Name = "xx_quadaeva19"
        Me.xx_quadaeva19.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva19.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva19.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva19.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva19.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva19.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva19.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva19.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva19.Visible = True
        Me.xx_quadaeva19.VisibleIndex = 136
        '
        'xx_quadaeva20
        '
        Me.xx_quadaeva20.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva20.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva20.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva20.Caption = "Q.D.20"
        Me.xx_quadaeva20.Enabled = False
        Me.xx_quadaeva20.FieldName = "xx_quadaeva20"
        Me.xx_quadaeva20.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva20.Name = "xx_quadaeva20"
        Me.xx_quadaeva20.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva20.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva20.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva20.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva20.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva20.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva20.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva20.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva20.Visible = True
        Me.xx_quadaeva20.VisibleIndex = 137
        '
        'xx_quadaeva21
        '
        Me.xx_quadaeva21.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva21.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva21.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva21.Caption = "Q.D.21"
        Me.xx_quadaeva21.Enabled = False
        Me.xx_quadaeva21.FieldName = "xx_quadaeva21"
        Me.xx_quadaeva21.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva21.Name = "xx_quadaeva21"
        Me.xx_quadaeva21.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva21.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva21.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva21.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva21.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva21.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva21.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva21.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva21.Visible = True
        Me.xx_quadaeva21.VisibleIndex = 138
        '
        'xx_quadaeva22
        '
        Me.xx_quadaeva22.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva22.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva22.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva22.Caption = "Q.D.22"
        Me.xx_quadaeva22.Enabled = False
        Me.xx_quadaeva22.FieldName = "xx_quadaeva22"
        Me.xx_quadaeva22.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva22.Name = "xx_quadaeva22"
        Me.xx_quadaeva22.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva22.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva22.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva22.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva22.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva22.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva22.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva22.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva22.Visible = True
        Me.xx_quadaeva22.VisibleIndex = 139
        '
        'xx_quadaeva23
        '
        Me.xx_quadaeva23.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva23.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva23.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva23.Caption = "Q.D.23"
        Me.xx_quadaeva23.Enabled = False
        Me.xx_quadaeva23.FieldName = "xx_quadaeva23"
        Me.xx_quadaeva23.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva23.Name = "xx_quadaeva23"
        Me.xx_quadaeva23.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva23.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva23.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva23.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva23.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva23.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva23.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva23.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva23.Visible = True
        Me.xx_quadaeva23.VisibleIndex = 140
        '
        'xx_quadaeva24
        '
        Me.xx_quadaeva24.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva24.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva24.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva24.Caption = "Q.D.24"
        Me.xx_quadaeva24.Enabled = False
        Me.xx_quadaeva24.FieldName = "xx_quadaeva24"
        Me.xx_quadaeva24.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva24.Name = "xx_quadaeva24"
        Me.xx_quadaeva24.NTSRepositoryComboBox = Nothing
        Me.xx_quadaeva24.NTSRepositoryItemCheck = Nothing
        Me.xx_quadaeva24.NTSRepositoryItemMemo = Nothing
        Me.xx_quadaeva24.NTSRepositoryItemText = Nothing
        Me.xx_quadaeva24.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva24.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva24.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva24.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva24.Visible = True
        Me.xx_quadaeva24.VisibleIndex = 141
        '
        'xx_scorpo
        '
        Me.xx_scorpo.AppearanceCell.Options.UseBackColor = True
        Me.xx_scorpo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_scorpo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_scorpo.Caption = "Scorporo"
        Me.xx_scorpo.Enabled = True
        Me.xx_scorpo.FieldName = "xx_scorpo"
        Me.xx_scorpo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_scorpo.Name = "xx_scorpo"
        Me.xx_scorpo.NTSRepositoryComboBox = Nothing
        Me.xx_scorpo.NTSRepositoryItemCheck = Nothing
        Me.xx_scorpo.NTSRepositoryItemMemo = Nothing
        Me.xx_scorpo.NTSRepositoryItemText = Nothing
        Me.xx_scorpo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_scorpo.OptionsFilter.AllowFilter = False
        '
        'grTesta
        '
        Me.grTesta.EmbeddedNavigator.Name = ""
        Me.grTesta.Location = New System.Drawing.Point(0, 63)
        Me.grTesta.MainView = Me.grvTesta
        Me.grTesta.Name = "grTesta"
        Me.grTesta.Size = New System.Drawing.Size(311, 272)
        Me.grTesta.TabIndex = 11
        Me.grTesta.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvTesta})
        '
        'grvTesta
        '
        Me.grvTesta.ActiveFilterEnabled = False
        Me.grvTesta.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_sel, Me.td_conto, Me.xx_conto, Me.td_datord, Me.td_opnome, Me.td_codrepc, Me.xx_codrepc, Me.td_tipork, Me.td_anno, Me.td_serie, Me.td_numord, Me.td_totdoc, Me.td_datcons, Me.td_coddest, Me.xx_coddest, Me.td_confermato, Me.td_rilasciato, Me.td_aperto, Me.td_sospeso, Me.td_annotco, Me.td_codstag, Me.xx_codstag, Me.td_alfpar, Me.td_numpar, Me.td_riferim, Me.td_annpar, Me.td_datpar, Me.td_commeca, Me.xx_commeca, Me.td_tipobf, Me.xx_tipobf, Me.td_magaz2, Me.xx_magaz2, Me.td_magaz, Me.xx_magaz, Me.td_magimp, Me.xx_magimp, Me.xx_numcom, Me.td_note, Me.td_scorpo})
        Me.grvTesta.Enabled = True
        Me.grvTesta.GridControl = Me.grTesta
        Me.grvTesta.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvTesta.MinRowHeight = 14
        Me.grvTesta.Name = "grvTesta"
        Me.grvTesta.NTSAllowDelete = True
        Me.grvTesta.NTSAllowInsert = True
        Me.grvTesta.NTSAllowUpdate = True
        Me.grvTesta.NTSMenuContext = Nothing
        Me.grvTesta.OptionsCustomization.AllowRowSizing = True
        Me.grvTesta.OptionsFilter.AllowFilterEditor = False
        Me.grvTesta.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvTesta.OptionsNavigation.UseTabKey = False
        Me.grvTesta.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvTesta.OptionsView.ColumnAutoWidth = False
        Me.grvTesta.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvTesta.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvTesta.OptionsView.ShowGroupPanel = False
        Me.grvTesta.RowHeight = 30
        '
        'xx_sel
        '
        Me.xx_sel.AppearanceCell.Options.UseBackColor = True
        Me.xx_sel.AppearanceCell.Options.UseTextOptions = True
        Me.xx_sel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_sel.Caption = "Seleziona"
        Me.xx_sel.Enabled = True
        Me.xx_sel.FieldName = "xx_sel"
        Me.xx_sel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_sel.Name = "xx_sel"
        Me.xx_sel.NTSRepositoryComboBox = Nothing
        Me.xx_sel.NTSRepositoryItemCheck = Nothing
        Me.xx_sel.NTSRepositoryItemMemo = Nothing
        Me.xx_sel.NTSRepositoryItemText = Nothing
        Me.xx_sel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_sel.OptionsFilter.AllowFilter = False
        Me.xx_sel.Visible = True
        Me.xx_sel.VisibleIndex = 0
        '
        'td_conto
        '
        Me.td_conto.AppearanceCell.Options.UseBackColor = True
        Me.td_conto.AppearanceCell.Options.UseTextOptions = True
        Me.td_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_conto.Caption = "Cliente"
        Me.td_conto.Enabled = False
        Me.td_conto.FieldName = "td_conto"
        Me.td_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_conto.Name = "td_conto"
        Me.td_conto.NTSRepositoryComboBox = Nothing
        Me.td_conto.NTSRepositoryItemCheck = Nothing
        Me.td_conto.NTSRepositoryItemMemo = Nothing
        Me.td_conto.NTSRepositoryItemText = Nothing
        Me.td_conto.OptionsColumn.AllowEdit = False
        Me.td_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_conto.OptionsColumn.ReadOnly = True
        Me.td_conto.OptionsFilter.AllowFilter = False
        '
        'xx_conto
        '
        Me.xx_conto.AppearanceCell.Options.UseBackColor = True
        Me.xx_conto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_conto.Caption = "Des. cliente"
        Me.xx_conto.Enabled = False
        Me.xx_conto.FieldName = "xx_conto"
        Me.xx_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_conto.Name = "xx_conto"
        Me.xx_conto.NTSRepositoryComboBox = Nothing
        Me.xx_conto.NTSRepositoryItemCheck = Nothing
        Me.xx_conto.NTSRepositoryItemMemo = Nothing
        Me.xx_conto.NTSRepositoryItemText = Nothing
        Me.xx_conto.OptionsColumn.AllowEdit = False
        Me.xx_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_conto.OptionsColumn.ReadOnly = True
        Me.xx_conto.OptionsFilter.AllowFilter = False
        '
        'td_datord
        '
        Me.td_datord.AppearanceCell.Options.UseBackColor = True
        Me.td_datord.AppearanceCell.Options.UseTextOptions = True
        Me.td_datord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_datord.Caption = "Data"
        Me.td_datord.Enabled = False
        Me.td_datord.FieldName = "td_datord"
        Me.td_datord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_datord.Name = "td_datord"
        Me.td_datord.NTSRepositoryComboBox = Nothing
        Me.td_datord.NTSRepositoryItemCheck = Nothing
        Me.td_datord.NTSRepositoryItemMemo = Nothing
        Me.td_datord.NTSRepositoryItemText = Nothing
        Me.td_datord.OptionsColumn.AllowEdit = False
        Me.td_datord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_datord.OptionsColumn.ReadOnly = True
        Me.td_datord.OptionsFilter.AllowFilter = False
        Me.td_datord.Visible = True
        Me.td_datord.VisibleIndex = 1
        '
        'td_opnome
        '
        Me.td_opnome.AppearanceCell.Options.UseBackColor = True
        Me.td_opnome.AppearanceCell.Options.UseTextOptions = True
        Me.td_opnome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_opnome.Caption = "Operatore"
        Me.td_opnome.Enabled = False
        Me.td_opnome.FieldName = "td_opnome"
        Me.td_opnome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_opnome.Name = "td_opnome"
        Me.td_opnome.NTSRepositoryComboBox = Nothing
        Me.td_opnome.NTSRepositoryItemCheck = Nothing
        Me.td_opnome.NTSRepositoryItemMemo = Nothing
        Me.td_opnome.NTSRepositoryItemText = Nothing
        Me.td_opnome.OptionsColumn.AllowEdit = False
        Me.td_opnome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_opnome.OptionsColumn.ReadOnly = True
        Me.td_opnome.OptionsFilter.AllowFilter = False
        Me.td_opnome.Visible = True
        Me.td_opnome.VisibleIndex = 2
        '
        'td_codrepc
        '
        Me.td_codrepc.AppearanceCell.Options.UseBackColor = True
        Me.td_codrepc.AppearanceCell.Options.UseTextOptions = True
        Me.td_codrepc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_codrepc.Caption = "Postazione"
        Me.td_codrepc.Enabled = False
        Me.td_codrepc.FieldName = "td_codrepc"
        Me.td_codrepc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_codrepc.Name = "td_codrepc"
        Me.td_codrepc.NTSRepositoryComboBox = Nothing
        Me.td_codrepc.NTSRepositoryItemCheck = Nothing
        Me.td_codrepc.NTSRepositoryItemMemo = Nothing
        Me.td_codrepc.NTSRepositoryItemText = Nothing
        Me.td_codrepc.OptionsColumn.AllowEdit = False
        Me.td_codrepc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_codrepc.OptionsColumn.ReadOnly = True
        Me.td_codrepc.OptionsFilter.AllowFilter = False
        Me.td_codrepc.Visible = True
        Me.td_codrepc.VisibleIndex = 3
        '
        'xx_codrepc
        '
        Me.xx_codrepc.AppearanceCell.Options.UseBackColor = True
        Me.xx_codrepc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codrepc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codrepc.Caption = "Des. postazione"
        Me.xx_codrepc.Enabled = False
        Me.xx_codrepc.FieldName = "xx_codrepc"
        Me.xx_codrepc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codrepc.Name = "xx_codrepc"
        Me.xx_codrepc.NTSRepositoryComboBox = Nothing
        Me.xx_codrepc.NTSRepositoryItemCheck = Nothing
        Me.xx_codrepc.NTSRepositoryItemMemo = Nothing
        Me.xx_codrepc.NTSRepositoryItemText = Nothing
        Me.xx_codrepc.OptionsColumn.AllowEdit = False
        Me.xx_codrepc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codrepc.OptionsColumn.ReadOnly = True
        Me.xx_codrepc.OptionsFilter.AllowFilter = False
        Me.xx_codrepc.Visible = True
        Me.xx_codrepc.VisibleIndex = 4
        '
        'td_tipork
        '
        Me.td_tipork.AppearanceCell.Options.UseBackColor = True
        Me.td_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.td_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_tipork.Caption = "Tipo"
        Me.td_tipork.Enabled = False
        Me.td_tipork.FieldName = "td_tipork"
        Me.td_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_tipork.Name = "td_tipork"
        Me.td_tipork.NTSRepositoryComboBox = Nothing
        Me.td_tipork.NTSRepositoryItemCheck = Nothing
        Me.td_tipork.NTSRepositoryItemMemo = Nothing
        Me.td_tipork.NTSRepositoryItemText = Nothing
        Me.td_tipork.OptionsColumn.AllowEdit = False
        Me.td_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_tipork.OptionsColumn.ReadOnly = True
        Me.td_tipork.OptionsFilter.AllowFilter = False
        Me.td_tipork.Visible = True
        Me.td_tipork.VisibleIndex = 5
        '
        'td_anno
        '
        Me.td_anno.AppearanceCell.Options.UseBackColor = True
        Me.td_anno.AppearanceCell.Options.UseTextOptions = True
        Me.td_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_anno.Caption = "Anno"
        Me.td_anno.Enabled = False
        Me.td_anno.FieldName = "td_anno"
        Me.td_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_anno.Name = "td_anno"
        Me.td_anno.NTSRepositoryComboBox = Nothing
        Me.td_anno.NTSRepositoryItemCheck = Nothing
        Me.td_anno.NTSRepositoryItemMemo = Nothing
        Me.td_anno.NTSRepositoryItemText = Nothing
        Me.td_anno.OptionsColumn.AllowEdit = False
        Me.td_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_anno.OptionsColumn.ReadOnly = True
        Me.td_anno.OptionsFilter.AllowFilter = False
        Me.td_anno.Visible = True
        Me.td_anno.VisibleIndex = 6
        '
        'td_serie
        '
        Me.td_serie.AppearanceCell.Options.UseBackColor = True
        Me.td_serie.AppearanceCell.Options.UseTextOptions = True
        Me.td_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_serie.Caption = "Serie"
        Me.td_serie.Enabled = False
        Me.td_serie.FieldName = "td_serie"
        Me.td_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_serie.Name = "td_serie"
        Me.td_serie.NTSRepositoryComboBox = Nothing
        Me.td_serie.NTSRepositoryItemCheck = Nothing
        Me.td_serie.NTSRepositoryItemMemo = Nothing
        Me.td_serie.NTSRepositoryItemText = Nothing
        Me.td_serie.OptionsColumn.AllowEdit = False
        Me.td_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.td_serie.OptionsColumn.ReadOnly = True
        Me.td_serie.OptionsFilter.AllowFilter = False
        Me.td_serie.Visible = True
        Me.td_serie.VisibleIndex = 7
        '
        'td_numord
        '
        Me.td_numord.AppearanceCell.Options.UseBackColor = True
        Me.td_numord.AppearanceCell.Options.UseTextOptions = True
        Me.td_numord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.td_numord.Caption = "Num."

    End Sub

End Class
