Imports SytaVan.CLN__STD
Imports System.ComponentModel
Imports SytaVan.CLN__STD.CLNFREUTIL
Imports SytaVan.CLS__STD
Imports SytaVan.NTSCLSUT_UIAziendeChiuse
Partial Public Class FRMREIMPE
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart6()

        mo_quapre01.NTSRepositoryComboBox = Nothing
        mo_quapre01.NTSRepositoryItemCheck = Nothing
        mo_quapre01.NTSRepositoryItemMemo = Nothing
        mo_quapre01.NTSRepositoryItemText = Nothing
        mo_quapre01.OptionsColumn.AllowEdit = False
        mo_quapre01.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre01.OptionsColumn.ReadOnly = True
        mo_quapre01.OptionsFilter.AllowFilter = False
        mo_quapre01.Visible = True
        mo_quapre01.VisibleIndex = 94
        '
        'mo_quapre02
        '
        mo_quapre02.AppearanceCell.Options.UseBackColor = True
        mo_quapre02.AppearanceCell.Options.UseTextOptions = True
        mo_quapre02.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre02.Caption = "Q.P.02"
        mo_quapre02.Enabled = False
        mo_quapre02.FieldName = "mo_quapre02"
        mo_quapre02.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre02.Name = "mo_quapre02"
        mo_quapre02.NTSRepositoryComboBox = Nothing
        mo_quapre02.NTSRepositoryItemCheck = Nothing
        mo_quapre02.NTSRepositoryItemMemo = Nothing
        mo_quapre02.NTSRepositoryItemText = Nothing
        mo_quapre02.OptionsColumn.AllowEdit = False
        mo_quapre02.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre02.OptionsColumn.ReadOnly = True
        mo_quapre02.OptionsFilter.AllowFilter = False
        mo_quapre02.Visible = True
        mo_quapre02.VisibleIndex = 95
        '
        'mo_quapre03
        '
        mo_quapre03.AppearanceCell.Options.UseBackColor = True
        mo_quapre03.AppearanceCell.Options.UseTextOptions = True
        mo_quapre03.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre03.Caption = "Q.P.03"
        mo_quapre03.Enabled = False
        mo_quapre03.FieldName = "mo_quapre03"
        mo_quapre03.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre03.Name = "mo_quapre03"
        mo_quapre03.NTSRepositoryComboBox = Nothing
        mo_quapre03.NTSRepositoryItemCheck = Nothing
        mo_quapre03.NTSRepositoryItemMemo = Nothing
        mo_quapre03.NTSRepositoryItemText = Nothing
        mo_quapre03.OptionsColumn.AllowEdit = False
        mo_quapre03.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre03.OptionsColumn.ReadOnly = True
        mo_quapre03.OptionsFilter.AllowFilter = False
        mo_quapre03.Visible = True
        mo_quapre03.VisibleIndex = 96
        '
        'mo_quapre04
        '
        mo_quapre04.AppearanceCell.Options.UseBackColor = True
        mo_quapre04.AppearanceCell.Options.UseTextOptions = True
        mo_quapre04.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre04.Caption = "Q.P.04"
        mo_quapre04.Enabled = False
        mo_quapre04.FieldName = "mo_quapre04"
        mo_quapre04.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre04.Name = "mo_quapre04"
        mo_quapre04.NTSRepositoryComboBox = Nothing
        mo_quapre04.NTSRepositoryItemCheck = Nothing
        mo_quapre04.NTSRepositoryItemMemo = Nothing
        mo_quapre04.NTSRepositoryItemText = Nothing
        mo_quapre04.OptionsColumn.AllowEdit = False
        mo_quapre04.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre04.OptionsColumn.ReadOnly = True
        mo_quapre04.OptionsFilter.AllowFilter = False
        mo_quapre04.Visible = True
        mo_quapre04.VisibleIndex = 97
        '
        'mo_quapre05
        '
        mo_quapre05.AppearanceCell.Options.UseBackColor = True
        mo_quapre05.AppearanceCell.Options.UseTextOptions = True
        mo_quapre05.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre05.Caption = "Q.P.05"
        mo_quapre05.Enabled = False
        mo_quapre05.FieldName = "mo_quapre05"
        mo_quapre05.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre05.Name = "mo_quapre05"
        mo_quapre05.NTSRepositoryComboBox = Nothing
        mo_quapre05.NTSRepositoryItemCheck = Nothing
        mo_quapre05.NTSRepositoryItemMemo = Nothing
        mo_quapre05.NTSRepositoryItemText = Nothing
        mo_quapre05.OptionsColumn.AllowEdit = False
        mo_quapre05.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre05.OptionsColumn.ReadOnly = True
        mo_quapre05.OptionsFilter.AllowFilter = False
        mo_quapre05.Visible = True
        mo_quapre05.VisibleIndex = 98
        '
        'mo_quapre06
        '
        mo_quapre06.AppearanceCell.Options.UseBackColor = True
        mo_quapre06.AppearanceCell.Options.UseTextOptions = True
        mo_quapre06.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre06.Caption = "Q.P.06"
        mo_quapre06.Enabled = False
        mo_quapre06.FieldName = "mo_quapre06"
        mo_quapre06.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre06.Name = "mo_quapre06"
        mo_quapre06.NTSRepositoryComboBox = Nothing
        mo_quapre06.NTSRepositoryItemCheck = Nothing
        mo_quapre06.NTSRepositoryItemMemo = Nothing
        mo_quapre06.NTSRepositoryItemText = Nothing
        mo_quapre06.OptionsColumn.AllowEdit = False
        mo_quapre06.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre06.OptionsColumn.ReadOnly = True
        mo_quapre06.OptionsFilter.AllowFilter = False
        mo_quapre06.Visible = True
        mo_quapre06.VisibleIndex = 99
        '
        'mo_quapre07
        '
        mo_quapre07.AppearanceCell.Options.UseBackColor = True
        mo_quapre07.AppearanceCell.Options.UseTextOptions = True
        mo_quapre07.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre07.Caption = "Q.P.07"
        mo_quapre07.Enabled = False
        mo_quapre07.FieldName = "mo_quapre07"
        mo_quapre07.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre07.Name = "mo_quapre07"
        mo_quapre07.NTSRepositoryComboBox = Nothing
        mo_quapre07.NTSRepositoryItemCheck = Nothing
        mo_quapre07.NTSRepositoryItemMemo = Nothing
        mo_quapre07.NTSRepositoryItemText = Nothing
        mo_quapre07.OptionsColumn.AllowEdit = False
        mo_quapre07.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre07.OptionsColumn.ReadOnly = True
        mo_quapre07.OptionsFilter.AllowFilter = False
        mo_quapre07.Visible = True
        mo_quapre07.VisibleIndex = 100
        '
        'mo_quapre08
        '
        mo_quapre08.AppearanceCell.Options.UseBackColor = True
        mo_quapre08.AppearanceCell.Options.UseTextOptions = True
        mo_quapre08.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre08.Caption = "Q.P.08"
        mo_quapre08.Enabled = False
        mo_quapre08.FieldName = "mo_quapre08"
        mo_quapre08.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre08.Name = "mo_quapre08"
        mo_quapre08.NTSRepositoryComboBox = Nothing
        mo_quapre08.NTSRepositoryItemCheck = Nothing
        mo_quapre08.NTSRepositoryItemMemo = Nothing
        mo_quapre08.NTSRepositoryItemText = Nothing
        mo_quapre08.OptionsColumn.AllowEdit = False
        mo_quapre08.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre08.OptionsColumn.ReadOnly = True
        mo_quapre08.OptionsFilter.AllowFilter = False
        mo_quapre08.Visible = True
        mo_quapre08.VisibleIndex = 101
        '
        'mo_quapre09
        '
        mo_quapre09.AppearanceCell.Options.UseBackColor = True
        mo_quapre09.AppearanceCell.Options.UseTextOptions = True
        mo_quapre09.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre09.Caption = "Q.P.09"
        mo_quapre09.Enabled = False
        mo_quapre09.FieldName = "mo_quapre09"
        mo_quapre09.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre09.Name = "mo_quapre09"
        mo_quapre09.NTSRepositoryComboBox = Nothing
        mo_quapre09.NTSRepositoryItemCheck = Nothing
        mo_quapre09.NTSRepositoryItemMemo = Nothing
        mo_quapre09.NTSRepositoryItemText = Nothing
        mo_quapre09.OptionsColumn.AllowEdit = False
        mo_quapre09.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre09.OptionsColumn.ReadOnly = True
        mo_quapre09.OptionsFilter.AllowFilter = False
        mo_quapre09.Visible = True
        mo_quapre09.VisibleIndex = 102
        '
        'mo_quapre10
        '
        mo_quapre10.AppearanceCell.Options.UseBackColor = True
        mo_quapre10.AppearanceCell.Options.UseTextOptions = True
        mo_quapre10.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre10.Caption = "Q.P.10"
        mo_quapre10.Enabled = False
        mo_quapre10.FieldName = "mo_quapre10"
        mo_quapre10.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre10.Name = "mo_quapre10"
        mo_quapre10.NTSRepositoryComboBox = Nothing
        mo_quapre10.NTSRepositoryItemCheck = Nothing
        mo_quapre10.NTSRepositoryItemMemo = Nothing
        mo_quapre10.NTSRepositoryItemText = Nothing
        mo_quapre10.OptionsColumn.AllowEdit = False
        mo_quapre10.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre10.OptionsColumn.ReadOnly = True
        mo_quapre10.OptionsFilter.AllowFilter = False
        mo_quapre10.Visible = True
        mo_quapre10.VisibleIndex = 103
        '
        'mo_quapre11
        '
        mo_quapre11.AppearanceCell.Options.UseBackColor = True
        mo_quapre11.AppearanceCell.Options.UseTextOptions = True
        mo_quapre11.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre11.Caption = "Q.P.11"
        mo_quapre11.Enabled = False
        mo_quapre11.FieldName = "mo_quapre11"
        mo_quapre11.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre11.Name = "mo_quapre11"
        mo_quapre11.NTSRepositoryComboBox = Nothing
        mo_quapre11.NTSRepositoryItemCheck = Nothing
        mo_quapre11.NTSRepositoryItemMemo = Nothing
        mo_quapre11.NTSRepositoryItemText = Nothing
        mo_quapre11.OptionsColumn.AllowEdit = False
        mo_quapre11.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre11.OptionsColumn.ReadOnly = True
        mo_quapre11.OptionsFilter.AllowFilter = False
        mo_quapre11.Visible = True
        mo_quapre11.VisibleIndex = 104
        '
        'mo_quapre12
        '
        mo_quapre12.AppearanceCell.Options.UseBackColor = True
        mo_quapre12.AppearanceCell.Options.UseTextOptions = True
        mo_quapre12.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre12.Caption = "Q.P.12"
        mo_quapre12.Enabled = False
        mo_quapre12.FieldName = "mo_quapre12"
        mo_quapre12.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre12.Name = "mo_quapre12"
        mo_quapre12.NTSRepositoryComboBox = Nothing
        mo_quapre12.NTSRepositoryItemCheck = Nothing
        mo_quapre12.NTSRepositoryItemMemo = Nothing
        mo_quapre12.NTSRepositoryItemText = Nothing
        mo_quapre12.OptionsColumn.AllowEdit = False
        mo_quapre12.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre12.OptionsColumn.ReadOnly = True
        mo_quapre12.OptionsFilter.AllowFilter = False
        mo_quapre12.Visible = True
        mo_quapre12.VisibleIndex = 105
        '
        'mo_quapre13
        '
        mo_quapre13.AppearanceCell.Options.UseBackColor = True
        mo_quapre13.AppearanceCell.Options.UseTextOptions = True
        mo_quapre13.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre13.Caption = "Q.P.13"
        mo_quapre13.Enabled = False
        mo_quapre13.FieldName = "mo_quapre13"
        mo_quapre13.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre13.Name = "mo_quapre13"
        mo_quapre13.NTSRepositoryComboBox = Nothing
        mo_quapre13.NTSRepositoryItemCheck = Nothing
        mo_quapre13.NTSRepositoryItemMemo = Nothing
        mo_quapre13.NTSRepositoryItemText = Nothing
        mo_quapre13.OptionsColumn.AllowEdit = False
        mo_quapre13.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre13.OptionsColumn.ReadOnly = True
        mo_quapre13.OptionsFilter.AllowFilter = False
        mo_quapre13.Visible = True
        mo_quapre13.VisibleIndex = 106
        '
        'mo_quapre14
        '
        mo_quapre14.AppearanceCell.Options.UseBackColor = True
        mo_quapre14.AppearanceCell.Options.UseTextOptions = True
        mo_quapre14.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre14.Caption = "Q.P.14"
        mo_quapre14.Enabled = False
        mo_quapre14.FieldName = "mo_quapre14"
        mo_quapre14.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre14.Name = "mo_quapre14"
        mo_quapre14.NTSRepositoryComboBox = Nothing
        mo_quapre14.NTSRepositoryItemCheck = Nothing
        mo_quapre14.NTSRepositoryItemMemo = Nothing
        mo_quapre14.NTSRepositoryItemText = Nothing
        mo_quapre14.OptionsColumn.AllowEdit = False
        mo_quapre14.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre14.OptionsColumn.ReadOnly = True
        mo_quapre14.OptionsFilter.AllowFilter = False
        mo_quapre14.Visible = True
        mo_quapre14.VisibleIndex = 107
        '
        'mo_quapre15
        '
        mo_quapre15.AppearanceCell.Options.UseBackColor = True
        mo_quapre15.AppearanceCell.Options.UseTextOptions = True
        mo_quapre15.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre15.Caption = "Q.P.15"
        mo_quapre15.Enabled = False
        mo_quapre15.FieldName = "mo_quapre15"
        mo_quapre15.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre15.Name = "mo_quapre15"
        mo_quapre15.NTSRepositoryComboBox = Nothing
        mo_quapre15.NTSRepositoryItemCheck = Nothing
        mo_quapre15.NTSRepositoryItemMemo = Nothing
        mo_quapre15.NTSRepositoryItemText = Nothing
        mo_quapre15.OptionsColumn.AllowEdit = False
        mo_quapre15.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre15.OptionsColumn.ReadOnly = True
        mo_quapre15.OptionsFilter.AllowFilter = False
        mo_quapre15.Visible = True
        mo_quapre15.VisibleIndex = 108
        '
        'mo_quapre16
        '
        mo_quapre16.AppearanceCell.Options.UseBackColor = True
        mo_quapre16.AppearanceCell.Options.UseTextOptions = True
        mo_quapre16.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre16.Caption = "Q.P.16"
        mo_quapre16.Enabled = False
        mo_quapre16.FieldName = "mo_quapre16"
        mo_quapre16.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre16.Name = "mo_quapre16"
        mo_quapre16.NTSRepositoryComboBox = Nothing
        mo_quapre16.NTSRepositoryItemCheck = Nothing
        mo_quapre16.NTSRepositoryItemMemo = Nothing
        mo_quapre16.NTSRepositoryItemText = Nothing
        mo_quapre16.OptionsColumn.AllowEdit = False
        mo_quapre16.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre16.OptionsColumn.ReadOnly = True
        mo_quapre16.OptionsFilter.AllowFilter = False
        mo_quapre16.Visible = True
        mo_quapre16.VisibleIndex = 109
        '
        'mo_quapre17
        '
        mo_quapre17.AppearanceCell.Options.UseBackColor = True
        mo_quapre17.AppearanceCell.Options.UseTextOptions = True
        mo_quapre17.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre17.Caption = "Q.P.17"
        mo_quapre17.Enabled = False
        mo_quapre17.FieldName = "mo_quapre17"
        mo_quapre17.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre17.Name = "mo_quapre17"
        mo_quapre17.NTSRepositoryComboBox = Nothing
        mo_quapre17.NTSRepositoryItemCheck = Nothing
        mo_quapre17.NTSRepositoryItemMemo = Nothing
        mo_quapre17.NTSRepositoryItemText = Nothing
        mo_quapre17.OptionsColumn.AllowEdit = False
        mo_quapre17.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre17.OptionsColumn.ReadOnly = True
        mo_quapre17.OptionsFilter.AllowFilter = False
        mo_quapre17.Visible = True
        mo_quapre17.VisibleIndex = 110
        '
        'mo_quapre18
        '
        mo_quapre18.AppearanceCell.Options.UseBackColor = True
        mo_quapre18.AppearanceCell.Options.UseTextOptions = True
        mo_quapre18.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre18.Caption = "Q.P.18"
        mo_quapre18.Enabled = False
        mo_quapre18.FieldName = "mo_quapre18"
        mo_quapre18.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre18.Name = "mo_quapre18"
        mo_quapre18.NTSRepositoryComboBox = Nothing
        mo_quapre18.NTSRepositoryItemCheck = Nothing
        mo_quapre18.NTSRepositoryItemMemo = Nothing
        mo_quapre18.NTSRepositoryItemText = Nothing
        mo_quapre18.OptionsColumn.AllowEdit = False
        mo_quapre18.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre18.OptionsColumn.ReadOnly = True
        mo_quapre18.OptionsFilter.AllowFilter = False
        mo_quapre18.Visible = True
        mo_quapre18.VisibleIndex = 111
        '
        'mo_quapre19
        '
        mo_quapre19.AppearanceCell.Options.UseBackColor = True
        mo_quapre19.AppearanceCell.Options.UseTextOptions = True
        mo_quapre19.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre19.Caption = "Q.P.19"
        mo_quapre19.Enabled = False
        mo_quapre19.FieldName = "mo_quapre19"
        mo_quapre19.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre19.Name = "mo_quapre19"
        mo_quapre19.NTSRepositoryComboBox = Nothing
        mo_quapre19.NTSRepositoryItemCheck = Nothing
        mo_quapre19.NTSRepositoryItemMemo = Nothing
        mo_quapre19.NTSRepositoryItemText = Nothing
        mo_quapre19.OptionsColumn.AllowEdit = False
        mo_quapre19.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre19.OptionsColumn.ReadOnly = True
        mo_quapre19.OptionsFilter.AllowFilter = False
        mo_quapre19.Visible = True
        mo_quapre19.VisibleIndex = 112
        '
        'mo_quapre20
        '
        mo_quapre20.AppearanceCell.Options.UseBackColor = True
        mo_quapre20.AppearanceCell.Options.UseTextOptions = True
        mo_quapre20.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre20.Caption = "Q.P.20"
        mo_quapre20.Enabled = False
        mo_quapre20.FieldName = "mo_quapre20"
        mo_quapre20.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre20.Name = "mo_quapre20"
        mo_quapre20.NTSRepositoryComboBox = Nothing
        mo_quapre20.NTSRepositoryItemCheck = Nothing
        mo_quapre20.NTSRepositoryItemMemo = Nothing
        mo_quapre20.NTSRepositoryItemText = Nothing
        mo_quapre20.OptionsColumn.AllowEdit = False
        mo_quapre20.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre20.OptionsColumn.ReadOnly = True
        mo_quapre20.OptionsFilter.AllowFilter = False
        mo_quapre20.Visible = True
        mo_quapre20.VisibleIndex = 113
        '
        'mo_quapre21
        '
        mo_quapre21.AppearanceCell.Options.UseBackColor = True
        mo_quapre21.AppearanceCell.Options.UseTextOptions = True
        mo_quapre21.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre21.Caption = "Q.P.21"
        mo_quapre21.Enabled = False
        mo_quapre21.FieldName = "mo_quapre21"
        mo_quapre21.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre21.Name = "mo_quapre21"
        mo_quapre21.NTSRepositoryComboBox = Nothing
        mo_quapre21.NTSRepositoryItemCheck = Nothing
        mo_quapre21.NTSRepositoryItemMemo = Nothing
        mo_quapre21.NTSRepositoryItemText = Nothing
        mo_quapre21.OptionsColumn.AllowEdit = False
        mo_quapre21.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre21.OptionsColumn.ReadOnly = True
        mo_quapre21.OptionsFilter.AllowFilter = False
        mo_quapre21.Visible = True
        mo_quapre21.VisibleIndex = 114
        '
        'mo_quapre22
        '
        mo_quapre22.AppearanceCell.Options.UseBackColor = True
        mo_quapre22.AppearanceCell.Options.UseTextOptions = True
        mo_quapre22.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre22.Caption = "Q.P.22"
        mo_quapre22.Enabled = False
        mo_quapre22.FieldName = "mo_quapre22"
        mo_quapre22.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre22.Name = "mo_quapre22"
        mo_quapre22.NTSRepositoryComboBox = Nothing
        mo_quapre22.NTSRepositoryItemCheck = Nothing
        mo_quapre22.NTSRepositoryItemMemo = Nothing
        mo_quapre22.NTSRepositoryItemText = Nothing
        mo_quapre22.OptionsColumn.AllowEdit = False
        mo_quapre22.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre22.OptionsColumn.ReadOnly = True
        mo_quapre22.OptionsFilter.AllowFilter = False
        mo_quapre22.Visible = True
        mo_quapre22.VisibleIndex = 115
        '
        'mo_quapre23
        '
        mo_quapre23.AppearanceCell.Options.UseBackColor = True
        mo_quapre23.AppearanceCell.Options.UseTextOptions = True
        mo_quapre23.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre23.Caption = "Q.P.23"
        mo_quapre23.Enabled = False
        mo_quapre23.FieldName = "mo_quapre23"
        mo_quapre23.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre23.Name = "mo_quapre23"
        mo_quapre23.NTSRepositoryComboBox = Nothing
        mo_quapre23.NTSRepositoryItemCheck = Nothing
        mo_quapre23.NTSRepositoryItemMemo = Nothing
        mo_quapre23.NTSRepositoryItemText = Nothing
        mo_quapre23.OptionsColumn.AllowEdit = False
        mo_quapre23.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre23.OptionsColumn.ReadOnly = True
        mo_quapre23.OptionsFilter.AllowFilter = False
        mo_quapre23.Visible = True
        mo_quapre23.VisibleIndex = 116
        '
        'mo_quapre24
        '
        mo_quapre24.AppearanceCell.Options.UseBackColor = True
        mo_quapre24.AppearanceCell.Options.UseTextOptions = True
        mo_quapre24.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        mo_quapre24.Caption = "Q.P.24"
        mo_quapre24.Enabled = False
        mo_quapre24.FieldName = "mo_quapre24"
        mo_quapre24.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        mo_quapre24.Name = "mo_quapre24"
        mo_quapre24.NTSRepositoryComboBox = Nothing
        mo_quapre24.NTSRepositoryItemCheck = Nothing
        mo_quapre24.NTSRepositoryItemMemo = Nothing
        mo_quapre24.NTSRepositoryItemText = Nothing
        mo_quapre24.OptionsColumn.AllowEdit = False
        mo_quapre24.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        mo_quapre24.OptionsColumn.ReadOnly = True
        mo_quapre24.OptionsFilter.AllowFilter = False
        mo_quapre24.Visible = True
        mo_quapre24.VisibleIndex = 119
        '
        'xx_quadaeva01
        '
        xx_quadaeva01.AppearanceCell.Options.UseBackColor = True
        xx_quadaeva01.AppearanceCell.Options.UseTextOptions = True
        xx_quadaeva01.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        xx_quadaeva01.Caption = "Q.D.01"
        xx_quadaeva01.Enabled = False
        xx_quadaeva01.FieldName = "xx_quadaeva01"
        xx_quadaeva01.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        xx_quadaeva01.Name = "xx_quadaeva01"
        xx_quadaeva01.NTSRepositoryComboBox = Nothing
        xx_quadaeva01.NTSRepositoryItemCheck = Nothing
        xx_quadaeva01.NTSRepositoryItemMemo = Nothing
        xx_quadaeva01.NTSRepositoryItemText = Nothing
        xx_quadaeva01.OptionsColumn.AllowEdit = False
        xx_quadaeva01.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        xx_quadaeva01.OptionsColumn.ReadOnly = True
        xx_quadaeva01.OptionsFilter.AllowFilter = False
        xx_quadaeva01.Visible = True
        xx_quadaeva01.VisibleIndex = 117
        '
        'xx_quadaeva02
        '
        xx_quadaeva02.AppearanceCell.Options.UseBackColor = True
        xx_quadaeva02.AppearanceCell.Options.UseTextOptions = True
        xx_quadaeva02.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        xx_quadaeva02.Caption = "Q.D.02"
        xx_quadaeva02.Enabled = False
        xx_quadaeva02.FieldName = "xx_quadaeva02"
        xx_quadaeva02.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        xx_quadaeva02.Name = "xx_quadaeva02"
        xx_quadaeva02.NTSRepositoryComboBox = Nothing
        xx_quadaeva02.NTSRepositoryItemCheck = Nothing
        xx_quadaeva02.NTSRepositoryItemMemo = Nothing
        xx_quadaeva02.NTSRepositoryItemText = Nothing
        xx_quadaeva02.OptionsColumn.AllowEdit = False
        xx_quadaeva02.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        xx_quadaeva02.OptionsColumn.ReadOnly = True
        xx_quadaeva02.OptionsFilter.AllowFilter = False
        xx_quadaeva02.Visible = True
        xx_quadaeva02.VisibleIndex = 118
        '
        'xx_quadaeva03
        '
        xx_quadaeva03.AppearanceCell.Options.UseBackColor = True
        xx_quadaeva03.AppearanceCell.Options.UseTextOptions = True
        xx_quadaeva03.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        xx_quadaeva03.Caption = "Q.D.03"
        xx_quadaeva03.Enabled = False
        xx_quadaeva03.FieldName = "xx_quadaeva03"
        xx_quadaeva03.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        xx_quadaeva03.Name = "xx_quadaeva03"
        xx_quadaeva03.NTSRepositoryComboBox = Nothing
        xx_quadaeva03.NTSRepositoryItemCheck = Nothing
        xx_quadaeva03.NTSRepositoryItemMemo = Nothing
        xx_quadaeva03.NTSRepositoryItemText = Nothing
        xx_quadaeva03.OptionsColumn.AllowEdit = False
        xx_quadaeva03.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        xx_quadaeva03.OptionsColumn.ReadOnly = True
        xx_quadaeva03.OptionsFilter.AllowFilter = False
        xx_quadaeva03.Visible = True
        xx_quadaeva03.VisibleIndex = 120
        '
        'xx_quadaeva04
        '
        xx_quadaeva04.AppearanceCell.Options.UseBackColor = True
        xx_quadaeva04.AppearanceCell.Options.UseTextOptions = True
        xx_quadaeva04.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        xx_quadaeva04.Caption = "Q.D.04"
        xx_quadaeva04.Enabled = False
        xx_quadaeva04.FieldName = "xx_quadaeva04"
        xx_quadaeva04.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        xx_quadaeva04.Name = "xx_quadaeva04"
        xx_quadaeva04.NTSRepositoryComboBox = Nothing
        xx_quadaeva04.NTSRepositoryItemCheck = Nothing
        xx_quadaeva04.NTSRepositoryItemMemo = Nothing
        xx_quadaeva04.NTSRepositoryItemText = Nothing
        xx_quadaeva04.OptionsColumn.AllowEdit = False
        xx_quadaeva04.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        xx_quadaeva04.OptionsColumn.ReadOnly = True
        xx_quadaeva04.OptionsFilter.AllowFilter = False
        xx_quadaeva04.Visible = True
        xx_quadaeva04.VisibleIndex = 121
        '
        'xx_quadaeva05
        '
        xx_quadaeva05.AppearanceCell.Options.UseBackColor = True
        xx_quadaeva05.AppearanceCell.Options.UseTextOptions = True
        xx_quadaeva05.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        xx_quadaeva05.Caption = "Q.D.05"
        xx_quadaeva05.Enabled = False
        xx_quadaeva05.FieldName = "xx_quadaeva05"
        xx_quadaeva05.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        xx_quadaeva05.Name = "xx_quadaeva05"
        xx_quadaeva05.NTSRepositoryComboBox = Nothing
        xx_quadaeva05.NTSRepositoryItemCheck = Nothing
        xx_quadaeva05.NTSRepositoryItemMemo = Nothing
        xx_quadaeva05.NTSRepositoryItemText = Nothing
        xx_quadaeva05.OptionsColumn.AllowEdit = False
        xx_quadaeva05.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        xx_quadaeva05.OptionsColumn.ReadOnly = True
        xx_quadaeva05.OptionsFilter.AllowFilter = False
        xx_quadaeva05.Visible = True
        xx_quadaeva05.VisibleIndex = 122
        '
        'xx_quadaeva06
        '
        xx_quadaeva06.AppearanceCell.Options.UseBackColor = True
        xx_quadaeva06.AppearanceCell.Options.UseTextOptions = True
        xx_quadaeva06.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        xx_quadaeva06.Caption = "Q.D.06"
        xx_quadaeva06.Enabled = False
        xx_quadaeva06.FieldName = "xx_quadaeva06"
        xx_quadaeva06.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        xx_quadaeva06.Name = "xx_quadaeva06"
        xx_quadaeva06.NTSRepositoryComboBox = Nothing
        xx_quadaeva06.NTSRepositoryItemCheck = Nothing
        xx_quadaeva06.NTSRepositoryItemMemo = Nothing
        xx_quadaeva06.NTSRepositoryItemText = Nothing
        xx_quadaeva06.OptionsColumn.AllowEdit = False
        xx_quadaeva06.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        xx_quadaeva06.OptionsColumn.ReadOnly = True
        xx_quadaeva06.OptionsFilter.AllowFilter = False
        xx_quadaeva06.Visible = True
        xx_quadaeva06.VisibleIndex = 123
        '
        'xx_quadaeva07
        '
        xx_quadaeva07.AppearanceCell.Options.UseBackColor = True
        xx_quadaeva07.AppearanceCell.Options.UseTextOptions = True
        xx_quadaeva07.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        xx_quadaeva07.Caption = "Q.D.07"
        xx_quadaeva07.Enabled = False
        xx_quadaeva07.FieldName = "xx_quadaeva07"
        xx_quadaeva07.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        xx_quadaeva07.Name = "xx_quadaeva07"
        xx_quadaeva07.NTSRepositoryComboBox = Nothing
        xx_quadaeva07.NTSRepositoryItemCheck = Nothing
        xx_quadaeva07.NTSRepositoryItemMemo = Nothing
        xx_quadaeva07.NTSRepositoryItemText = Nothing
        xx_quadaeva07.OptionsColumn.AllowEdit = False
        xx_quadaeva07.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False

    End Sub

End Class
