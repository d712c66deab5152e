Imports SytaVan.CLSMENU
Imports SytaVan.CLSUTIL
Partial Public Class FRMORGSOR_F
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "
    Private Sub InitializeComponentPart5()

        Me.xxo_marginevalore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_marginevalore.Caption = "Margine valore"
        Me.xxo_marginevalore.Enabled = False
        Me.xxo_marginevalore.FieldName = "xxo_marginevalore"
        Me.xxo_marginevalore.Name = "xxo_marginevalore"
        Me.xxo_marginevalore.NTSRepositoryComboBox = Nothing
        Me.xxo_marginevalore.NTSRepositoryItemCheck = Nothing
        Me.xxo_marginevalore.NTSRepositoryItemMemo = Nothing
        Me.xxo_marginevalore.NTSRepositoryItemText = Nothing
        Me.xxo_marginevalore.OptionsColumn.AllowEdit = False
        Me.xxo_marginevalore.OptionsColumn.ReadOnly = True
        Me.grvRighe.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_sel, Me.ec_riga, Me.ec_matric, Me.ec_codart, Me.ec_descr, Me.ec_desint, Me.ec_unmis, Me.ec_colli, Me.ec_colpre, Me.ec_coleva, Me.ec_ump, Me.ec_quant, Me.xxo_qtadaass, Me.xxo_flevasass, Me.ec_quapre, Me.ec_quaeva, Me.ec_flevapre, Me.ec_flevas, Me.ec_preziva, Me.ec_prezvalc, Me.ec_prezzo, Me.ec_scont1, Me.ec_scont2, Me.ec_scont3, Me.ec_scont4, Me.ec_scont5, Me.ec_scont6, Me.ec_magaz, Me.xxo_magaz, Me.ec_datcons, Me.ec_confermato, Me.ec_rilasciato, Me.ec_aperto, Me.ec_ricimp, Me.ec_provv, Me.ec_vprovv, Me.ec_provv2, Me.ec_vprovv2, Me.ec_controp, Me.xxo_controp, Me.ec_codiva, Me.xxo_codiva, Me.ec_stasino, Me.ec_codcfam, Me.xxo_codcfam, Me.ec_commeca, Me.xxo_commeca, Me.ec_subcommeca, Me.xxo_lottox, Me.ec_codcena, Me.xxo_codcena, Me.ec_note, Me.ec_magaz2, Me.xxo_magaz2, Me.ec_valore, Me.ec_contocontr, Me.xxo_contocon, Me.ec_datconsor, Me.ec_codclie, Me.xxo_codclie, Me.ec_misura1, Me.ec_misura2, Me.ec_misura3, Me.xxo_codarfo, Me.ec_perqta, Me.ec_valoremm, Me.ec_flkit, Me.ec_ktriga, Me.ec_oatipo, Me.ec_oaanno, Me.ec_oaserie, Me.ec_oanum, Me.ec_oariga, Me.ec_oaqtadis, Me.ec_oacoldis, Me.ec_oavaldis, Me.ec_oasalcon, Me.ec_umprz, Me.ec_fase, Me.xxo_fase, Me.ec_codlavo, Me.xxo_codlavo, Me.ec_pmtaskid, Me.xxo_pmtaskid, Me.xxo_pmqtares, Me.xxo_pmqtarim, Me.xxo_pmvalres, Me.xxo_pmvalrim, Me.ec_pmsalcon, Me.xxo_pmqtadisda, Me.xxo_pmvaldisda, Me.xxo_darave, Me.ec_ubicaz, Me.xxo_codtagl, Me.ec_flprznet, Me.ec_oqtipo, Me.ec_oqanno, Me.ec_oqserie, Me.ec_oqnum, Me.ec_oqvers, Me.ec_oqriga, Me.ec_oqsalcon, Me.ec_codtpro, Me.xxo_codtpro, Me.ec_datini, Me.ec_datfin, Me.ec_coddivi, Me.xxo_coddivi, Me.xxo_codalt, Me.ec_flprzmod, Me.ec_flsc1mod, Me.ec_flsc2mod, Me.ec_flsc3mod, Me.ec_flsc4mod, Me.ec_flsc5mod, Me.ec_flsc6mod, Me.ec_flprov1mod, Me.ec_flprov2mod, Me.xxo_valoreiva, Me.xxo_percricarico, Me.xxo_percmargine, Me.xxo_marginevalore})
        Me.grvRighe.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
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
        Me.grvRighe.OptionsView.EnableAppearanceEvenRow = True
        Me.grvRighe.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvRighe.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvRighe.OptionsView.ShowGroupPanel = False
        Me.grvRighe.RowHeight = 16
        '
        'xx_sel
        '
        Me.xx_sel.AppearanceCell.Options.UseBackColor = True
        Me.xx_sel.AppearanceCell.Options.UseTextOptions = True
        Me.xx_sel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_sel.Caption = "Sel."
        Me.xx_sel.Enabled = True
        Me.xx_sel.FieldName = "xx_sel"
        Me.xx_sel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_sel.Name = "xx_sel"
        Me.xx_sel.NTSRepositoryComboBox = Nothing
        Me.xx_sel.NTSRepositoryItemCheck = Nothing
        Me.xx_sel.NTSRepositoryItemMemo = Nothing
        Me.xx_sel.NTSRepositoryItemText = Nothing
        Me.xx_sel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_sel.OptionsFilter.AllowFilter = False
        Me.xx_sel.Visible = True
        Me.xx_sel.VisibleIndex = 0
        Me.xx_sel.Width = 32
        '
        'ec_riga
        '
        Me.ec_riga.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ec_riga.AppearanceCell.Options.UseBackColor = True
        Me.ec_riga.AppearanceCell.Options.UseTextOptions = True
        Me.ec_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_riga.Caption = "Riga"
        Me.ec_riga.Enabled = False
        Me.ec_riga.FieldName = "ec_riga"
        Me.ec_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_riga.Name = "ec_riga"
        Me.ec_riga.NTSRepositoryComboBox = Nothing
        Me.ec_riga.NTSRepositoryItemCheck = Nothing
        Me.ec_riga.NTSRepositoryItemMemo = Nothing
        Me.ec_riga.NTSRepositoryItemText = Nothing
        Me.ec_riga.OptionsColumn.AllowEdit = False
        Me.ec_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.ec_matric.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_matric.Caption = "Barcode"
        Me.ec_matric.Enabled = True
        Me.ec_matric.FieldName = "ec_matric"
        Me.ec_matric.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_matric.Name = "ec_matric"
        Me.ec_matric.NTSRepositoryComboBox = Nothing
        Me.ec_matric.NTSRepositoryItemCheck = Nothing
        Me.ec_matric.NTSRepositoryItemMemo = Nothing
        Me.ec_matric.NTSRepositoryItemText = Nothing
        Me.ec_matric.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_matric.OptionsFilter.AllowFilter = False
        Me.ec_matric.Width = 73
        '
        'ec_codart
        '
        Me.ec_codart.AppearanceCell.Options.UseBackColor = True
        Me.ec_codart.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_codart.Caption = "Cod. Art."
        Me.ec_codart.Enabled = True
        Me.ec_codart.FieldName = "ec_codart"
        Me.ec_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codart.Name = "ec_codart"
        Me.ec_codart.NTSRepositoryComboBox = Nothing
        Me.ec_codart.NTSRepositoryItemCheck = Nothing
        Me.ec_codart.NTSRepositoryItemMemo = Nothing
        Me.ec_codart.NTSRepositoryItemText = Nothing
        Me.ec_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_codart.OptionsFilter.AllowFilter = False
        Me.ec_codart.Visible = True
        Me.ec_codart.VisibleIndex = 2
        Me.ec_codart.Width = 64
        '
        'ec_descr
        '
        Me.ec_descr.AppearanceCell.Options.UseBackColor = True
        Me.ec_descr.AppearanceCell.Options.UseTextOptions = True
        Me.ec_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_descr.Caption = "Descrizione"
        Me.ec_descr.Enabled = True
        Me.ec_descr.FieldName = "ec_descr"
        Me.ec_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_descr.Name = "ec_descr"
        Me.ec_descr.NTSRepositoryComboBox = Nothing
        Me.ec_descr.NTSRepositoryItemCheck = Nothing
        Me.ec_descr.NTSRepositoryItemMemo = Nothing
        Me.ec_descr.NTSRepositoryItemText = Nothing
        Me.ec_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_descr.OptionsFilter.AllowFilter = False
        Me.ec_descr.Visible = True
        Me.ec_descr.VisibleIndex = 3
        Me.ec_descr.Width = 139
        '
        'ec_desint
        '
        Me.ec_desint.AppearanceCell.Options.UseBackColor = True
        Me.ec_desint.AppearanceCell.Options.UseTextOptions = True
        Me.ec_desint.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_desint.Caption = "Descr.interna"
        Me.ec_desint.Enabled = True
        Me.ec_desint.FieldName = "ec_desint"
        Me.ec_desint.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_desint.Name = "ec_desint"
        Me.ec_desint.NTSRepositoryComboBox = Nothing
        Me.ec_desint.NTSRepositoryItemCheck = Nothing
        Me.ec_desint.NTSRepositoryItemMemo = Nothing
        Me.ec_desint.NTSRepositoryItemText = Nothing
        Me.ec_desint.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_desint.OptionsFilter.AllowFilter = False
        Me.ec_desint.Width = 126
        '
        'ec_unmis
        '
        Me.ec_unmis.AppearanceCell.Options.UseBackColor = True
        Me.ec_unmis.AppearanceCell.Options.UseTextOptions = True
        Me.ec_unmis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_unmis.Caption = "U.M."
        Me.ec_unmis.Enabled = True
        Me.ec_unmis.FieldName = "ec_unmis"
        Me.ec_unmis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_unmis.Name = "ec_unmis"
        Me.ec_unmis.NTSRepositoryComboBox = Nothing
        Me.ec_unmis.NTSRepositoryItemCheck = Nothing
        Me.ec_unmis.NTSRepositoryItemMemo = Nothing
        Me.ec_unmis.NTSRepositoryItemText = Nothing
        Me.ec_unmis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_unmis.OptionsFilter.AllowFilter = False
        Me.ec_unmis.Visible = True
        Me.ec_unmis.VisibleIndex = 4
        Me.ec_unmis.Width = 39
        '
        'ec_colli
        '
        Me.ec_colli.AppearanceCell.Options.UseBackColor = True
        Me.ec_colli.AppearanceCell.Options.UseTextOptions = True
        Me.ec_colli.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_colli.Caption = "QTA UM"
        Me.ec_colli.Enabled = True
        Me.ec_colli.FieldName = "ec_colli"
        Me.ec_colli.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_colli.Name = "ec_colli"
        Me.ec_colli.NTSRepositoryComboBox = Nothing
        Me.ec_colli.NTSRepositoryItemCheck = Nothing
        Me.ec_colli.NTSRepositoryItemMemo = Nothing
        Me.ec_colli.NTSRepositoryItemText = Nothing
        Me.ec_colli.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_colli.OptionsFilter.AllowFilter = False
        Me.ec_colli.Visible = True
        Me.ec_colli.VisibleIndex = 5
        Me.ec_colli.Width = 54
        '
        'ec_colpre
        '
        Me.ec_colpre.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ec_colpre.AppearanceCell.Options.UseBackColor = True
        Me.ec_colpre.AppearanceCell.Options.UseTextOptions = True
        Me.ec_colpre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_colpre.Caption = "Colli pren."
        Me.ec_colpre.Enabled = False
        Me.ec_colpre.FieldName = "ec_colpre"
        Me.ec_colpre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_colpre.Name = "ec_colpre"
        Me.ec_colpre.NTSRepositoryComboBox = Nothing
        Me.ec_colpre.NTSRepositoryItemCheck = Nothing
        Me.ec_colpre.NTSRepositoryItemMemo = Nothing
        Me.ec_colpre.NTSRepositoryItemText = Nothing
        Me.ec_colpre.OptionsColumn.AllowEdit = False
        Me.ec_colpre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_colpre.OptionsColumn.ReadOnly = True
        Me.ec_colpre.OptionsFilter.AllowFilter = False
        Me.ec_colpre.Width = 54
        '
        'ec_coleva
        '
        Me.ec_coleva.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ec_coleva.AppearanceCell.Options.UseBackColor = True
        Me.ec_coleva.AppearanceCell.Options.UseTextOptions = True
        Me.ec_coleva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_coleva.Caption = "Colli evasi"
        Me.ec_coleva.Enabled = False
        Me.ec_coleva.FieldName = "ec_coleva"
        Me.ec_coleva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_coleva.Name = "ec_coleva"
        Me.ec_coleva.NTSRepositoryComboBox = Nothing
        Me.ec_coleva.NTSRepositoryItemCheck = Nothing
        Me.ec_coleva.NTSRepositoryItemMemo = Nothing
        Me.ec_coleva.NTSRepositoryItemText = Nothing
        Me.ec_coleva.OptionsColumn.AllowEdit = False
        Me.ec_coleva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_coleva.OptionsColumn.ReadOnly = True
        Me.ec_coleva.OptionsFilter.AllowFilter = False
        Me.ec_coleva.Width = 51
        '
        'ec_ump
        '
        Me.ec_ump.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ec_ump.AppearanceCell.Options.UseBackColor = True
        Me.ec_ump.AppearanceCell.Options.UseTextOptions = True
        Me.ec_ump.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.ec_ump.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_ump.OptionsColumn.ReadOnly = True
        Me.ec_ump.OptionsFilter.AllowFilter = False
        Me.ec_ump.Visible = True
        Me.ec_ump.VisibleIndex = 6
        '
        'ec_quant
        '
        Me.ec_quant.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant.Caption = "Q.tà ordin."
        Me.ec_quant.Enabled = True
        Me.ec_quant.FieldName = "ec_quant"
        Me.ec_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant.Name = "ec_quant"
        Me.ec_quant.NTSRepositoryComboBox = Nothing
        Me.ec_quant.NTSRepositoryItemCheck = Nothing
        Me.ec_quant.NTSRepositoryItemMemo = Nothing
        Me.ec_quant.NTSRepositoryItemText = Nothing
        Me.ec_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_quant.OptionsFilter.AllowFilter = False
        Me.ec_quant.Visible = True
        Me.ec_quant.VisibleIndex = 7
        '
        'xxo_qtadaass
        '
        Me.xxo_qtadaass.AppearanceCell.Options.UseBackColor = True
        Me.xxo_qtadaass.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_qtadaass.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_qtadaass.Caption = "Q.tà da assegnare"
        Me.xxo_qtadaass.Enabled = True
        Me.xxo_qtadaass.FieldName = "xxo_qtadaass"
        Me.xxo_qtadaass.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_qtadaass.Name = "xxo_qtadaass"
        Me.xxo_qtadaass.NTSRepositoryComboBox = Nothing
        Me.xxo_qtadaass.NTSRepositoryItemCheck = Nothing
        Me.xxo_qtadaass.NTSRepositoryItemMemo = Nothing
        Me.xxo_qtadaass.NTSRepositoryItemText = Nothing
        Me.xxo_qtadaass.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_qtadaass.OptionsFilter.AllowFilter = False
        '
        'xxo_flevasass
        '
        Me.xxo_flevasass.AppearanceCell.Options.UseBackColor = True
        Me.xxo_flevasass.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_flevasass.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_flevasass.Caption = "Ass. totale"
        Me.xxo_flevasass.Enabled = True
        Me.xxo_flevasass.FieldName = "xxo_flevasass"
        Me.xxo_flevasass.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_flevasass.Name = "xxo_flevasass"
        Me.xxo_flevasass.NTSRepositoryComboBox = Nothing
        Me.xxo_flevasass.NTSRepositoryItemCheck = Nothing
        Me.xxo_flevasass.NTSRepositoryItemMemo = Nothing
        Me.xxo_flevasass.NTSRepositoryItemText = Nothing
        Me.xxo_flevasass.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_flevasass.OptionsFilter.AllowFilter = False
        '
        'ec_quapre
        '
        Me.ec_quapre.AppearanceCell.Options.UseBackColor = True
        Me.ec_quapre.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quapre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quapre.Caption = "Q.tà pren."
        Me.ec_quapre.Enabled = False
        Me.ec_quapre.FieldName = "ec_quapre"
        Me.ec_quapre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quapre.Name = "ec_quapre"
        Me.ec_quapre.NTSRepositoryComboBox = Nothing
        Me.ec_quapre.NTSRepositoryItemCheck = Nothing
        Me.ec_quapre.NTSRepositoryItemMemo = Nothing
        Me.ec_quapre.NTSRepositoryItemText = Nothing
        Me.ec_quapre.OptionsColumn.AllowEdit = False
        Me.ec_quapre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_quapre.OptionsColumn.ReadOnly = True
        Me.ec_quapre.OptionsFilter.AllowFilter = False
        '
        'ec_quaeva
        '
        Me.ec_quaeva.AppearanceCell.Options.UseBackColor = True
        Me.ec_quaeva.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quaeva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quaeva.Caption = "Q.tà evasa"
        Me.ec_quaeva.Enabled = False
        Me.ec_quaeva.FieldName = "ec_quaeva"
        Me.ec_quaeva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quaeva.Name = "ec_quaeva"
        Me.ec_quaeva.NTSRepositoryComboBox = Nothing
        Me.ec_quaeva.NTSRepositoryItemCheck = Nothing
        Me.ec_quaeva.NTSRepositoryItemMemo = Nothing
        Me.ec_quaeva.NTSRepositoryItemText = Nothing
        Me.ec_quaeva.OptionsColumn.AllowEdit = False
        Me.ec_quaeva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_quaeva.OptionsColumn.ReadOnly = True
        Me.ec_quaeva.OptionsFilter.AllowFilter = False
        Me.ec_quaeva.Visible = True
        Me.ec_quaeva.VisibleIndex = 8
        '
        'ec_flevapre
        '
        Me.ec_flevapre.AppearanceCell.Options.UseBackColor = True
        Me.ec_flevapre.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flevapre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flevapre.Caption = "Pr. totale"
        Me.ec_flevapre.Enabled = True
        Me.ec_flevapre.FieldName = "ec_flevapre"
        Me.ec_flevapre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flevapre.Name = "ec_flevapre"
        Me.ec_flevapre.NTSRepositoryComboBox = Nothing
        Me.ec_flevapre.NTSRepositoryItemCheck = Nothing
        Me.ec_flevapre.NTSRepositoryItemMemo = Nothing
        Me.ec_flevapre.NTSRepositoryItemText = Nothing
        Me.ec_flevapre.OptionsColumn.AllowEdit = False
        Me.ec_flevapre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flevapre.OptionsFilter.AllowFilter = False
        '
        'ec_flevas
        '
        Me.ec_flevas.AppearanceCell.Options.UseBackColor = True
        Me.ec_flevas.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flevas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flevas.Caption = "Evas. totale"
        Me.ec_flevas.Enabled = True
        Me.ec_flevas.FieldName = "ec_flevas"
        Me.ec_flevas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flevas.Name = "ec_flevas"
        Me.ec_flevas.NTSRepositoryComboBox = Nothing
        Me.ec_flevas.NTSRepositoryItemCheck = Nothing
        Me.ec_flevas.NTSRepositoryItemMemo = Nothing
        Me.ec_flevas.NTSRepositoryItemText = Nothing
        Me.ec_flevas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flevas.OptionsFilter.AllowFilter = False
        Me.ec_flevas.Visible = True
        Me.ec_flevas.VisibleIndex = 9
        '
        'ec_preziva
        '
        Me.ec_preziva.AppearanceCell.Options.UseBackColor = True
        Me.ec_preziva.AppearanceCell.Options.UseTextOptions = True
        Me.ec_preziva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_preziva.Caption = "Prezzo IVA inc."
        Me.ec_preziva.Enabled = True
        Me.ec_preziva.FieldName = "ec_preziva"
        Me.ec_preziva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_preziva.Name = "ec_preziva"
        Me.ec_preziva.NTSRepositoryComboBox = Nothing
        Me.ec_preziva.NTSRepositoryItemCheck = Nothing
        Me.ec_preziva.NTSRepositoryItemMemo = Nothing
        Me.ec_preziva.NTSRepositoryItemText = Nothing
        Me.ec_preziva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_preziva.OptionsFilter.AllowFilter = False
        '
        'ec_prezvalc
        '
        Me.ec_prezvalc.AppearanceCell.Options.UseBackColor = True
        Me.ec_prezvalc.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prezvalc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_prezvalc.Caption = "Prezzo valuta"
        Me.ec_prezvalc.Enabled = True
        Me.ec_prezvalc.FieldName = "ec_prezvalc"
        Me.ec_prezvalc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prezvalc.Name = "ec_prezvalc"
        Me.ec_prezvalc.NTSRepositoryComboBox = Nothing
        Me.ec_prezvalc.NTSRepositoryItemCheck = Nothing
        Me.ec_prezvalc.NTSRepositoryItemMemo = Nothing
        Me.ec_prezvalc.NTSRepositoryItemText = Nothing
        Me.ec_prezvalc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_prezvalc.OptionsFilter.AllowFilter = False
        '
        'ec_prezzo
        '
        Me.ec_prezzo.AppearanceCell.Options.UseBackColor = True
        Me.ec_prezzo.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prezzo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_prezzo.Caption = "Prezzo"
        Me.ec_prezzo.Enabled = True
        Me.ec_prezzo.FieldName = "ec_prezzo"
        Me.ec_prezzo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prezzo.Name = "ec_prezzo"
        Me.ec_prezzo.NTSRepositoryComboBox = Nothing
        Me.ec_prezzo.NTSRepositoryItemCheck = Nothing
        Me.ec_prezzo.NTSRepositoryItemMemo = Nothing
        Me.ec_prezzo.NTSRepositoryItemText = Nothing
        Me.ec_prezzo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_prezzo.OptionsFilter.AllowFilter = False
        Me.ec_prezzo.Visible = True
        Me.ec_prezzo.VisibleIndex = 10
        '
        'ec_scont1
        '
        Me.ec_scont1.AppearanceCell.Options.UseBackColor = True
        Me.ec_scont1.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scont1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_scont1.Caption = "Sconto 1"
        Me.ec_scont1.Enabled = True
        Me.ec_scont1.FieldName = "ec_scont1"
        Me.ec_scont1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scont1.Name = "ec_scont1"
        Me.ec_scont1.NTSRepositoryComboBox = Nothing
        Me.ec_scont1.NTSRepositoryItemCheck = Nothing
        Me.ec_scont1.NTSRepositoryItemMemo = Nothing
        Me.ec_scont1.NTSRepositoryItemText = Nothing
        Me.ec_scont1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_scont1.OptionsFilter.AllowFilter = False
        Me.ec_scont1.Visible = True
        Me.ec_scont1.VisibleIndex = 11
        '
        'ec_scont2
        '
        Me.ec_scont2.AppearanceCell.Options.UseBackColor = True
        Me.ec_scont2.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scont2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_scont2.Caption = "Sconto 2"
        Me.ec_scont2.Enabled = True
        Me.ec_scont2.FieldName = "ec_scont2"
        Me.ec_scont2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scont2.Name = "ec_scont2"
        Me.ec_scont2.NTSRepositoryComboBox = Nothing
        Me.ec_scont2.NTSRepositoryItemCheck = Nothing
        Me.ec_scont2.NTSRepositoryItemMemo = Nothing
        Me.ec_scont2.NTSRepositoryItemText = Nothing
        Me.ec_scont2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_scont2.OptionsFilter.AllowFilter = False
        Me.ec_scont2.Visible = True
        Me.ec_scont2.VisibleIndex = 12
        '
        'ec_scont3
        '
        Me.ec_scont3.AppearanceCell.Options.UseBackColor = True
        Me.ec_scont3.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scont3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_scont3.Caption = "Sconto 3"
        Me.ec_scont3.Enabled = True
        Me.ec_scont3.FieldName = "ec_scont3"
        Me.ec_scont3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scont3.Name = "ec_scont3"
        Me.ec_scont3.NTSRepositoryComboBox = Nothing
        Me.ec_scont3.NTSRepositoryItemCheck = Nothing
        Me.ec_scont3.NTSRepositoryItemMemo = Nothing
        Me.ec_scont3.NTSRepositoryItemText = Nothing
        Me.ec_scont3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_scont3.OptionsFilter.AllowFilter = False
        '
        'ec_scont4
        '
        Me.ec_scont4.AppearanceCell.Options.UseBackColor = True
        Me.ec_scont4.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scont4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_scont4.Caption = "Sconto 4"
        Me.ec_scont4.Enabled = True
        Me.ec_scont4.FieldName = "ec_scont4"
        Me.ec_scont4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scont4.Name = "ec_scont4"
        Me.ec_scont4.NTSRepositoryComboBox = Nothing
        Me.ec_scont4.NTSRepositoryItemCheck = Nothing
        Me.ec_scont4.NTSRepositoryItemMemo = Nothing
        Me.ec_scont4.NTSRepositoryItemText = Nothing
        Me.ec_scont4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_scont4.OptionsFilter.AllowFilter = False
        '
        'ec_scont5
        '
        Me.ec_scont5.AppearanceCell.Options.UseBackColor = True
        Me.ec_scont5.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scont5.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_scont5.Caption = "Sconto 5"
        Me.ec_scont5.Enabled = True
        Me.ec_scont5.FieldName = "ec_scont5"
        Me.ec_scont5.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scont5.Name = "ec_scont5"
        Me.ec_scont5.NTSRepositoryComboBox = Nothing
        Me.ec_scont5.NTSRepositoryItemCheck = Nothing
        Me.ec_scont5.NTSRepositoryItemMemo = Nothing
        Me.ec_scont5.NTSRepositoryItemText = Nothing
        Me.ec_scont5.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_scont5.OptionsFilter.AllowFilter = False
        '
        'ec_scont6
        '
        Me.ec_scont6.AppearanceCell.Options.UseBackColor = True
        Me.ec_scont6.AppearanceCell.Options.UseTextOptions = True
        Me.ec_scont6.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_scont6.Caption = "Sconto 6"
        Me.ec_scont6.Enabled = True
        Me.ec_scont6.FieldName = "ec_scont6"
        Me.ec_scont6.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_scont6.Name = "ec_scont6"
        Me.ec_scont6.NTSRepositoryComboBox = Nothing
        Me.ec_scont6.NTSRepositoryItemCheck = Nothing
        Me.ec_scont6.NTSRepositoryItemMemo = Nothing
        Me.ec_scont6.NTSRepositoryItemText = Nothing
        Me.ec_scont6.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_scont6.OptionsFilter.AllowFilter = False
        '
        'ec_magaz
        '
        Me.ec_magaz.AppearanceCell.Options.UseBackColor = True
        Me.ec_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.ec_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_magaz.Caption = "Magazzino"
        Me.ec_magaz.Enabled = True
        Me.ec_magaz.FieldName = "ec_magaz"
        Me.ec_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_magaz.Name = "ec_magaz"
        Me.ec_magaz.NTSRepositoryComboBox = Nothing
        Me.ec_magaz.NTSRepositoryItemCheck = Nothing
        Me.ec_magaz.NTSRepositoryItemMemo = Nothing
        Me.ec_magaz.NTSRepositoryItemText = Nothing
        Me.ec_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_magaz.OptionsFilter.AllowFilter = False
        '
        'xxo_magaz
        '
        Me.xxo_magaz.AppearanceCell.Options.UseBackColor = True
        Me.xxo_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.xxo_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_magaz.OptionsColumn.ReadOnly = True
        Me.xxo_magaz.OptionsFilter.AllowFilter = False
        '
        'ec_datcons
        '
        Me.ec_datcons.AppearanceCell.Options.UseBackColor = True
        Me.ec_datcons.AppearanceCell.Options.UseTextOptions = True
        Me.ec_datcons.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_datcons.Caption = "Data cons."
        Me.ec_datcons.Enabled = True
        Me.ec_datcons.FieldName = "ec_datcons"
        Me.ec_datcons.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_datcons.Name = "ec_datcons"
        Me.ec_datcons.NTSRepositoryComboBox = Nothing
        Me.ec_datcons.NTSRepositoryItemCheck = Nothing
        Me.ec_datcons.NTSRepositoryItemMemo = Nothing
        Me.ec_datcons.NTSRepositoryItemText = Nothing
        Me.ec_datcons.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_datcons.OptionsFilter.AllowFilter = False
        Me.ec_datcons.Visible = True
        Me.ec_datcons.VisibleIndex = 13
        '
        'ec_confermato
        '
        Me.ec_confermato.AppearanceCell.Options.UseBackColor = True
        Me.ec_confermato.AppearanceCell.Options.UseTextOptions = True
        Me.ec_confermato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_confermato.Caption = "Confermato"
        Me.ec_confermato.Enabled = True
        Me.ec_confermato.FieldName = "ec_confermato"
        Me.ec_confermato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_confermato.Name = "ec_confermato"
        Me.ec_confermato.NTSRepositoryComboBox = Nothing
        Me.ec_confermato.NTSRepositoryItemCheck = Nothing
        Me.ec_confermato.NTSRepositoryItemMemo = Nothing
        Me.ec_confermato.NTSRepositoryItemText = Nothing
        Me.ec_confermato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_confermato.OptionsFilter.AllowFilter = False
        '
        'ec_rilasciato
        '
        Me.ec_rilasciato.AppearanceCell.Options.UseBackColor = True
        Me.ec_rilasciato.AppearanceCell.Options.UseTextOptions = True

    End Sub

#End Region


End Class
