Imports SytaVan.CLDataGridNavigator
Imports SytaVan.CLConstValue
Imports SytaVan.CLDataBase
Imports SytaVan.CLSysLoaderFramework
Imports DevExpress.XtraGrid.Columns
Imports System.Math
Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart6()
        '
        'ec_riga
        '
        Me.ec_riga.OptionsColumn.ReadOnly = True
        Me.ec_riga.OptionsFilter.AllowFilter = False
        Me.ec_riga.Visible = True
        Me.ec_riga.VisibleIndex = 1
        Me.ec_riga.Width = 32
        '
        'ec_matric
        '
        Me.ec_matric.AppearanceCell.Options.UseBackColor = True
        Me.ec_matric.AppearanceCell.Options.UseTextOptions = True
        Me.ec_matric.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_matric.Caption = "Barcode"
        Me.ec_matric.Enabled = True
        Me.ec_matric.FieldName = "ec_matric"
        Me.ec_matric.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_matric.Name = "ec_matric"
        Me.ec_matric.NTSRepositoryComboBox = Nothing
        Me.ec_matric.NTSRepositoryItemCheck = Nothing
        Me.ec_matric.NTSRepositoryItemMemo = Nothing
        Me.ec_matric.NTSRepositoryItemText = Nothing
        Me.ec_matric.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_matric.OptionsFilter.AllowFilter = False
        Me.ec_matric.Width = 73
        '
        'ec_codart
        '
        Me.ec_codart.AppearanceCell.Options.UseBackColor = True
        Me.ec_codart.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codart.Caption = "Cod. Art."
        Me.ec_codart.Enabled = True
        Me.ec_codart.FieldName = "ec_codart"
        Me.ec_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codart.Name = "ec_codart"
        Me.ec_codart.NTSRepositoryComboBox = Nothing
        Me.ec_codart.NTSRepositoryItemCheck = Nothing
        Me.ec_codart.NTSRepositoryItemMemo = Nothing
        Me.ec_codart.NTSRepositoryItemText = Nothing
        Me.ec_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codart.OptionsFilter.AllowFilter = False
        Me.ec_codart.Visible = True
        Me.ec_codart.VisibleIndex = 2
        Me.ec_codart.Width = 64
        '
        'ec_descr
        '
        Me.ec_descr.AppearanceCell.Options.UseBackColor = True
        Me.ec_descr.AppearanceCell.Options.UseTextOptions = True
        Me.ec_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_descr.Caption = "Descrizione"
        Me.ec_descr.Enabled = True
        Me.ec_descr.FieldName = "ec_descr"
        Me.ec_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_descr.Name = "ec_descr"
        Me.ec_descr.NTSRepositoryComboBox = Nothing
        Me.ec_descr.NTSRepositoryItemCheck = Nothing
        Me.ec_descr.NTSRepositoryItemMemo = Nothing
        Me.ec_descr.NTSRepositoryItemText = Nothing
        Me.ec_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_descr.OptionsFilter.AllowFilter = False
        Me.ec_descr.Visible = True
        Me.ec_descr.VisibleIndex = 3
        Me.ec_descr.Width = 139
        '
        'ec_desint
        '
        Me.ec_desint.AppearanceCell.Options.UseBackColor = True
        Me.ec_desint.AppearanceCell.Options.UseTextOptions = True
        Me.ec_desint.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_desint.Caption = "Descr.interna"
        Me.ec_desint.Enabled = True
        Me.ec_desint.FieldName = "ec_desint"
        Me.ec_desint.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_desint.Name = "ec_desint"
        Me.ec_desint.NTSRepositoryComboBox = Nothing
        Me.ec_desint.NTSRepositoryItemCheck = Nothing
        Me.ec_desint.NTSRepositoryItemMemo = Nothing
        Me.ec_desint.NTSRepositoryItemText = Nothing
        Me.ec_desint.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_desint.OptionsFilter.AllowFilter = False
        Me.ec_desint.Width = 126
        '
        'ec_unmis
        '
        Me.ec_unmis.AppearanceCell.Options.UseBackColor = True
        Me.ec_unmis.AppearanceCell.Options.UseTextOptions = True
        Me.ec_unmis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_unmis.Caption = "U.M."
        Me.ec_unmis.Enabled = True
        Me.ec_unmis.FieldName = "ec_unmis"
        Me.ec_unmis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_unmis.Name = "ec_unmis"
        Me.ec_unmis.NTSRepositoryComboBox = Nothing
        Me.ec_unmis.NTSRepositoryItemCheck = Nothing
        Me.ec_unmis.NTSRepositoryItemMemo = Nothing
        Me.ec_unmis.NTSRepositoryItemText = Nothing
        Me.ec_unmis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_unmis.OptionsFilter.AllowFilter = False
        Me.ec_unmis.Visible = True
        Me.ec_unmis.VisibleIndex = 4
        Me.ec_unmis.Width = 39
        '
        'ec_colli
        '
        Me.ec_colli.AppearanceCell.Options.UseBackColor = True
        Me.ec_colli.AppearanceCell.Options.UseTextOptions = True
        Me.ec_colli.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_colli.Caption = "QTA UM"
        Me.ec_colli.Enabled = True
        Me.ec_colli.FieldName = "ec_colli"
        Me.ec_colli.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_colli.Name = "ec_colli"
        Me.ec_colli.NTSRepositoryComboBox = Nothing
        Me.ec_colli.NTSRepositoryItemCheck = Nothing
        Me.ec_colli.NTSRepositoryItemMemo = Nothing
        Me.ec_colli.NTSRepositoryItemText = Nothing
        Me.ec_colli.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_colli.OptionsFilter.AllowFilter = False
        Me.ec_colli.Visible = True
        Me.ec_colli.VisibleIndex = 5
        Me.ec_colli.Width = 54
        '
        'ec_ump
        '
        Me.ec_ump.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ec_ump.AppearanceCell.Options.UseBackColor = True
        Me.ec_ump.AppearanceCell.Options.UseTextOptions = True
        Me.ec_ump.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_ump.Caption = "UMP"
        Me.ec_ump.Enabled = False
        Me.ec_ump.FieldName = "ec_ump"
        Me.ec_ump.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_ump.Name = "ec_ump"
        Me.ec_ump.NTSRepositoryComboBox = Nothing
        Me.ec_ump.NTSRepositoryItemCheck = Nothing
        Me.ec_ump.NTSRepositoryItemMemo = Nothing
        Me.ec_ump.NTSRepositoryItemText = Nothing
        Me.ec_ump.OptionsColumn.AllowEdit = False
        Me.ec_ump.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_ump.OptionsColumn.ReadOnly = True
        Me.ec_ump.OptionsFilter.AllowFilter = False
        Me.ec_ump.Visible = True
        Me.ec_ump.VisibleIndex = 6
        '
        'ec_quant
        '
        Me.ec_quant.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_quant.Caption = "Q.tà"
        Me.ec_quant.Enabled = True
        Me.ec_quant.FieldName = "ec_quant"
        Me.ec_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant.Name = "ec_quant"
        Me.ec_quant.NTSRepositoryComboBox = Nothing
        Me.ec_quant.NTSRepositoryItemCheck = Nothing
        Me.ec_quant.NTSRepositoryItemMemo = Nothing
        Me.ec_quant.NTSRepositoryItemText = Nothing
        Me.ec_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant.OptionsFilter.AllowFilter = False
        Me.ec_quant.Visible = True
        Me.ec_quant.VisibleIndex = 7
        '
        'ec_preziva
        '
        Me.ec_preziva.AppearanceCell.Options.UseBackColor = True
        Me.ec_preziva.AppearanceCell.Options.UseTextOptions = True
        Me.ec_preziva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_preziva.Caption = "Prezzo IVA inc."
        Me.ec_preziva.Enabled = True
        Me.ec_preziva.FieldName = "ec_preziva"
        Me.ec_preziva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_preziva.Name = "ec_preziva"
        Me.ec_preziva.NTSRepositoryComboBox = Nothing
        Me.ec_preziva.NTSRepositoryItemCheck = Nothing
        Me.ec_preziva.NTSRepositoryItemMemo = Nothing
        Me.ec_preziva.NTSRepositoryItemText = Nothing
        Me.ec_preziva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_preziva.OptionsFilter.AllowFilter = False
        '
        'ec_prezvalc
        '
        Me.ec_prezvalc.AppearanceCell.Options.UseBackColor = True
        Me.ec_prezvalc.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prezvalc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_prezvalc.Caption = "Prezzo valuta"
        Me.ec_prezvalc.Enabled = True
        Me.ec_prezvalc.FieldName = "ec_prezvalc"
        Me.ec_prezvalc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prezvalc.Name = "ec_prezvalc"
        Me.ec_prezvalc.NTSRepositoryComboBox = Nothing
        Me.ec_prezvalc.NTSRepositoryItemCheck = Nothing
        Me.ec_prezvalc.NTSRepositoryItemMemo = Nothing
        Me.ec_prezvalc.NTSRepositoryItemText = Nothing
        Me.ec_prezvalc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_prezvalc.OptionsFilter.AllowFilter = False
        '
        'ec_prezzo
        '
        Me.ec_prezzo.AppearanceCell.Options.UseBackColor = True
        Me.ec_prezzo.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prezzo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_prezzo.Caption = "Prezzo"
        Me.ec_prezzo.Enabled = True
        Me.ec_prezzo.FieldName = "ec_prezzo"
        Me.ec_prezzo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prezzo.Name = "ec_prezzo"
        Me.ec_prezzo.NTSRepositoryComboBox = Nothing
        Me.ec_prezzo.NTSRepositoryItemCheck = Nothing
        Me.ec_prezzo.NTSRepositoryItemMemo = Nothing
        Me.ec_prezzo.NTSRepositoryItemText = Nothing
        Me.ec_prezzo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_prezzo.OptionsFilter.AllowFilter = False
        Me.ec_prezzo.Visible = True
        Me.ec_prezzo.VisibleIndex = 8
        '
        'ec_scont1
        '
        Me.ec_scont1.AppearanceCell.Options.UseBackColor = True
        Me.ec_scont1.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scont1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_scont1.Caption = "Sconto 1"
        Me.ec_scont1.Enabled = True
        Me.ec_scont1.FieldName = "ec_scont1"
        Me.ec_scont1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scont1.Name = "ec_scont1"
        Me.ec_scont1.NTSRepositoryComboBox = Nothing
        Me.ec_scont1.NTSRepositoryItemCheck = Nothing
        Me.ec_scont1.NTSRepositoryItemMemo = Nothing
        Me.ec_scont1.NTSRepositoryItemText = Nothing
        Me.ec_scont1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_scont1.OptionsFilter.AllowFilter = False
        Me.ec_scont1.Visible = True
        Me.ec_scont1.VisibleIndex = 9
        '
        'ec_scont2
        '
        Me.ec_scont2.AppearanceCell.Options.UseBackColor = True
        Me.ec_scont2.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scont2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_scont2.Caption = "Sconto 2"
        Me.ec_scont2.Enabled = True
        Me.ec_scont2.FieldName = "ec_scont2"
        Me.ec_scont2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scont2.Name = "ec_scont2"
        Me.ec_scont2.NTSRepositoryComboBox = Nothing
        Me.ec_scont2.NTSRepositoryItemCheck = Nothing
        Me.ec_scont2.NTSRepositoryItemMemo = Nothing
        Me.ec_scont2.NTSRepositoryItemText = Nothing
        Me.ec_scont2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_scont2.OptionsFilter.AllowFilter = False
        Me.ec_scont2.Visible = True
        Me.ec_scont2.VisibleIndex = 10
        '
        'ec_scont3
        '
        Me.ec_scont3.AppearanceCell.Options.UseBackColor = True
        Me.ec_scont3.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scont3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_scont3.Caption = "Sconto 3"
        Me.ec_scont3.Enabled = True
        Me.ec_scont3.FieldName = "ec_scont3"
        Me.ec_scont3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scont3.Name = "ec_scont3"
        Me.ec_scont3.NTSRepositoryComboBox = Nothing
        Me.ec_scont3.NTSRepositoryItemCheck = Nothing
        Me.ec_scont3.NTSRepositoryItemMemo = Nothing
        Me.ec_scont3.NTSRepositoryItemText = Nothing
        Me.ec_scont3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_scont3.OptionsFilter.AllowFilter = False
        '
        'ec_scont4
        '
        Me.ec_scont4.AppearanceCell.Options.UseBackColor = True
        Me.ec_scont4.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scont4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_scont4.Caption = "Sconto 4"
        Me.ec_scont4.Enabled = True
        Me.ec_scont4.FieldName = "ec_scont4"
        Me.ec_scont4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scont4.Name = "ec_scont4"
        Me.ec_scont4.NTSRepositoryComboBox = Nothing
        Me.ec_scont4.NTSRepositoryItemCheck = Nothing
        Me.ec_scont4.NTSRepositoryItemMemo = Nothing
        Me.ec_scont4.NTSRepositoryItemText = Nothing
        Me.ec_scont4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_scont4.OptionsFilter.AllowFilter = False
        '
        'ec_scont5
        '
        Me.ec_scont5.AppearanceCell.Options.UseBackColor = True
        Me.ec_scont5.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scont5.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_scont5.Caption = "Sconto 5"
        Me.ec_scont5.Enabled = True
        Me.ec_scont5.FieldName = "ec_scont5"
        Me.ec_scont5.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scont5.Name = "ec_scont5"
        Me.ec_scont5.NTSRepositoryComboBox = Nothing
        Me.ec_scont5.NTSRepositoryItemCheck = Nothing
        Me.ec_scont5.NTSRepositoryItemMemo = Nothing
        Me.ec_scont5.NTSRepositoryItemText = Nothing
        Me.ec_scont5.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_scont5.OptionsFilter.AllowFilter = False
        '
        'ec_scont6
        '
        Me.ec_scont6.AppearanceCell.Options.UseBackColor = True
        Me.ec_scont6.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scont6.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_scont6.Caption = "Sconto 6"
        Me.ec_scont6.Enabled = True
        Me.ec_scont6.FieldName = "ec_scont6"
        Me.ec_scont6.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scont6.Name = "ec_scont6"
        Me.ec_scont6.NTSRepositoryComboBox = Nothing
        Me.ec_scont6.NTSRepositoryItemCheck = Nothing
        Me.ec_scont6.NTSRepositoryItemMemo = Nothing
        Me.ec_scont6.NTSRepositoryItemText = Nothing
        Me.ec_scont6.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_scont6.OptionsFilter.AllowFilter = False
        '
        'ec_causale
        '
        Me.ec_causale.AppearanceCell.Options.UseBackColor = True
        Me.ec_causale.AppearanceCell.Options.UseTextOptions = True
        Me.ec_causale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_causale.Caption = "Causale"
        Me.ec_causale.Enabled = True
        Me.ec_causale.FieldName = "ec_causale"
        Me.ec_causale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_causale.Name = "ec_causale"
        Me.ec_causale.NTSRepositoryComboBox = Nothing
        Me.ec_causale.NTSRepositoryItemCheck = Nothing
        Me.ec_causale.NTSRepositoryItemMemo = Nothing
        Me.ec_causale.NTSRepositoryItemText = Nothing
        Me.ec_causale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_causale.OptionsFilter.AllowFilter = False
        '
        'xxo_causale
        '
        Me.xxo_causale.AppearanceCell.Options.UseBackColor = True
        Me.xxo_causale.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_causale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_causale.Caption = "Descr. causale"
        Me.xxo_causale.Enabled = False
        Me.xxo_causale.FieldName = "xxo_causale"
        Me.xxo_causale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_causale.Name = "xxo_causale"
        Me.xxo_causale.NTSRepositoryComboBox = Nothing
        Me.xxo_causale.NTSRepositoryItemCheck = Nothing
        Me.xxo_causale.NTSRepositoryItemMemo = Nothing
        Me.xxo_causale.NTSRepositoryItemText = Nothing
        Me.xxo_causale.OptionsColumn.AllowEdit = False
        Me.xxo_causale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_causale.OptionsColumn.ReadOnly = True
        Me.xxo_causale.OptionsFilter.AllowFilter = False
        '
        'ec_magaz
        '
        Me.ec_magaz.AppearanceCell.Options.UseBackColor = True
        Me.ec_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.ec_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_magaz.Caption = "Magazzino"
        Me.ec_magaz.Enabled = True
        Me.ec_magaz.FieldName = "ec_magaz"
        Me.ec_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_magaz.Name = "ec_magaz"
        Me.ec_magaz.NTSRepositoryComboBox = Nothing
        Me.ec_magaz.NTSRepositoryItemCheck = Nothing
        Me.ec_magaz.NTSRepositoryItemMemo = Nothing
        Me.ec_magaz.NTSRepositoryItemText = Nothing
        Me.ec_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_magaz.OptionsFilter.AllowFilter = False
        '
        'xxo_magaz
        '
        Me.xxo_magaz.AppearanceCell.Options.UseBackColor = True
        Me.xxo_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_magaz.Caption = "Descr. magazzino"
        Me.xxo_magaz.Enabled = False
        Me.xxo_magaz.FieldName = "xxo_magaz"
        Me.xxo_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_magaz.Name = "xxo_magaz"
        Me.xxo_magaz.NTSRepositoryComboBox = Nothing
        Me.xxo_magaz.NTSRepositoryItemCheck = Nothing
        Me.xxo_magaz.NTSRepositoryItemMemo = Nothing
        Me.xxo_magaz.NTSRepositoryItemText = Nothing
        Me.xxo_magaz.OptionsColumn.AllowEdit = False
        Me.xxo_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_magaz.OptionsColumn.ReadOnly = True
        Me.xxo_magaz.OptionsFilter.AllowFilter = False
        '
        'ec_ricimp
        '
        Me.ec_ricimp.AppearanceCell.Options.UseBackColor = True
        Me.ec_ricimp.AppearanceCell.Options.UseTextOptions = True
        Me.ec_ricimp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_ricimp.Caption = "Provv. a val."
        Me.ec_ricimp.Enabled = True
        Me.ec_ricimp.FieldName = "ec_ricimp"
        Me.ec_ricimp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_ricimp.Name = "ec_ricimp"
        Me.ec_ricimp.NTSRepositoryComboBox = Nothing
        Me.ec_ricimp.NTSRepositoryItemCheck = Nothing
        Me.ec_ricimp.NTSRepositoryItemMemo = Nothing
        Me.ec_ricimp.NTSRepositoryItemText = Nothing
        Me.ec_ricimp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_ricimp.OptionsFilter.AllowFilter = False
        Me.ec_ricimp.UnboundType = DevExpress.Data.UnboundColumnType.[Integer]
        '
        'ec_provv
        '
        Me.ec_provv.AppearanceCell.Options.UseBackColor = True
        Me.ec_provv.AppearanceCell.Options.UseTextOptions = True
        Me.ec_provv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_provv.Caption = "Provv. 1"
        Me.ec_provv.Enabled = True
        Me.ec_provv.FieldName = "ec_provv"
        Me.ec_provv.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_provv.Name = "ec_provv"
        Me.ec_provv.NTSRepositoryComboBox = Nothing
        Me.ec_provv.NTSRepositoryItemCheck = Nothing
        Me.ec_provv.NTSRepositoryItemMemo = Nothing
        Me.ec_provv.NTSRepositoryItemText = Nothing
        Me.ec_provv.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_provv.OptionsFilter.AllowFilter = False
        Me.ec_provv.Visible = True
        Me.ec_provv.VisibleIndex = 11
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
        Me.ec_controp.VisibleIndex = 12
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
        Me.xxo_controp.VisibleIndex = 13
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
        Me.ec_codiva.VisibleIndex = 14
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
        Me.xxo_codiva.VisibleIndex = 15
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
        Me.ec_stasino.VisibleIndex = 16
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
        '
        'xxo_lottox
        '
        Me.xxo_lottox.AppearanceCell.Options.UseBackColor = True

    End Sub

End Class
