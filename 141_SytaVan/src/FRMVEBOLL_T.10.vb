Imports System.windows.forms
Imports BEVEBOLL
Imports BEMGDOCU
Imports BELBMENU
Imports BEVECOPA

Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

    Private Sub InitializeComponentPart9()
        '
        'ec_prriga
        '
        ec_prriga.NTSRepositoryItemText = Nothing
        ec_prriga.OptionsColumn.AllowEdit = False

        ec_prriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_prriga.OptionsColumn.ReadOnly = True
        ec_prriga.OptionsFilter.AllowFilter = False
        '
        'ec_cltipo
        '
        ec_cltipo.AppearanceCell.Options.UseBackColor = True
        ec_cltipo.AppearanceCell.Options.UseTextOptions = True
        ec_cltipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_cltipo.Caption = "C/lav. tipo"
        ec_cltipo.Enabled = True
        ec_cltipo.FieldName = "ec_cltipo"
        ec_cltipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_cltipo.Name = "ec_cltipo"
        ec_cltipo.NTSRepositoryComboBox = Nothing
        ec_cltipo.NTSRepositoryItemCheck = Nothing
        ec_cltipo.NTSRepositoryItemMemo = Nothing
        ec_cltipo.NTSRepositoryItemText = Nothing

        ec_cltipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_cltipo.OptionsFilter.AllowFilter = False
        ec_cltipo.Visible = True
        ec_cltipo.VisibleIndex = 48

        '
        'ec_clanno
        '
        ec_clanno.AppearanceCell.Options.UseBackColor = True
        ec_clanno.AppearanceCell.Options.UseTextOptions = True
        ec_clanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_clanno.Caption = "C/lav. anno"
        ec_clanno.Enabled = True
        ec_clanno.FieldName = "ec_clanno"
        ec_clanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_clanno.Name = "ec_clanno"
        ec_clanno.NTSRepositoryComboBox = Nothing
        ec_clanno.NTSRepositoryItemCheck = Nothing
        ec_clanno.NTSRepositoryItemMemo = Nothing
        ec_clanno.NTSRepositoryItemText = Nothing

        ec_clanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_clanno.OptionsFilter.AllowFilter = False
        ec_clanno.Visible = True
        ec_clanno.VisibleIndex = 49

        '
        'ec_clserie
        '
        ec_clserie.AppearanceCell.Options.UseBackColor = True
        ec_clserie.AppearanceCell.Options.UseTextOptions = True
        ec_clserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_clserie.Caption = "C/lav. serie"
        ec_clserie.Enabled = True
        ec_clserie.FieldName = "ec_clserie"
        ec_clserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_clserie.Name = "ec_clserie"
        ec_clserie.NTSRepositoryComboBox = Nothing
        ec_clserie.NTSRepositoryItemCheck = Nothing
        ec_clserie.NTSRepositoryItemMemo = Nothing
        ec_clserie.NTSRepositoryItemText = Nothing

        ec_clserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_clserie.OptionsFilter.AllowFilter = False
        ec_clserie.Visible = True
        ec_clserie.VisibleIndex = 50

        '
        'ec_clnum
        '
        ec_clnum.AppearanceCell.Options.UseBackColor = True
        ec_clnum.AppearanceCell.Options.UseTextOptions = True
        ec_clnum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_clnum.Caption = "C/lav. num."
        ec_clnum.Enabled = True
        ec_clnum.FieldName = "ec_clnum"
        ec_clnum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_clnum.Name = "ec_clnum"
        ec_clnum.NTSRepositoryComboBox = Nothing
        ec_clnum.NTSRepositoryItemCheck = Nothing
        ec_clnum.NTSRepositoryItemMemo = Nothing
        ec_clnum.NTSRepositoryItemText = Nothing

        ec_clnum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_clnum.OptionsFilter.AllowFilter = False
        ec_clnum.Visible = True
        ec_clnum.VisibleIndex = 51

        '
        'ec_clriga
        '
        ec_clriga.AppearanceCell.Options.UseBackColor = True
        ec_clriga.AppearanceCell.Options.UseTextOptions = True
        ec_clriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_clriga.Caption = "C/lav. riga"
        ec_clriga.Enabled = True
        ec_clriga.FieldName = "ec_clriga"
        ec_clriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_clriga.Name = "ec_clriga"
        ec_clriga.NTSRepositoryComboBox = Nothing
        ec_clriga.NTSRepositoryItemCheck = Nothing
        ec_clriga.NTSRepositoryItemMemo = Nothing
        ec_clriga.NTSRepositoryItemText = Nothing

        ec_clriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_clriga.OptionsFilter.AllowFilter = False
        ec_clriga.Visible = True
        ec_clriga.VisibleIndex = 52

        '
        'ec_nptipo
        '
        ec_nptipo.AppearanceCell.Options.UseBackColor = True
        ec_nptipo.AppearanceCell.Options.UseTextOptions = True
        ec_nptipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_nptipo.Caption = "N.pr. tipo"
        ec_nptipo.Enabled = False
        ec_nptipo.FieldName = "ec_nptipo"
        ec_nptipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_nptipo.Name = "ec_nptipo"
        ec_nptipo.NTSRepositoryComboBox = Nothing
        ec_nptipo.NTSRepositoryItemCheck = Nothing
        ec_nptipo.NTSRepositoryItemMemo = Nothing
        ec_nptipo.NTSRepositoryItemText = Nothing

        ec_nptipo.OptionsColumn.AllowEdit = False
        ec_nptipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_nptipo.OptionsColumn.ReadOnly = True
        ec_nptipo.OptionsFilter.AllowFilter = False
        ec_nptipo.Visible = True
        ec_nptipo.VisibleIndex = 53

        '
        'ec_npanno
        '
        ec_npanno.AppearanceCell.Options.UseBackColor = True
        ec_npanno.AppearanceCell.Options.UseTextOptions = True
        ec_npanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_npanno.Caption = "N.pr. anno"
        ec_npanno.Enabled = False
        ec_npanno.FieldName = "ec_npanno"
        ec_npanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_npanno.Name = "ec_npanno"
        ec_npanno.NTSRepositoryComboBox = Nothing
        ec_npanno.NTSRepositoryItemCheck = Nothing
        ec_npanno.NTSRepositoryItemMemo = Nothing
        ec_npanno.NTSRepositoryItemText = Nothing

        ec_npanno.OptionsColumn.AllowEdit = False
        ec_npanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_npanno.OptionsColumn.ReadOnly = True
        ec_npanno.OptionsFilter.AllowFilter = False
        ec_npanno.Visible = True
        ec_npanno.VisibleIndex = 54

        '
        'ec_npserie
        '
        ec_npserie.AppearanceCell.Options.UseBackColor = True
        ec_npserie.AppearanceCell.Options.UseTextOptions = True
        ec_npserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_npserie.Caption = "N.pr. serie"
        ec_npserie.Enabled = False
        ec_npserie.FieldName = "ec_npserie"
        ec_npserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_npserie.Name = "ec_npserie"
        ec_npserie.NTSRepositoryComboBox = Nothing
        ec_npserie.NTSRepositoryItemCheck = Nothing
        ec_npserie.NTSRepositoryItemMemo = Nothing
        ec_npserie.NTSRepositoryItemText = Nothing

        ec_npserie.OptionsColumn.AllowEdit = False
        ec_npserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_npserie.OptionsColumn.ReadOnly = True
        ec_npserie.OptionsFilter.AllowFilter = False
        ec_npserie.Visible = True
        ec_npserie.VisibleIndex = 55

        '
        'ec_npnum
        '
        ec_npnum.AppearanceCell.Options.UseBackColor = True
        ec_npnum.AppearanceCell.Options.UseTextOptions = True
        ec_npnum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_npnum.Caption = "N.pr. num"
        ec_npnum.Enabled = False
        ec_npnum.FieldName = "ec_npnum"
        ec_npnum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_npnum.Name = "ec_npnum"
        ec_npnum.NTSRepositoryComboBox = Nothing
        ec_npnum.NTSRepositoryItemCheck = Nothing
        ec_npnum.NTSRepositoryItemMemo = Nothing
        ec_npnum.NTSRepositoryItemText = Nothing

        ec_npnum.OptionsColumn.AllowEdit = False
        ec_npnum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_npnum.OptionsColumn.ReadOnly = True
        ec_npnum.OptionsFilter.AllowFilter = False
        ec_npnum.Visible = True
        ec_npnum.VisibleIndex = 56

        '
        'ec_npriga
        '
        ec_npriga.AppearanceCell.Options.UseBackColor = True
        ec_npriga.AppearanceCell.Options.UseTextOptions = True
        ec_npriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_npriga.Caption = "N.pr. riga"
        ec_npriga.Enabled = False
        ec_npriga.FieldName = "ec_npriga"
        ec_npriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_npriga.Name = "ec_npriga"
        ec_npriga.NTSRepositoryComboBox = Nothing
        ec_npriga.NTSRepositoryItemCheck = Nothing
        ec_npriga.NTSRepositoryItemMemo = Nothing
        ec_npriga.NTSRepositoryItemText = Nothing

        ec_npriga.OptionsColumn.AllowEdit = False
        ec_npriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_npriga.OptionsColumn.ReadOnly = True
        ec_npriga.OptionsFilter.AllowFilter = False
        ec_npriga.Visible = True
        ec_npriga.VisibleIndex = 57

        '
        'ec_npqtadis
        '
        ec_npqtadis.AppearanceCell.Options.UseBackColor = True
        ec_npqtadis.AppearanceCell.Options.UseTextOptions = True
        ec_npqtadis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_npqtadis.Caption = "N.pr. qta disimp."
        ec_npqtadis.Enabled = False
        ec_npqtadis.FieldName = "ec_npqtadis"
        ec_npqtadis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_npqtadis.Name = "ec_npqtadis"
        ec_npqtadis.NTSRepositoryComboBox = Nothing
        ec_npqtadis.NTSRepositoryItemCheck = Nothing
        ec_npqtadis.NTSRepositoryItemMemo = Nothing
        ec_npqtadis.NTSRepositoryItemText = Nothing

        ec_npqtadis.OptionsColumn.AllowEdit = False
        ec_npqtadis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_npqtadis.OptionsColumn.ReadOnly = True
        ec_npqtadis.OptionsFilter.AllowFilter = False
        '
        'ec_npcoldis
        '
        ec_npcoldis.AppearanceCell.Options.UseBackColor = True
        ec_npcoldis.AppearanceCell.Options.UseTextOptions = True
        ec_npcoldis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_npcoldis.Caption = "N.pr. colli disimp."
        ec_npcoldis.Enabled = False
        ec_npcoldis.FieldName = "ec_npcoldis"
        ec_npcoldis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_npcoldis.Name = "ec_npcoldis"
        ec_npcoldis.NTSRepositoryComboBox = Nothing
        ec_npcoldis.NTSRepositoryItemCheck = Nothing
        ec_npcoldis.NTSRepositoryItemMemo = Nothing
        ec_npcoldis.NTSRepositoryItemText = Nothing

        ec_npcoldis.OptionsColumn.AllowEdit = False
        ec_npcoldis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_npcoldis.OptionsColumn.ReadOnly = True
        ec_npcoldis.OptionsFilter.AllowFilter = False
        '
        'ec_npvaldis
        '
        ec_npvaldis.AppearanceCell.Options.UseBackColor = True
        ec_npvaldis.AppearanceCell.Options.UseTextOptions = True
        ec_npvaldis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_npvaldis.Caption = "N.pr. val. disimp."
        ec_npvaldis.Enabled = False
        ec_npvaldis.FieldName = "ec_npvaldis"
        ec_npvaldis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_npvaldis.Name = "ec_npvaldis"
        ec_npvaldis.NTSRepositoryComboBox = Nothing
        ec_npvaldis.NTSRepositoryItemCheck = Nothing
        ec_npvaldis.NTSRepositoryItemMemo = Nothing
        ec_npvaldis.NTSRepositoryItemText = Nothing

        ec_npvaldis.OptionsColumn.AllowEdit = False
        ec_npvaldis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_npvaldis.OptionsColumn.ReadOnly = True
        ec_npvaldis.OptionsFilter.AllowFilter = False
        '
        'ec_npsalcon
        '
        ec_npsalcon.AppearanceCell.Options.UseBackColor = True
        ec_npsalcon.AppearanceCell.Options.UseTextOptions = True
        ec_npsalcon.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_npsalcon.Caption = "N.pr. evasa"
        ec_npsalcon.Enabled = True
        ec_npsalcon.FieldName = "ec_npsalcon"
        ec_npsalcon.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_npsalcon.Name = "ec_npsalcon"
        ec_npsalcon.NTSRepositoryComboBox = Nothing
        ec_npsalcon.NTSRepositoryItemCheck = Nothing
        ec_npsalcon.NTSRepositoryItemMemo = Nothing
        ec_npsalcon.NTSRepositoryItemText = Nothing

        ec_npsalcon.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_npsalcon.OptionsFilter.AllowFilter = False
        ec_npsalcon.Visible = True
        ec_npsalcon.VisibleIndex = 58

        '
        'ec_nprcoleva
        '
        ec_nprcoleva.AppearanceCell.Options.UseBackColor = True
        ec_nprcoleva.AppearanceCell.Options.UseTextOptions = True
        ec_nprcoleva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_nprcoleva.Caption = "N.Pr.Colli evasi"
        ec_nprcoleva.Enabled = False
        ec_nprcoleva.FieldName = "ec_nprcoleva"
        ec_nprcoleva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_nprcoleva.Name = "ec_nprcoleva"
        ec_nprcoleva.NTSRepositoryComboBox = Nothing
        ec_nprcoleva.NTSRepositoryItemCheck = Nothing
        ec_nprcoleva.NTSRepositoryItemMemo = Nothing
        ec_nprcoleva.NTSRepositoryItemText = Nothing

        ec_nprcoleva.OptionsColumn.AllowEdit = False
        ec_nprcoleva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_nprcoleva.OptionsColumn.ReadOnly = True
        ec_nprcoleva.OptionsFilter.AllowFilter = False
        '
        'ec_nprquaeva
        '
        ec_nprquaeva.AppearanceCell.Options.UseBackColor = True
        ec_nprquaeva.AppearanceCell.Options.UseTextOptions = True
        ec_nprquaeva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_nprquaeva.Caption = "N.Pr.Q.tà evasa"
        ec_nprquaeva.Enabled = False
        ec_nprquaeva.FieldName = "ec_nprquaeva"
        ec_nprquaeva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_nprquaeva.Name = "ec_nprquaeva"
        ec_nprquaeva.NTSRepositoryComboBox = Nothing
        ec_nprquaeva.NTSRepositoryItemCheck = Nothing
        ec_nprquaeva.NTSRepositoryItemMemo = Nothing
        ec_nprquaeva.NTSRepositoryItemText = Nothing

        ec_nprquaeva.OptionsColumn.AllowEdit = False
        ec_nprquaeva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_nprquaeva.OptionsColumn.ReadOnly = True
        ec_nprquaeva.OptionsFilter.AllowFilter = False
        '
        'ec_nprflevas
        '
        ec_nprflevas.AppearanceCell.Options.UseBackColor = True
        ec_nprflevas.AppearanceCell.Options.UseTextOptions = True
        ec_nprflevas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_nprflevas.Caption = "N.Pr.Evaso"
        ec_nprflevas.Enabled = True
        ec_nprflevas.FieldName = "ec_nprflevas"
        ec_nprflevas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_nprflevas.Name = "ec_nprflevas"
        ec_nprflevas.NTSRepositoryComboBox = Nothing
        ec_nprflevas.NTSRepositoryItemCheck = Nothing
        ec_nprflevas.NTSRepositoryItemMemo = Nothing
        ec_nprflevas.NTSRepositoryItemText = Nothing

        ec_nprflevas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_nprflevas.OptionsFilter.AllowFilter = False
        '
        'ec_nprvalore
        '
        ec_nprvalore.AppearanceCell.Options.UseBackColor = True
        ec_nprvalore.AppearanceCell.Options.UseTextOptions = True
        ec_nprvalore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_nprvalore.Caption = "Valore nota prel."
        ec_nprvalore.Enabled = False
        ec_nprvalore.FieldName = "ec_nprvalore"
        ec_nprvalore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_nprvalore.Name = "ec_nprvalore"
        ec_nprvalore.NTSRepositoryComboBox = Nothing
        ec_nprvalore.NTSRepositoryItemCheck = Nothing
        ec_nprvalore.NTSRepositoryItemMemo = Nothing
        ec_nprvalore.NTSRepositoryItemText = Nothing

        ec_nprvalore.OptionsColumn.AllowEdit = False
        ec_nprvalore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_nprvalore.OptionsColumn.ReadOnly = True
        ec_nprvalore.OptionsFilter.AllowFilter = False

        '
        'xxo_vallordo
        '
        xxo_vallordo.AppearanceCell.Options.UseBackColor = True
        xxo_vallordo.AppearanceCell.Options.UseTextOptions = True
        xxo_vallordo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        xxo_vallordo.Caption = "Valore riga lordo"
        xxo_vallordo.CustomizationCaption = "xxo_vallordo"
        xxo_vallordo.Enabled = True
        xxo_vallordo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        xxo_vallordo.Name = "xxo_vallordo"
        xxo_vallordo.NTSRepositoryComboBox = Nothing
        xxo_vallordo.NTSRepositoryItemCheck = Nothing
        xxo_vallordo.NTSRepositoryItemMemo = Nothing
        xxo_vallordo.NTSRepositoryItemText = Nothing

        xxo_vallordo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        xxo_vallordo.OptionsFilter.AllowFilter = False
        '
        'ec_actipo
        '
        ec_actipo.AppearanceCell.Options.UseBackColor = True
        ec_actipo.AppearanceCell.Options.UseTextOptions = True
        ec_actipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_actipo.Caption = "Acconto tipo"
        ec_actipo.Enabled = False
        ec_actipo.FieldName = "ec_actipo"
        ec_actipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_actipo.Name = "ec_actipo"
        ec_actipo.NTSRepositoryComboBox = Nothing
        ec_actipo.NTSRepositoryItemCheck = Nothing
        ec_actipo.NTSRepositoryItemMemo = Nothing
        ec_actipo.NTSRepositoryItemText = Nothing

        ec_actipo.OptionsColumn.AllowEdit = False
        ec_actipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_actipo.OptionsColumn.ReadOnly = True
        ec_actipo.OptionsFilter.AllowFilter = False
        '
        'ec_acanno
        '
        ec_acanno.AppearanceCell.Options.UseBackColor = True
        ec_acanno.AppearanceCell.Options.UseTextOptions = True
        ec_acanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_acanno.Caption = "Acconto anno"
        ec_acanno.Enabled = False
        ec_acanno.FieldName = "ec_acanno"
        ec_acanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_acanno.Name = "ec_acanno"
        ec_acanno.NTSRepositoryComboBox = Nothing
        ec_acanno.NTSRepositoryItemCheck = Nothing
        ec_acanno.NTSRepositoryItemMemo = Nothing
        ec_acanno.NTSRepositoryItemText = Nothing

        ec_acanno.OptionsColumn.AllowEdit = False
        ec_acanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_acanno.OptionsColumn.ReadOnly = True
        ec_acanno.OptionsFilter.AllowFilter = False
        '
        'ec_acserie
        '
        ec_acserie.AppearanceCell.Options.UseBackColor = True
        ec_acserie.AppearanceCell.Options.UseTextOptions = True
        ec_acserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_acserie.Caption = "Acconto serie"
        ec_acserie.Enabled = False
        ec_acserie.FieldName = "ec_acserie"
        ec_acserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_acserie.Name = "ec_acserie"
        ec_acserie.NTSRepositoryComboBox = Nothing
        ec_acserie.NTSRepositoryItemCheck = Nothing
        ec_acserie.NTSRepositoryItemMemo = Nothing
        ec_acserie.NTSRepositoryItemText = Nothing

        ec_acserie.OptionsColumn.AllowEdit = False
        ec_acserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_acserie.OptionsColumn.ReadOnly = True
        ec_acserie.OptionsFilter.AllowFilter = False
        '
        'ec_acnum
        '
        ec_acnum.AppearanceCell.Options.UseBackColor = True
        ec_acnum.AppearanceCell.Options.UseTextOptions = True
        ec_acnum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_acnum.Caption = "Acconto num"
        ec_acnum.Enabled = False
        ec_acnum.FieldName = "ec_acnum"
        ec_acnum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_acnum.Name = "ec_acnum"
        ec_acnum.NTSRepositoryComboBox = Nothing
        ec_acnum.NTSRepositoryItemCheck = Nothing
        ec_acnum.NTSRepositoryItemMemo = Nothing
        ec_acnum.NTSRepositoryItemText = Nothing

        ec_acnum.OptionsColumn.AllowEdit = False
        ec_acnum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_acnum.OptionsColumn.ReadOnly = True
        ec_acnum.OptionsFilter.AllowFilter = False
        '
        'ec_cctipo
        '
        ec_cctipo.AppearanceCell.Options.UseBackColor = True
        ec_cctipo.AppearanceCell.Options.UseTextOptions = True
        ec_cctipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_cctipo.Caption = "Car.prod. tipo"
        ec_cctipo.Enabled = True
        ec_cctipo.FieldName = "ec_cctipo"
        ec_cctipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_cctipo.Name = "ec_cctipo"
        ec_cctipo.NTSRepositoryComboBox = Nothing
        ec_cctipo.NTSRepositoryItemCheck = Nothing
        ec_cctipo.NTSRepositoryItemMemo = Nothing
        ec_cctipo.NTSRepositoryItemText = Nothing

        ec_cctipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_cctipo.OptionsFilter.AllowFilter = False
        ec_cctipo.Visible = True
        ec_cctipo.VisibleIndex = 59

        '
        'ec_ccanno
        '
        ec_ccanno.AppearanceCell.Options.UseBackColor = True
        ec_ccanno.AppearanceCell.Options.UseTextOptions = True
        ec_ccanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_ccanno.Caption = "Car.prod. anno"
        ec_ccanno.Enabled = True
        ec_ccanno.FieldName = "ec_ccanno"
        ec_ccanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_ccanno.Name = "ec_ccanno"
        ec_ccanno.NTSRepositoryComboBox = Nothing
        ec_ccanno.NTSRepositoryItemCheck = Nothing
        ec_ccanno.NTSRepositoryItemMemo = Nothing
        ec_ccanno.NTSRepositoryItemText = Nothing

        ec_ccanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_ccanno.OptionsFilter.AllowFilter = False
        ec_ccanno.Visible = True
        ec_ccanno.VisibleIndex = 60

        '
        'ec_ccserie
        '
        ec_ccserie.AppearanceCell.Options.UseBackColor = True
        ec_ccserie.AppearanceCell.Options.UseTextOptions = True
        ec_ccserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_ccserie.Caption = "Car.prod. serie"
        ec_ccserie.Enabled = True
        ec_ccserie.FieldName = "ec_ccserie"
        ec_ccserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_ccserie.Name = "ec_ccserie"
        ec_ccserie.NTSRepositoryComboBox = Nothing
        ec_ccserie.NTSRepositoryItemCheck = Nothing
        ec_ccserie.NTSRepositoryItemMemo = Nothing
        ec_ccserie.NTSRepositoryItemText = Nothing

        ec_ccserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_ccserie.OptionsFilter.AllowFilter = False
        ec_ccserie.Visible = True
        ec_ccserie.VisibleIndex = 61

        '
        'ec_ccnum
        '
        ec_ccnum.AppearanceCell.Options.UseBackColor = True
        ec_ccnum.AppearanceCell.Options.UseTextOptions = True
        ec_ccnum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_ccnum.Caption = "Car.prod. num"
        ec_ccnum.Enabled = True
        ec_ccnum.FieldName = "ec_ccnum"
        ec_ccnum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_ccnum.Name = "ec_ccnum"
        ec_ccnum.NTSRepositoryComboBox = Nothing
        ec_ccnum.NTSRepositoryItemCheck = Nothing
        ec_ccnum.NTSRepositoryItemMemo = Nothing
        ec_ccnum.NTSRepositoryItemText = Nothing

        ec_ccnum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_ccnum.OptionsFilter.AllowFilter = False
        ec_ccnum.Visible = True
        ec_ccnum.VisibleIndex = 62

        '
        'ec_ccriga
        '
        ec_ccriga.AppearanceCell.Options.UseBackColor = True
        ec_ccriga.AppearanceCell.Options.UseTextOptions = True
        ec_ccriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_ccriga.Caption = "Car.prod. riga"
        ec_ccriga.Enabled = True
        ec_ccriga.FieldName = "ec_ccriga"
        ec_ccriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_ccriga.Name = "ec_ccriga"
        ec_ccriga.NTSRepositoryComboBox = Nothing
        ec_ccriga.NTSRepositoryItemCheck = Nothing
        ec_ccriga.NTSRepositoryItemMemo = Nothing
        ec_ccriga.NTSRepositoryItemText = Nothing

        ec_ccriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_ccriga.OptionsFilter.AllowFilter = False
        ec_ccriga.Visible = True
        ec_ccriga.VisibleIndex = 63

        '
        'xxo_valrigaic
        '
        xxo_valrigaic.AppearanceCell.Options.UseBackColor = True
        xxo_valrigaic.AppearanceCell.Options.UseTextOptions = True
        xxo_valrigaic.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        xxo_valrigaic.Caption = "Val. riga Iva comp."
        xxo_valrigaic.Enabled = False
        xxo_valrigaic.FieldName = "xxo_valrigaic"
        xxo_valrigaic.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        xxo_valrigaic.Name = "xxo_valrigaic"
        xxo_valrigaic.NTSRepositoryComboBox = Nothing
        xxo_valrigaic.NTSRepositoryItemCheck = Nothing
        xxo_valrigaic.NTSRepositoryItemMemo = Nothing
        xxo_valrigaic.NTSRepositoryItemText = Nothing

        xxo_valrigaic.OptionsColumn.AllowEdit = False
        xxo_valrigaic.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        xxo_valrigaic.OptionsColumn.ReadOnly = True
        xxo_valrigaic.OptionsFilter.AllowFilter = False
        '
        'ec_flcom
        '
        ec_flcom.AppearanceCell.Options.UseBackColor = True
        ec_flcom.AppearanceCell.Options.UseTextOptions = True
        ec_flcom.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_flcom.Caption = "Da controllare"
        ec_flcom.Enabled = True
        ec_flcom.FieldName = "ec_flcom"
        ec_flcom.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_flcom.Name = "ec_flcom"
        ec_flcom.NTSRepositoryComboBox = Nothing
        ec_flcom.NTSRepositoryItemCheck = Nothing
        ec_flcom.NTSRepositoryItemMemo = Nothing
        ec_flcom.NTSRepositoryItemText = Nothing

        ec_flcom.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_flcom.OptionsFilter.AllowFilter = False
        '
        'ec_flelab
        '
        ec_flelab.AppearanceCell.Options.UseBackColor = True
        ec_flelab.AppearanceCell.Options.UseTextOptions = True
        ec_flelab.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_flelab.Caption = "Controllato"
        ec_flelab.Enabled = True
        ec_flelab.FieldName = "ec_flelab"
        ec_flelab.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_flelab.Name = "ec_flelab"
        ec_flelab.NTSRepositoryComboBox = Nothing
        ec_flelab.NTSRepositoryItemCheck = Nothing
        ec_flelab.NTSRepositoryItemMemo = Nothing
        ec_flelab.NTSRepositoryItemText = Nothing

        ec_flelab.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_flelab.OptionsFilter.AllowFilter = False
        '
        'ec_valorev
        '
        ec_valorev.AppearanceCell.Options.UseBackColor = True
        ec_valorev.AppearanceCell.Options.UseTextOptions = True
        ec_valorev.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_valorev.Caption = "Valore in val."
        ec_valorev.Enabled = False
        ec_valorev.FieldName = "ec_valorev"
        ec_valorev.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_valorev.Name = "ec_valorev"
        ec_valorev.NTSRepositoryComboBox = Nothing
        ec_valorev.NTSRepositoryItemCheck = Nothing
        ec_valorev.NTSRepositoryItemMemo = Nothing
        ec_valorev.NTSRepositoryItemText = Nothing

        ec_valorev.OptionsColumn.AllowEdit = False
        ec_valorev.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_valorev.OptionsColumn.ReadOnly = True
        ec_valorev.OptionsFilter.AllowFilter = False
        '
        'ec_coddivi
        '
        ec_coddivi.AppearanceCell.Options.UseBackColor = True
        ec_coddivi.AppearanceCell.Options.UseTextOptions = True
        ec_coddivi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_coddivi.Caption = "Divisione CA"
        ec_coddivi.Enabled = True
        ec_coddivi.FieldName = "ec_coddivi"
        ec_coddivi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_coddivi.Name = "ec_coddivi"
        ec_coddivi.NTSRepositoryComboBox = Nothing
        ec_coddivi.NTSRepositoryItemCheck = Nothing
        ec_coddivi.NTSRepositoryItemMemo = Nothing
        ec_coddivi.NTSRepositoryItemText = Nothing

        ec_coddivi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_coddivi.OptionsFilter.AllowFilter = False
        '
        'xxo_coddivi
        '
        xxo_coddivi.AppearanceCell.Options.UseBackColor = True
        xxo_coddivi.AppearanceCell.Options.UseTextOptions = True
        xxo_coddivi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        xxo_coddivi.Caption = "Descr. divis. CA"
        xxo_coddivi.Enabled = False
        xxo_coddivi.FieldName = "xxo_coddivi"
        xxo_coddivi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        xxo_coddivi.Name = "xxo_coddivi"
        xxo_coddivi.NTSRepositoryComboBox = Nothing
        xxo_coddivi.NTSRepositoryItemCheck = Nothing
        xxo_coddivi.NTSRepositoryItemMemo = Nothing
        xxo_coddivi.NTSRepositoryItemText = Nothing

        xxo_coddivi.OptionsColumn.AllowEdit = False
        xxo_coddivi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        xxo_coddivi.OptionsColumn.ReadOnly = True
        xxo_coddivi.OptionsFilter.AllowFilter = False
        '
        'ec_cvtipo
        '
        ec_cvtipo.AppearanceCell.Options.UseBackColor = True
        ec_cvtipo.AppearanceCell.Options.UseTextOptions = True
        ec_cvtipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_cvtipo.Caption = "C/vis. tipo"
        ec_cvtipo.Enabled = False
        ec_cvtipo.FieldName = "ec_cvtipo"
        ec_cvtipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_cvtipo.Name = "ec_cvtipo"
        ec_cvtipo.NTSRepositoryComboBox = Nothing
        ec_cvtipo.NTSRepositoryItemCheck = Nothing
        ec_cvtipo.NTSRepositoryItemMemo = Nothing
        ec_cvtipo.NTSRepositoryItemText = Nothing

        ec_cvtipo.OptionsColumn.AllowEdit = False

    End Sub

#End Region

End Class
