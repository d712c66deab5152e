Partial Class FRMCSGSCO
    Inherits FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Private Sub InitializeComponentPart5()
        '
        'nnr_vprovv
        '
        Me.nnr_vprovv.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_vprovv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_vprovv.Caption = "Valore provv. 1"
        Me.nnr_vprovv.Enabled = True
        Me.nnr_vprovv.FieldName = "nnr_vprovv"
        Me.nnr_vprovv.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_vprovv.Name = "nnr_vprovv"
        Me.nnr_vprovv.NTSRepositoryComboBox = Nothing
        Me.nnr_vprovv.NTSRepositoryItemCheck = Nothing
        Me.nnr_vprovv.NTSRepositoryItemMemo = Nothing
        Me.nnr_vprovv.NTSRepositoryItemText = Nothing
        Me.nnr_vprovv.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_vprovv.OptionsFilter.AllowFilter = False
        Me.nnr_vprovv.Visible = True
        Me.nnr_vprovv.VisibleIndex = 27
        '
        'nnr_vprovv2
        '
        Me.nnr_vprovv2.AppearanceCell.Options.UseBackColor = True
        Me.nnr_vprovv2.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_vprovv2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_vprovv2.Caption = "Valore provv. 2"
        Me.nnr_vprovv2.Enabled = True
        Me.nnr_vprovv2.FieldName = "nnr_vprovv2"
        Me.nnr_vprovv2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_vprovv2.Name = "nnr_vprovv2"
        Me.nnr_vprovv2.NTSRepositoryComboBox = Nothing
        Me.nnr_vprovv2.NTSRepositoryItemCheck = Nothing
        Me.nnr_vprovv2.NTSRepositoryItemMemo = Nothing
        Me.nnr_vprovv2.NTSRepositoryItemText = Nothing
        Me.nnr_vprovv2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_vprovv2.OptionsFilter.AllowFilter = False
        Me.nnr_vprovv2.Visible = True
        Me.nnr_vprovv2.VisibleIndex = 28
        '
        'nnr_note
        '
        Me.nnr_note.AppearanceCell.Options.UseBackColor = True
        Me.nnr_note.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_note.Caption = "Note"
        Me.nnr_note.Enabled = True
        Me.nnr_note.FieldName = "nnr_note"
        Me.nnr_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_note.Name = "nnr_note"
        Me.nnr_note.NTSRepositoryComboBox = Nothing
        Me.nnr_note.NTSRepositoryItemCheck = Nothing
        Me.nnr_note.NTSRepositoryItemMemo = Nothing
        Me.nnr_note.NTSRepositoryItemText = Nothing
        Me.nnr_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_note.OptionsFilter.AllowFilter = False
        Me.nnr_note.Visible = True
        Me.nnr_note.VisibleIndex = 29
        '
        'nnr_ultagg
        '
        Me.nnr_ultagg.AppearanceCell.Options.UseBackColor = True
        Me.nnr_ultagg.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_ultagg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_ultagg.Caption = "Ult. aggiornamento"
        Me.nnr_ultagg.Enabled = False
        Me.nnr_ultagg.FieldName = "nnr_ultagg"
        Me.nnr_ultagg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_ultagg.Name = "nnr_ultagg"
        Me.nnr_ultagg.NTSRepositoryComboBox = Nothing
        Me.nnr_ultagg.NTSRepositoryItemCheck = Nothing
        Me.nnr_ultagg.NTSRepositoryItemMemo = Nothing
        Me.nnr_ultagg.NTSRepositoryItemText = Nothing
        Me.nnr_ultagg.OptionsColumn.AllowEdit = False
        Me.nnr_ultagg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_ultagg.OptionsColumn.ReadOnly = True
        Me.nnr_ultagg.OptionsFilter.AllowFilter = False
        '
        'nnr_opnome
        '
        Me.nnr_opnome.AppearanceCell.Options.UseBackColor = True
        Me.nnr_opnome.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_opnome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_opnome.Caption = "Operatore"
        Me.nnr_opnome.Enabled = False
        Me.nnr_opnome.FieldName = "nnr_opnome"
        Me.nnr_opnome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_opnome.Name = "nnr_opnome"
        Me.nnr_opnome.NTSRepositoryComboBox = Nothing
        Me.nnr_opnome.NTSRepositoryItemCheck = Nothing
        Me.nnr_opnome.NTSRepositoryItemMemo = Nothing
        Me.nnr_opnome.NTSRepositoryItemText = Nothing
        Me.nnr_opnome.OptionsColumn.AllowEdit = False
        Me.nnr_opnome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_opnome.OptionsColumn.ReadOnly = True
        Me.nnr_opnome.OptionsFilter.AllowFilter = False
        '
        'nnr_tiporiga
        '
        Me.nnr_tiporiga.AppearanceCell.Options.UseBackColor = True
        Me.nnr_tiporiga.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_tiporiga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_tiporiga.Caption = "Tipo riga"
        Me.nnr_tiporiga.Enabled = True
        Me.nnr_tiporiga.FieldName = "nnr_tiporiga"
        Me.nnr_tiporiga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_tiporiga.Name = "nnr_tiporiga"
        Me.nnr_tiporiga.NTSRepositoryComboBox = Nothing
        Me.nnr_tiporiga.NTSRepositoryItemCheck = Nothing
        Me.nnr_tiporiga.NTSRepositoryItemMemo = Nothing
        Me.nnr_tiporiga.NTSRepositoryItemText = Nothing
        Me.nnr_tiporiga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_tiporiga.OptionsFilter.AllowFilter = False
        '
        'nnr_rinnid
        '
        Me.nnr_rinnid.AppearanceCell.Options.UseBackColor = True
        Me.nnr_rinnid.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_rinnid.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_rinnid.Caption = "Id rinnovo"
        Me.nnr_rinnid.Enabled = False
        Me.nnr_rinnid.FieldName = "nnr_rinnid"
        Me.nnr_rinnid.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_rinnid.Name = "nnr_rinnid"
        Me.nnr_rinnid.NTSRepositoryComboBox = Nothing
        Me.nnr_rinnid.NTSRepositoryItemCheck = Nothing
        Me.nnr_rinnid.NTSRepositoryItemMemo = Nothing
        Me.nnr_rinnid.NTSRepositoryItemText = Nothing
        Me.nnr_rinnid.OptionsColumn.AllowEdit = False
        Me.nnr_rinnid.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_rinnid.OptionsColumn.ReadOnly = True
        Me.nnr_rinnid.OptionsFilter.AllowFilter = False
        '
        'nnr_rigapadre
        '
        Me.nnr_rigapadre.AppearanceCell.Options.UseBackColor = True
        Me.nnr_rigapadre.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_rigapadre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_rigapadre.Caption = "Riga padre"
        Me.nnr_rigapadre.Enabled = False
        Me.nnr_rigapadre.FieldName = "nnr_rigapadre"
        Me.nnr_rigapadre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_rigapadre.Name = "nnr_rigapadre"
        Me.nnr_rigapadre.NTSRepositoryComboBox = Nothing
        Me.nnr_rigapadre.NTSRepositoryItemCheck = Nothing
        Me.nnr_rigapadre.NTSRepositoryItemMemo = Nothing
        Me.nnr_rigapadre.NTSRepositoryItemText = Nothing
        Me.nnr_rigapadre.OptionsColumn.AllowEdit = False
        Me.nnr_rigapadre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_rigapadre.OptionsColumn.ReadOnly = True
        Me.nnr_rigapadre.OptionsFilter.AllowFilter = False
        '
        'nnr_contsc1
        '
        Me.nnr_contsc1.AppearanceCell.Options.UseBackColor = True
        Me.nnr_contsc1.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_contsc1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_contsc1.Caption = "Lim/cont. 1"
        Me.nnr_contsc1.Enabled = True
        Me.nnr_contsc1.FieldName = "nnr_contsc1"
        Me.nnr_contsc1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_contsc1.Name = "nnr_contsc1"
        Me.nnr_contsc1.NTSRepositoryComboBox = Nothing
        Me.nnr_contsc1.NTSRepositoryItemCheck = Nothing
        Me.nnr_contsc1.NTSRepositoryItemMemo = Nothing
        Me.nnr_contsc1.NTSRepositoryItemText = Nothing
        Me.nnr_contsc1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_contsc1.OptionsFilter.AllowFilter = False
        Me.nnr_contsc1.Visible = True
        Me.nnr_contsc1.VisibleIndex = 30
        '
        'nnr_przcont1_1
        '
        Me.nnr_przcont1_1.AppearanceCell.Options.UseBackColor = True
        Me.nnr_przcont1_1.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_przcont1_1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_przcont1_1.Caption = "Prz.un.1(1°scagl)"
        Me.nnr_przcont1_1.Enabled = True
        Me.nnr_przcont1_1.FieldName = "nnr_przcont1_1"
        Me.nnr_przcont1_1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_przcont1_1.Name = "nnr_przcont1_1"
        Me.nnr_przcont1_1.NTSRepositoryComboBox = Nothing
        Me.nnr_przcont1_1.NTSRepositoryItemCheck = Nothing
        Me.nnr_przcont1_1.NTSRepositoryItemMemo = Nothing
        Me.nnr_przcont1_1.NTSRepositoryItemText = Nothing
        Me.nnr_przcont1_1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_przcont1_1.OptionsFilter.AllowFilter = False
        Me.nnr_przcont1_1.Visible = True
        Me.nnr_przcont1_1.VisibleIndex = 31
        '
        'nnr_przcont2_1
        '
        Me.nnr_przcont2_1.AppearanceCell.Options.UseBackColor = True
        Me.nnr_przcont2_1.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_przcont2_1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_przcont2_1.Caption = "Prz.un.1(2°scagl.)"
        Me.nnr_przcont2_1.Enabled = True
        Me.nnr_przcont2_1.FieldName = "nnr_przcont2_1"
        Me.nnr_przcont2_1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_przcont2_1.Name = "nnr_przcont2_1"
        Me.nnr_przcont2_1.NTSRepositoryComboBox = Nothing
        Me.nnr_przcont2_1.NTSRepositoryItemCheck = Nothing
        Me.nnr_przcont2_1.NTSRepositoryItemMemo = Nothing
        Me.nnr_przcont2_1.NTSRepositoryItemText = Nothing
        Me.nnr_przcont2_1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_przcont2_1.OptionsFilter.AllowFilter = False
        Me.nnr_przcont2_1.Visible = True
        Me.nnr_przcont2_1.VisibleIndex = 32
        '
        'nnr_contsc2
        '
        Me.nnr_contsc2.AppearanceCell.Options.UseBackColor = True
        Me.nnr_contsc2.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_contsc2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_contsc2.Caption = "Lim/cont. 2"
        Me.nnr_contsc2.Enabled = True
        Me.nnr_contsc2.FieldName = "nnr_contsc2"
        Me.nnr_contsc2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_contsc2.Name = "nnr_contsc2"
        Me.nnr_contsc2.NTSRepositoryComboBox = Nothing
        Me.nnr_contsc2.NTSRepositoryItemCheck = Nothing
        Me.nnr_contsc2.NTSRepositoryItemMemo = Nothing
        Me.nnr_contsc2.NTSRepositoryItemText = Nothing
        Me.nnr_contsc2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_contsc2.OptionsFilter.AllowFilter = False
        Me.nnr_contsc2.Visible = True
        Me.nnr_contsc2.VisibleIndex = 33
        '
        'nnr_przcont1_2
        '
        Me.nnr_przcont1_2.AppearanceCell.Options.UseBackColor = True
        Me.nnr_przcont1_2.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_przcont1_2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_przcont1_2.Caption = "Prz.un.2(1°scagl.)"
        Me.nnr_przcont1_2.Enabled = True
        Me.nnr_przcont1_2.FieldName = "nnr_przcont1_2"
        Me.nnr_przcont1_2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_przcont1_2.Name = "nnr_przcont1_2"
        Me.nnr_przcont1_2.NTSRepositoryComboBox = Nothing
        Me.nnr_przcont1_2.NTSRepositoryItemCheck = Nothing
        Me.nnr_przcont1_2.NTSRepositoryItemMemo = Nothing
        Me.nnr_przcont1_2.NTSRepositoryItemText = Nothing
        Me.nnr_przcont1_2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_przcont1_2.OptionsFilter.AllowFilter = False
        Me.nnr_przcont1_2.Visible = True
        Me.nnr_przcont1_2.VisibleIndex = 34
        '
        'nnr_przcont2_2
        '
        Me.nnr_przcont2_2.AppearanceCell.Options.UseBackColor = True
        Me.nnr_przcont2_2.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_przcont2_2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_przcont2_2.Caption = "Prz.un.2(2°scagl.)"
        Me.nnr_przcont2_2.Enabled = True
        Me.nnr_przcont2_2.FieldName = "nnr_przcont2_2"
        Me.nnr_przcont2_2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_przcont2_2.Name = "nnr_przcont2_2"
        Me.nnr_przcont2_2.NTSRepositoryComboBox = Nothing
        Me.nnr_przcont2_2.NTSRepositoryItemCheck = Nothing
        Me.nnr_przcont2_2.NTSRepositoryItemMemo = Nothing
        Me.nnr_przcont2_2.NTSRepositoryItemText = Nothing
        Me.nnr_przcont2_2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_przcont2_2.OptionsFilter.AllowFilter = False
        Me.nnr_przcont2_2.Visible = True
        Me.nnr_przcont2_2.VisibleIndex = 35
        '
        'nnr_contsc3
        '
        Me.nnr_contsc3.AppearanceCell.Options.UseBackColor = True
        Me.nnr_contsc3.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_contsc3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_contsc3.Caption = "Lim/cont. 3"
        Me.nnr_contsc3.Enabled = True
        Me.nnr_contsc3.FieldName = "nnr_contsc3"
        Me.nnr_contsc3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_contsc3.Name = "nnr_contsc3"
        Me.nnr_contsc3.NTSRepositoryComboBox = Nothing
        Me.nnr_contsc3.NTSRepositoryItemCheck = Nothing
        Me.nnr_contsc3.NTSRepositoryItemMemo = Nothing
        Me.nnr_contsc3.NTSRepositoryItemText = Nothing
        Me.nnr_contsc3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_contsc3.OptionsFilter.AllowFilter = False
        Me.nnr_contsc3.Visible = True
        Me.nnr_contsc3.VisibleIndex = 36
        '
        'nnr_przcont1_3
        '
        Me.nnr_przcont1_3.AppearanceCell.Options.UseBackColor = True
        Me.nnr_przcont1_3.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_przcont1_3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_przcont1_3.Caption = "Prz.un.3(1°scagl.)"
        Me.nnr_przcont1_3.Enabled = True
        Me.nnr_przcont1_3.FieldName = "nnr_przcont1_3"
        Me.nnr_przcont1_3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_przcont1_3.Name = "nnr_przcont1_3"
        Me.nnr_przcont1_3.NTSRepositoryComboBox = Nothing
        Me.nnr_przcont1_3.NTSRepositoryItemCheck = Nothing
        Me.nnr_przcont1_3.NTSRepositoryItemMemo = Nothing
        Me.nnr_przcont1_3.NTSRepositoryItemText = Nothing
        Me.nnr_przcont1_3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_przcont1_3.OptionsFilter.AllowFilter = False
        Me.nnr_przcont1_3.Visible = True
        Me.nnr_przcont1_3.VisibleIndex = 37
        '
        'nnr_przcont2_3
        '
        Me.nnr_przcont2_3.AppearanceCell.Options.UseBackColor = True
        Me.nnr_przcont2_3.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_przcont2_3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_przcont2_3.Caption = "Prz.un.3(2°scagl.)"
        Me.nnr_przcont2_3.Enabled = True
        Me.nnr_przcont2_3.FieldName = "nnr_przcont2_3"
        Me.nnr_przcont2_3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_przcont2_3.Name = "nnr_przcont2_3"
        Me.nnr_przcont2_3.NTSRepositoryComboBox = Nothing
        Me.nnr_przcont2_3.NTSRepositoryItemCheck = Nothing
        Me.nnr_przcont2_3.NTSRepositoryItemMemo = Nothing
        Me.nnr_przcont2_3.NTSRepositoryItemText = Nothing
        Me.nnr_przcont2_3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_przcont2_3.OptionsFilter.AllowFilter = False
        Me.nnr_przcont2_3.Visible = True
        Me.nnr_przcont2_3.VisibleIndex = 38
        '
        'nnr_contsc4
        '
        Me.nnr_contsc4.AppearanceCell.Options.UseBackColor = True
        Me.nnr_contsc4.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_contsc4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_contsc4.Caption = "Lim/cont. 4"
        Me.nnr_contsc4.Enabled = True
        Me.nnr_contsc4.FieldName = "nnr_contsc4"
        Me.nnr_contsc4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_contsc4.Name = "nnr_contsc4"
        Me.nnr_contsc4.NTSRepositoryComboBox = Nothing
        Me.nnr_contsc4.NTSRepositoryItemCheck = Nothing
        Me.nnr_contsc4.NTSRepositoryItemMemo = Nothing
        Me.nnr_contsc4.NTSRepositoryItemText = Nothing
        Me.nnr_contsc4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_contsc4.OptionsFilter.AllowFilter = False
        Me.nnr_contsc4.Visible = True
        Me.nnr_contsc4.VisibleIndex = 39
        '
        'nnr_przcont1_4
        '
        Me.nnr_przcont1_4.AppearanceCell.Options.UseBackColor = True
        Me.nnr_przcont1_4.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_przcont1_4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_przcont1_4.Caption = "Prz.un.4(1°scagl.)"
        Me.nnr_przcont1_4.Enabled = True
        Me.nnr_przcont1_4.FieldName = "nnr_przcont1_4"
        Me.nnr_przcont1_4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_przcont1_4.Name = "nnr_przcont1_4"
        Me.nnr_przcont1_4.NTSRepositoryComboBox = Nothing
        Me.nnr_przcont1_4.NTSRepositoryItemCheck = Nothing
        Me.nnr_przcont1_4.NTSRepositoryItemMemo = Nothing
        Me.nnr_przcont1_4.NTSRepositoryItemText = Nothing
        Me.nnr_przcont1_4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_przcont1_4.OptionsFilter.AllowFilter = False
        Me.nnr_przcont1_4.Visible = True
        Me.nnr_przcont1_4.VisibleIndex = 40
        '
        'nnr_przcont2_4
        '
        Me.nnr_przcont2_4.AppearanceCell.Options.UseBackColor = True
        Me.nnr_przcont2_4.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_przcont2_4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_przcont2_4.Caption = "Prz.un.4(2°scagl.)"
        Me.nnr_przcont2_4.Enabled = True
        Me.nnr_przcont2_4.FieldName = "nnr_przcont2_4"
        Me.nnr_przcont2_4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_przcont2_4.Name = "nnr_przcont2_4"
        Me.nnr_przcont2_4.NTSRepositoryComboBox = Nothing
        Me.nnr_przcont2_4.NTSRepositoryItemCheck = Nothing
        Me.nnr_przcont2_4.NTSRepositoryItemMemo = Nothing
        Me.nnr_przcont2_4.NTSRepositoryItemText = Nothing
        Me.nnr_przcont2_4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_przcont2_4.OptionsFilter.AllowFilter = False
        Me.nnr_przcont2_4.Visible = True
        Me.nnr_przcont2_4.VisibleIndex = 41
        '
        'nnr_vriscat
        '
        Me.nnr_vriscat.AppearanceCell.Options.UseBackColor = True
        Me.nnr_vriscat.AppearanceCell.Options.UseTextOptions = True
        Me.nnr_vriscat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.nnr_vriscat.Caption = "Riscatto"
        Me.nnr_vriscat.Enabled = True
        Me.nnr_vriscat.FieldName = "nnr_vriscat"
        Me.nnr_vriscat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.nnr_vriscat.Name = "nnr_vriscat"
        Me.nnr_vriscat.NTSRepositoryComboBox = Nothing
        Me.nnr_vriscat.NTSRepositoryItemCheck = Nothing
        Me.nnr_vriscat.NTSRepositoryItemMemo = Nothing
        Me.nnr_vriscat.NTSRepositoryItemText = Nothing
        Me.nnr_vriscat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.nnr_vriscat.OptionsFilter.AllowFilter = False
        '
        'pnRinnovi
        '
        Me.pnRinnovi.AllowDrop = True
        Me.pnRinnovi.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnRinnovi.Appearance.Options.UseBackColor = True
        Me.pnRinnovi.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnRinnovi.Controls.Add(Me.fmRinnovo)
        Me.pnRinnovi.Controls.Add(Me.fmFatturato)
        Me.pnRinnovi.Controls.Add(Me.edNnr_codcage)
        Me.pnRinnovi.Controls.Add(Me.cmdNuovoFile)
        Me.pnRinnovi.Controls.Add(Me.lbNnr_codcage)
        Me.pnRinnovi.Controls.Add(Me.cmdApriFile)
        Me.pnRinnovi.Controls.Add(Me.edNnr_codcage2)
        Me.pnRinnovi.Controls.Add(Me.lbNnr_note)
        Me.pnRinnovi.Controls.Add(Me.lbNnr_codcage2)
        Me.pnRinnovi.Controls.Add(Me.edNnr_note)
        Me.pnRinnovi.Controls.Add(Me.lbNnr_pathfile)
        Me.pnRinnovi.Controls.Add(Me.edNnr_pathfile)
        Me.pnRinnovi.Controls.Add(Me.lbXx_codcage)
        Me.pnRinnovi.Controls.Add(Me.lbXx_codcage2)
        Me.pnRinnovi.Controls.Add(Me.lbNnr_descanf)
        Me.pnRinnovi.Controls.Add(Me.lbNnr_provv)
        Me.pnRinnovi.Controls.Add(Me.edNnr_descanf)
        Me.pnRinnovi.Controls.Add(Me.lbNnr_provv2)
        Me.pnRinnovi.Controls.Add(Me.edNnr_provv)
        Me.pnRinnovi.Controls.Add(Me.edNnr_provv2)
        Me.pnRinnovi.Controls.Add(Me.lbNnr_vprovv)
        Me.pnRinnovi.Controls.Add(Me.lbNnr_vprovv2)
        Me.pnRinnovi.Controls.Add(Me.edNnr_vprovv)
        Me.pnRinnovi.Controls.Add(Me.edNnr_vprovv2)
        Me.pnRinnovi.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnRinnovi.Location = New System.Drawing.Point(0, 0)
        Me.pnRinnovi.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnRinnovi.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnRinnovi.Name = "pnRinnovi"
        Me.pnRinnovi.NTSActiveTrasparency = True
        Me.pnRinnovi.Size = New System.Drawing.Size(738, 287)
        Me.pnRinnovi.TabIndex = 88
        Me.pnRinnovi.Text = "NtsPanel1"
        '
        'fmRinnovo
        '
        Me.fmRinnovo.AllowDrop = True
        Me.fmRinnovo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmRinnovo.Appearance.Options.UseBackColor = True
        Me.fmRinnovo.Controls.Add(Me.lbRinnovi)
        Me.fmRinnovo.Controls.Add(Me.lbNnr_datascad)
        Me.fmRinnovo.Controls.Add(Me.edNnr_canonean)
        Me.fmRinnovo.Controls.Add(Me.lbNnr_datadec)
        Me.fmRinnovo.Controls.Add(Me.edNnr_canoneac)
        Me.fmRinnovo.Controls.Add(Me.edNnr_datascad)
        Me.fmRinnovo.Controls.Add(Me.lbNnr_canonean)
        Me.fmRinnovo.Controls.Add(Me.edNnr_datadec)
        Me.fmRinnovo.Controls.Add(Me.lbNnr_canoneac)
        Me.fmRinnovo.Controls.Add(Me.cbNnr_periodfc)
        Me.fmRinnovo.Controls.Add(Me.lbNnr_periodfc)
        Me.fmRinnovo.Controls.Add(Me.cbNnr_statusp)
        Me.fmRinnovo.Controls.Add(Me.edNnr_codpaga)
        Me.fmRinnovo.Controls.Add(Me.lbNnr_codpaga)
        Me.fmRinnovo.Controls.Add(Me.cbNnr_tpdetcan)
        Me.fmRinnovo.Controls.Add(Me.lbNnr_tpdetcan)
        Me.fmRinnovo.Controls.Add(Me.lbXx_codpaga)
        Me.fmRinnovo.Location = New System.Drawing.Point(3, 0)
        Me.fmRinnovo.Name = "fmRinnovo"
        Me.fmRinnovo.ShowCaption = False
        Me.fmRinnovo.Size = New System.Drawing.Size(732, 93)
        Me.fmRinnovo.TabIndex = 88
        '
        'lbRinnovi
        '
        Me.lbRinnovi.AutoSize = True
        Me.lbRinnovi.BackColor = System.Drawing.Color.Transparent
        Me.lbRinnovi.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRinnovi.ForeColor = System.Drawing.Color.Blue
        Me.lbRinnovi.Location = New System.Drawing.Point(5, 11)
        Me.lbRinnovi.Name = "lbRinnovi"
        Me.lbRinnovi.NTSDbField = ""
        Me.lbRinnovi.Size = New System.Drawing.Size(113, 19)
        Me.lbRinnovi.TabIndex = 2
        Me.lbRinnovi.Text = "Rinnovo n°..."
        Me.lbRinnovi.Tooltip = ""
        Me.lbRinnovi.UseMnemonic = False
        '
        'lbNnr_datascad
        '
        Me.lbNnr_datascad.AutoSize = True
        Me.lbNnr_datascad.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_datascad.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNnr_datascad.Location = New System.Drawing.Point(297, 14)
        Me.lbNnr_datascad.Name = "lbNnr_datascad"
        Me.lbNnr_datascad.NTSDbField = ""
        Me.lbNnr_datascad.Size = New System.Drawing.Size(18, 13)
        Me.lbNnr_datascad.TabIndex = 59
        Me.lbNnr_datascad.Text = "Al"
        Me.lbNnr_datascad.Tooltip = ""
        Me.lbNnr_datascad.UseMnemonic = False
        '
        'edNnr_canonean
        '
        Me.edNnr_canonean.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_canonean.EditValue = "0"
        Me.edNnr_canonean.Location = New System.Drawing.Point(634, 12)
        Me.edNnr_canonean.Name = "edNnr_canonean"
        Me.edNnr_canonean.NTSDbField = ""
        Me.edNnr_canonean.NTSFormat = "0"
        Me.edNnr_canonean.NTSForzaVisZoom = False
        Me.edNnr_canonean.NTSOldValue = ""
        Me.edNnr_canonean.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnr_canonean.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnr_canonean.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_canonean.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_canonean.Properties.AutoHeight = False
        Me.edNnr_canonean.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_canonean.Properties.MaxLength = 65536
        Me.edNnr_canonean.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_canonean.Size = New System.Drawing.Size(93, 20)
        Me.edNnr_canonean.TabIndex = 60
        '
        'lbNnr_datadec
        '
        Me.lbNnr_datadec.AutoSize = True
        Me.lbNnr_datadec.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_datadec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNnr_datadec.Location = New System.Drawing.Point(173, 14)
        Me.lbNnr_datadec.Name = "lbNnr_datadec"
        Me.lbNnr_datadec.NTSDbField = ""
        Me.lbNnr_datadec.Size = New System.Drawing.Size(25, 13)
        Me.lbNnr_datadec.TabIndex = 58
        Me.lbNnr_datadec.Text = "Dal"
        Me.lbNnr_datadec.Tooltip = ""
        Me.lbNnr_datadec.UseMnemonic = False
        '
        'edNnr_canoneac
        '
        Me.edNnr_canoneac.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_canoneac.EditValue = "0"
        Me.edNnr_canoneac.Location = New System.Drawing.Point(634, 41)
        Me.edNnr_canoneac.Name = "edNnr_canoneac"
        Me.edNnr_canoneac.NTSDbField = ""
        Me.edNnr_canoneac.NTSFormat = "0"
        Me.edNnr_canoneac.NTSForzaVisZoom = False
        Me.edNnr_canoneac.NTSOldValue = ""
        Me.edNnr_canoneac.Properties.Appearance.Options.UseTextOptions = True
        Me.edNnr_canoneac.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNnr_canoneac.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_canoneac.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_canoneac.Properties.AutoHeight = False
        Me.edNnr_canoneac.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_canoneac.Properties.MaxLength = 65536
        Me.edNnr_canoneac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_canoneac.Size = New System.Drawing.Size(93, 20)
        Me.edNnr_canoneac.TabIndex = 61
        '
        'edNnr_datascad
        '
        Me.edNnr_datascad.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_datascad.EditValue = "01/01/1900"
        Me.edNnr_datascad.Location = New System.Drawing.Point(319, 11)
        Me.edNnr_datascad.Name = "edNnr_datascad"
        Me.edNnr_datascad.NTSDbField = ""
        Me.edNnr_datascad.NTSForzaVisZoom = False
        Me.edNnr_datascad.NTSOldValue = ""
        Me.edNnr_datascad.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_datascad.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_datascad.Properties.AutoHeight = False
        Me.edNnr_datascad.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_datascad.Properties.MaxLength = 65536
        Me.edNnr_datascad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_datascad.Size = New System.Drawing.Size(90, 20)
        Me.edNnr_datascad.TabIndex = 57
        '
        'lbNnr_canonean
        '
        Me.lbNnr_canonean.AutoSize = True
        Me.lbNnr_canonean.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_canonean.Location = New System.Drawing.Point(415, 15)
        Me.lbNnr_canonean.Name = "lbNnr_canonean"
        Me.lbNnr_canonean.NTSDbField = ""
        Me.lbNnr_canonean.Size = New System.Drawing.Size(204, 13)
        Me.lbNnr_canonean.TabIndex = 62
        Me.lbNnr_canonean.Text = "Imp. totale Contratto per 1 quadrimestre"
        Me.lbNnr_canonean.Tooltip = ""
        Me.lbNnr_canonean.UseMnemonic = False
        '
        'edNnr_datadec
        '
        Me.edNnr_datadec.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnr_datadec.EditValue = "01/01/1900"
        Me.edNnr_datadec.Location = New System.Drawing.Point(201, 11)
        Me.edNnr_datadec.Name = "edNnr_datadec"
        Me.edNnr_datadec.NTSDbField = ""
        Me.edNnr_datadec.NTSForzaVisZoom = False
        Me.edNnr_datadec.NTSOldValue = ""
        Me.edNnr_datadec.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnr_datadec.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnr_datadec.Properties.AutoHeight = False
        Me.edNnr_datadec.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnr_datadec.Properties.MaxLength = 65536
        Me.edNnr_datadec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnr_datadec.Size = New System.Drawing.Size(90, 20)
        Me.edNnr_datadec.TabIndex = 56
        '
        'lbNnr_canoneac
        '
        Me.lbNnr_canoneac.AutoSize = True
        Me.lbNnr_canoneac.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_canoneac.Location = New System.Drawing.Point(415, 44)
        Me.lbNnr_canoneac.Name = "lbNnr_canoneac"
        Me.lbNnr_canoneac.NTSDbField = ""
        Me.lbNnr_canoneac.Size = New System.Drawing.Size(149, 13)
        Me.lbNnr_canoneac.TabIndex = 63
        Me.lbNnr_canoneac.Text = "Importo Rinnovo da fatturare"
        Me.lbNnr_canoneac.Tooltip = ""
        Me.lbNnr_canoneac.UseMnemonic = False
        '
        'cbNnr_periodfc
        '
        Me.cbNnr_periodfc.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbNnr_periodfc.DataSource = Nothing
        Me.cbNnr_periodfc.DisplayMember = ""
        Me.cbNnr_periodfc.Location = New System.Drawing.Point(201, 67)
        Me.cbNnr_periodfc.Name = "cbNnr_periodfc"
        Me.cbNnr_periodfc.NTSDbField = ""
        Me.cbNnr_periodfc.Properties.AutoHeight = False
        Me.cbNnr_periodfc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbNnr_periodfc.Properties.DropDownRows = 30
        Me.cbNnr_periodfc.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbNnr_periodfc.SelectedValue = ""
        Me.cbNnr_periodfc.Size = New System.Drawing.Size(90, 20)
        Me.cbNnr_periodfc.TabIndex = 73
        Me.cbNnr_periodfc.ValueMember = ""
        '
        'lbNnr_periodfc
        '
        Me.lbNnr_periodfc.AutoSize = True
        Me.lbNnr_periodfc.BackColor = System.Drawing.Color.Transparent
        Me.lbNnr_periodfc.Location = New System.Drawing.Point(5, 70)
        Me.lbNnr_periodfc.Name = "lbNnr_periodfc"
        Me.lbNnr_periodfc.NTSDbField = ""
        Me.lbNnr_periodfc.Size = New System.Drawing.Size(105, 13)
        Me.lbNnr_periodfc.TabIndex = 74
        Me.lbNnr_periodfc.Text = "Periodo fatturazione"
        Me.lbNnr_periodfc.Tooltip = ""
        Me.lbNnr_periodfc.UseMnemonic = False
        '
        'cbNnr_statusp
        '
        Me.cbNnr_statusp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbNnr_statusp.DataSource = Nothing
        Me.cbNnr_statusp.DisplayMember = ""
        Me.cbNnr_statusp.Location = New System.Drawing.Point(319, 41)
        Me.cbNnr_statusp.Name = "cbNnr_statusp"
        Me.cbNnr_statusp.NTSDbField = ""
    End Sub

End Class
