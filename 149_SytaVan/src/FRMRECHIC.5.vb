Imports SytaVan.CLBase
Imports SytaVan.CLMENU
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports SytaVan.CLRECHIC

Partial Public Class FRMRECHIC
    Inherits FRM__CHIL

#Region " Codice generato dalla Gestione Tab."

    Private Sub InitializeComponentPart4()
        Me.cd_causale.AppearanceCell.Options.UseBackColor = True
        Me.cd_causale.AppearanceCell.Options.UseTextOptions = True
        Me.cd_causale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cd_causale.Caption = " "
        Me.cd_causale.Enabled = False
        Me.cd_causale.FieldName = "cd_causale"
        Me.cd_causale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_causale.Name = "cd_causale"
        Me.cd_causale.NTSRepositoryComboBox = Nothing
        Me.cd_causale.NTSRepositoryItemCheck = Nothing
        Me.cd_causale.NTSRepositoryItemMemo = Nothing
        Me.cd_causale.NTSRepositoryItemText = Nothing
        Me.cd_causale.OptionsColumn.AllowEdit = False
        Me.cd_causale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_causale.OptionsColumn.ReadOnly = True
        Me.cd_causale.OptionsFilter.AllowFilter = False
        Me.cd_causale.Visible = True
        Me.cd_causale.VisibleIndex = 0
        '
        'cd_contnoval
        '
        Me.cd_contnoval.AppearanceCell.Options.UseBackColor = True
        Me.cd_contnoval.AppearanceCell.Options.UseTextOptions = True
        Me.cd_contnoval.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cd_contnoval.Caption = "Contanti"
        Me.cd_contnoval.Enabled = True
        Me.cd_contnoval.FieldName = "cd_contnoval"
        Me.cd_contnoval.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_contnoval.Name = "cd_contnoval"
        Me.cd_contnoval.NTSRepositoryComboBox = Nothing
        Me.cd_contnoval.NTSRepositoryItemCheck = Nothing
        Me.cd_contnoval.NTSRepositoryItemMemo = Nothing
        Me.cd_contnoval.NTSRepositoryItemText = Nothing
        Me.cd_contnoval.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_contnoval.OptionsFilter.AllowFilter = False
        Me.cd_contnoval.Visible = True
        Me.cd_contnoval.VisibleIndex = 1
        '
        'cd_contval1
        '
        Me.cd_contval1.AppearanceCell.Options.UseBackColor = True
        Me.cd_contval1.AppearanceCell.Options.UseTextOptions = True
        Me.cd_contval1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cd_contval1.Caption = "Contanti Valuta 1"
        Me.cd_contval1.Enabled = True
        Me.cd_contval1.FieldName = "cd_contval1"
        Me.cd_contval1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_contval1.Name = "cd_contval1"
        Me.cd_contval1.NTSRepositoryComboBox = Nothing
        Me.cd_contval1.NTSRepositoryItemCheck = Nothing
        Me.cd_contval1.NTSRepositoryItemMemo = Nothing
        Me.cd_contval1.NTSRepositoryItemText = Nothing
        Me.cd_contval1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_contval1.OptionsFilter.AllowFilter = False
        '
        'cd_contval2
        '
        Me.cd_contval2.AppearanceCell.Options.UseBackColor = True
        Me.cd_contval2.AppearanceCell.Options.UseTextOptions = True
        Me.cd_contval2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cd_contval2.Caption = "Contanti Valuta 2"
        Me.cd_contval2.Enabled = True
        Me.cd_contval2.FieldName = "cd_contval2"
        Me.cd_contval2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_contval2.Name = "cd_contval2"
        Me.cd_contval2.NTSRepositoryComboBox = Nothing
        Me.cd_contval2.NTSRepositoryItemCheck = Nothing
        Me.cd_contval2.NTSRepositoryItemMemo = Nothing
        Me.cd_contval2.NTSRepositoryItemText = Nothing
        Me.cd_contval2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_contval2.OptionsFilter.AllowFilter = False
        '
        'cd_contval3
        '
        Me.cd_contval3.AppearanceCell.Options.UseBackColor = True
        Me.cd_contval3.AppearanceCell.Options.UseTextOptions = True
        Me.cd_contval3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cd_contval3.Caption = "Contanti Valuta 3"
        Me.cd_contval3.Enabled = True
        Me.cd_contval3.FieldName = "cd_contval3"
        Me.cd_contval3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_contval3.Name = "cd_contval3"
        Me.cd_contval3.NTSRepositoryComboBox = Nothing
        Me.cd_contval3.NTSRepositoryItemCheck = Nothing
        Me.cd_contval3.NTSRepositoryItemMemo = Nothing
        Me.cd_contval3.NTSRepositoryItemText = Nothing
        Me.cd_contval3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_contval3.OptionsFilter.AllowFilter = False
        '
        'cd_contval4
        '
        Me.cd_contval4.AppearanceCell.Options.UseBackColor = True
        Me.cd_contval4.AppearanceCell.Options.UseTextOptions = True
        Me.cd_contval4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cd_contval4.Caption = "Contanti Valuta 4"
        Me.cd_contval4.Enabled = True
        Me.cd_contval4.FieldName = "cd_contval4"
        Me.cd_contval4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_contval4.Name = "cd_contval4"
        Me.cd_contval4.NTSRepositoryComboBox = Nothing
        Me.cd_contval4.NTSRepositoryItemCheck = Nothing
        Me.cd_contval4.NTSRepositoryItemMemo = Nothing
        Me.cd_contval4.NTSRepositoryItemText = Nothing
        Me.cd_contval4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_contval4.OptionsFilter.AllowFilter = False
        '
        'cd_contval5
        '
        Me.cd_contval5.AppearanceCell.Options.UseBackColor = True
        Me.cd_contval5.AppearanceCell.Options.UseTextOptions = True
        Me.cd_contval5.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cd_contval5.Caption = "Contanti Valuta 5"
        Me.cd_contval5.Enabled = True
        Me.cd_contval5.FieldName = "cd_contval5"
        Me.cd_contval5.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_contval5.Name = "cd_contval5"
        Me.cd_contval5.NTSRepositoryComboBox = Nothing
        Me.cd_contval5.NTSRepositoryItemCheck = Nothing
        Me.cd_contval5.NTSRepositoryItemMemo = Nothing
        Me.cd_contval5.NTSRepositoryItemText = Nothing
        Me.cd_contval5.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_contval5.OptionsFilter.AllowFilter = False
        '
        'cd_contanti
        '
        Me.cd_contanti.AppearanceCell.Options.UseBackColor = True
        Me.cd_contanti.AppearanceCell.Options.UseTextOptions = True
        Me.cd_contanti.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cd_contanti.Caption = "Contanti TOTALE"
        Me.cd_contanti.Enabled = True
        Me.cd_contanti.FieldName = "cd_contanti"
        Me.cd_contanti.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_contanti.Name = "cd_contanti"
        Me.cd_contanti.NTSRepositoryComboBox = Nothing
        Me.cd_contanti.NTSRepositoryItemCheck = Nothing
        Me.cd_contanti.NTSRepositoryItemMemo = Nothing
        Me.cd_contanti.NTSRepositoryItemText = Nothing
        Me.cd_contanti.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_contanti.OptionsFilter.AllowFilter = False
        '
        'cd_assegni
        '
        Me.cd_assegni.AppearanceCell.Options.UseBackColor = True
        Me.cd_assegni.AppearanceCell.Options.UseTextOptions = True
        Me.cd_assegni.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cd_assegni.Caption = "Assegni"
        Me.cd_assegni.Enabled = True
        Me.cd_assegni.FieldName = "cd_assegni"
        Me.cd_assegni.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_assegni.Name = "cd_assegni"
        Me.cd_assegni.NTSRepositoryComboBox = Nothing
        Me.cd_assegni.NTSRepositoryItemCheck = Nothing
        Me.cd_assegni.NTSRepositoryItemMemo = Nothing
        Me.cd_assegni.NTSRepositoryItemText = Nothing
        Me.cd_assegni.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_assegni.OptionsFilter.AllowFilter = False
        Me.cd_assegni.Visible = True
        Me.cd_assegni.VisibleIndex = 2
        '
        'cd_buonipasto
        '
        Me.cd_buonipasto.AppearanceCell.Options.UseBackColor = True
        Me.cd_buonipasto.AppearanceCell.Options.UseTextOptions = True
        Me.cd_buonipasto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cd_buonipasto.Caption = "Buoni pasto"
        Me.cd_buonipasto.Enabled = True
        Me.cd_buonipasto.FieldName = "cd_buonipasto"
        Me.cd_buonipasto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_buonipasto.Name = "cd_buonipasto"
        Me.cd_buonipasto.NTSRepositoryComboBox = Nothing
        Me.cd_buonipasto.NTSRepositoryItemCheck = Nothing
        Me.cd_buonipasto.NTSRepositoryItemMemo = Nothing
        Me.cd_buonipasto.NTSRepositoryItemText = Nothing
        Me.cd_buonipasto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_buonipasto.OptionsFilter.AllowFilter = False
        Me.cd_buonipasto.Visible = True
        Me.cd_buonipasto.VisibleIndex = 3
        '
        'cd_bancomat
        '
        Me.cd_bancomat.AppearanceCell.Options.UseBackColor = True
        Me.cd_bancomat.AppearanceCell.Options.UseTextOptions = True
        Me.cd_bancomat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cd_bancomat.Caption = "Bancomat"
        Me.cd_bancomat.Enabled = True
        Me.cd_bancomat.FieldName = "cd_bancomat"
        Me.cd_bancomat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_bancomat.Name = "cd_bancomat"
        Me.cd_bancomat.NTSRepositoryComboBox = Nothing
        Me.cd_bancomat.NTSRepositoryItemCheck = Nothing
        Me.cd_bancomat.NTSRepositoryItemMemo = Nothing
        Me.cd_bancomat.NTSRepositoryItemText = Nothing
        Me.cd_bancomat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_bancomat.OptionsFilter.AllowFilter = False
        Me.cd_bancomat.Visible = True
        Me.cd_bancomat.VisibleIndex = 4
        '
        'cd_cartecredito
        '
        Me.cd_cartecredito.AppearanceCell.Options.UseBackColor = True
        Me.cd_cartecredito.AppearanceCell.Options.UseTextOptions = True
        Me.cd_cartecredito.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cd_cartecredito.Caption = "Carte di credito"
        Me.cd_cartecredito.Enabled = True
        Me.cd_cartecredito.FieldName = "cd_cartecredito"
        Me.cd_cartecredito.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_cartecredito.Name = "cd_cartecredito"
        Me.cd_cartecredito.NTSRepositoryComboBox = Nothing
        Me.cd_cartecredito.NTSRepositoryItemCheck = Nothing
        Me.cd_cartecredito.NTSRepositoryItemMemo = Nothing
        Me.cd_cartecredito.NTSRepositoryItemText = Nothing
        Me.cd_cartecredito.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_cartecredito.OptionsFilter.AllowFilter = False
        Me.cd_cartecredito.Visible = True
        Me.cd_cartecredito.VisibleIndex = 5
        '
        'cd_finanziamento
        '
        Me.cd_finanziamento.AppearanceCell.Options.UseBackColor = True
        Me.cd_finanziamento.AppearanceCell.Options.UseTextOptions = True
        Me.cd_finanziamento.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cd_finanziamento.Caption = "Finanziamento"
        Me.cd_finanziamento.Enabled = True
        Me.cd_finanziamento.FieldName = "cd_finanziamento"
        Me.cd_finanziamento.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_finanziamento.Name = "cd_finanziamento"
        Me.cd_finanziamento.NTSRepositoryComboBox = Nothing
        Me.cd_finanziamento.NTSRepositoryItemCheck = Nothing
        Me.cd_finanziamento.NTSRepositoryItemMemo = Nothing
        Me.cd_finanziamento.NTSRepositoryItemText = Nothing
        Me.cd_finanziamento.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_finanziamento.OptionsFilter.AllowFilter = False
        Me.cd_finanziamento.Visible = True
        Me.cd_finanziamento.VisibleIndex = 6
        '
        'cd_tessera
        '
        Me.cd_tessera.AppearanceCell.Options.UseBackColor = True
        Me.cd_tessera.AppearanceCell.Options.UseTextOptions = True
        Me.cd_tessera.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cd_tessera.Caption = "Tessere"
        Me.cd_tessera.Enabled = True
        Me.cd_tessera.FieldName = "cd_tessera"
        Me.cd_tessera.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_tessera.Name = "cd_tessera"
        Me.cd_tessera.NTSRepositoryComboBox = Nothing
        Me.cd_tessera.NTSRepositoryItemCheck = Nothing
        Me.cd_tessera.NTSRepositoryItemMemo = Nothing
        Me.cd_tessera.NTSRepositoryItemText = Nothing
        Me.cd_tessera.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_tessera.OptionsFilter.AllowFilter = False
        Me.cd_tessera.Visible = True
        Me.cd_tessera.VisibleIndex = 7
        '
        'cd_altro
        '
        Me.cd_altro.AppearanceCell.Options.UseBackColor = True
        Me.cd_altro.AppearanceCell.Options.UseTextOptions = True
        Me.cd_altro.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cd_altro.Caption = "Altro"
        Me.cd_altro.Enabled = True
        Me.cd_altro.FieldName = "cd_altro"
        Me.cd_altro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_altro.Name = "cd_altro"
        Me.cd_altro.NTSRepositoryComboBox = Nothing
        Me.cd_altro.NTSRepositoryItemCheck = Nothing
        Me.cd_altro.NTSRepositoryItemMemo = Nothing
        Me.cd_altro.NTSRepositoryItemText = Nothing
        Me.cd_altro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_altro.OptionsFilter.AllowFilter = False
        Me.cd_altro.Visible = True
        Me.cd_altro.VisibleIndex = 8
        '
        'cd_totale
        '
        Me.cd_totale.AppearanceCell.Options.UseBackColor = True
        Me.cd_totale.AppearanceCell.Options.UseTextOptions = True
        Me.cd_totale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cd_totale.Caption = "Totale"
        Me.cd_totale.Enabled = True
        Me.cd_totale.FieldName = "cd_totale"
        Me.cd_totale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cd_totale.Name = "cd_totale"
        Me.cd_totale.NTSRepositoryComboBox = Nothing
        Me.cd_totale.NTSRepositoryItemCheck = Nothing
        Me.cd_totale.NTSRepositoryItemMemo = Nothing
        Me.cd_totale.NTSRepositoryItemText = Nothing
        Me.cd_totale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.cd_totale.OptionsFilter.AllowFilter = False
        Me.cd_totale.Visible = True
        Me.cd_totale.VisibleIndex = 9
        '
        'tm1_anno
        '
        Me.tm1_anno.AppearanceCell.Options.UseBackColor = True
        Me.tm1_anno.AppearanceCell.Options.UseTextOptions = True
        Me.tm1_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm1_anno.Caption = "Anno"
        Me.tm1_anno.Enabled = True
        Me.tm1_anno.FieldName = "tm1_anno"
        Me.tm1_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm1_anno.Name = "tm1_anno"
        Me.tm1_anno.NTSRepositoryComboBox = Nothing
        Me.tm1_anno.NTSRepositoryItemCheck = Nothing
        Me.tm1_anno.NTSRepositoryItemMemo = Nothing
        Me.tm1_anno.NTSRepositoryItemText = Nothing
        Me.tm1_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm1_anno.OptionsFilter.AllowFilter = False
        Me.tm1_anno.Visible = True
        Me.tm1_anno.VisibleIndex = 0
        '
        'tm1_serie
        '
        Me.tm1_serie.AppearanceCell.Options.UseBackColor = True
        Me.tm1_serie.AppearanceCell.Options.UseTextOptions = True
        Me.tm1_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm1_serie.Caption = "Serie"
        Me.tm1_serie.Enabled = True
        Me.tm1_serie.FieldName = "tm1_serie"
        Me.tm1_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm1_serie.Name = "tm1_serie"
        Me.tm1_serie.NTSRepositoryComboBox = Nothing
        Me.tm1_serie.NTSRepositoryItemCheck = Nothing
        Me.tm1_serie.NTSRepositoryItemMemo = Nothing
        Me.tm1_serie.NTSRepositoryItemText = Nothing
        Me.tm1_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm1_serie.OptionsFilter.AllowFilter = False
        Me.tm1_serie.Visible = True
        Me.tm1_serie.VisibleIndex = 1
        '
        'tm1_numdoc
        '
        Me.tm1_numdoc.AppearanceCell.Options.UseBackColor = True
        Me.tm1_numdoc.AppearanceCell.Options.UseTextOptions = True
        Me.tm1_numdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm1_numdoc.Caption = "Num."
        Me.tm1_numdoc.Enabled = True
        Me.tm1_numdoc.FieldName = "tm1_numdoc"
        Me.tm1_numdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm1_numdoc.Name = "tm1_numdoc"
        Me.tm1_numdoc.NTSRepositoryComboBox = Nothing
        Me.tm1_numdoc.NTSRepositoryItemCheck = Nothing
        Me.tm1_numdoc.NTSRepositoryItemMemo = Nothing
        Me.tm1_numdoc.NTSRepositoryItemText = Nothing
        Me.tm1_numdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm1_numdoc.OptionsFilter.AllowFilter = False
        Me.tm1_numdoc.Visible = True
        Me.tm1_numdoc.VisibleIndex = 2
        '
        'tm1_tipork
        '
        Me.tm1_tipork.AppearanceCell.Options.UseBackColor = True
        Me.tm1_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.tm1_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm1_tipork.Caption = "Tipo"
        Me.tm1_tipork.Enabled = True
        Me.tm1_tipork.FieldName = "tm1_tipork"
        Me.tm1_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm1_tipork.Name = "tm1_tipork"
        Me.tm1_tipork.NTSRepositoryComboBox = Nothing
        Me.tm1_tipork.NTSRepositoryItemCheck = Nothing
        Me.tm1_tipork.NTSRepositoryItemMemo = Nothing
        Me.tm1_tipork.NTSRepositoryItemText = Nothing
        Me.tm1_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm1_tipork.OptionsFilter.AllowFilter = False
        Me.tm1_tipork.Visible = True
        Me.tm1_tipork.VisibleIndex = 3
        '
        'xx1_totdoc
        '
        Me.xx1_totdoc.AppearanceCell.Options.UseBackColor = True
        Me.xx1_totdoc.AppearanceCell.Options.UseTextOptions = True
        Me.xx1_totdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx1_totdoc.Caption = "Importo"
        Me.xx1_totdoc.Enabled = True
        Me.xx1_totdoc.FieldName = "xx1_totdoc"
        Me.xx1_totdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx1_totdoc.Name = "xx1_totdoc"
        Me.xx1_totdoc.NTSRepositoryComboBox = Nothing
        Me.xx1_totdoc.NTSRepositoryItemCheck = Nothing
        Me.xx1_totdoc.NTSRepositoryItemMemo = Nothing
        Me.xx1_totdoc.NTSRepositoryItemText = Nothing
        Me.xx1_totdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx1_totdoc.OptionsFilter.AllowFilter = False
        Me.xx1_totdoc.Visible = True
        Me.xx1_totdoc.VisibleIndex = 4
        '
        'xx1_incassato
        '
        Me.xx1_incassato.AppearanceCell.Options.UseBackColor = True
        Me.xx1_incassato.AppearanceCell.Options.UseTextOptions = True
        Me.xx1_incassato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx1_incassato.Caption = "Incassato"
        Me.xx1_incassato.Enabled = True
        Me.xx1_incassato.FieldName = "xx1_incassato"
        Me.xx1_incassato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx1_incassato.Name = "xx1_incassato"
        Me.xx1_incassato.NTSRepositoryComboBox = Nothing
        Me.xx1_incassato.NTSRepositoryItemCheck = Nothing
        Me.xx1_incassato.NTSRepositoryItemMemo = Nothing
        Me.xx1_incassato.NTSRepositoryItemText = Nothing
        Me.xx1_incassato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx1_incassato.OptionsFilter.AllowFilter = False
        Me.xx1_incassato.Visible = True
        Me.xx1_incassato.VisibleIndex = 5
        '
        'tm1_codpaga2
        '
        Me.tm1_codpaga2.AppearanceCell.Options.UseBackColor = True
        Me.tm1_codpaga2.AppearanceCell.Options.UseTextOptions = True
        Me.tm1_codpaga2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm1_codpaga2.Caption = "Cod. pagamento"
        Me.tm1_codpaga2.Enabled = True
        Me.tm1_codpaga2.FieldName = "tm1_codpaga2"
        Me.tm1_codpaga2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm1_codpaga2.Name = "tm1_codpaga2"
        Me.tm1_codpaga2.NTSRepositoryComboBox = Nothing
        Me.tm1_codpaga2.NTSRepositoryItemCheck = Nothing
        Me.tm1_codpaga2.NTSRepositoryItemMemo = Nothing
        Me.tm1_codpaga2.NTSRepositoryItemText = Nothing
        Me.tm1_codpaga2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm1_codpaga2.OptionsFilter.AllowFilter = False
        Me.tm1_codpaga2.Visible = True
        Me.tm1_codpaga2.VisibleIndex = 6
        '
        'xx1_codpaga2
        '
        Me.xx1_codpaga2.AppearanceCell.Options.UseBackColor = True
        Me.xx1_codpaga2.AppearanceCell.Options.UseTextOptions = True
        Me.xx1_codpaga2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx1_codpaga2.Caption = "Descr. pagamento"
        Me.xx1_codpaga2.Enabled = True
        Me.xx1_codpaga2.FieldName = "xx1_codpaga2"
        Me.xx1_codpaga2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx1_codpaga2.Name = "xx1_codpaga2"
        Me.xx1_codpaga2.NTSRepositoryComboBox = Nothing
        Me.xx1_codpaga2.NTSRepositoryItemCheck = Nothing
        Me.xx1_codpaga2.NTSRepositoryItemMemo = Nothing
        Me.xx1_codpaga2.NTSRepositoryItemText = Nothing
        Me.xx1_codpaga2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx1_codpaga2.OptionsFilter.AllowFilter = False
        Me.xx1_codpaga2.Visible = True
        Me.xx1_codpaga2.VisibleIndex = 7
        '
        'tm1_pagato2valu
        '
        Me.tm1_pagato2valu.AppearanceCell.Options.UseBackColor = True
        Me.tm1_pagato2valu.AppearanceCell.Options.UseTextOptions = True
        Me.tm1_pagato2valu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm1_pagato2valu.Caption = "Valuta"
        Me.tm1_pagato2valu.Enabled = True
        Me.tm1_pagato2valu.FieldName = "tm1_pagato2valu"
        Me.tm1_pagato2valu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm1_pagato2valu.Name = "tm1_pagato2valu"
        Me.tm1_pagato2valu.NTSRepositoryComboBox = Nothing
        Me.tm1_pagato2valu.NTSRepositoryItemCheck = Nothing
        Me.tm1_pagato2valu.NTSRepositoryItemMemo = Nothing
        Me.tm1_pagato2valu.NTSRepositoryItemText = Nothing
        Me.tm1_pagato2valu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm1_pagato2valu.OptionsFilter.AllowFilter = False
        Me.tm1_pagato2valu.Visible = True
        Me.tm1_pagato2valu.VisibleIndex = 8
        '
        'xx1_desvalu
        '
        Me.xx1_desvalu.AppearanceCell.Options.UseBackColor = True
        Me.xx1_desvalu.AppearanceCell.Options.UseTextOptions = True
        Me.xx1_desvalu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx1_desvalu.Caption = "Descr. Valuta"
        Me.xx1_desvalu.Enabled = True
        Me.xx1_desvalu.FieldName = "xx1_desvalu"
        Me.xx1_desvalu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx1_desvalu.Name = "xx1_desvalu"
        Me.xx1_desvalu.NTSRepositoryComboBox = Nothing
        Me.xx1_desvalu.NTSRepositoryItemCheck = Nothing
        Me.xx1_desvalu.NTSRepositoryItemMemo = Nothing
        Me.xx1_desvalu.NTSRepositoryItemText = Nothing
        Me.xx1_desvalu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx1_desvalu.OptionsFilter.AllowFilter = False
        Me.xx1_desvalu.Visible = True
        Me.xx1_desvalu.VisibleIndex = 9
        '
        'tm1_pagato2v
        '
        Me.tm1_pagato2v.AppearanceCell.Options.UseBackColor = True
        Me.tm1_pagato2v.AppearanceCell.Options.UseTextOptions = True
        Me.tm1_pagato2v.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm1_pagato2v.Caption = "Pagato in valuta"
        Me.tm1_pagato2v.Enabled = True
        Me.tm1_pagato2v.FieldName = "tm1_pagato2v"
        Me.tm1_pagato2v.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm1_pagato2v.Name = "tm1_pagato2v"
        Me.tm1_pagato2v.NTSRepositoryComboBox = Nothing
        Me.tm1_pagato2v.NTSRepositoryItemCheck = Nothing
        Me.tm1_pagato2v.NTSRepositoryItemMemo = Nothing
        Me.tm1_pagato2v.NTSRepositoryItemText = Nothing
        Me.tm1_pagato2v.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm1_pagato2v.OptionsFilter.AllowFilter = False
        Me.tm1_pagato2v.Visible = True
        Me.tm1_pagato2v.VisibleIndex = 10
        '
        'tm1_pagato2
        '
        Me.tm1_pagato2.AppearanceCell.Options.UseBackColor = True
        Me.tm1_pagato2.AppearanceCell.Options.UseTextOptions = True
        Me.tm1_pagato2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm1_pagato2.Caption = "Pagato"
        Me.tm1_pagato2.Enabled = True
        Me.tm1_pagato2.FieldName = "tm1_pagato2"
        Me.tm1_pagato2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm1_pagato2.Name = "tm1_pagato2"
        Me.tm1_pagato2.NTSRepositoryComboBox = Nothing
        Me.tm1_pagato2.NTSRepositoryItemCheck = Nothing
        Me.tm1_pagato2.NTSRepositoryItemMemo = Nothing
        Me.tm1_pagato2.NTSRepositoryItemText = Nothing
        Me.tm1_pagato2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm1_pagato2.OptionsFilter.AllowFilter = False
        Me.tm1_pagato2.Visible = True
        Me.tm1_pagato2.VisibleIndex = 11
        '
        'tm1_codpaga
        '
        Me.tm1_codpaga.AppearanceCell.Options.UseBackColor = True
        Me.tm1_codpaga.AppearanceCell.Options.UseTextOptions = True
        Me.tm1_codpaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm1_codpaga.Caption = "Cod. pagamento 2"
        Me.tm1_codpaga.Enabled = True
        Me.tm1_codpaga.FieldName = "tm1_codpaga"
        Me.tm1_codpaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm1_codpaga.Name = "tm1_codpaga"
        Me.tm1_codpaga.NTSRepositoryComboBox = Nothing
        Me.tm1_codpaga.NTSRepositoryItemCheck = Nothing
        Me.tm1_codpaga.NTSRepositoryItemMemo = Nothing
        Me.tm1_codpaga.NTSRepositoryItemText = Nothing
        Me.tm1_codpaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm1_codpaga.OptionsFilter.AllowFilter = False
        Me.tm1_codpaga.Visible = True
        Me.tm1_codpaga.VisibleIndex = 12
        '
        'xx1_codpaga
        '
        Me.xx1_codpaga.AppearanceCell.Options.UseBackColor = True
        Me.xx1_codpaga.AppearanceCell.Options.UseTextOptions = True
        Me.xx1_codpaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx1_codpaga.Caption = "Descr. pagamento 2"
        Me.xx1_codpaga.Enabled = True
        Me.xx1_codpaga.FieldName = "xx1_codpaga"
        Me.xx1_codpaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx1_codpaga.Name = "xx1_codpaga"
        Me.xx1_codpaga.NTSRepositoryComboBox = Nothing
        Me.xx1_codpaga.NTSRepositoryItemCheck = Nothing
        Me.xx1_codpaga.NTSRepositoryItemMemo = Nothing
        Me.xx1_codpaga.NTSRepositoryItemText = Nothing
        Me.xx1_codpaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx1_codpaga.OptionsFilter.AllowFilter = False
        Me.xx1_codpaga.Visible = True
        Me.xx1_codpaga.VisibleIndex = 13
        '
        'tm1_pagato
        '
        Me.tm1_pagato.AppearanceCell.Options.UseBackColor = True
        Me.tm1_pagato.AppearanceCell.Options.UseTextOptions = True
        Me.tm1_pagato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm1_pagato.Caption = "Pagato 2"
        Me.tm1_pagato.Enabled = True
        Me.tm1_pagato.FieldName = "tm1_pagato"
        Me.tm1_pagato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm1_pagato.Name = "tm1_pagato"
        Me.tm1_pagato.NTSRepositoryComboBox = Nothing
        Me.tm1_pagato.NTSRepositoryItemCheck = Nothing
        Me.tm1_pagato.NTSRepositoryItemMemo = Nothing
        Me.tm1_pagato.NTSRepositoryItemText = Nothing
        Me.tm1_pagato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm1_pagato.OptionsFilter.AllowFilter = False
        Me.tm1_pagato.Visible = True
        Me.tm1_pagato.VisibleIndex = 14
        '
        'tm1_resto
        '
        Me.tm1_resto.AppearanceCell.Options.UseBackColor = True
        Me.tm1_resto.AppearanceCell.Options.UseTextOptions = True
        Me.tm1_resto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm1_resto.Caption = "Resto"
        Me.tm1_resto.Enabled = True
        Me.tm1_resto.FieldName = "tm1_resto"
        Me.tm1_resto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm1_resto.Name = "tm1_resto"
        Me.tm1_resto.NTSRepositoryComboBox = Nothing
        Me.tm1_resto.NTSRepositoryItemCheck = Nothing
        Me.tm1_resto.NTSRepositoryItemMemo = Nothing
        Me.tm1_resto.NTSRepositoryItemText = Nothing
        Me.tm1_resto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm1_resto.OptionsFilter.AllowFilter = False
        Me.tm1_resto.Visible = True
        Me.tm1_resto.VisibleIndex = 15
        '
        'tm1_totdoc
        '
        Me.tm1_totdoc.AppearanceCell.Options.UseBackColor = True
        Me.tm1_totdoc.AppearanceCell.Options.UseTextOptions = True
        Me.tm1_totdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm1_totdoc.Caption = "Totale Documento"
        Me.tm1_totdoc.Enabled = True
        Me.tm1_totdoc.FieldName = "tm1_totdoc"
        Me.tm1_totdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm1_totdoc.Name = "tm1_totdoc"
        Me.tm1_totdoc.NTSRepositoryComboBox = Nothing
        Me.tm1_totdoc.NTSRepositoryItemCheck = Nothing
        Me.tm1_totdoc.NTSRepositoryItemMemo = Nothing
        Me.tm1_totdoc.NTSRepositoryItemText = Nothing
        Me.tm1_totdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm1_totdoc.OptionsFilter.AllowFilter = False
        Me.tm1_totdoc.Visible = True
        Me.tm1_totdoc.VisibleIndex = 16
        '
        'tcCassa
        '
        Me.tcCassa.AppearancePage.Header.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcCassa.AppearancePage.Header.Options.UseFont = True
        Me.tcCassa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcCassa.Location = New System.Drawing.Point(0, 67)
        Me.tcCassa.Name = "tcCassa"
        Me.tcCassa.SelectedTabPage = Me.tpCassa
        Me.tcCassa.Size = New System.Drawing.Size(792, 499)
        Me.tcCassa.TabIndex = 3
        Me.tcCassa.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpCassa, Me.tpDocumenti})
        Me.tcCassa.Text = "tcPagine"
        '
        'tpCassa
        '
        Me.tpCassa.AllowDrop = True
        Me.tpCassa.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.tpCassa.Appearance.Header.Options.UseFont = True
        Me.tpCassa.Appearance.HeaderActive.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpCassa.Appearance.HeaderActive.Options.UseFont = True
        Me.tpCassa.Appearance.HeaderDisabled.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpCassa.Appearance.HeaderDisabled.Options.UseFont = True
        Me.tpCassa.Appearance.PageClient.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpCassa.Appearance.PageClient.Options.UseFont = True
        Me.tpCassa.Controls.Add(Me.pnDettaglioCassa)
        Me.tpCassa.Enable = True
        Me.tpCassa.Name = "tpCassa"
        Me.tpCassa.Size = New System.Drawing.Size(783, 464)
        Me.tpCassa.Text = "Dettaglio Cassa"
        '
        'pnDettaglioCassa
        '
        Me.pnDettaglioCassa.AllowDrop = True
        Me.pnDettaglioCassa.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDettaglioCassa.Appearance.Options.UseBackColor = True
        Me.pnDettaglioCassa.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDettaglioCassa.Controls.Add(Me.pnFill)
        Me.pnDettaglioCassa.Controls.Add(Me.pnBottom)
        Me.pnDettaglioCassa.Controls.Add(Me.pnRight)
        Me.pnDettaglioCassa.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDettaglioCassa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnDettaglioCassa.Location = New System.Drawing.Point(0, 0)
        Me.pnDettaglioCassa.Name = "pnDettaglioCassa"
        Me.pnDettaglioCassa.NTSActiveTrasparency = True
        Me.pnDettaglioCassa.Size = New System.Drawing.Size(783, 464)
        Me.pnDettaglioCassa.TabIndex = 0
        '
        'tpDocumenti
        '
        Me.tpDocumenti.AllowDrop = True
        Me.tpDocumenti.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.tpDocumenti.Appearance.Header.Options.UseFont = True
    End Sub

#End Region

End Class
