Partial Public Class FRMCSGSCO

  Inherits SytaVan.FRM__CHIL

#Region " Windows Form Designer generated code "

  Private Sub InitializeComponentPart4()

    '
    'grRighe
    '
    Me.grRighe.MainView = Me.grvRighe
    Me.grRighe.Name = "grRighe"
    Me.grRighe.Size = New System.Drawing.Size(738, 144)
    Me.grRighe.TabIndex = 63
    Me.grRighe.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRighe})
    '
    'grvRighe
    '
    Me.grvRighe.ActiveFilterEnabled = False
    Me.grvRighe.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codditt, _
      Me.nnr_numcontr, _
      Me.nnr_riga, _
      Me.nnr_codart, _
      Me.xx_codart, _
      Me.nnr_matric, _
      Me.nnr_descanf, _
      Me.nnr_cartcanas, _
      Me.xx_cartcanas, _
      Me.nnr_quant, _
      Me.nnr_prezzoun, _
      Me.nnr_scont1, _
      Me.nnr_scont2, _
      Me.nnr_scont3, _
      Me.nnr_scont4, _
      Me.nnr_scont5, _
      Me.nnr_scont6, _
      Me.nnr_canonean, _
      Me.nnr_canone, _
      Me.nnr_canonef, _
      Me.nnr_datiniz, _
      Me.nnr_datdisd, _
      Me.nnr_fatturato, _
      Me.nnr_canonefat, _
      Me.nnr_codiva, _
      Me.xx_codiva, _
      Me.nnr_controp, _
      Me.xx_controp, _
      Me.nnr_contocontr, _
      Me.xx_contocontr, _
      Me.nnr_provv, _
      Me.nnr_provv2, _
      Me.nnr_vprovv, _
      Me.nnr_vprovv2, _
      Me.nnr_note, _
      Me.nnr_ultagg, _
      Me.nnr_opnome, _
      Me.nnr_tiporiga, _
      Me.nnr_rinnid, _
      Me.nnr_rigapadre, _
      Me.nnr_contsc1, _
      Me.nnr_przcont1_1, _
      Me.nnr_przcont2_1, _
      Me.nnr_contsc2, _
      Me.nnr_przcont1_2, _
      Me.nnr_przcont2_2, _
      Me.nnr_contsc3, _
      Me.nnr_przcont1_3, _
      Me.nnr_przcont2_3, _
      Me.nnr_contsc4, _
      Me.nnr_przcont1_4, _
      Me.nnr_przcont2_4, _
      Me.nnr_vriscat})
    Me.grvRighe.Enabled = True
    Me.grvRighe.GridControl = Me.grRighe
    Me.grvRighe.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways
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
    Me.grvRighe.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
    Me.grvRighe.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
    Me.grvRighe.OptionsView.ShowGroupPanel = False
    Me.grvRighe.RowHeight = 14
    '
    'codditt
    '
    Me.codditt.AppearanceCell.Options.UseBackColor = True
    Me.codditt.AppearanceCell.Options.UseTextOptions = True
    Me.codditt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.codditt.Caption = "codditt"
    Me.codditt.Enabled = False
    Me.codditt.FieldName = "codditt"
    Me.codditt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.codditt.Name = "codditt"
    Me.codditt.NTSRepositoryComboBox = Nothing
    Me.codditt.NTSRepositoryItemCheck = Nothing
    Me.codditt.NTSRepositoryItemMemo = Nothing
    Me.codditt.NTSRepositoryItemText = Nothing
    Me.codditt.OptionsColumn.AllowEdit = False
    Me.codditt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.codditt.OptionsColumn.ReadOnly = True
    Me.codditt.OptionsFilter.AllowFilter = False
    '
    'nnr_numcontr
    '
    Me.nnr_numcontr.AppearanceCell.Options.UseBackColor = True
    Me.nnr_numcontr.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_numcontr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_numcontr.Caption = "N. contratto"
    Me.nnr_numcontr.Enabled = False
    Me.nnr_numcontr.FieldName = "nnr_numcontr"
    Me.nnr_numcontr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_numcontr.Name = "nnr_numcontr"
    Me.nnr_numcontr.NTSRepositoryComboBox = Nothing
    Me.nnr_numcontr.NTSRepositoryItemCheck = Nothing
    Me.nnr_numcontr.NTSRepositoryItemMemo = Nothing
    Me.nnr_numcontr.NTSRepositoryItemText = Nothing
    Me.nnr_numcontr.OptionsColumn.AllowEdit = False
    Me.nnr_numcontr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_numcontr.OptionsColumn.ReadOnly = True
    Me.nnr_numcontr.OptionsFilter.AllowFilter = False
    '
    'nnr_riga
    '
    Me.nnr_riga.AppearanceCell.Options.UseBackColor = True
    Me.nnr_riga.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_riga.Caption = "Riga"
    Me.nnr_riga.Enabled = False
    Me.nnr_riga.FieldName = "nnr_riga"
    Me.nnr_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_riga.Name = "nnr_riga"
    Me.nnr_riga.NTSRepositoryComboBox = Nothing
    Me.nnr_riga.NTSRepositoryItemCheck = Nothing
    Me.nnr_riga.NTSRepositoryItemMemo = Nothing
    Me.nnr_riga.NTSRepositoryItemText = Nothing
    Me.nnr_riga.OptionsColumn.AllowEdit = False
    Me.nnr_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_riga.OptionsColumn.ReadOnly = True
    Me.nnr_riga.OptionsFilter.AllowFilter = False
    Me.nnr_riga.Visible = True
    Me.nnr_riga.VisibleIndex = 0
    '
    'nnr_codart
    '
    Me.nnr_codart.AppearanceCell.Options.UseBackColor = True
    Me.nnr_codart.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_codart.Caption = "Articolo"
    Me.nnr_codart.Enabled = True
    Me.nnr_codart.FieldName = "nnr_codart"
    Me.nnr_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_codart.Name = "nnr_codart"
    Me.nnr_codart.NTSRepositoryComboBox = Nothing
    Me.nnr_codart.NTSRepositoryItemCheck = Nothing
    Me.nnr_codart.NTSRepositoryItemMemo = Nothing
    Me.nnr_codart.NTSRepositoryItemText = Nothing
    Me.nnr_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_codart.OptionsFilter.AllowFilter = False
    Me.nnr_codart.Visible = True
    Me.nnr_codart.VisibleIndex = 1
    '
    'xx_codart
    '
    Me.xx_codart.AppearanceCell.Options.UseBackColor = True
    Me.xx_codart.AppearanceCell.Options.UseTextOptions = True
    Me.xx_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_codart.Caption = "Descrizione articolo"
    Me.xx_codart.Enabled = False
    Me.xx_codart.FieldName = "xx_codart"
    Me.xx_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_codart.Name = "xx_codart"
    Me.xx_codart.NTSRepositoryComboBox = Nothing
    Me.xx_codart.NTSRepositoryItemCheck = Nothing
    Me.xx_codart.NTSRepositoryItemMemo = Nothing
    Me.xx_codart.NTSRepositoryItemText = Nothing
    Me.xx_codart.OptionsColumn.AllowEdit = False
    Me.xx_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.xx_codart.OptionsColumn.ReadOnly = True
    Me.xx_codart.OptionsFilter.AllowFilter = False
    Me.xx_codart.Visible = True
    Me.xx_codart.VisibleIndex = 2
    '
    'nnr_matric
    '
    Me.nnr_matric.AppearanceCell.Options.UseBackColor = True
    Me.nnr_matric.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_matric.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_matric.Caption = "Matricola"
    Me.nnr_matric.Enabled = True
    Me.nnr_matric.FieldName = "nnr_matric"
    Me.nnr_matric.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_matric.Name = "nnr_matric"
    Me.nnr_matric.NTSRepositoryComboBox = Nothing
    Me.nnr_matric.NTSRepositoryItemCheck = Nothing
    Me.nnr_matric.NTSRepositoryItemMemo = Nothing
    Me.nnr_matric.NTSRepositoryItemText = Nothing
    Me.nnr_matric.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_matric.OptionsFilter.AllowFilter = False
    Me.nnr_matric.Visible = True
    Me.nnr_matric.VisibleIndex = 3
    '
    'nnr_descanf
    '
    Me.nnr_descanf.AppearanceCell.Options.UseBackColor = True
    Me.nnr_descanf.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_descanf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_descanf.Caption = "Descr. in fattura canone"
    Me.nnr_descanf.Enabled = True
    Me.nnr_descanf.FieldName = "nnr_descanf"
    Me.nnr_descanf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_descanf.Name = "nnr_descanf"
    Me.nnr_descanf.NTSRepositoryComboBox = Nothing
    Me.nnr_descanf.NTSRepositoryItemCheck = Nothing
    Me.nnr_descanf.NTSRepositoryItemMemo = Nothing
    Me.nnr_descanf.NTSRepositoryItemText = Nothing
    Me.nnr_descanf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_descanf.OptionsFilter.AllowFilter = False
    Me.nnr_descanf.Visible = True
    Me.nnr_descanf.VisibleIndex = 4
    '
    'nnr_cartcanas
    '
    Me.nnr_cartcanas.AppearanceCell.Options.UseBackColor = True
    Me.nnr_cartcanas.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_cartcanas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_cartcanas.Caption = "Articolo canone"
    Me.nnr_cartcanas.Enabled = True
    Me.nnr_cartcanas.FieldName = "nnr_cartcanas"
    Me.nnr_cartcanas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_cartcanas.Name = "nnr_cartcanas"
    Me.nnr_cartcanas.NTSRepositoryComboBox = Nothing
    Me.nnr_cartcanas.NTSRepositoryItemCheck = Nothing
    Me.nnr_cartcanas.NTSRepositoryItemMemo = Nothing
    Me.nnr_cartcanas.NTSRepositoryItemText = Nothing
    Me.nnr_cartcanas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_cartcanas.OptionsFilter.AllowFilter = False
    Me.nnr_cartcanas.Visible = True
    Me.nnr_cartcanas.VisibleIndex = 5
    '
    'xx_cartcanas
    '
    Me.xx_cartcanas.AppearanceCell.Options.UseBackColor = True
    Me.xx_cartcanas.AppearanceCell.Options.UseTextOptions = True
    Me.xx_cartcanas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_cartcanas.Caption = "Descr. articolo canone"
    Me.xx_cartcanas.Enabled = False
    Me.xx_cartcanas.FieldName = "xx_cartcanas"
    Me.xx_cartcanas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_cartcanas.Name = "xx_cartcanas"
    Me.xx_cartcanas.NTSRepositoryComboBox = Nothing
    Me.xx_cartcanas.NTSRepositoryItemCheck = Nothing
    Me.xx_cartcanas.NTSRepositoryItemMemo = Nothing
    Me.xx_cartcanas.NTSRepositoryItemText = Nothing
    Me.xx_cartcanas.OptionsColumn.AllowEdit = False
    Me.xx_cartcanas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.xx_cartcanas.OptionsColumn.ReadOnly = True
    Me.xx_cartcanas.OptionsFilter.AllowFilter = False
    Me.xx_cartcanas.Visible = True
    Me.xx_cartcanas.VisibleIndex = 6
    '
    'nnr_quant
    '
    Me.nnr_quant.AppearanceCell.Options.UseBackColor = True
    Me.nnr_quant.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_quant.Caption = "Quantità"
    Me.nnr_quant.Enabled = True
    Me.nnr_quant.FieldName = "nnr_quant"
    Me.nnr_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_quant.Name = "nnr_quant"
    Me.nnr_quant.NTSRepositoryComboBox = Nothing
    Me.nnr_quant.NTSRepositoryItemCheck = Nothing
    Me.nnr_quant.NTSRepositoryItemMemo = Nothing
    Me.nnr_quant.NTSRepositoryItemText = Nothing
    Me.nnr_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_quant.OptionsFilter.AllowFilter = False
    Me.nnr_quant.Visible = True
    Me.nnr_quant.VisibleIndex = 7
    '
    'nnr_prezzoun
    '
    Me.nnr_prezzoun.AppearanceCell.Options.UseBackColor = True
    Me.nnr_prezzoun.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_prezzoun.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_prezzoun.Caption = "Prz. unit. canone"
    Me.nnr_prezzoun.Enabled = True
    Me.nnr_prezzoun.FieldName = "nnr_prezzoun"
    Me.nnr_prezzoun.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_prezzoun.Name = "nnr_prezzoun"
    Me.nnr_prezzoun.NTSRepositoryComboBox = Nothing
    Me.nnr_prezzoun.NTSRepositoryItemCheck = Nothing
    Me.nnr_prezzoun.NTSRepositoryItemMemo = Nothing
    Me.nnr_prezzoun.NTSRepositoryItemText = Nothing
    Me.nnr_prezzoun.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_prezzoun.OptionsFilter.AllowFilter = False
    Me.nnr_prezzoun.Visible = True
    Me.nnr_prezzoun.VisibleIndex = 8
    '
    'nnr_scont1
    '
    Me.nnr_scont1.AppearanceCell.Options.UseBackColor = True
    Me.nnr_scont1.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_scont1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_scont1.Caption = "Sconto 1"
    Me.nnr_scont1.Enabled = True
    Me.nnr_scont1.FieldName = "nnr_scont1"
    Me.nnr_scont1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_scont1.Name = "nnr_scont1"
    Me.nnr_scont1.NTSRepositoryComboBox = Nothing
    Me.nnr_scont1.NTSRepositoryItemCheck = Nothing
    Me.nnr_scont1.NTSRepositoryItemMemo = Nothing
    Me.nnr_scont1.NTSRepositoryItemText = Nothing
    Me.nnr_scont1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_scont1.OptionsFilter.AllowFilter = False
    Me.nnr_scont1.Visible = True
    Me.nnr_scont1.VisibleIndex = 9
    '
    'nnr_scont2
    '
    Me.nnr_scont2.AppearanceCell.Options.UseBackColor = True
    Me.nnr_scont2.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_scont2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_scont2.Caption = "Sconto 2"
    Me.nnr_scont2.Enabled = True
    Me.nnr_scont2.FieldName = "nnr_scont2"
    Me.nnr_scont2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_scont2.Name = "nnr_scont2"
    Me.nnr_scont2.NTSRepositoryComboBox = Nothing
    Me.nnr_scont2.NTSRepositoryItemCheck = Nothing
    Me.nnr_scont2.NTSRepositoryItemMemo = Nothing
    Me.nnr_scont2.NTSRepositoryItemText = Nothing
    Me.nnr_scont2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_scont2.OptionsFilter.AllowFilter = False
    Me.nnr_scont2.Visible = True
    Me.nnr_scont2.VisibleIndex = 10
    '
    'nnr_scont3
    '
    Me.nnr_scont3.AppearanceCell.Options.UseBackColor = True
    Me.nnr_scont3.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_scont3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_scont3.Caption = "Sconto 3"
    Me.nnr_scont3.Enabled = True
    Me.nnr_scont3.FieldName = "nnr_scont3"
    Me.nnr_scont3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_scont3.Name = "nnr_scont3"
    Me.nnr_scont3.NTSRepositoryComboBox = Nothing
    Me.nnr_scont3.NTSRepositoryItemCheck = Nothing
    Me.nnr_scont3.NTSRepositoryItemMemo = Nothing
    Me.nnr_scont3.NTSRepositoryItemText = Nothing
    Me.nnr_scont3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_scont3.OptionsFilter.AllowFilter = False
    Me.nnr_scont3.Visible = True
    Me.nnr_scont3.VisibleIndex = 11
    '
    'nnr_scont4
    '
    Me.nnr_scont4.AppearanceCell.Options.UseBackColor = True
    Me.nnr_scont4.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_scont4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_scont4.Caption = "Sconto 4"
    Me.nnr_scont4.Enabled = True
    Me.nnr_scont4.FieldName = "nnr_scont4"
    Me.nnr_scont4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_scont4.Name = "nnr_scont4"
    Me.nnr_scont4.NTSRepositoryComboBox = Nothing
    Me.nnr_scont4.NTSRepositoryItemCheck = Nothing
    Me.nnr_scont4.NTSRepositoryItemMemo = Nothing
    Me.nnr_scont4.NTSRepositoryItemText = Nothing
    Me.nnr_scont4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_scont4.OptionsFilter.AllowFilter = False
    Me.nnr_scont4.Visible = True
    Me.nnr_scont4.VisibleIndex = 12
    '
    'nnr_scont5
    '
    Me.nnr_scont5.AppearanceCell.Options.UseBackColor = True
    Me.nnr_scont5.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_scont5.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_scont5.Caption = "Sconto 5"
    Me.nnr_scont5.Enabled = True
    Me.nnr_scont5.FieldName = "nnr_scont5"
    Me.nnr_scont5.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_scont5.Name = "nnr_scont5"
    Me.nnr_scont5.NTSRepositoryComboBox = Nothing
    Me.nnr_scont5.NTSRepositoryItemCheck = Nothing
    Me.nnr_scont5.NTSRepositoryItemMemo = Nothing
    Me.nnr_scont5.NTSRepositoryItemText = Nothing
    Me.nnr_scont5.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_scont5.OptionsFilter.AllowFilter = False
    Me.nnr_scont5.Visible = True
    Me.nnr_scont5.VisibleIndex = 13
    '
    'nnr_scont6
    '
    Me.nnr_scont6.AppearanceCell.Options.UseBackColor = True
    Me.nnr_scont6.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_scont6.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_scont6.Caption = "Sconto 6"
    Me.nnr_scont6.Enabled = True
    Me.nnr_scont6.FieldName = "nnr_scont6"
    Me.nnr_scont6.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_scont6.Name = "nnr_scont6"
    Me.nnr_scont6.NTSRepositoryComboBox = Nothing
    Me.nnr_scont6.NTSRepositoryItemCheck = Nothing
    Me.nnr_scont6.NTSRepositoryItemMemo = Nothing
    Me.nnr_scont6.NTSRepositoryItemText = Nothing
    Me.nnr_scont6.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_scont6.OptionsFilter.AllowFilter = False
    Me.nnr_scont6.Visible = True
    Me.nnr_scont6.VisibleIndex = 14
    '
    'nnr_canonean
    '
    Me.nnr_canonean.AppearanceCell.Options.UseBackColor = True
    Me.nnr_canonean.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_canonean.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_canonean.Caption = "Importo contratto"
    Me.nnr_canonean.Enabled = True
    Me.nnr_canonean.FieldName = "nnr_canonean"
    Me.nnr_canonean.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_canonean.Name = "nnr_canonean"
    Me.nnr_canonean.NTSRepositoryComboBox = Nothing
    Me.nnr_canonean.NTSRepositoryItemCheck = Nothing
    Me.nnr_canonean.NTSRepositoryItemMemo = Nothing
    Me.nnr_canonean.NTSRepositoryItemText = Nothing
    Me.nnr_canonean.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_canonean.OptionsFilter.AllowFilter = False
    Me.nnr_canonean.Visible = True
    Me.nnr_canonean.VisibleIndex = 15
    '
    'nnr_canone
    '
    Me.nnr_canone.AppearanceCell.Options.UseBackColor = True
    Me.nnr_canone.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_canone.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_canone.Caption = "Importo da fatturare"
    Me.nnr_canone.Enabled = True
    Me.nnr_canone.FieldName = "nnr_canone"
    Me.nnr_canone.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_canone.Name = "nnr_canone"
    Me.nnr_canone.NTSRepositoryComboBox = Nothing
    Me.nnr_canone.NTSRepositoryItemCheck = Nothing
    Me.nnr_canone.NTSRepositoryItemMemo = Nothing
    Me.nnr_canone.NTSRepositoryItemText = Nothing
    Me.nnr_canone.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_canone.OptionsFilter.AllowFilter = False
    Me.nnr_canone.Visible = True
    Me.nnr_canone.VisibleIndex = 16
    '
    'nnr_canonef
    '
    Me.nnr_canonef.AppearanceCell.Options.UseBackColor = True
    Me.nnr_canonef.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_canonef.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_canonef.Caption = "Canone futuro"
    Me.nnr_canonef.Enabled = False
    Me.nnr_canonef.FieldName = "nnr_canonef"
    Me.nnr_canonef.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_canonef.Name = "nnr_canonef"
    Me.nnr_canonef.NTSRepositoryComboBox = Nothing
    Me.nnr_canonef.NTSRepositoryItemCheck = Nothing
    Me.nnr_canonef.NTSRepositoryItemMemo = Nothing
    Me.nnr_canonef.NTSRepositoryItemText = Nothing
    Me.nnr_canonef.OptionsColumn.AllowEdit = False
    Me.nnr_canonef.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_canonef.OptionsColumn.ReadOnly = True
    Me.nnr_canonef.OptionsFilter.AllowFilter = False
    '
    'nnr_datiniz
    '
    Me.nnr_datiniz.AppearanceCell.Options.UseBackColor = True
    Me.nnr_datiniz.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_datiniz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_datiniz.Caption = "Data in. val."
    Me.nnr_datiniz.Enabled = True
    Me.nnr_datiniz.FieldName = "nnr_datiniz"
    Me.nnr_datiniz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_datiniz.Name = "nnr_datiniz"
    Me.nnr_datiniz.NTSRepositoryComboBox = Nothing
    Me.nnr_datiniz.NTSRepositoryItemCheck = Nothing
    Me.nnr_datiniz.NTSRepositoryItemMemo = Nothing
    Me.nnr_datiniz.NTSRepositoryItemText = Nothing
    Me.nnr_datiniz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_datiniz.OptionsFilter.AllowFilter = False
    '
    'nnr_datdisd
    '
    Me.nnr_datdisd.AppearanceCell.Options.UseBackColor = True
    Me.nnr_datdisd.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_datdisd.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_datdisd.Caption = "Data fine"
    Me.nnr_datdisd.Enabled = True
    Me.nnr_datdisd.FieldName = "nnr_datdisd"
    Me.nnr_datdisd.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_datdisd.Name = "nnr_datdisd"
    Me.nnr_datdisd.NTSRepositoryComboBox = Nothing
    Me.nnr_datdisd.NTSRepositoryItemCheck = Nothing
    Me.nnr_datdisd.NTSRepositoryItemMemo = Nothing
    Me.nnr_datdisd.NTSRepositoryItemText = Nothing
    Me.nnr_datdisd.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_datdisd.OptionsFilter.AllowFilter = False
    '
    'nnr_fatturato
    '
    Me.nnr_fatturato.AppearanceCell.Options.UseBackColor = True
    Me.nnr_fatturato.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_fatturato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_fatturato.Caption = "Fatturato"
    Me.nnr_fatturato.Enabled = True
    Me.nnr_fatturato.FieldName = "nnr_fatturato"
    Me.nnr_fatturato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_fatturato.Name = "nnr_fatturato"
    Me.nnr_fatturato.NTSRepositoryComboBox = Nothing
    Me.nnr_fatturato.NTSRepositoryItemCheck = Nothing
    Me.nnr_fatturato.NTSRepositoryItemMemo = Nothing
    Me.nnr_fatturato.NTSRepositoryItemText = Nothing
    Me.nnr_fatturato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_fatturato.OptionsFilter.AllowFilter = False
    Me.nnr_fatturato.Visible = True
    Me.nnr_fatturato.VisibleIndex = 17
    '
    'nnr_canonefat
    '
    Me.nnr_canonefat.AppearanceCell.Options.UseBackColor = True
    Me.nnr_canonefat.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_canonefat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_canonefat.Caption = "Importo fatturato"
    Me.nnr_canonefat.Enabled = True
    Me.nnr_canonefat.FieldName = "nnr_canonefat"
    Me.nnr_canonefat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_canonefat.Name = "nnr_canonefat"
    Me.nnr_canonefat.NTSRepositoryComboBox = Nothing
    Me.nnr_canonefat.NTSRepositoryItemCheck = Nothing
    Me.nnr_canonefat.NTSRepositoryItemMemo = Nothing
    Me.nnr_canonefat.NTSRepositoryItemText = Nothing
    Me.nnr_canonefat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_canonefat.OptionsFilter.AllowFilter = False
    Me.nnr_canonefat.Visible = True
    Me.nnr_canonefat.VisibleIndex = 18
    '
    'nnr_codiva
    '
    Me.nnr_codiva.AppearanceCell.Options.UseBackColor = True
    Me.nnr_codiva.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_codiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_codiva.Caption = "Codice Iva"
    Me.nnr_codiva.Enabled = True
    Me.nnr_codiva.FieldName = "nnr_codiva"
    Me.nnr_codiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_codiva.Name = "nnr_codiva"
    Me.nnr_codiva.NTSRepositoryComboBox = Nothing
    Me.nnr_codiva.NTSRepositoryItemCheck = Nothing
    Me.nnr_codiva.NTSRepositoryItemMemo = Nothing
    Me.nnr_codiva.NTSRepositoryItemText = Nothing
    Me.nnr_codiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_codiva.OptionsFilter.AllowFilter = False
    Me.nnr_codiva.Visible = True
    Me.nnr_codiva.VisibleIndex = 19
    '
    'xx_codiva
    '
    Me.xx_codiva.AppearanceCell.Options.UseBackColor = True
    Me.xx_codiva.AppearanceCell.Options.UseTextOptions = True
    Me.xx_codiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_codiva.Caption = "Descr. Iva"
    Me.xx_codiva.Enabled = False
    Me.xx_codiva.FieldName = "xx_codiva"
    Me.xx_codiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_codiva.Name = "xx_codiva"
    Me.xx_codiva.NTSRepositoryComboBox = Nothing
    Me.xx_codiva.NTSRepositoryItemCheck = Nothing
    Me.xx_codiva.NTSRepositoryItemMemo = Nothing
    Me.xx_codiva.NTSRepositoryItemText = Nothing
    Me.xx_codiva.OptionsColumn.AllowEdit = False
    Me.xx_codiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.xx_codiva.OptionsColumn.ReadOnly = True
    Me.xx_codiva.OptionsFilter.AllowFilter = False
    Me.xx_codiva.Visible = True
    Me.xx_codiva.VisibleIndex = 20
    '
    'nnr_controp
    '
    Me.nnr_controp.AppearanceCell.Options.UseBackColor = True
    Me.nnr_controp.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_controp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_controp.Caption = "Contropartita"
    Me.nnr_controp.Enabled = True
    Me.nnr_controp.FieldName = "nnr_controp"
    Me.nnr_controp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_controp.Name = "nnr_controp"
    Me.nnr_controp.NTSRepositoryComboBox = Nothing
    Me.nnr_controp.NTSRepositoryItemCheck = Nothing
    Me.nnr_controp.NTSRepositoryItemMemo = Nothing
    Me.nnr_controp.NTSRepositoryItemText = Nothing
    Me.nnr_controp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_controp.OptionsFilter.AllowFilter = False
    Me.nnr_controp.Visible = True
    Me.nnr_controp.VisibleIndex = 21
    '
    'xx_controp
    '
    Me.xx_controp.AppearanceCell.Options.UseBackColor = True
    Me.xx_controp.AppearanceCell.Options.UseTextOptions = True
    Me.xx_controp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_controp.Caption = "Descr. contropartita"
    Me.xx_controp.Enabled = False
    Me.xx_controp.FieldName = "xx_controp"
    Me.xx_controp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_controp.Name = "xx_controp"
    Me.xx_controp.NTSRepositoryComboBox = Nothing
    Me.xx_controp.NTSRepositoryItemCheck = Nothing
    Me.xx_controp.NTSRepositoryItemMemo = Nothing
    Me.xx_controp.NTSRepositoryItemText = Nothing
    Me.xx_controp.OptionsColumn.AllowEdit = False
    Me.xx_controp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.xx_controp.OptionsColumn.ReadOnly = True
    Me.xx_controp.OptionsFilter.AllowFilter = False
    Me.xx_controp.Visible = True
    Me.xx_controp.VisibleIndex = 22
    '
    'nnr_contocontr
    '
    Me.nnr_contocontr.AppearanceCell.Options.UseBackColor = True
    Me.nnr_contocontr.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_contocontr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_contocontr.Caption = "Conto CA"
    Me.nnr_contocontr.Enabled = True
    Me.nnr_contocontr.FieldName = "nnr_contocontr"
    Me.nnr_contocontr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_contocontr.Name = "nnr_contocontr"
    Me.nnr_contocontr.NTSRepositoryComboBox = Nothing
    Me.nnr_contocontr.NTSRepositoryItemCheck = Nothing
    Me.nnr_contocontr.NTSRepositoryItemMemo = Nothing
    Me.nnr_contocontr.NTSRepositoryItemText = Nothing
    Me.nnr_contocontr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_contocontr.OptionsFilter.AllowFilter = False
    Me.nnr_contocontr.Visible = True
    Me.nnr_contocontr.VisibleIndex = 23
    '
    'xx_contocontr
    '
    Me.xx_contocontr.AppearanceCell.Options.UseBackColor = True
    Me.xx_contocontr.AppearanceCell.Options.UseTextOptions = True
    Me.xx_contocontr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.xx_contocontr.Caption = "Descr. conto CA"
    Me.xx_contocontr.Enabled = False
    Me.xx_contocontr.FieldName = "xx_contocontr"
    Me.xx_contocontr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.xx_contocontr.Name = "xx_contocontr"
    Me.xx_contocontr.NTSRepositoryComboBox = Nothing
    Me.xx_contocontr.NTSRepositoryItemCheck = Nothing
    Me.xx_contocontr.NTSRepositoryItemMemo = Nothing
    Me.xx_contocontr.NTSRepositoryItemText = Nothing
    Me.xx_contocontr.OptionsColumn.AllowEdit = False
    Me.xx_contocontr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.xx_contocontr.OptionsColumn.ReadOnly = True
    Me.xx_contocontr.OptionsFilter.AllowFilter = False
    Me.xx_contocontr.Visible = True
    Me.xx_contocontr.VisibleIndex = 24
    '
    'nnr_provv
    '
    Me.nnr_provv.AppearanceCell.Options.UseBackColor = True
    Me.nnr_provv.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_provv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_provv.Caption = "% provv. 1"
    Me.nnr_provv.Enabled = True
    Me.nnr_provv.FieldName = "nnr_provv"
    Me.nnr_provv.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_provv.Name = "nnr_provv"
    Me.nnr_provv.NTSRepositoryComboBox = Nothing
    Me.nnr_provv.NTSRepositoryItemCheck = Nothing
    Me.nnr_provv.NTSRepositoryItemMemo = Nothing
    Me.nnr_provv.NTSRepositoryItemText = Nothing
    Me.nnr_provv.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_provv.OptionsFilter.AllowFilter = False
    Me.nnr_provv.Visible = True
    Me.nnr_provv.VisibleIndex = 25
    '
    'nnr_provv2
    '
    Me.nnr_provv2.AppearanceCell.Options.UseBackColor = True
    Me.nnr_provv2.AppearanceCell.Options.UseTextOptions = True
    Me.nnr_provv2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.nnr_provv2.Caption = "% provv. 2"
    Me.nnr_provv2.Enabled = True
    Me.nnr_provv2.FieldName = "nnr_provv2"
    Me.nnr_provv2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    Me.nnr_provv2.Name = "nnr_provv2"
    Me.nnr_provv2.NTSRepositoryComboBox = Nothing
    Me.nnr_provv2.NTSRepositoryItemCheck = Nothing
    Me.nnr_provv2.NTSRepositoryItemMemo = Nothing
    Me.nnr_provv2.NTSRepositoryItemText = Nothing
    Me.nnr_provv2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
    Me.nnr_provv2.OptionsFilter.AllowFilter = False
    Me.nnr_provv2.Visible = True
    Me.nnr_provv2.VisibleIndex = 26
    '
    'nnr_vprovv
    '
    Me.nnr_vprovv.AppearanceCell.Options.UseBackColor = True

  End Sub

#End Region

End Class
