Partial Public Class FRMORHLMO
  Inherits FRM__CHIL

  Private Sub InitializeComponentPart3()

    Me.xx_articopadre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_articopadre.Caption = "Articolo padre"
    Me.xx_articopadre.Enabled = False
    Me.xx_articopadre.FieldName = "xx_articopadre"
    Me.xx_articopadre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_articopadre.Name = "xx_articopadre"
    Me.xx_articopadre.NTSRepositoryComboBox = Nothing
    Me.xx_articopadre.NTSRepositoryItemCheck = Nothing
    Me.xx_articopadre.NTSRepositoryItemMemo = Nothing
    Me.xx_articopadre.NTSRepositoryItemText = Nothing
    Me.xx_articopadre.OptionsColumn.AllowEdit = False
    Me.xx_articopadre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.xx_articopadre.OptionsColumn.ReadOnly = True
    Me.xx_articopadre.OptionsFilter.AllowFilter = False
    Me.xx_articopadre.Visible = True
    Me.xx_articopadre.VisibleIndex = 38
    '
    'xx_desarticopadre
    '
    Me.xx_desarticopadre.AppearanceCell.Options.UseBackColor = True
    Me.xx_desarticopadre.AppearanceCell.Options.UseTextOptions = True
    Me.xx_desarticopadre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_desarticopadre.Caption = "Descr. articolo padre"
    Me.xx_desarticopadre.Enabled = False
    Me.xx_desarticopadre.FieldName = "xx_desarticopadre"
    Me.xx_desarticopadre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_desarticopadre.Name = "xx_desarticopadre"
    Me.xx_desarticopadre.NTSRepositoryComboBox = Nothing
    Me.xx_desarticopadre.NTSRepositoryItemCheck = Nothing
    Me.xx_desarticopadre.NTSRepositoryItemMemo = Nothing
    Me.xx_desarticopadre.NTSRepositoryItemText = Nothing
    Me.xx_desarticopadre.OptionsColumn.AllowEdit = False
    Me.xx_desarticopadre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.xx_desarticopadre.OptionsColumn.ReadOnly = True
    Me.xx_desarticopadre.OptionsFilter.AllowFilter = False
    Me.xx_desarticopadre.Visible = True
    Me.xx_desarticopadre.VisibleIndex = 39
    '
    'xx_agente
    '
    Me.xx_agente.AppearanceCell.Options.UseBackColor = True
    Me.xx_agente.AppearanceCell.Options.UseTextOptions = True
    Me.xx_agente.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_agente.Caption = "Agente"
    Me.xx_agente.Enabled = False
    Me.xx_agente.FieldName = "xx_agente"
    Me.xx_agente.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_agente.Name = "xx_agente"
    Me.xx_agente.NTSRepositoryComboBox = Nothing
    Me.xx_agente.NTSRepositoryItemCheck = Nothing
    Me.xx_agente.NTSRepositoryItemMemo = Nothing
    Me.xx_agente.NTSRepositoryItemText = Nothing
    Me.xx_agente.OptionsColumn.AllowEdit = False
    Me.xx_agente.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.xx_agente.OptionsColumn.ReadOnly = True
    Me.xx_agente.OptionsFilter.AllowFilter = False
    Me.xx_agente.Visible = True
    Me.xx_agente.VisibleIndex = 40
    '
    'xx_desagente
    '
    Me.xx_desagente.AppearanceCell.Options.UseBackColor = True
    Me.xx_desagente.AppearanceCell.Options.UseTextOptions = True
    Me.xx_desagente.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_desagente.Caption = "Descr. agente"
    Me.xx_desagente.Enabled = False
    Me.xx_desagente.FieldName = "xx_desagente"
    Me.xx_desagente.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_desagente.Name = "xx_desagente"
    Me.xx_desagente.NTSRepositoryComboBox = Nothing
    Me.xx_desagente.NTSRepositoryItemCheck = Nothing
    Me.xx_desagente.NTSRepositoryItemMemo = Nothing
    Me.xx_desagente.NTSRepositoryItemText = Nothing
    Me.xx_desagente.OptionsColumn.AllowEdit = False
    Me.xx_desagente.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.xx_desagente.OptionsColumn.ReadOnly = True
    Me.xx_desagente.OptionsFilter.AllowFilter = False
    Me.xx_desagente.Visible = True
    Me.xx_desagente.VisibleIndex = 41
    '
    'xx_codappr
    '
    Me.xx_codappr.AppearanceCell.Options.UseBackColor = True
    Me.xx_codappr.AppearanceCell.Options.UseTextOptions = True
    Me.xx_codappr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_codappr.Caption = "Approvvig."
    Me.xx_codappr.Enabled = False
    Me.xx_codappr.FieldName = "xx_codappr"
    Me.xx_codappr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_codappr.Name = "xx_codappr"
    Me.xx_codappr.NTSRepositoryComboBox = Nothing
    Me.xx_codappr.NTSRepositoryItemCheck = Nothing
    Me.xx_codappr.NTSRepositoryItemMemo = Nothing
    Me.xx_codappr.NTSRepositoryItemText = Nothing
    Me.xx_codappr.OptionsColumn.AllowEdit = False
    Me.xx_codappr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.xx_codappr.OptionsColumn.ReadOnly = True
    Me.xx_codappr.OptionsFilter.AllowFilter = False
    Me.xx_codappr.Visible = True
    Me.xx_codappr.VisibleIndex = 42
    '
    'xx_desappr
    '
    Me.xx_desappr.AppearanceCell.Options.UseBackColor = True
    Me.xx_desappr.AppearanceCell.Options.UseTextOptions = True
    Me.xx_desappr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_desappr.Caption = "Descr. approvvig."
    Me.xx_desappr.Enabled = False
    Me.xx_desappr.FieldName = "xx_desappr"
    Me.xx_desappr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_desappr.Name = "xx_desappr"
    Me.xx_desappr.NTSRepositoryComboBox = Nothing
    Me.xx_desappr.NTSRepositoryItemCheck = Nothing
    Me.xx_desappr.NTSRepositoryItemMemo = Nothing
    Me.xx_desappr.NTSRepositoryItemText = Nothing
    Me.xx_desappr.OptionsColumn.AllowEdit = False
    Me.xx_desappr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.xx_desappr.OptionsColumn.ReadOnly = True
    Me.xx_desappr.OptionsFilter.AllowFilter = False
    Me.xx_desappr.Visible = True
    Me.xx_desappr.VisibleIndex = 43
    '
    'mo_desint
    '
    Me.mo_desint.AppearanceCell.Options.UseBackColor = True
    Me.mo_desint.AppearanceCell.Options.UseTextOptions = True
    Me.mo_desint.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_desint.Caption = "Descr. interna art"
    Me.mo_desint.Enabled = False
    Me.mo_desint.FieldName = "mo_desint"
    Me.mo_desint.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_desint.Name = "mo_desint"
    Me.mo_desint.NTSRepositoryComboBox = Nothing
    Me.mo_desint.NTSRepositoryItemCheck = Nothing
    Me.mo_desint.NTSRepositoryItemMemo = Nothing
    Me.mo_desint.NTSRepositoryItemText = Nothing
    Me.mo_desint.OptionsColumn.AllowEdit = False
    Me.mo_desint.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_desint.OptionsColumn.ReadOnly = True
    Me.mo_desint.OptionsFilter.AllowFilter = False
    Me.mo_desint.Visible = True
    Me.mo_desint.VisibleIndex = 44
    '
    'xx_codalt
    '
    Me.xx_codalt.AppearanceCell.Options.UseBackColor = True
    Me.xx_codalt.AppearanceCell.Options.UseTextOptions = True
    Me.xx_codalt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_codalt.Caption = "Cod. alternativo articolo"
    Me.xx_codalt.Enabled = False
    Me.xx_codalt.FieldName = "xx_codalt"
    Me.xx_codalt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_codalt.Name = "xx_codalt"
    Me.xx_codalt.NTSRepositoryComboBox = Nothing
    Me.xx_codalt.NTSRepositoryItemCheck = Nothing
    Me.xx_codalt.NTSRepositoryItemMemo = Nothing
    Me.xx_codalt.NTSRepositoryItemText = Nothing
    Me.xx_codalt.OptionsColumn.AllowEdit = False
    Me.xx_codalt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.xx_codalt.OptionsColumn.ReadOnly = True
    Me.xx_codalt.OptionsFilter.AllowFilter = False
    Me.xx_codalt.Visible = True
    Me.xx_codalt.VisibleIndex = 45
    '
    'mo_quant01
    '
    Me.mo_quant01.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant01.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant01.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant01.Caption = "Q.O.01"
    Me.mo_quant01.Enabled = False
    Me.mo_quant01.FieldName = "mo_quant01"
    Me.mo_quant01.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant01.Name = "mo_quant01"
    Me.mo_quant01.NTSRepositoryComboBox = Nothing
    Me.mo_quant01.NTSRepositoryItemCheck = Nothing
    Me.mo_quant01.NTSRepositoryItemMemo = Nothing
    Me.mo_quant01.NTSRepositoryItemText = Nothing
    Me.mo_quant01.OptionsColumn.AllowEdit = False
    Me.mo_quant01.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant01.OptionsColumn.ReadOnly = True
    Me.mo_quant01.OptionsFilter.AllowFilter = False
    Me.mo_quant01.Visible = True
    Me.mo_quant01.VisibleIndex = 46
    '
    'mo_quant02
    '
    Me.mo_quant02.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant02.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant02.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant02.Caption = "Q.O.02"
    Me.mo_quant02.Enabled = False
    Me.mo_quant02.FieldName = "mo_quant02"
    Me.mo_quant02.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant02.Name = "mo_quant02"
    Me.mo_quant02.NTSRepositoryComboBox = Nothing
    Me.mo_quant02.NTSRepositoryItemCheck = Nothing
    Me.mo_quant02.NTSRepositoryItemMemo = Nothing
    Me.mo_quant02.NTSRepositoryItemText = Nothing
    Me.mo_quant02.OptionsColumn.AllowEdit = False
    Me.mo_quant02.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant02.OptionsColumn.ReadOnly = True
    Me.mo_quant02.OptionsFilter.AllowFilter = False
    Me.mo_quant02.Visible = True
    Me.mo_quant02.VisibleIndex = 47
    '
    'mo_quant03
    '
    Me.mo_quant03.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant03.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant03.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant03.Caption = "Q.O.03"
    Me.mo_quant03.Enabled = False
    Me.mo_quant03.FieldName = "mo_quant03"
    Me.mo_quant03.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant03.Name = "mo_quant03"
    Me.mo_quant03.NTSRepositoryComboBox = Nothing
    Me.mo_quant03.NTSRepositoryItemCheck = Nothing
    Me.mo_quant03.NTSRepositoryItemMemo = Nothing
    Me.mo_quant03.NTSRepositoryItemText = Nothing
    Me.mo_quant03.OptionsColumn.AllowEdit = False
    Me.mo_quant03.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant03.OptionsColumn.ReadOnly = True
    Me.mo_quant03.OptionsFilter.AllowFilter = False
    Me.mo_quant03.Visible = True
    Me.mo_quant03.VisibleIndex = 48
    '
    'mo_quant04
    '
    Me.mo_quant04.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant04.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant04.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant04.Caption = "Q.O.04"
    Me.mo_quant04.Enabled = False
    Me.mo_quant04.FieldName = "mo_quant04"
    Me.mo_quant04.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant04.Name = "mo_quant04"
    Me.mo_quant04.NTSRepositoryComboBox = Nothing
    Me.mo_quant04.NTSRepositoryItemCheck = Nothing
    Me.mo_quant04.NTSRepositoryItemMemo = Nothing
    Me.mo_quant04.NTSRepositoryItemText = Nothing
    Me.mo_quant04.OptionsColumn.AllowEdit = False
    Me.mo_quant04.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant04.OptionsColumn.ReadOnly = True
    Me.mo_quant04.OptionsFilter.AllowFilter = False
    Me.mo_quant04.Visible = True
    Me.mo_quant04.VisibleIndex = 49
    '
    'mo_quant05
    '
    Me.mo_quant05.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant05.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant05.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant05.Caption = "Q.O.05"
    Me.mo_quant05.Enabled = False
    Me.mo_quant05.FieldName = "mo_quant05"
    Me.mo_quant05.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant05.Name = "mo_quant05"
    Me.mo_quant05.NTSRepositoryComboBox = Nothing
    Me.mo_quant05.NTSRepositoryItemCheck = Nothing
    Me.mo_quant05.NTSRepositoryItemMemo = Nothing
    Me.mo_quant05.NTSRepositoryItemText = Nothing
    Me.mo_quant05.OptionsColumn.AllowEdit = False
    Me.mo_quant05.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant05.OptionsColumn.ReadOnly = True
    Me.mo_quant05.OptionsFilter.AllowFilter = False
    Me.mo_quant05.Visible = True
    Me.mo_quant05.VisibleIndex = 50
    '
    'mo_quant06
    '
    Me.mo_quant06.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant06.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant06.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant06.Caption = "Q.O.06"
    Me.mo_quant06.Enabled = False
    Me.mo_quant06.FieldName = "mo_quant06"
    Me.mo_quant06.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant06.Name = "mo_quant06"
    Me.mo_quant06.NTSRepositoryComboBox = Nothing
    Me.mo_quant06.NTSRepositoryItemCheck = Nothing
    Me.mo_quant06.NTSRepositoryItemMemo = Nothing
    Me.mo_quant06.NTSRepositoryItemText = Nothing
    Me.mo_quant06.OptionsColumn.AllowEdit = False
    Me.mo_quant06.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant06.OptionsColumn.ReadOnly = True
    Me.mo_quant06.OptionsFilter.AllowFilter = False
    Me.mo_quant06.Visible = True
    Me.mo_quant06.VisibleIndex = 51
    '
    'mo_quant07
    '
    Me.mo_quant07.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant07.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant07.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant07.Caption = "Q.O.07"
    Me.mo_quant07.Enabled = False
    Me.mo_quant07.FieldName = "mo_quant07"
    Me.mo_quant07.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant07.Name = "mo_quant07"
    Me.mo_quant07.NTSRepositoryComboBox = Nothing
    Me.mo_quant07.NTSRepositoryItemCheck = Nothing
    Me.mo_quant07.NTSRepositoryItemMemo = Nothing
    Me.mo_quant07.NTSRepositoryItemText = Nothing
    Me.mo_quant07.OptionsColumn.AllowEdit = False
    Me.mo_quant07.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant07.OptionsColumn.ReadOnly = True
    Me.mo_quant07.OptionsFilter.AllowFilter = False
    Me.mo_quant07.Visible = True
    Me.mo_quant07.VisibleIndex = 52
    '
    'mo_quant08
    '
    Me.mo_quant08.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant08.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant08.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant08.Caption = "Q.O.08"
    Me.mo_quant08.Enabled = False
    Me.mo_quant08.FieldName = "mo_quant08"
    Me.mo_quant08.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant08.Name = "mo_quant08"
    Me.mo_quant08.NTSRepositoryComboBox = Nothing
    Me.mo_quant08.NTSRepositoryItemCheck = Nothing
    Me.mo_quant08.NTSRepositoryItemMemo = Nothing
    Me.mo_quant08.NTSRepositoryItemText = Nothing
    Me.mo_quant08.OptionsColumn.AllowEdit = False
    Me.mo_quant08.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant08.OptionsColumn.ReadOnly = True
    Me.mo_quant08.OptionsFilter.AllowFilter = False
    Me.mo_quant08.Visible = True
    Me.mo_quant08.VisibleIndex = 53
    '
    'mo_quant09
    '
    Me.mo_quant09.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant09.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant09.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant09.Caption = "Q.O.09"
    Me.mo_quant09.Enabled = False
    Me.mo_quant09.FieldName = "mo_quant09"
    Me.mo_quant09.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant09.Name = "mo_quant09"
    Me.mo_quant09.NTSRepositoryComboBox = Nothing
    Me.mo_quant09.NTSRepositoryItemCheck = Nothing
    Me.mo_quant09.NTSRepositoryItemMemo = Nothing
    Me.mo_quant09.NTSRepositoryItemText = Nothing
    Me.mo_quant09.OptionsColumn.AllowEdit = False
    Me.mo_quant09.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant09.OptionsColumn.ReadOnly = True
    Me.mo_quant09.OptionsFilter.AllowFilter = False
    Me.mo_quant09.Visible = True
    Me.mo_quant09.VisibleIndex = 54
    '
    'mo_quant10
    '
    Me.mo_quant10.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant10.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant10.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant10.Caption = "Q.O.10"
    Me.mo_quant10.Enabled = False
    Me.mo_quant10.FieldName = "mo_quant10"
    Me.mo_quant10.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant10.Name = "mo_quant10"
    Me.mo_quant10.NTSRepositoryComboBox = Nothing
    Me.mo_quant10.NTSRepositoryItemCheck = Nothing
    Me.mo_quant10.NTSRepositoryItemMemo = Nothing
    Me.mo_quant10.NTSRepositoryItemText = Nothing
    Me.mo_quant10.OptionsColumn.AllowEdit = False
    Me.mo_quant10.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant10.OptionsColumn.ReadOnly = True
    Me.mo_quant10.OptionsFilter.AllowFilter = False
    Me.mo_quant10.Visible = True
    Me.mo_quant10.VisibleIndex = 55
    '
    'mo_quant11
    '
    Me.mo_quant11.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant11.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant11.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant11.Caption = "Q.O.11"
    Me.mo_quant11.Enabled = False
    Me.mo_quant11.FieldName = "mo_quant11"
    Me.mo_quant11.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant11.Name = "mo_quant11"
    Me.mo_quant11.NTSRepositoryComboBox = Nothing
    Me.mo_quant11.NTSRepositoryItemCheck = Nothing
    Me.mo_quant11.NTSRepositoryItemMemo = Nothing
    Me.mo_quant11.NTSRepositoryItemText = Nothing
    Me.mo_quant11.OptionsColumn.AllowEdit = False
    Me.mo_quant11.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant11.OptionsColumn.ReadOnly = True
    Me.mo_quant11.OptionsFilter.AllowFilter = False
    Me.mo_quant11.Visible = True
    Me.mo_quant11.VisibleIndex = 56
    '
    'mo_quant12
    '
    Me.mo_quant12.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant12.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant12.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant12.Caption = "Q.O.12"
    Me.mo_quant12.Enabled = False
    Me.mo_quant12.FieldName = "mo_quant12"
    Me.mo_quant12.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant12.Name = "mo_quant12"
    Me.mo_quant12.NTSRepositoryComboBox = Nothing
    Me.mo_quant12.NTSRepositoryItemCheck = Nothing
    Me.mo_quant12.NTSRepositoryItemMemo = Nothing
    Me.mo_quant12.NTSRepositoryItemText = Nothing
    Me.mo_quant12.OptionsColumn.AllowEdit = False
    Me.mo_quant12.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant12.OptionsColumn.ReadOnly = True
    Me.mo_quant12.OptionsFilter.AllowFilter = False
    Me.mo_quant12.Visible = True
    Me.mo_quant12.VisibleIndex = 57
    '
    'mo_quant13
    '
    Me.mo_quant13.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant13.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant13.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant13.Caption = "Q.O.13"
    Me.mo_quant13.Enabled = False
    Me.mo_quant13.FieldName = "mo_quant13"
    Me.mo_quant13.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant13.Name = "mo_quant13"
    Me.mo_quant13.NTSRepositoryComboBox = Nothing
    Me.mo_quant13.NTSRepositoryItemCheck = Nothing
    Me.mo_quant13.NTSRepositoryItemMemo = Nothing
    Me.mo_quant13.NTSRepositoryItemText = Nothing
    Me.mo_quant13.OptionsColumn.AllowEdit = False
    Me.mo_quant13.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant13.OptionsColumn.ReadOnly = True
    Me.mo_quant13.OptionsFilter.AllowFilter = False
    Me.mo_quant13.Visible = True
    Me.mo_quant13.VisibleIndex = 58
    '
    'mo_quant14
    '
    Me.mo_quant14.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant14.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant14.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant14.Caption = "Q.O.14"
    Me.mo_quant14.Enabled = False
    Me.mo_quant14.FieldName = "mo_quant14"
    Me.mo_quant14.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant14.Name = "mo_quant14"
    Me.mo_quant14.NTSRepositoryComboBox = Nothing
    Me.mo_quant14.NTSRepositoryItemCheck = Nothing
    Me.mo_quant14.NTSRepositoryItemMemo = Nothing
    Me.mo_quant14.NTSRepositoryItemText = Nothing
    Me.mo_quant14.OptionsColumn.AllowEdit = False
    Me.mo_quant14.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant14.OptionsColumn.ReadOnly = True
    Me.mo_quant14.OptionsFilter.AllowFilter = False
    Me.mo_quant14.Visible = True
    Me.mo_quant14.VisibleIndex = 59
    '
    'mo_quant15
    '
    Me.mo_quant15.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant15.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant15.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant15.Caption = "Q.O.15"
    Me.mo_quant15.Enabled = False
    Me.mo_quant15.FieldName = "mo_quant15"
    Me.mo_quant15.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant15.Name = "mo_quant15"
    Me.mo_quant15.NTSRepositoryComboBox = Nothing
    Me.mo_quant15.NTSRepositoryItemCheck = Nothing
    Me.mo_quant15.NTSRepositoryItemMemo = Nothing
    Me.mo_quant15.NTSRepositoryItemText = Nothing
    Me.mo_quant15.OptionsColumn.AllowEdit = False
    Me.mo_quant15.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant15.OptionsColumn.ReadOnly = True
    Me.mo_quant15.OptionsFilter.AllowFilter = False
    Me.mo_quant15.Visible = True
    Me.mo_quant15.VisibleIndex = 60
    '
    'mo_quant16
    '
    Me.mo_quant16.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant16.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant16.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant16.Caption = "Q.O.16"
    Me.mo_quant16.Enabled = False
    Me.mo_quant16.FieldName = "mo_quant16"
    Me.mo_quant16.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant16.Name = "mo_quant16"
    Me.mo_quant16.NTSRepositoryComboBox = Nothing
    Me.mo_quant16.NTSRepositoryItemCheck = Nothing
    Me.mo_quant16.NTSRepositoryItemMemo = Nothing
    Me.mo_quant16.NTSRepositoryItemText = Nothing
    Me.mo_quant16.OptionsColumn.AllowEdit = False
    Me.mo_quant16.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant16.OptionsColumn.ReadOnly = True
    Me.mo_quant16.OptionsFilter.AllowFilter = False
    Me.mo_quant16.Visible = True
    Me.mo_quant16.VisibleIndex = 61
    '
    'mo_quant17
    '
    Me.mo_quant17.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant17.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant17.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant17.Caption = "Q.O.17"
    Me.mo_quant17.Enabled = False
    Me.mo_quant17.FieldName = "mo_quant17"
    Me.mo_quant17.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant17.Name = "mo_quant17"
    Me.mo_quant17.NTSRepositoryComboBox = Nothing
    Me.mo_quant17.NTSRepositoryItemCheck = Nothing
    Me.mo_quant17.NTSRepositoryItemMemo = Nothing
    Me.mo_quant17.NTSRepositoryItemText = Nothing
    Me.mo_quant17.OptionsColumn.AllowEdit = False
    Me.mo_quant17.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant17.OptionsColumn.ReadOnly = True
    Me.mo_quant17.OptionsFilter.AllowFilter = False
    Me.mo_quant17.Visible = True
    Me.mo_quant17.VisibleIndex = 62
    '
    'mo_quant18
    '
    Me.mo_quant18.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant18.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant18.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant18.Caption = "Q.O.18"
    Me.mo_quant18.Enabled = False
    Me.mo_quant18.FieldName = "mo_quant18"
    Me.mo_quant18.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant18.Name = "mo_quant18"
    Me.mo_quant18.NTSRepositoryComboBox = Nothing
    Me.mo_quant18.NTSRepositoryItemCheck = Nothing
    Me.mo_quant18.NTSRepositoryItemMemo = Nothing
    Me.mo_quant18.NTSRepositoryItemText = Nothing
    Me.mo_quant18.OptionsColumn.AllowEdit = False
    Me.mo_quant18.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant18.OptionsColumn.ReadOnly = True
    Me.mo_quant18.OptionsFilter.AllowFilter = False
    Me.mo_quant18.Visible = True
    Me.mo_quant18.VisibleIndex = 63
    '
    'mo_quant19
    '
    Me.mo_quant19.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant19.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant19.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant19.Caption = "Q.O.19"
    Me.mo_quant19.Enabled = False
    Me.mo_quant19.FieldName = "mo_quant19"
    Me.mo_quant19.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant19.Name = "mo_quant19"
    Me.mo_quant19.NTSRepositoryComboBox = Nothing
    Me.mo_quant19.NTSRepositoryItemCheck = Nothing
    Me.mo_quant19.NTSRepositoryItemMemo = Nothing
    Me.mo_quant19.NTSRepositoryItemText = Nothing
    Me.mo_quant19.OptionsColumn.AllowEdit = False
    Me.mo_quant19.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant19.OptionsColumn.ReadOnly = True
    Me.mo_quant19.OptionsFilter.AllowFilter = False
    Me.mo_quant19.Visible = True
    Me.mo_quant19.VisibleIndex = 64
    '
    'mo_quant20
    '
    Me.mo_quant20.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant20.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant20.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant20.Caption = "Q.O.20"
    Me.mo_quant20.Enabled = False
    Me.mo_quant20.FieldName = "mo_quant20"
    Me.mo_quant20.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant20.Name = "mo_quant20"
    Me.mo_quant20.NTSRepositoryComboBox = Nothing
    Me.mo_quant20.NTSRepositoryItemCheck = Nothing
    Me.mo_quant20.NTSRepositoryItemMemo = Nothing
    Me.mo_quant20.NTSRepositoryItemText = Nothing
    Me.mo_quant20.OptionsColumn.AllowEdit = False
    Me.mo_quant20.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant20.OptionsColumn.ReadOnly = True
    Me.mo_quant20.OptionsFilter.AllowFilter = False
    Me.mo_quant20.Visible = True
    Me.mo_quant20.VisibleIndex = 65
    '
    'mo_quant21
    '
    Me.mo_quant21.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant21.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant21.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant21.Caption = "Q.O.21"
    Me.mo_quant21.Enabled = False
    Me.mo_quant21.FieldName = "mo_quant21"
    Me.mo_quant21.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant21.Name = "mo_quant21"
    Me.mo_quant21.NTSRepositoryComboBox = Nothing
    Me.mo_quant21.NTSRepositoryItemCheck = Nothing
    Me.mo_quant21.NTSRepositoryItemMemo = Nothing
    Me.mo_quant21.NTSRepositoryItemText = Nothing
    Me.mo_quant21.OptionsColumn.AllowEdit = False
    Me.mo_quant21.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant21.OptionsColumn.ReadOnly = True
    Me.mo_quant21.OptionsFilter.AllowFilter = False
    Me.mo_quant21.Visible = True
    Me.mo_quant21.VisibleIndex = 66
    '
    'mo_quant22
    '
    Me.mo_quant22.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant22.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant22.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant22.Caption = "Q.O.22"
    Me.mo_quant22.Enabled = False
    Me.mo_quant22.FieldName = "mo_quant22"
    Me.mo_quant22.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant22.Name = "mo_quant22"
    Me.mo_quant22.NTSRepositoryComboBox = Nothing
    Me.mo_quant22.NTSRepositoryItemCheck = Nothing
    Me.mo_quant22.NTSRepositoryItemMemo = Nothing
    Me.mo_quant22.NTSRepositoryItemText = Nothing
    Me.mo_quant22.OptionsColumn.AllowEdit = False
    Me.mo_quant22.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant22.OptionsColumn.ReadOnly = True
    Me.mo_quant22.OptionsFilter.AllowFilter = False
    Me.mo_quant22.Visible = True
    Me.mo_quant22.VisibleIndex = 67
    '
    'mo_quant23
    '
    Me.mo_quant23.AppearanceCell.Options.UseBackColor = True
    Me.mo_quant23.AppearanceCell.Options.UseTextOptions = True
    Me.mo_quant23.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.mo_quant23.Caption = "Q.O.23"
    Me.mo_quant23.Enabled = False
    Me.mo_quant23.FieldName = "mo_quant23"
    Me.mo_quant23.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.mo_quant23.Name = "mo_quant23"
    Me.mo_quant23.NTSRepositoryComboBox = Nothing
    Me.mo_quant23.NTSRepositoryItemCheck = Nothing
    Me.mo_quant23.NTSRepositoryItemMemo = Nothing
    Me.mo_quant23.NTSRepositoryItemText = Nothing
    Me.mo_quant23.OptionsColumn.AllowEdit = False
    Me.mo_quant23.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.mo_quant23.OptionsColumn.ReadOnly = True
    Me.mo_quant23.OptionsFilter.AllowFilter = False
    Me.mo_quant23.Visible = True
  End Sub

End Class
