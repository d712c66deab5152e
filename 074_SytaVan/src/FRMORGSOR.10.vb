Imports BEORGSOR
Imports BEVECOPA.CLVECOPA
Imports BEORGNNO

Partial Public Class FRMORGSOR
    Inherits FRM__CHIL
    Private Sub InitializeComponentPart6()

        grvRighe.OptionsNavigation.UseTabKey = False
        grvRighe.OptionsSelection.EnableAppearanceFocusedRow = False

        grvRighe.OptionsView.ColumnAutoWidth = False 'ALLARGHEZZA COLONNE IN VIEW AUTOMATICA
        grvRighe.OptionsView.EnableAppearanceEvenRow = True 'DA ATTIVARE PER COLORARE RIGHE ALTERNATE
        grvRighe.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        CType(grvRighe.OptionsView, DevExpress.XtraGrid.Views.Base.ColumnViewOptionsView).ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        grvRighe.OptionsView.ShowGroupPanel = False
        grvRighe.RowHeight = 16

        'colonna XX_SEL : QUESTA COLONNA VA SEMPRE TENUTA COME PRIMA COLONNA 
        xx_sel.AppearanceCell.Options.UseBackColor = True
        xx_sel.AppearanceCell.Options.UseTextOptions = True
        xx_sel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        xx_sel.Caption = "Sel."
        xx_sel.Enabled = True
        xx_sel.FieldName = "xx_sel"
        xx_sel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        xx_sel.Name = "xx_sel"
        xx_sel.NTSRepositoryComboBox = Nothing
        xx_sel.NTSRepositoryItemCheck = Nothing
        xx_sel.NTSRepositoryItemMemo = Nothing
        xx_sel.NTSRepositoryItemText = Nothing
        xx_sel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        xx_sel.OptionsFilter.AllowFilter = False
        xx_sel.Width = 32
        'FINE XX_SEL

        'colonna EC_RIGA : QUESTA COLONNA VA SEMPRE TENUTA COME SECONDA COLONNA 
        ec_riga.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ec_riga.AppearanceCell.Options.UseBackColor = True
        ec_riga.AppearanceCell.Options.UseTextOptions = True
        ec_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_riga.Caption = "Riga"
        ec_riga.Enabled = False
        ec_riga.FieldName = "ec_riga"
        ec_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_riga.Name = "ec_riga"
        ec_riga.NTSRepositoryComboBox = Nothing
        ec_riga.NTSRepositoryItemCheck = Nothing
        ec_riga.NTSRepositoryItemMemo = Nothing
        ec_riga.NTSRepositoryItemText = Nothing
        ec_riga.OptionsColumn.AllowEdit = False
        ec_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_riga.OptionsColumn.ReadOnly = True
        ec_riga.OptionsFilter.AllowFilter = False
        ec_riga.Visible = True
        ec_riga.VisibleIndex = 0
        ec_riga.Width = 32
        'FINE EC_RIGA


        'colonna ec_MATRIC
        ec_matric.AppearanceCell.Options.UseBackColor = True
        ec_matric.AppearanceCell.Options.UseTextOptions = True
        ec_matric.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_matric.Caption = "Barcode"
        ec_matric.Enabled = True
        ec_matric.FieldName = "ec_matric"
        ec_matric.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_matric.Name = "ec_matric"
        ec_matric.NTSRepositoryComboBox = Nothing
        ec_matric.NTSRepositoryItemCheck = Nothing
        ec_matric.NTSRepositoryItemMemo = Nothing
        ec_matric.NTSRepositoryItemText = Nothing
        ec_matric.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_matric.OptionsFilter.AllowFilter = False
        ec_matric.Width = 73
        'FINE ec_MATRIC

        'colonna ec_CODART
        ec_codart.AppearanceCell.Options.UseBackColor = True
        ec_codart.AppearanceCell.Options.UseTextOptions = True
        ec_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_codart.Caption = "Cod. Art."
        ec_codart.Enabled = True
        ec_codart.FieldName = "ec_codart"
        ec_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_codart.Name = "ec_codart"
        ec_codart.NTSRepositoryComboBox = Nothing
        ec_codart.NTSRepositoryItemCheck = Nothing
        ec_codart.NTSRepositoryItemMemo = Nothing
        ec_codart.NTSRepositoryItemText = Nothing
        ec_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_codart.OptionsFilter.AllowFilter = False
        ec_codart.Visible = True
        ec_codart.VisibleIndex = 1
        ec_codart.Width = 64
        'FINE ec_CODART

        'colonna ec_DESCR
        ec_descr.AppearanceCell.Options.UseBackColor = True
        ec_descr.AppearanceCell.Options.UseTextOptions = True
        ec_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_descr.Caption = "Descrizione"
        ec_descr.Enabled = True
        ec_descr.FieldName = "ec_descr"
        ec_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_descr.Name = "ec_descr"
        ec_descr.NTSRepositoryComboBox = Nothing
        ec_descr.NTSRepositoryItemCheck = Nothing
        ec_descr.NTSRepositoryItemMemo = Nothing
        ec_descr.NTSRepositoryItemText = Nothing
        ec_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_descr.OptionsFilter.AllowFilter = False
        ec_descr.Visible = True
        ec_descr.VisibleIndex = 2
        ec_descr.Width = 139
        'FINE ec_DESCR


        'colonna ec_DESINT
        ec_desint.AppearanceCell.Options.UseBackColor = True
        ec_desint.AppearanceCell.Options.UseTextOptions = True
        ec_desint.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_desint.Caption = "Descr.interna"
        ec_desint.Enabled = True
        ec_desint.FieldName = "ec_desint"
        ec_desint.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_desint.Name = "ec_desint"
        ec_desint.NTSRepositoryComboBox = Nothing
        ec_desint.NTSRepositoryItemCheck = Nothing
        ec_desint.NTSRepositoryItemMemo = Nothing
        ec_desint.NTSRepositoryItemText = Nothing
        ec_desint.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_desint.OptionsFilter.AllowFilter = False
        ec_desint.Width = 126
        'FINE ec_DESINT


        'colonna ec_UNMIS
        ec_unmis.AppearanceCell.Options.UseBackColor = True
        ec_unmis.AppearanceCell.Options.UseTextOptions = True
        ec_unmis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_unmis.Caption = "U.M."
        ec_unmis.Enabled = True
        ec_unmis.FieldName = "ec_unmis"
        ec_unmis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_unmis.Name = "ec_unmis"
        ec_unmis.NTSRepositoryComboBox = Nothing
        ec_unmis.NTSRepositoryItemCheck = Nothing
        ec_unmis.NTSRepositoryItemMemo = Nothing
        ec_unmis.NTSRepositoryItemText = Nothing
        ec_unmis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_unmis.OptionsFilter.AllowFilter = False
        ec_unmis.Visible = True
        ec_unmis.VisibleIndex = 3
        ec_unmis.Width = 39
        'FINE ec_UNMIS

        'colonna ec_COLLI
        ec_colli.AppearanceCell.Options.UseBackColor = True
        ec_colli.AppearanceCell.Options.UseTextOptions = True
        ec_colli.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_colli.Caption = "Colli ord."
        ec_colli.Enabled = True
        ec_colli.FieldName = "ec_colli"
        ec_colli.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_colli.Name = "ec_colli"
        ec_colli.NTSRepositoryComboBox = Nothing
        ec_colli.NTSRepositoryItemCheck = Nothing
        ec_colli.NTSRepositoryItemMemo = Nothing
        ec_colli.NTSRepositoryItemText = Nothing
        ec_colli.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_colli.OptionsFilter.AllowFilter = False
        ec_colli.Visible = True
        ec_colli.VisibleIndex = 4
        ec_colli.Width = 54
        'FINE ec_COLLI

        'colonna ec_COLPRE
        ec_colpre.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ec_colpre.AppearanceCell.Options.UseBackColor = True
        ec_colpre.AppearanceCell.Options.UseTextOptions = True
        ec_colpre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_colpre.Caption = "Colli pren."
        ec_colpre.Enabled = False
        ec_colpre.FieldName = "ec_colpre"
        ec_colpre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_colpre.Name = "ec_colpre"
        ec_colpre.NTSRepositoryComboBox = Nothing
        ec_colpre.NTSRepositoryItemCheck = Nothing
        ec_colpre.NTSRepositoryItemMemo = Nothing
        ec_colpre.NTSRepositoryItemText = Nothing
        ec_colpre.OptionsColumn.AllowEdit = False
        ec_colpre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_colpre.OptionsColumn.ReadOnly = True
        ec_colpre.OptionsFilter.AllowFilter = False
        ec_colpre.Visible = True
        ec_colpre.VisibleIndex = 5
        ec_colpre.Width = 54
        'FINE ec_COLPRE


        'colonna ec_COLEVA
        ec_coleva.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ec_coleva.AppearanceCell.Options.UseBackColor = True
        ec_coleva.AppearanceCell.Options.UseTextOptions = True
        ec_coleva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_coleva.Caption = "Colli evasi"
        ec_coleva.Enabled = False
        ec_coleva.FieldName = "ec_coleva"
        ec_coleva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_coleva.Name = "ec_coleva"
        ec_coleva.NTSRepositoryComboBox = Nothing
        ec_coleva.NTSRepositoryItemCheck = Nothing
        ec_coleva.NTSRepositoryItemMemo = Nothing
        ec_coleva.NTSRepositoryItemText = Nothing
        ec_coleva.OptionsColumn.AllowEdit = False
        ec_coleva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_coleva.OptionsColumn.ReadOnly = True
        ec_coleva.OptionsFilter.AllowFilter = False
        ec_coleva.Visible = True
        ec_coleva.VisibleIndex = 6
        ec_coleva.Width = 51
        'FINE ec_COLEVA

        'colonna ec_UMP
        ec_ump.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ec_ump.AppearanceCell.Options.UseBackColor = True
        ec_ump.AppearanceCell.Options.UseTextOptions = True
        ec_ump.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_ump.Caption = "UMP"
        ec_ump.Enabled = False
        ec_ump.FieldName = "ec_ump"
        ec_ump.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_ump.Name = "ec_ump"
        ec_ump.NTSRepositoryComboBox = Nothing
        ec_ump.NTSRepositoryItemCheck = Nothing
        ec_ump.NTSRepositoryItemMemo = Nothing
        ec_ump.NTSRepositoryItemText = Nothing
        ec_ump.OptionsColumn.AllowEdit = False
        ec_ump.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_ump.OptionsColumn.ReadOnly = True
        ec_ump.OptionsFilter.AllowFilter = False
        ec_ump.Visible = True
        ec_ump.VisibleIndex = 7
        'FINE ec_UMP

        'colonna ec_QUANT
        ec_quant.AppearanceCell.Options.UseBackColor = True
        ec_quant.AppearanceCell.Options.UseTextOptions = True
        ec_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant.Caption = "Q.tà ordin."
        ec_quant.Enabled = True
        ec_quant.FieldName = "ec_quant"
        ec_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant.Name = "ec_quant"
        ec_quant.NTSRepositoryComboBox = Nothing
        ec_quant.NTSRepositoryItemCheck = Nothing
        ec_quant.NTSRepositoryItemMemo = Nothing
        ec_quant.NTSRepositoryItemText = Nothing
        ec_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant.OptionsFilter.AllowFilter = False
        ec_quant.Visible = True
        ec_quant.VisibleIndex = 8
        'FINE ec_QUANT

        'colonna xxo_qtadaass
        xxo_qtadaass.AppearanceCell.Options.UseBackColor = True
        xxo_qtadaass.AppearanceCell.Options.UseTextOptions = True
        xxo_qtadaass.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        xxo_qtadaass.Caption = "Q.tà da assegnare"
        xxo_qtadaass.Enabled = True
        xxo_qtadaass.FieldName = "xxo_qtadaass"
        xxo_qtadaass.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        xxo_qtadaass.Name = "xxo_qtadaass"
        xxo_qtadaass.NTSRepositoryComboBox = Nothing
        xxo_qtadaass.NTSRepositoryItemCheck = Nothing
        xxo_qtadaass.NTSRepositoryItemMemo = Nothing
        xxo_qtadaass.NTSRepositoryItemText = Nothing
        xxo_qtadaass.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        xxo_qtadaass.OptionsFilter.AllowFilter = False
        'FINE xxo_qtadaass


        'colonna xxo_FLEVASASS
        xxo_flevasass.AppearanceCell.Options.UseBackColor = True
        xxo_flevasass.AppearanceCell.Options.UseTextOptions = True
        xxo_flevasass.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        xxo_flevasass.Caption = "Ass. totale"
        xxo_flevasass.Enabled = True
        xxo_flevasass.FieldName = "xxo_flevasass"
        xxo_flevasass.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        xxo_flevasass.Name = "xxo_flevasass"
        xxo_flevasass.NTSRepositoryComboBox = Nothing
        xxo_flevasass.NTSRepositoryItemCheck = Nothing
        xxo_flevasass.NTSRepositoryItemMemo = Nothing
        xxo_flevasass.NTSRepositoryItemText = Nothing
        xxo_flevasass.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        xxo_flevasass.OptionsFilter.AllowFilter = False
        'FINE xxo_FLEVASASS

        'colonna ec_QUAPRE
        ec_quapre.AppearanceCell.Options.UseBackColor = True
        ec_quapre.AppearanceCell.Options.UseTextOptions = True
        ec_quapre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quapre.Caption = "Q.tà pren."
        ec_quapre.Enabled = False
        ec_quapre.FieldName = "ec_quapre"
        ec_quapre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quapre.Name = "ec_quapre"
        ec_quapre.NTSRepositoryComboBox = Nothing
        ec_quapre.NTSRepositoryItemCheck = Nothing
        ec_quapre.NTSRepositoryItemMemo = Nothing
        ec_quapre.NTSRepositoryItemText = Nothing
        ec_quapre.OptionsColumn.AllowEdit = False
        ec_quapre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quapre.OptionsColumn.ReadOnly = True
        ec_quapre.OptionsFilter.AllowFilter = False
        ec_quapre.Visible = True
        ec_quapre.VisibleIndex = 9
        'FINE ec_QUAPRE


        'colonna ec_QUAEVA
        ec_quaeva.AppearanceCell.Options.UseBackColor = True
        ec_quaeva.AppearanceCell.Options.UseTextOptions = True
        ec_quaeva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quaeva.Caption = "Q.tà evasa"
        ec_quaeva.Enabled = False
        ec_quaeva.FieldName = "ec_quaeva"
        ec_quaeva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quaeva.Name = "ec_quaeva"
        ec_quaeva.NTSRepositoryComboBox = Nothing
        ec_quaeva.NTSRepositoryItemCheck = Nothing
        ec_quaeva.NTSRepositoryItemMemo = Nothing
        ec_quaeva.NTSRepositoryItemText = Nothing
        ec_quaeva.OptionsColumn.AllowEdit = False
        ec_quaeva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quaeva.OptionsColumn.ReadOnly = True
        ec_quaeva.OptionsFilter.AllowFilter = False
        ec_quaeva.Visible = True
        ec_quaeva.VisibleIndex = 10
        'FINE ec_QUAEVA

        'colonna ec_FLEVAPRE
        ec_flevapre.AppearanceCell.Options.UseBackColor = True
        ec_flevapre.AppearanceCell.Options.UseTextOptions = True
        ec_flevapre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_flevapre.Caption = "Pr. totale"
        ec_flevapre.Enabled = True
        ec_flevapre.FieldName = "ec_flevapre"
        ec_flevapre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_flevapre.Name = "ec_flevapre"
        ec_flevapre.NTSRepositoryComboBox = Nothing
        ec_flevapre.NTSRepositoryItemCheck = Nothing
        ec_flevapre.NTSRepositoryItemMemo = Nothing
        ec_flevapre.NTSRepositoryItemText = Nothing
        ec_flevapre.OptionsColumn.AllowEdit = False
        ec_flevapre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_flevapre.OptionsFilter.AllowFilter = False
        ec_flevapre.Visible = True
        ec_flevapre.VisibleIndex = 11
        'FINE ec_FLEVAPRE

        'colonna ec_FLEVAS
        ec_flevas.AppearanceCell.Options.UseBackColor = True
        ec_flevas.AppearanceCell.Options.UseTextOptions = True
        ec_flevas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_flevas.Caption = "Evas. totale"
        ec_flevas.Enabled = True
        ec_flevas.FieldName = "ec_flevas"
        ec_flevas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_flevas.Name = "ec_flevas"
        ec_flevas.NTSRepositoryComboBox = Nothing
        ec_flevas.NTSRepositoryItemCheck = Nothing
        ec_flevas.NTSRepositoryItemMemo = Nothing
        ec_flevas.NTSRepositoryItemText = Nothing
        ec_flevas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_flevas.OptionsFilter.AllowFilter = False
        ec_flevas.Visible = True
        ec_flevas.VisibleIndex = 12
        'FINE ec_FLEVAS

        'colonna ec_PREZIVA
        ec_preziva.AppearanceCell.Options.UseBackColor = True
        ec_preziva.AppearanceCell.Options.UseTextOptions = True
        ec_preziva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_preziva.Caption = "Prezzo IVA inc."
        ec_preziva.Enabled = True
        ec_preziva.FieldName = "ec_preziva"
        ec_preziva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_preziva.Name = "ec_preziva"
        ec_preziva.NTSRepositoryComboBox = Nothing
        ec_preziva.NTSRepositoryItemCheck = Nothing
        ec_preziva.NTSRepositoryItemMemo = Nothing
        ec_preziva.NTSRepositoryItemText = Nothing
        ec_preziva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_preziva.OptionsFilter.AllowFilter = False
        'FINE ec_PREZIVA


        'colonna ec_PREZVALC
        ec_prezvalc.AppearanceCell.Options.UseBackColor = True
        ec_prezvalc.AppearanceCell.Options.UseTextOptions = True
        ec_prezvalc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_prezvalc.Caption = "Prezzo valuta"
        ec_prezvalc.Enabled = True
        ec_prezvalc.FieldName = "ec_prezvalc"
        ec_prezvalc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_prezvalc.Name = "ec_prezvalc"
        ec_prezvalc.NTSRepositoryComboBox = Nothing
        ec_prezvalc.NTSRepositoryItemCheck = Nothing
        ec_prezvalc.NTSRepositoryItemMemo = Nothing
        ec_prezvalc.NTSRepositoryItemText = Nothing
        ec_prezvalc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_prezvalc.OptionsFilter.AllowFilter = False
        'FINE ec_PREZVALC

        'colonna ec_PREZZO
        ec_prezzo.AppearanceCell.Options.UseBackColor = True
        ec_prezzo.AppearanceCell.Options.UseTextOptions = True
        ec_prezzo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_prezzo.Caption = "Prezzo"
        ec_prezzo.Enabled = True
        ec_prezzo.FieldName = "ec_prezzo"
        ec_prezzo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_prezzo.Name = "ec_prezzo"
        ec_prezzo.NTSRepositoryComboBox = Nothing
        ec_prezzo.NTSRepositoryItemCheck = Nothing
        ec_prezzo.NTSRepositoryItemMemo = Nothing
        ec_prezzo.NTSRepositoryItemText = Nothing
        ec_prezzo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_prezzo.OptionsFilter.AllowFilter = False
        ec_prezzo.Visible = True
        ec_prezzo.VisibleIndex = 13
        'FINE ec_PREZZO

        'colonna ec_SCONT1
        ec_scont1.AppearanceCell.Options.UseBackColor = True
        ec_scont1.AppearanceCell.Options.UseTextOptions = True
        ec_scont1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_scont1.Caption = "Sconto 1"
        ec_scont1.Enabled = True
        ec_scont1.FieldName = "ec_scont1"
        ec_scont1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_scont1.Name = "ec_scont1"
        ec_scont1.NTSRepositoryComboBox = Nothing
        ec_scont1.NTSRepositoryItemCheck = Nothing
        ec_scont1.NTSRepositoryItemMemo = Nothing
        ec_scont1.NTSRepositoryItemText = Nothing
        ec_scont1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_scont1.OptionsFilter.AllowFilter = False
        ec_scont1.Visible = True
        ec_scont1.VisibleIndex = 14
        'FINE ec_SCONT1


        'colonna ec_SCONT2
        ec_scont2.AppearanceCell.Options.UseBackColor = True
        ec_scont2.AppearanceCell.Options.UseTextOptions = True
        ec_scont2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_scont2.Caption = "Sconto 2"
        ec_scont2.Enabled = True
        ec_scont2.FieldName = "ec_scont2"
        ec_scont2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_scont2.Name = "ec_scont2"
        ec_scont2.NTSRepositoryComboBox = Nothing
        ec_scont2.NTSRepositoryItemCheck = Nothing
        ec_scont2.NTSRepositoryItemMemo = Nothing
        ec_scont2.NTSRepositoryItemText = Nothing
        ec_scont2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_scont2.OptionsFilter.AllowFilter = False
        ec_scont2.Visible = True
        ec_scont2.VisibleIndex = 15
        'FINE ec_SCONT2


        'colonna ec_SCONT3
        ec_scont3.AppearanceCell.Options.UseBackColor = True
        ec_scont3.AppearanceCell.Options.UseTextOptions = True
        ec_scont3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_scont3.Caption = "Sconto 3"
        ec_scont3.Enabled = True
        ec_scont3.FieldName = "ec_scont3"
        ec_scont3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_scont3.Name = "ec_scont3"
        ec_scont3.NTSRepositoryComboBox = Nothing
        ec_scont3.NTSRepositoryItemCheck = Nothing
        ec_scont3.NTSRepositoryItemMemo = Nothing
        ec_scont3.NTSRepositoryItemText = Nothing
        ec_scont3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_scont3.OptionsFilter.AllowFilter = False
        'FINE ec_SCONT3

        'colonna ec_SCONT4
        ec_scont4.AppearanceCell.Options.UseBackColor = True
        ec_scont4.AppearanceCell.Options.UseTextOptions = True
        ec_scont4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_scont4.Caption = "Sconto 4"
        ec_scont4.Enabled = True
        ec_scont4.FieldName = "ec_scont4"
        ec_scont4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_scont4.Name = "ec_scont4"
        ec_scont4.NTSRepositoryComboBox = Nothing
        ec_scont4.NTSRepositoryItemCheck = Nothing
        ec_scont4.NTSRepositoryItemMemo = Nothing
        ec_scont4.NTSRepositoryItemText = Nothing
        ec_scont4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_scont4.OptionsFilter.AllowFilter = False
        'FINE ec_SCONT4

        'colonna ec_SCONT5
        ec_scont5.AppearanceCell.Options.UseBackColor = True
        ec_scont5.AppearanceCell.Options.UseTextOptions = True
        ec_scont5.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_scont5.Caption = "Sconto 5"
        ec_scont5.Enabled = True
        ec_scont5.FieldName = "ec_scont5"
        ec_scont5.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_scont5.Name = "ec_scont5"
        ec_scont5.NTSRepositoryComboBox = Nothing
        ec_scont5.NTSRepositoryItemCheck = Nothing
        ec_scont5.NTSRepositoryItemMemo = Nothing
        ec_scont5.NTSRepositoryItemText = Nothing
        ec_scont5.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_scont5.OptionsFilter.AllowFilter = False
        'FINE ec_SCONT5

        'colonna ec_SCONT6
        ec_scont6.AppearanceCell.Options.UseBackColor = True
        ec_scont6.AppearanceCell.Options.UseTextOptions = True
        ec_scont6.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_scont6.Caption = "Sconto 6"
        ec_scont6.Enabled = True
        ec_scont6.FieldName = "ec_scont6"
        ec_scont6.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_scont6.Name = "ec_scont6"
        ec_scont6.NTSRepositoryComboBox = Nothing
        ec_scont6.NTSRepositoryItemCheck = Nothing
        ec_scont6.NTSRepositoryItemMemo = Nothing
        ec_scont6.NTSRepositoryItemText = Nothing
        ec_scont6.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_scont6.OptionsFilter.AllowFilter = False
        'FINE ec_SCONT6

        'colonna ec_SCONTP
        ec_scontp.AppearanceCell.Options.UseBackColor = True
        ec_scontp.AppearanceCell.Options.UseTextOptions = True
        ec_scontp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_scontp.Caption = "Sconto Promozione"
        ec_scontp.Enabled = False
        ec_scontp.FieldName = "ec_scontp"
        ec_scontp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_scontp.Name = "ec_scontp"
        ec_scontp.NTSRepositoryComboBox = Nothing
        ec_scontp.NTSRepositoryItemCheck = Nothing
        ec_scontp.NTSRepositoryItemMemo = Nothing
        ec_scontp.NTSRepositoryItemText = Nothing
        ec_scontp.OptionsColumn.AllowEdit = False
        ec_scontp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_scontp.OptionsColumn.ReadOnly = True
        ec_scontp.OptionsFilter.AllowFilter = False
        'FINE ec_SCONTP

        'colonna ec_MAGAZ
        ec_magaz.AppearanceCell.Options.UseBackColor = True
        ec_magaz.AppearanceCell.Options.UseTextOptions = True
        ec_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_magaz.Caption = "Magazzino"
        ec_magaz.Enabled = True
        ec_magaz.FieldName = "ec_magaz"
        ec_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_magaz.Name = "ec_magaz"
        ec_magaz.NTSRepositoryComboBox = Nothing
        ec_magaz.NTSRepositoryItemCheck = Nothing
        ec_magaz.NTSRepositoryItemMemo = Nothing
        ec_magaz.NTSRepositoryItemText = Nothing
        ec_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_magaz.OptionsFilter.AllowFilter = False
        ec_magaz.Visible = True
        ec_magaz.VisibleIndex = 16
        'FINE ec_MAGAZ


        'colonna xxo_MAGAZ
        xxo_magaz.AppearanceCell.Options.UseBackColor = True
        xxo_magaz.AppearanceCell.Options.UseTextOptions = True
        xxo_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        xxo_magaz.Caption = "Descr. magazzino"
        xxo_magaz.Enabled = False
        xxo_magaz.FieldName = "xxo_magaz"
        xxo_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        xxo_magaz.Name = "xxo_magaz"
        xxo_magaz.NTSRepositoryComboBox = Nothing
        xxo_magaz.NTSRepositoryItemCheck = Nothing
        xxo_magaz.NTSRepositoryItemMemo = Nothing
        xxo_magaz.NTSRepositoryItemText = Nothing
        xxo_magaz.OptionsColumn.AllowEdit = False
        xxo_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        xxo_magaz.OptionsColumn.ReadOnly = True
        xxo_magaz.OptionsFilter.AllowFilter = False
        xxo_magaz.Visible = True
        xxo_magaz.VisibleIndex = 17
        'FINE xxo_MAGAZ


        'colonna ec_DATCONS
        ec_datcons.AppearanceCell.Options.UseBackColor = True
        ec_datcons.AppearanceCell.Options.UseTextOptions = True
        ec_datcons.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_datcons.Caption = "Data cons."
        ec_datcons.Enabled = True
        ec_datcons.FieldName = "ec_datcons"
        ec_datcons.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_datcons.Name = "ec_datcons"
        ec_datcons.NTSRepositoryComboBox = Nothing
        ec_datcons.NTSRepositoryItemCheck = Nothing
        ec_datcons.NTSRepositoryItemMemo = Nothing
        ec_datcons.NTSRepositoryItemText = Nothing
        ec_datcons.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_datcons.OptionsFilter.AllowFilter = False
        ec_datcons.Visible = True
        ec_datcons.VisibleIndex = 18
        'FINE ec_datcons


        'colonna ec_CONFERMATO
        ec_confermato.AppearanceCell.Options.UseBackColor = True
        ec_confermato.AppearanceCell.Options.UseTextOptions = True
        ec_confermato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_confermato.Caption = "Confermato"
        ec_confermato.Enabled = True
        ec_confermato.FieldName = "ec_confermato"
        ec_confermato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_confermato.Name = "ec_confermato"
        ec_confermato.NTSRepositoryComboBox = Nothing
        ec_confermato.NTSRepositoryItemCheck = Nothing
        ec_confermato.NTSRepositoryItemMemo = Nothing
        ec_confermato.NTSRepositoryItemText = Nothing
        ec_confermato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_confermato.OptionsFilter.AllowFilter = False
        ec_confermato.Visible = True
        ec_confermato.VisibleIndex = 19
        'FINE ec_CONFERMATO


        'colonna ec_RILASCIATO
        ec_rilasciato.AppearanceCell.Options.UseBackColor = True
        ec_rilasciato.AppearanceCell.Options.UseTextOptions = True
        ec_rilasciato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_rilasciato.Caption = "Rilasciato"
        ec_rilasciato.Enabled = True
        ec_rilasciato.FieldName = "ec_rilasciato"
        ec_rilasciato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_rilasciato.Name = "ec_rilasciato"
        ec_rilasciato.NTSRepositoryComboBox = Nothing
        ec_rilasciato.NTSRepositoryItemCheck = Nothing
        ec_rilasciato.NTSRepositoryItemMemo = Nothing
        ec_rilasciato.NTSRepositoryItemText = Nothing
        ec_rilasciato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_rilasciato.OptionsFilter.AllowFilter = False
        ec_rilasciato.Visible = True
        ec_rilasciato.VisibleIndex = 20
        'FINE EC_RILASCIATO

        'colonna EC_APERTO
        ec_aperto.AppearanceCell.Options.UseBackColor = True
        ec_aperto.AppearanceCell.Options.UseTextOptions = True
        ec_aperto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_aperto.Caption = "Aperto"
        ec_aperto.Enabled = True
        ec_aperto.FieldName = "ec_aperto"
        ec_aperto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_aperto.Name = "ec_aperto"
        ec_aperto.NTSRepositoryComboBox = Nothing
        ec_aperto.NTSRepositoryItemCheck = Nothing
        ec_aperto.NTSRepositoryItemMemo = Nothing
        ec_aperto.NTSRepositoryItemText = Nothing
        ec_aperto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_aperto.OptionsFilter.AllowFilter = False
        ec_aperto.Visible = True
        ec_aperto.VisibleIndex = 21
        'FINE ec_APERTO

        'colonna EC_RICIMP
        ec_ricimp.AppearanceCell.Options.UseBackColor = True
        ec_ricimp.AppearanceCell.Options.UseTextOptions = True
        ec_ricimp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_ricimp.Caption = "Provv. a val."
        ec_ricimp.Enabled = True
        ec_ricimp.FieldName = "ec_ricimp"
        ec_ricimp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_ricimp.Name = "ec_ricimp"
        ec_ricimp.NTSRepositoryComboBox = Nothing
        ec_ricimp.NTSRepositoryItemCheck = Nothing
        ec_ricimp.NTSRepositoryItemMemo = Nothing
        ec_ricimp.NTSRepositoryItemText = Nothing
        ec_ricimp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_ricimp.OptionsFilter.AllowFilter = False
        'FINE ec_RICIMP

        'FINE COLONNE

    End Sub
End Class
