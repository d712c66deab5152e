Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports SytaVan.CLN__STD

Partial Public Class FRMREIMPE
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart3()
        Me.xx_contor.AppearanceCell.Options.UseTextOptions = True
        Me.xx_contor.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_contor.Caption = "Conto"
        Me.xx_contor.Enabled = False
        Me.xx_contor.FieldName = "xx_contor"
        Me.xx_contor.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_contor.Name = "xx_contor"
        Me.xx_contor.NTSRepositoryComboBox = Nothing
        Me.xx_contor.NTSRepositoryItemCheck = Nothing
        Me.xx_contor.NTSRepositoryItemMemo = Nothing
        Me.xx_contor.NTSRepositoryItemText = Nothing
        Me.xx_contor.OptionsColumn.AllowEdit = False
        Me.xx_contor.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_contor.OptionsColumn.ReadOnly = True
        Me.xx_contor.OptionsFilter.AllowFilter = False
        Me.xx_contor.Visible = True
        Me.xx_contor.VisibleIndex = 3
        '
        'xx_desconto
        '
        Me.xx_desconto.AppearanceCell.Options.UseBackColor = True
        Me.xx_desconto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desconto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desconto.Caption = "Descr. Conto"
        Me.xx_desconto.Enabled = False
        Me.xx_desconto.FieldName = "xx_desconto"
        Me.xx_desconto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desconto.Name = "xx_desconto"
        Me.xx_desconto.NTSRepositoryComboBox = Nothing
        Me.xx_desconto.NTSRepositoryItemCheck = Nothing
        Me.xx_desconto.NTSRepositoryItemMemo = Nothing
        Me.xx_desconto.NTSRepositoryItemText = Nothing
        Me.xx_desconto.OptionsColumn.AllowEdit = False
        Me.xx_desconto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desconto.OptionsColumn.ReadOnly = True
        Me.xx_desconto.OptionsFilter.AllowFilter = False
        Me.xx_desconto.Visible = True
        Me.xx_desconto.VisibleIndex = 4
        '
        'mo_codart
        '
        Me.mo_codart.AppearanceCell.Options.UseBackColor = True
        Me.mo_codart.AppearanceCell.Options.UseTextOptions = True
        Me.mo_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_codart.Caption = "Articolo"
        Me.mo_codart.Enabled = False
        Me.mo_codart.FieldName = "mo_codart"
        Me.mo_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_codart.Name = "mo_codart"
        Me.mo_codart.NTSRepositoryComboBox = Nothing
        Me.mo_codart.NTSRepositoryItemCheck = Nothing
        Me.mo_codart.NTSRepositoryItemMemo = Nothing
        Me.mo_codart.NTSRepositoryItemText = Nothing
        Me.mo_codart.OptionsColumn.AllowEdit = False
        Me.mo_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_codart.OptionsColumn.ReadOnly = True
        Me.mo_codart.OptionsFilter.AllowFilter = False
        Me.mo_codart.Visible = True
        Me.mo_codart.VisibleIndex = 5
        '
        'mo_descr
        '
        Me.mo_descr.AppearanceCell.Options.UseBackColor = True
        Me.mo_descr.AppearanceCell.Options.UseTextOptions = True
        Me.mo_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_descr.Caption = "Descr. Articolo"
        Me.mo_descr.Enabled = False
        Me.mo_descr.FieldName = "mo_descr"
        Me.mo_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_descr.Name = "mo_descr"
        Me.mo_descr.NTSRepositoryComboBox = Nothing
        Me.mo_descr.NTSRepositoryItemCheck = Nothing
        Me.mo_descr.NTSRepositoryItemMemo = Nothing
        Me.mo_descr.NTSRepositoryItemText = Nothing
        Me.mo_descr.OptionsColumn.AllowEdit = False
        Me.mo_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_descr.OptionsColumn.ReadOnly = True
        Me.mo_descr.OptionsFilter.AllowFilter = False
        Me.mo_descr.Visible = True
        Me.mo_descr.VisibleIndex = 6
        '
        'mo_magaz
        '
        Me.mo_magaz.AppearanceCell.Options.UseBackColor = True
        Me.mo_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.mo_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_magaz.Caption = "Magazzino"
        Me.mo_magaz.Enabled = False
        Me.mo_magaz.FieldName = "mo_magaz"
        Me.mo_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_magaz.Name = "mo_magaz"
        Me.mo_magaz.NTSRepositoryComboBox = Nothing
        Me.mo_magaz.NTSRepositoryItemCheck = Nothing
        Me.mo_magaz.NTSRepositoryItemMemo = Nothing
        Me.mo_magaz.NTSRepositoryItemText = Nothing
        Me.mo_magaz.OptionsColumn.AllowEdit = False
        Me.mo_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_magaz.OptionsColumn.ReadOnly = True
        Me.mo_magaz.OptionsFilter.AllowFilter = False
        Me.mo_magaz.Visible = True
        Me.mo_magaz.VisibleIndex = 7
        '
        'xx_magazr
        '
        Me.xx_magazr.AppearanceCell.Options.UseBackColor = True
        Me.xx_magazr.AppearanceCell.Options.UseTextOptions = True
        Me.xx_magazr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_magazr.Caption = "Descr. magzzino"
        Me.xx_magazr.Enabled = False
        Me.xx_magazr.FieldName = "xx_magazr"
        Me.xx_magazr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_magazr.Name = "xx_magazr"
        Me.xx_magazr.NTSRepositoryComboBox = Nothing
        Me.xx_magazr.NTSRepositoryItemCheck = Nothing
        Me.xx_magazr.NTSRepositoryItemMemo = Nothing
        Me.xx_magazr.NTSRepositoryItemText = Nothing
        Me.xx_magazr.OptionsColumn.AllowEdit = False
        Me.xx_magazr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_magazr.OptionsColumn.ReadOnly = True
        Me.xx_magazr.OptionsFilter.AllowFilter = False
        Me.xx_magazr.Visible = True
        Me.xx_magazr.VisibleIndex = 8
        '
        'mo_fase
        '
        Me.mo_fase.AppearanceCell.Options.UseBackColor = True
        Me.mo_fase.AppearanceCell.Options.UseTextOptions = True
        Me.mo_fase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_fase.Caption = "Fase"
        Me.mo_fase.Enabled = False
        Me.mo_fase.FieldName = "mo_fase"
        Me.mo_fase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_fase.Name = "mo_fase"
        Me.mo_fase.NTSRepositoryComboBox = Nothing
        Me.mo_fase.NTSRepositoryItemCheck = Nothing
        Me.mo_fase.NTSRepositoryItemMemo = Nothing
        Me.mo_fase.NTSRepositoryItemText = Nothing
        Me.mo_fase.OptionsColumn.AllowEdit = False
        Me.mo_fase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_fase.OptionsColumn.ReadOnly = True
        Me.mo_fase.OptionsFilter.AllowFilter = False
        Me.mo_fase.Visible = True
        Me.mo_fase.VisibleIndex = 9
        '
        'mo_tipork
        '
        Me.mo_tipork.AppearanceCell.Options.UseBackColor = True
        Me.mo_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.mo_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_tipork.Caption = "tipo ord."
        Me.mo_tipork.Enabled = False
        Me.mo_tipork.FieldName = "mo_tipork"
        Me.mo_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_tipork.Name = "mo_tipork"
        Me.mo_tipork.NTSRepositoryComboBox = Nothing
        Me.mo_tipork.NTSRepositoryItemCheck = Nothing
        Me.mo_tipork.NTSRepositoryItemMemo = Nothing
        Me.mo_tipork.NTSRepositoryItemText = Nothing
        Me.mo_tipork.OptionsColumn.AllowEdit = False
        Me.mo_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_tipork.OptionsColumn.ReadOnly = True
        Me.mo_tipork.OptionsFilter.AllowFilter = False
        Me.mo_tipork.Visible = True
        Me.mo_tipork.VisibleIndex = 10
        '
        'mo_anno
        '
        Me.mo_anno.AppearanceCell.Options.UseBackColor = True
        Me.mo_anno.AppearanceCell.Options.UseTextOptions = True
        Me.mo_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_anno.Caption = "Anno ord."
        Me.mo_anno.Enabled = False
        Me.mo_anno.FieldName = "mo_anno"
        Me.mo_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_anno.Name = "mo_anno"
        Me.mo_anno.NTSRepositoryComboBox = Nothing
        Me.mo_anno.NTSRepositoryItemCheck = Nothing
        Me.mo_anno.NTSRepositoryItemMemo = Nothing
        Me.mo_anno.NTSRepositoryItemText = Nothing
        Me.mo_anno.OptionsColumn.AllowEdit = False
        Me.mo_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_anno.OptionsColumn.ReadOnly = True
        Me.mo_anno.OptionsFilter.AllowFilter = False
        Me.mo_anno.Visible = True
        Me.mo_anno.VisibleIndex = 11
        '
        'mo_serie
        '
        Me.mo_serie.AppearanceCell.Options.UseBackColor = True
        Me.mo_serie.AppearanceCell.Options.UseTextOptions = True
        Me.mo_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_serie.Caption = "Serie ord."
        Me.mo_serie.Enabled = False
        Me.mo_serie.FieldName = "mo_serie"
        Me.mo_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_serie.Name = "mo_serie"
        Me.mo_serie.NTSRepositoryComboBox = Nothing
        Me.mo_serie.NTSRepositoryItemCheck = Nothing
        Me.mo_serie.NTSRepositoryItemMemo = Nothing
        Me.mo_serie.NTSRepositoryItemText = Nothing
        Me.mo_serie.OptionsColumn.AllowEdit = False
        Me.mo_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_serie.OptionsColumn.ReadOnly = True
        Me.mo_serie.OptionsFilter.AllowFilter = False
        Me.mo_serie.Visible = True
        Me.mo_serie.VisibleIndex = 12
        '
        'mo_numord
        '
        Me.mo_numord.AppearanceCell.Options.UseBackColor = True
        Me.mo_numord.AppearanceCell.Options.UseTextOptions = True
        Me.mo_numord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_numord.Caption = "Num. ord."
        Me.mo_numord.Enabled = False
        Me.mo_numord.FieldName = "mo_numord"
        Me.mo_numord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_numord.Name = "mo_numord"
        Me.mo_numord.NTSRepositoryComboBox = Nothing
        Me.mo_numord.NTSRepositoryItemCheck = Nothing
        Me.mo_numord.NTSRepositoryItemMemo = Nothing
        Me.mo_numord.NTSRepositoryItemText = Nothing
        Me.mo_numord.OptionsColumn.AllowEdit = False
        Me.mo_numord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_numord.OptionsColumn.ReadOnly = True
        Me.mo_numord.OptionsFilter.AllowFilter = False
        Me.mo_numord.Visible = True
        Me.mo_numord.VisibleIndex = 13
        '
        'mo_riga
        '
        Me.mo_riga.AppearanceCell.Options.UseBackColor = True
        Me.mo_riga.AppearanceCell.Options.UseTextOptions = True
        Me.mo_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_riga.Caption = "Riga ord."
        Me.mo_riga.Enabled = False
        Me.mo_riga.FieldName = "mo_riga"
        Me.mo_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_riga.Name = "mo_riga"
        Me.mo_riga.NTSRepositoryComboBox = Nothing
        Me.mo_riga.NTSRepositoryItemCheck = Nothing
        Me.mo_riga.NTSRepositoryItemMemo = Nothing
        Me.mo_riga.NTSRepositoryItemText = Nothing
        Me.mo_riga.OptionsColumn.AllowEdit = False
        Me.mo_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_riga.OptionsColumn.ReadOnly = True
        Me.mo_riga.OptionsFilter.AllowFilter = False
        Me.mo_riga.Visible = True
        Me.mo_riga.VisibleIndex = 14
        '
        'xx_datord
        '
        Me.xx_datord.AppearanceCell.Options.UseBackColor = True
        Me.xx_datord.AppearanceCell.Options.UseTextOptions = True
        Me.xx_datord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_datord.Caption = "Data ord."
        Me.xx_datord.Enabled = False
        Me.xx_datord.FieldName = "xx_datord"
        Me.xx_datord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_datord.Name = "xx_datord"
        Me.xx_datord.NTSRepositoryComboBox = Nothing
        Me.xx_datord.NTSRepositoryItemCheck = Nothing
        Me.xx_datord.NTSRepositoryItemMemo = Nothing
        Me.xx_datord.NTSRepositoryItemText = Nothing
        Me.xx_datord.OptionsColumn.AllowEdit = False
        Me.xx_datord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_datord.OptionsColumn.ReadOnly = True
        Me.xx_datord.OptionsFilter.AllowFilter = False
        Me.xx_datord.Visible = True
        Me.xx_datord.VisibleIndex = 15
        '
        'mo_datcons
        '
        Me.mo_datcons.AppearanceCell.Options.UseBackColor = True
        Me.mo_datcons.AppearanceCell.Options.UseTextOptions = True
        Me.mo_datcons.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_datcons.Caption = "Data cons."
        Me.mo_datcons.Enabled = False
        Me.mo_datcons.FieldName = "mo_datcons"
        Me.mo_datcons.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_datcons.Name = "mo_datcons"
        Me.mo_datcons.NTSRepositoryComboBox = Nothing
        Me.mo_datcons.NTSRepositoryItemCheck = Nothing
        Me.mo_datcons.NTSRepositoryItemMemo = Nothing
        Me.mo_datcons.NTSRepositoryItemText = Nothing
        Me.mo_datcons.OptionsColumn.AllowEdit = False
        Me.mo_datcons.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_datcons.OptionsColumn.ReadOnly = True
        Me.mo_datcons.OptionsFilter.AllowFilter = False
        Me.mo_datcons.Visible = True
        Me.mo_datcons.VisibleIndex = 16
        '
        'mo_quant
        '
        Me.mo_quant.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_quant.Caption = "Qta ordin."
        Me.mo_quant.Enabled = False
        Me.mo_quant.FieldName = "mo_quant"
        Me.mo_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant.Name = "mo_quant"
        Me.mo_quant.NTSRepositoryComboBox = Nothing
        Me.mo_quant.NTSRepositoryItemCheck = Nothing
        Me.mo_quant.NTSRepositoryItemMemo = Nothing
        Me.mo_quant.NTSRepositoryItemText = Nothing
        Me.mo_quant.OptionsColumn.AllowEdit = False
        Me.mo_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quant.OptionsColumn.ReadOnly = True
        Me.mo_quant.OptionsFilter.AllowFilter = False
        Me.mo_quant.Visible = True
        Me.mo_quant.VisibleIndex = 17
        '
        'mo_quapre
        '
        Me.mo_quapre.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_quapre.Caption = "Qta pren."
        Me.mo_quapre.Enabled = False
        Me.mo_quapre.FieldName = "mo_quapre"
        Me.mo_quapre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre.Name = "mo_quapre"
        Me.mo_quapre.NTSRepositoryComboBox = Nothing
        Me.mo_quapre.NTSRepositoryItemCheck = Nothing
        Me.mo_quapre.NTSRepositoryItemMemo = Nothing
        Me.mo_quapre.NTSRepositoryItemText = Nothing
        Me.mo_quapre.OptionsColumn.AllowEdit = False
        Me.mo_quapre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre.OptionsColumn.ReadOnly = True
        Me.mo_quapre.OptionsFilter.AllowFilter = False
        Me.mo_quapre.Visible = True
        Me.mo_quapre.VisibleIndex = 18
        '
        'mo_quaeva
        '
        Me.mo_quaeva.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_quaeva.Caption = "Qta evasa"
        Me.mo_quaeva.Enabled = False
        Me.mo_quaeva.FieldName = "mo_quaeva"
        Me.mo_quaeva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva.Name = "mo_quaeva"
        Me.mo_quaeva.NTSRepositoryComboBox = Nothing
        Me.mo_quaeva.NTSRepositoryItemCheck = Nothing
        Me.mo_quaeva.NTSRepositoryItemMemo = Nothing
        Me.mo_quaeva.NTSRepositoryItemText = Nothing
        Me.mo_quaeva.OptionsColumn.AllowEdit = False
        Me.mo_quaeva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quaeva.OptionsColumn.ReadOnly = True
        Me.mo_quaeva.OptionsFilter.AllowFilter = False
        Me.mo_quaeva.Visible = True
        Me.mo_quaeva.VisibleIndex = 19
        '
        'xx_qtares
        '
        Me.xx_qtares.AppearanceCell.Options.UseBackColor = True
        Me.xx_qtares.AppearanceCell.Options.UseTextOptions = True
        Me.xx_qtares.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_qtares.Caption = "Qta resid."
        Me.xx_qtares.Enabled = False
        Me.xx_qtares.FieldName = "xx_qtares"
        Me.xx_qtares.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_qtares.Name = "xx_qtares"
        Me.xx_qtares.NTSRepositoryComboBox = Nothing
        Me.xx_qtares.NTSRepositoryItemCheck = Nothing
        Me.xx_qtares.NTSRepositoryItemMemo = Nothing
        Me.xx_qtares.NTSRepositoryItemText = Nothing
        Me.xx_qtares.OptionsColumn.AllowEdit = False
        Me.xx_qtares.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_qtares.OptionsColumn.ReadOnly = True
        Me.xx_qtares.OptionsFilter.AllowFilter = False
        Me.xx_qtares.Visible = True
        Me.xx_qtares.VisibleIndex = 20
        '
        'mo_valore
        '
        Me.mo_valore.AppearanceCell.Options.UseBackColor = True
        Me.mo_valore.AppearanceCell.Options.UseTextOptions = True
        Me.mo_valore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_valore.Caption = "Valore resid."
        Me.mo_valore.Enabled = False
        Me.mo_valore.FieldName = "mo_valore"
        Me.mo_valore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_valore.Name = "mo_valore"
        Me.mo_valore.NTSRepositoryComboBox = Nothing
        Me.mo_valore.NTSRepositoryItemCheck = Nothing
        Me.mo_valore.NTSRepositoryItemMemo = Nothing
        Me.mo_valore.NTSRepositoryItemText = Nothing
        Me.mo_valore.OptionsColumn.AllowEdit = False
        Me.mo_valore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_valore.OptionsColumn.ReadOnly = True
        Me.mo_valore.OptionsFilter.AllowFilter = False
        Me.mo_valore.Visible = True
        Me.mo_valore.VisibleIndex = 21
        '
        'xx_annpar
        '
        Me.xx_annpar.AppearanceCell.Options.UseBackColor = True
        Me.xx_annpar.AppearanceCell.Options.UseTextOptions = True
        Me.xx_annpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_annpar.Caption = "Anno P."
        Me.xx_annpar.Enabled = False
        Me.xx_annpar.FieldName = "xx_annpar"
        Me.xx_annpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_annpar.Name = "xx_annpar"
        Me.xx_annpar.NTSRepositoryComboBox = Nothing
        Me.xx_annpar.NTSRepositoryItemCheck = Nothing
        Me.xx_annpar.NTSRepositoryItemMemo = Nothing
        Me.xx_annpar.NTSRepositoryItemText = Nothing
        Me.xx_annpar.OptionsColumn.AllowEdit = False
        Me.xx_annpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_annpar.OptionsColumn.ReadOnly = True
        Me.xx_annpar.OptionsFilter.AllowFilter = False
        Me.xx_annpar.Visible = True
        Me.xx_annpar.VisibleIndex = 22
        '
        'xx_alfpar
        '
        Me.xx_alfpar.AppearanceCell.Options.UseBackColor = True
        Me.xx_alfpar.AppearanceCell.Options.UseTextOptions = True
        Me.xx_alfpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_alfpar.Caption = "Serie P."
        Me.xx_alfpar.Enabled = False
        Me.xx_alfpar.FieldName = "xx_alfpar"
        Me.xx_alfpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_alfpar.Name = "xx_alfpar"
        Me.xx_alfpar.NTSRepositoryComboBox = Nothing
        Me.xx_alfpar.NTSRepositoryItemCheck = Nothing
        Me.xx_alfpar.NTSRepositoryItemMemo = Nothing
        Me.xx_alfpar.NTSRepositoryItemText = Nothing
        Me.xx_alfpar.OptionsColumn.AllowEdit = False
        Me.xx_alfpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_alfpar.OptionsColumn.ReadOnly = True
        Me.xx_alfpar.OptionsFilter.AllowFilter = False
        Me.xx_alfpar.Visible = True
        Me.xx_alfpar.VisibleIndex = 23
        '
        'xx_numpar
        '
        Me.xx_numpar.AppearanceCell.Options.UseBackColor = True
        Me.xx_numpar.AppearanceCell.Options.UseTextOptions = True
        Me.xx_numpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_numpar.Caption = "Num. P."
        Me.xx_numpar.Enabled = False
        Me.xx_numpar.FieldName = "xx_numpar"
        Me.xx_numpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_numpar.Name = "xx_numpar"
        Me.xx_numpar.NTSRepositoryComboBox = Nothing
        Me.xx_numpar.NTSRepositoryItemCheck = Nothing
        Me.xx_numpar.NTSRepositoryItemMemo = Nothing
        Me.xx_numpar.NTSRepositoryItemText = Nothing
        Me.xx_numpar.OptionsColumn.AllowEdit = False
        Me.xx_numpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_numpar.OptionsColumn.ReadOnly = True
        Me.xx_numpar.OptionsFilter.AllowFilter = False
        Me.xx_numpar.Visible = True
        Me.xx_numpar.VisibleIndex = 24
        '
        'xx_riferim
        '
        Me.xx_riferim.AppearanceCell.Options.UseBackColor = True
        Me.xx_riferim.AppearanceCell.Options.UseTextOptions = True
        Me.xx_riferim.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_riferim.Caption = "Riferimenti"
        Me.xx_riferim.Enabled = False
        Me.xx_riferim.FieldName = "xx_riferim"
        Me.xx_riferim.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_riferim.Name = "xx_riferim"
        Me.xx_riferim.NTSRepositoryComboBox = Nothing
        Me.xx_riferim.NTSRepositoryItemCheck = Nothing
        Me.xx_riferim.NTSRepositoryItemMemo = Nothing
        Me.xx_riferim.NTSRepositoryItemText = Nothing
        Me.xx_riferim.OptionsColumn.AllowEdit = False
        Me.xx_riferim.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_riferim.OptionsColumn.ReadOnly = True
        Me.xx_riferim.OptionsFilter.AllowFilter = False
        Me.xx_riferim.Visible = True
        Me.xx_riferim.VisibleIndex = 25
        '
        'mo_note
        '
        Me.mo_note.AppearanceCell.Options.UseBackColor = True
        Me.mo_note.AppearanceCell.Options.UseTextOptions = True
        Me.mo_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_note.Caption = "Note riga"
        Me.mo_note.Enabled = False
        Me.mo_note.FieldName = "mo_note"
        Me.mo_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_note.Name = "mo_note"
        Me.mo_note.NTSRepositoryComboBox = Nothing
        Me.mo_note.NTSRepositoryItemCheck = Nothing
        Me.mo_note.NTSRepositoryItemMemo = Nothing
        Me.mo_note.NTSRepositoryItemText = Nothing
        Me.mo_note.OptionsColumn.AllowEdit = False
        Me.mo_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_note.OptionsColumn.ReadOnly = True
        Me.mo_note.OptionsFilter.AllowFilter = False
        Me.mo_note.Visible = True
        Me.mo_note.VisibleIndex = 26
        '
        'mo_prezzo
        '
        Me.mo_prezzo.AppearanceCell.Options.UseBackColor = True
        Me.mo_prezzo.AppearanceCell.Options.UseTextOptions = True
        Me.mo_prezzo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_prezzo.Caption = "Prezzo unitario"
        Me.mo_prezzo.Enabled = False
        Me.mo_prezzo.FieldName = "mo_prezzo"
        Me.mo_prezzo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_prezzo.Name = "mo_prezzo"
        Me.mo_prezzo.NTSRepositoryComboBox = Nothing
        Me.mo_prezzo.NTSRepositoryItemCheck = Nothing
        Me.mo_prezzo.NTSRepositoryItemMemo = Nothing
        Me.mo_prezzo.NTSRepositoryItemText = Nothing
        Me.mo_prezzo.OptionsColumn.AllowEdit = False
        Me.mo_prezzo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_prezzo.OptionsColumn.ReadOnly = True
        Me.mo_prezzo.OptionsFilter.AllowFilter = False
        Me.mo_prezzo.Visible = True
        Me.mo_prezzo.VisibleIndex = 27
        '
        'mo_scont1
        '
        Me.mo_scont1.AppearanceCell.Options.UseBackColor = True
        Me.mo_scont1.AppearanceCell.Options.UseTextOptions = True
        Me.mo_scont1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_scont1.Caption = "Sc. 1"
        Me.mo_scont1.Enabled = False
        Me.mo_scont1.FieldName = "mo_scont1"
        Me.mo_scont1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_scont1.Name = "mo_scont1"
        Me.mo_scont1.NTSRepositoryComboBox = Nothing
        Me.mo_scont1.NTSRepositoryItemCheck = Nothing
        Me.mo_scont1.NTSRepositoryItemMemo = Nothing
        Me.mo_scont1.NTSRepositoryItemText = Nothing
        Me.mo_scont1.OptionsColumn.AllowEdit = False
        Me.mo_scont1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_scont1.OptionsColumn.ReadOnly = True
        Me.mo_scont1.OptionsFilter.AllowFilter = False
        Me.mo_scont1.Visible = True
        Me.mo_scont1.VisibleIndex = 28
        '
        'mo_scont2
        '
        Me.mo_scont2.AppearanceCell.Options.UseBackColor = True
        Me.mo_scont2.AppearanceCell.Options.UseTextOptions = True
        Me.mo_scont2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_scont2.Caption = "Sc. 2"
        Me.mo_scont2.Enabled = False
        Me.mo_scont2.FieldName = "mo_scont2"
        Me.mo_scont2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_scont2.Name = "mo_scont2"
        Me.mo_scont2.NTSRepositoryComboBox = Nothing
        Me.mo_scont2.NTSRepositoryItemCheck = Nothing
        Me.mo_scont2.NTSRepositoryItemMemo = Nothing
        Me.mo_scont2.NTSRepositoryItemText = Nothing
        Me.mo_scont2.OptionsColumn.AllowEdit = False
        Me.mo_scont2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_scont2.OptionsColumn.ReadOnly = True
        Me.mo_scont2.OptionsFilter.AllowFilter = False
        Me.mo_scont2.Visible = True
        Me.mo_scont2.VisibleIndex = 29
        '
        'mo_scont3
        '
        Me.mo_scont3.AppearanceCell.Options.UseBackColor = True
        Me.mo_scont3.AppearanceCell.Options.UseTextOptions = True
        Me.mo_scont3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_scont3.Caption = "Sc. 3"
        Me.mo_scont3.Enabled = False
        Me.mo_scont3.FieldName = "mo_scont3"
        Me.mo_scont3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_scont3.Name = "mo_scont3"
        Me.mo_scont3.NTSRepositoryComboBox = Nothing
        Me.mo_scont3.NTSRepositoryItemCheck = Nothing
        Me.mo_scont3.NTSRepositoryItemMemo = Nothing
        Me.mo_scont3.NTSRepositoryItemText = Nothing
        Me.mo_scont3.OptionsColumn.AllowEdit = False
        Me.mo_scont3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_scont3.OptionsColumn.ReadOnly = True
        Me.mo_scont3.OptionsFilter.AllowFilter = False
        Me.mo_scont3.Visible = True
        Me.mo_scont3.VisibleIndex = 30
        '
        'mo_scont4
        '
        Me.mo_scont4.AppearanceCell.Options.UseBackColor = True
        Me.mo_scont4.AppearanceCell.Options.UseTextOptions = True
        Me.mo_scont4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_scont4.Caption = "Sc. 4"
        Me.mo_scont4.Enabled = False
        Me.mo_scont4.FieldName = "mo_scont4"
        Me.mo_scont4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_scont4.Name = "mo_scont4"
        Me.mo_scont4.NTSRepositoryComboBox = Nothing
        Me.mo_scont4.NTSRepositoryItemCheck = Nothing
        Me.mo_scont4.NTSRepositoryItemMemo = Nothing
        Me.mo_scont4.NTSRepositoryItemText = Nothing
        Me.mo_scont4.OptionsColumn.AllowEdit = False
        Me.mo_scont4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_scont4.OptionsColumn.ReadOnly = True
        Me.mo_scont4.OptionsFilter.AllowFilter = False
        Me.mo_scont4.Visible = True
        Me.mo_scont4.VisibleIndex = 31
        '
        'mo_scont5
        '
        Me.mo_scont5.AppearanceCell.Options.UseBackColor = True
        Me.mo_scont5.AppearanceCell.Options.UseTextOptions = True
        Me.mo_scont5.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_scont5.Caption = "Sc. 5"
        Me.mo_scont5.Enabled = False
        Me.mo_scont5.FieldName = "mo_scont5"
        Me.mo_scont5.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_scont5.Name = "mo_scont5"
        Me.mo_scont5.NTSRepositoryComboBox = Nothing
        Me.mo_scont5.NTSRepositoryItemCheck = Nothing
        Me.mo_scont5.NTSRepositoryItemMemo = Nothing
        Me.mo_scont5.NTSRepositoryItemText = Nothing
        Me.mo_scont5.OptionsColumn.AllowEdit = False
        Me.mo_scont5.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_scont5.OptionsColumn.ReadOnly = True
        Me.mo_scont5.OptionsFilter.AllowFilter = False
        Me.mo_scont5.Visible = True
        Me.mo_scont5.VisibleIndex = 32
        '
        'mo_scont6
        '
        Me.mo_scont6.AppearanceCell.Options.UseBackColor = True
        Me.mo_scont6.AppearanceCell.Options.UseTextOptions = True
        Me.mo_scont6.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_scont6.Caption = "Sc. 6"
        Me.mo_scont6.Enabled = False
        Me.mo_scont6.FieldName = "mo_scont6"
        Me.mo_scont6.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_scont6.Name = "mo_scont6"
        Me.mo_scont6.NTSRepositoryComboBox = Nothing
        Me.mo_scont6.NTSRepositoryItemCheck = Nothing
        Me.mo_scont6.NTSRepositoryItemMemo = Nothing
        Me.mo_scont6.NTSRepositoryItemText = Nothing
        Me.mo_scont6.OptionsColumn.AllowEdit = False
        Me.mo_scont6.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_scont6.OptionsColumn.ReadOnly = True
        Me.mo_scont6.OptionsFilter.AllowFilter = False
        Me.mo_scont6.Visible = True
        Me.mo_scont6.VisibleIndex = 33
        '
        'xx_prezzonetto
        '
        Me.xx_prezzonetto.AppearanceCell.Options.UseBackColor = True
        Me.xx_prezzonetto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_prezzonetto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_prezzonetto.Caption = "Prezzo netto"
    End Sub


End Class
