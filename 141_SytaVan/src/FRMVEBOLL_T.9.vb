Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STD.Data
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraGrid.Columns

Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart8()

        '
        'xxo_fase
        '
        Me.xxo_fase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_fase.Name = "xxo_fase"
        Me.xxo_fase.NTSRepositoryComboBox = Nothing
        Me.xxo_fase.NTSRepositoryItemCheck = Nothing
        Me.xxo_fase.NTSRepositoryItemMemo = Nothing
        Me.xxo_fase.NTSRepositoryItemText = Nothing
        Me.xxo_fase.OptionsColumn.AllowEdit = False
        Me.xxo_fase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_fase.OptionsColumn.ReadOnly = True
        Me.xxo_fase.OptionsFilter.AllowFilter = False
        '
        'ec_pmtaskid
        '
        Me.ec_pmtaskid.AppearanceCell.Options.UseBackColor = True
        Me.ec_pmtaskid.AppearanceCell.Options.UseTextOptions = True
        Me.ec_pmtaskid.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_pmtaskid.Caption = "Id Task"
        Me.ec_pmtaskid.Enabled = True
        Me.ec_pmtaskid.FieldName = "ec_pmtaskid"
        Me.ec_pmtaskid.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_pmtaskid.Name = "ec_pmtaskid"
        Me.ec_pmtaskid.NTSRepositoryComboBox = Nothing
        Me.ec_pmtaskid.NTSRepositoryItemCheck = Nothing
        Me.ec_pmtaskid.NTSRepositoryItemMemo = Nothing
        Me.ec_pmtaskid.NTSRepositoryItemText = Nothing
        Me.ec_pmtaskid.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_pmtaskid.OptionsFilter.AllowFilter = False
        '
        'xxo_pmtaskid
        '
        Me.xxo_pmtaskid.AppearanceCell.Options.UseBackColor = True
        Me.xxo_pmtaskid.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_pmtaskid.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_pmtaskid.Caption = "Descr. Task"
        Me.xxo_pmtaskid.Enabled = False
        Me.xxo_pmtaskid.FieldName = "xxo_pmtaskid"
        Me.xxo_pmtaskid.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_pmtaskid.Name = "xxo_pmtaskid"
        Me.xxo_pmtaskid.NTSRepositoryComboBox = Nothing
        Me.xxo_pmtaskid.NTSRepositoryItemCheck = Nothing
        Me.xxo_pmtaskid.NTSRepositoryItemMemo = Nothing
        Me.xxo_pmtaskid.NTSRepositoryItemText = Nothing
        Me.xxo_pmtaskid.OptionsColumn.AllowEdit = False
        Me.xxo_pmtaskid.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_pmtaskid.OptionsColumn.ReadOnly = True
        Me.xxo_pmtaskid.OptionsFilter.AllowFilter = False
        '
        'xxo_pmqtares
        '
        Me.xxo_pmqtares.AppearanceCell.Options.UseBackColor = True
        Me.xxo_pmqtares.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_pmqtares.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_pmqtares.Caption = "Qta res.Task"
        Me.xxo_pmqtares.Enabled = False
        Me.xxo_pmqtares.FieldName = "xxo_pmqtares"
        Me.xxo_pmqtares.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_pmqtares.Name = "xxo_pmqtares"
        Me.xxo_pmqtares.NTSRepositoryComboBox = Nothing
        Me.xxo_pmqtares.NTSRepositoryItemCheck = Nothing
        Me.xxo_pmqtares.NTSRepositoryItemMemo = Nothing
        Me.xxo_pmqtares.NTSRepositoryItemText = Nothing
        Me.xxo_pmqtares.OptionsColumn.AllowEdit = False
        Me.xxo_pmqtares.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_pmqtares.OptionsColumn.ReadOnly = True
        Me.xxo_pmqtares.OptionsFilter.AllowFilter = False
        '
        'xxo_pmqtarim
        '
        Me.xxo_pmqtarim.AppearanceCell.Options.UseBackColor = True
        Me.xxo_pmqtarim.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_pmqtarim.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_pmqtarim.Caption = "Qta riman. Task"
        Me.xxo_pmqtarim.Enabled = True
        Me.xxo_pmqtarim.FieldName = "xxo_pmqtarim"
        Me.xxo_pmqtarim.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_pmqtarim.Name = "xxo_pmqtarim"
        Me.xxo_pmqtarim.NTSRepositoryComboBox = Nothing
        Me.xxo_pmqtarim.NTSRepositoryItemCheck = Nothing
        Me.xxo_pmqtarim.NTSRepositoryItemMemo = Nothing
        Me.xxo_pmqtarim.NTSRepositoryItemText = Nothing
        Me.xxo_pmqtarim.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_pmqtarim.OptionsFilter.AllowFilter = False
        '
        'xxo_pmvalres
        '
        Me.xxo_pmvalres.AppearanceCell.Options.UseBackColor = True
        Me.xxo_pmvalres.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_pmvalres.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_pmvalres.Caption = "Val. res. Task"
        Me.xxo_pmvalres.Enabled = False
        Me.xxo_pmvalres.FieldName = "xxo_pmvalres"
        Me.xxo_pmvalres.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_pmvalres.Name = "xxo_pmvalres"
        Me.xxo_pmvalres.NTSRepositoryComboBox = Nothing
        Me.xxo_pmvalres.NTSRepositoryItemCheck = Nothing
        Me.xxo_pmvalres.NTSRepositoryItemMemo = Nothing
        Me.xxo_pmvalres.NTSRepositoryItemText = Nothing
        Me.xxo_pmvalres.OptionsColumn.AllowEdit = False
        Me.xxo_pmvalres.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_pmvalres.OptionsColumn.ReadOnly = True
        Me.xxo_pmvalres.OptionsFilter.AllowFilter = False
        '
        'xxo_pmvalrim
        '
        Me.xxo_pmvalrim.AppearanceCell.Options.UseBackColor = True
        Me.xxo_pmvalrim.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_pmvalrim.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_pmvalrim.Caption = "Val. rim. Task"
        Me.xxo_pmvalrim.Enabled = True
        Me.xxo_pmvalrim.FieldName = "xxo_pmvalrim"
        Me.xxo_pmvalrim.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_pmvalrim.Name = "xxo_pmvalrim"
        Me.xxo_pmvalrim.NTSRepositoryComboBox = Nothing
        Me.xxo_pmvalrim.NTSRepositoryItemCheck = Nothing
        Me.xxo_pmvalrim.NTSRepositoryItemMemo = Nothing
        Me.xxo_pmvalrim.NTSRepositoryItemText = Nothing
        Me.xxo_pmvalrim.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_pmvalrim.OptionsFilter.AllowFilter = False
        '
        'ec_pmsalcon
        '
        Me.ec_pmsalcon.AppearanceCell.Options.UseBackColor = True
        Me.ec_pmsalcon.AppearanceCell.Options.UseTextOptions = True
        Me.ec_pmsalcon.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_pmsalcon.Caption = "Sal. Task"
        Me.ec_pmsalcon.Enabled = True
        Me.ec_pmsalcon.FieldName = "ec_pmsalcon"
        Me.ec_pmsalcon.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_pmsalcon.Name = "ec_pmsalcon"
        Me.ec_pmsalcon.NTSRepositoryComboBox = Nothing
        Me.ec_pmsalcon.NTSRepositoryItemCheck = Nothing
        Me.ec_pmsalcon.NTSRepositoryItemMemo = Nothing
        Me.ec_pmsalcon.NTSRepositoryItemText = Nothing
        Me.ec_pmsalcon.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_pmsalcon.OptionsFilter.AllowFilter = False
        '
        'xxo_pmqtadisda
        '
        Me.xxo_pmqtadisda.AppearanceCell.Options.UseBackColor = True
        Me.xxo_pmqtadisda.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_pmqtadisda.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_pmqtadisda.Caption = "Qta dis. Task"
        Me.xxo_pmqtadisda.Enabled = False
        Me.xxo_pmqtadisda.FieldName = "xxo_pmqtadisda"
        Me.xxo_pmqtadisda.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_pmqtadisda.Name = "xxo_pmqtadisda"
        Me.xxo_pmqtadisda.NTSRepositoryComboBox = Nothing
        Me.xxo_pmqtadisda.NTSRepositoryItemCheck = Nothing
        Me.xxo_pmqtadisda.NTSRepositoryItemMemo = Nothing
        Me.xxo_pmqtadisda.NTSRepositoryItemText = Nothing
        Me.xxo_pmqtadisda.OptionsColumn.AllowEdit = False
        Me.xxo_pmqtadisda.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_pmqtadisda.OptionsColumn.ReadOnly = True
        Me.xxo_pmqtadisda.OptionsFilter.AllowFilter = False
        '
        'xxo_pmvaldisda
        '
        Me.xxo_pmvaldisda.AppearanceCell.Options.UseBackColor = True
        Me.xxo_pmvaldisda.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_pmvaldisda.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_pmvaldisda.Caption = "Val. dis. Task"
        Me.xxo_pmvaldisda.Enabled = False
        Me.xxo_pmvaldisda.FieldName = "xxo_pmvaldisda"
        Me.xxo_pmvaldisda.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_pmvaldisda.Name = "xxo_pmvaldisda"
        Me.xxo_pmvaldisda.NTSRepositoryComboBox = Nothing
        Me.xxo_pmvaldisda.NTSRepositoryItemCheck = Nothing
        Me.xxo_pmvaldisda.NTSRepositoryItemMemo = Nothing
        Me.xxo_pmvaldisda.NTSRepositoryItemText = Nothing
        Me.xxo_pmvaldisda.OptionsColumn.AllowEdit = False
        Me.xxo_pmvaldisda.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_pmvaldisda.OptionsColumn.ReadOnly = True
        Me.xxo_pmvaldisda.OptionsFilter.AllowFilter = False
        '
        'xxo_darave
        '
        Me.xxo_darave.AppearanceCell.Options.UseBackColor = True
        Me.xxo_darave.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_darave.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_darave.Caption = "Dare-Avere"
        Me.xxo_darave.Enabled = False
        Me.xxo_darave.FieldName = "xxo_darave"
        Me.xxo_darave.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_darave.Name = "xxo_darave"
        Me.xxo_darave.NTSRepositoryComboBox = Nothing
        Me.xxo_darave.NTSRepositoryItemCheck = Nothing
        Me.xxo_darave.NTSRepositoryItemMemo = Nothing
        Me.xxo_darave.NTSRepositoryItemText = Nothing
        Me.xxo_darave.OptionsColumn.AllowEdit = False
        Me.xxo_darave.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_darave.OptionsColumn.ReadOnly = True
        Me.xxo_darave.OptionsFilter.AllowFilter = False
        '
        'ec_ubicaz
        '
        Me.ec_ubicaz.AppearanceCell.Options.UseBackColor = True
        Me.ec_ubicaz.AppearanceCell.Options.UseTextOptions = True
        Me.ec_ubicaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_ubicaz.Caption = "Ubicazione"
        Me.ec_ubicaz.Enabled = True
        Me.ec_ubicaz.FieldName = "ec_ubicaz"
        Me.ec_ubicaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_ubicaz.Name = "ec_ubicaz"
        Me.ec_ubicaz.NTSRepositoryComboBox = Nothing
        Me.ec_ubicaz.NTSRepositoryItemCheck = Nothing
        Me.ec_ubicaz.NTSRepositoryItemMemo = Nothing
        Me.ec_ubicaz.NTSRepositoryItemText = Nothing
        Me.ec_ubicaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_ubicaz.OptionsFilter.AllowFilter = False
        '
        'xxo_codtagl
        '
        Me.xxo_codtagl.AppearanceCell.Options.UseBackColor = True
        Me.xxo_codtagl.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_codtagl.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_codtagl.Enabled = False
        Me.xxo_codtagl.FieldName = "xxo_codtagl"
        Me.xxo_codtagl.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_codtagl.Name = "xxo_codtagl"
        Me.xxo_codtagl.NTSRepositoryComboBox = Nothing
        Me.xxo_codtagl.NTSRepositoryItemCheck = Nothing
        Me.xxo_codtagl.NTSRepositoryItemMemo = Nothing
        Me.xxo_codtagl.NTSRepositoryItemText = Nothing
        Me.xxo_codtagl.OptionsColumn.AllowEdit = False
        Me.xxo_codtagl.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_codtagl.OptionsColumn.ReadOnly = True
        Me.xxo_codtagl.OptionsFilter.AllowFilter = False
        '
        'ec_flprznet
        '
        Me.ec_flprznet.AppearanceCell.Options.UseBackColor = True
        Me.ec_flprznet.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flprznet.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flprznet.Caption = "Prezzo netto"
        Me.ec_flprznet.Enabled = True
        Me.ec_flprznet.FieldName = "ec_flprznet"
        Me.ec_flprznet.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flprznet.Name = "ec_flprznet"
        Me.ec_flprznet.NTSRepositoryComboBox = Nothing
        Me.ec_flprznet.NTSRepositoryItemCheck = Nothing
        Me.ec_flprznet.NTSRepositoryItemMemo = Nothing
        Me.ec_flprznet.NTSRepositoryItemText = Nothing
        Me.ec_flprznet.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flprznet.OptionsFilter.AllowFilter = False
        Me.ec_flprznet.Visible = True
        Me.ec_flprznet.VisibleIndex = 35
        '
        'ec_codtpro
        '
        Me.ec_codtpro.AppearanceCell.Options.UseBackColor = True
        Me.ec_codtpro.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codtpro.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_codtpro.Caption = "Cod. promoz."
        Me.ec_codtpro.Enabled = True
        Me.ec_codtpro.FieldName = "ec_codtpro"
        Me.ec_codtpro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codtpro.Name = "ec_codtpro"
        Me.ec_codtpro.NTSRepositoryComboBox = Nothing
        Me.ec_codtpro.NTSRepositoryItemCheck = Nothing
        Me.ec_codtpro.NTSRepositoryItemMemo = Nothing
        Me.ec_codtpro.NTSRepositoryItemText = Nothing
        Me.ec_codtpro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_codtpro.OptionsFilter.AllowFilter = False
        '
        'xxo_codtpro
        '
        Me.xxo_codtpro.AppearanceCell.Options.UseBackColor = True
        Me.xxo_codtpro.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_codtpro.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_codtpro.Caption = "Descr. promoz."
        Me.xxo_codtpro.Enabled = False
        Me.xxo_codtpro.FieldName = "xxo_codtpro"
        Me.xxo_codtpro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_codtpro.Name = "xxo_codtpro"
        Me.xxo_codtpro.NTSRepositoryComboBox = Nothing
        Me.xxo_codtpro.NTSRepositoryItemCheck = Nothing
        Me.xxo_codtpro.NTSRepositoryItemMemo = Nothing
        Me.xxo_codtpro.NTSRepositoryItemText = Nothing
        Me.xxo_codtpro.OptionsColumn.AllowEdit = False
        Me.xxo_codtpro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_codtpro.OptionsColumn.ReadOnly = True
        Me.xxo_codtpro.OptionsFilter.AllowFilter = False
        '
        'ec_datini
        '
        Me.ec_datini.AppearanceCell.Options.UseBackColor = True
        Me.ec_datini.AppearanceCell.Options.UseTextOptions = True
        Me.ec_datini.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_datini.Caption = "Dt iniz. comp. econ."
        Me.ec_datini.Enabled = True
        Me.ec_datini.FieldName = "ec_datini"
        Me.ec_datini.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_datini.Name = "ec_datini"
        Me.ec_datini.NTSRepositoryComboBox = Nothing
        Me.ec_datini.NTSRepositoryItemCheck = Nothing
        Me.ec_datini.NTSRepositoryItemMemo = Nothing
        Me.ec_datini.NTSRepositoryItemText = Nothing
        Me.ec_datini.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_datini.OptionsFilter.AllowFilter = False
        '
        'ec_datfin
        '
        Me.ec_datfin.AppearanceCell.Options.UseBackColor = True
        Me.ec_datfin.AppearanceCell.Options.UseTextOptions = True
        Me.ec_datfin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_datfin.Caption = "Dt fin. comp. econ."
        Me.ec_datfin.Enabled = True
        Me.ec_datfin.FieldName = "ec_datfin"
        Me.ec_datfin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_datfin.Name = "ec_datfin"
        Me.ec_datfin.NTSRepositoryComboBox = Nothing
        Me.ec_datfin.NTSRepositoryItemCheck = Nothing
        Me.ec_datfin.NTSRepositoryItemMemo = Nothing
        Me.ec_datfin.NTSRepositoryItemText = Nothing
        Me.ec_datfin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_datfin.OptionsFilter.AllowFilter = False
        '
        'ec_ortipo
        '
        Me.ec_ortipo.AppearanceCell.Options.UseBackColor = True
        Me.ec_ortipo.AppearanceCell.Options.UseTextOptions = True
        Me.ec_ortipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_ortipo.Caption = "Ord. tipo"
        Me.ec_ortipo.Enabled = False
        Me.ec_ortipo.FieldName = "ec_ortipo"
        Me.ec_ortipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_ortipo.Name = "ec_ortipo"
        Me.ec_ortipo.NTSRepositoryComboBox = Nothing
        Me.ec_ortipo.NTSRepositoryItemCheck = Nothing
        Me.ec_ortipo.NTSRepositoryItemMemo = Nothing
        Me.ec_ortipo.NTSRepositoryItemText = Nothing
        Me.ec_ortipo.OptionsColumn.AllowEdit = False
        Me.ec_ortipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_ortipo.OptionsColumn.ReadOnly = True
        Me.ec_ortipo.OptionsFilter.AllowFilter = False
        Me.ec_ortipo.Visible = True
        Me.ec_ortipo.VisibleIndex = 36
        '
        'ec_oranno
        '
        Me.ec_oranno.AppearanceCell.Options.UseBackColor = True
        Me.ec_oranno.AppearanceCell.Options.UseTextOptions = True
        Me.ec_oranno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_oranno.Caption = "Ord. anno"
        Me.ec_oranno.Enabled = False
        Me.ec_oranno.FieldName = "ec_oranno"
        Me.ec_oranno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_oranno.Name = "ec_oranno"
        Me.ec_oranno.NTSRepositoryComboBox = Nothing
        Me.ec_oranno.NTSRepositoryItemCheck = Nothing
        Me.ec_oranno.NTSRepositoryItemMemo = Nothing
        Me.ec_oranno.NTSRepositoryItemText = Nothing
        Me.ec_oranno.OptionsColumn.AllowEdit = False
        Me.ec_oranno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_oranno.OptionsColumn.ReadOnly = True
        Me.ec_oranno.OptionsFilter.AllowFilter = False
        Me.ec_oranno.Visible = True
        Me.ec_oranno.VisibleIndex = 37
        '
        'ec_orserie
        '
        Me.ec_orserie.AppearanceCell.Options.UseBackColor = True
        Me.ec_orserie.AppearanceCell.Options.UseTextOptions = True
        Me.ec_orserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_orserie.Caption = "Ord. serie"
        Me.ec_orserie.Enabled = False
        Me.ec_orserie.FieldName = "ec_orserie"
        Me.ec_orserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_orserie.Name = "ec_orserie"
        Me.ec_orserie.NTSRepositoryComboBox = Nothing
        Me.ec_orserie.NTSRepositoryItemCheck = Nothing
        Me.ec_orserie.NTSRepositoryItemMemo = Nothing
        Me.ec_orserie.NTSRepositoryItemText = Nothing
        Me.ec_orserie.OptionsColumn.AllowEdit = False
        Me.ec_orserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_orserie.OptionsColumn.ReadOnly = True
        Me.ec_orserie.OptionsFilter.AllowFilter = False
        Me.ec_orserie.Visible = True
        Me.ec_orserie.VisibleIndex = 38
        '
        'ec_ornum
        '
        Me.ec_ornum.AppearanceCell.Options.UseBackColor = True
        Me.ec_ornum.AppearanceCell.Options.UseTextOptions = True
        Me.ec_ornum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_ornum.Caption = "Ord. num"
        Me.ec_ornum.Enabled = False
        Me.ec_ornum.FieldName = "ec_ornum"
        Me.ec_ornum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_ornum.Name = "ec_ornum"
        Me.ec_ornum.NTSRepositoryComboBox = Nothing
        Me.ec_ornum.NTSRepositoryItemCheck = Nothing
        Me.ec_ornum.NTSRepositoryItemMemo = Nothing
        Me.ec_ornum.NTSRepositoryItemText = Nothing
        Me.ec_ornum.OptionsColumn.AllowEdit = False
        Me.ec_ornum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_ornum.OptionsColumn.ReadOnly = True
        Me.ec_ornum.OptionsFilter.AllowFilter = False
        Me.ec_ornum.Visible = True
        Me.ec_ornum.VisibleIndex = 39
        '
        'ec_orriga
        '
        Me.ec_orriga.AppearanceCell.Options.UseBackColor = True
        Me.ec_orriga.AppearanceCell.Options.UseTextOptions = True
        Me.ec_orriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_orriga.Caption = "Ord. riga"
        Me.ec_orriga.Enabled = False
        Me.ec_orriga.FieldName = "ec_orriga"
        Me.ec_orriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_orriga.Name = "ec_orriga"
        Me.ec_orriga.NTSRepositoryComboBox = Nothing
        Me.ec_orriga.NTSRepositoryItemCheck = Nothing
        Me.ec_orriga.NTSRepositoryItemMemo = Nothing
        Me.ec_orriga.NTSRepositoryItemText = Nothing
        Me.ec_orriga.OptionsColumn.AllowEdit = False
        Me.ec_orriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_orriga.OptionsColumn.ReadOnly = True
        Me.ec_orriga.OptionsFilter.AllowFilter = False
        Me.ec_orriga.Visible = True
        Me.ec_orriga.VisibleIndex = 40
        '
        'ec_salcon
        '
        Me.ec_salcon.AppearanceCell.Options.UseBackColor = True
        Me.ec_salcon.AppearanceCell.Options.UseTextOptions = True
        Me.ec_salcon.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_salcon.Caption = "Saldo ordine"
        Me.ec_salcon.Enabled = True
        Me.ec_salcon.FieldName = "ec_salcon"
        Me.ec_salcon.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_salcon.Name = "ec_salcon"
        Me.ec_salcon.NTSRepositoryComboBox = Nothing
        Me.ec_salcon.NTSRepositoryItemCheck = Nothing
        Me.ec_salcon.NTSRepositoryItemMemo = Nothing
        Me.ec_salcon.NTSRepositoryItemText = Nothing
        Me.ec_salcon.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_salcon.OptionsFilter.AllowFilter = False
        Me.ec_salcon.Visible = True
        Me.ec_salcon.VisibleIndex = 41
        '
        'ec_commen
        '
        Me.ec_commen.AppearanceCell.Options.UseBackColor = True
        Me.ec_commen.AppearanceCell.Options.UseTextOptions = True
        Me.ec_commen.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_commen.Caption = "Num ordine (fat. proforma)"
        Me.ec_commen.Enabled = False
        Me.ec_commen.FieldName = "ec_commen"
        Me.ec_commen.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_commen.Name = "ec_commen"
        Me.ec_commen.NTSRepositoryComboBox = Nothing
        Me.ec_commen.NTSRepositoryItemCheck = Nothing
        Me.ec_commen.NTSRepositoryItemMemo = Nothing
        Me.ec_commen.NTSRepositoryItemText = Nothing
        Me.ec_commen.OptionsColumn.AllowEdit = False
        Me.ec_commen.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_commen.OptionsColumn.ReadOnly = True
        Me.ec_commen.OptionsFilter.AllowFilter = False
        '
        'ec_codnomc
        '
        Me.ec_codnomc.AppearanceCell.Options.UseBackColor = True
        Me.ec_codnomc.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codnomc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_codnomc.Caption = "Cod. nomenclatura comb."
        Me.ec_codnomc.Enabled = True
        Me.ec_codnomc.FieldName = "ec_codnomc"
        Me.ec_codnomc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codnomc.Name = "ec_codnomc"
        Me.ec_codnomc.NTSRepositoryComboBox = Nothing
        Me.ec_codnomc.NTSRepositoryItemCheck = Nothing
        Me.ec_codnomc.NTSRepositoryItemMemo = Nothing
        Me.ec_codnomc.NTSRepositoryItemText = Nothing
        Me.ec_codnomc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_codnomc.OptionsFilter.AllowFilter = False
        Me.ec_codnomc.Visible = True
        Me.ec_codnomc.VisibleIndex = 42
        '
        'ec_massakg
        '
        Me.ec_massakg.AppearanceCell.Options.UseBackColor = True
        Me.ec_massakg.AppearanceCell.Options.UseTextOptions = True
        Me.ec_massakg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_massakg.Caption = "Massa Kg"
        Me.ec_massakg.Enabled = True
        Me.ec_massakg.FieldName = "ec_massakg"
        Me.ec_massakg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_massakg.Name = "ec_massakg"
        Me.ec_massakg.NTSRepositoryComboBox = Nothing
        Me.ec_massakg.NTSRepositoryItemCheck = Nothing
        Me.ec_massakg.NTSRepositoryItemMemo = Nothing
        Me.ec_massakg.NTSRepositoryItemText = Nothing
        Me.ec_massakg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_massakg.OptionsFilter.AllowFilter = False
        Me.ec_massakg.Visible = True
        Me.ec_massakg.VisibleIndex = 43
        '
        'ec_massaum2
        '
        Me.ec_massaum2.AppearanceCell.Options.UseBackColor = True
        Me.ec_massaum2.AppearanceCell.Options.UseTextOptions = True
        Me.ec_massaum2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_massaum2.Caption = "Massa Um 2"
        Me.ec_massaum2.Enabled = True
        Me.ec_massaum2.FieldName = "ec_massaum2"
        Me.ec_massaum2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_massaum2.Name = "ec_massaum2"
        Me.ec_massaum2.NTSRepositoryComboBox = Nothing
        Me.ec_massaum2.NTSRepositoryItemCheck = Nothing
        Me.ec_massaum2.NTSRepositoryItemMemo = Nothing
        Me.ec_massaum2.NTSRepositoryItemText = Nothing
        Me.ec_massaum2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_massaum2.OptionsFilter.AllowFilter = False
        Me.ec_massaum2.Visible = True
        Me.ec_massaum2.VisibleIndex = 44
        '
        'ec_valstat
        '
        Me.ec_valstat.AppearanceCell.Options.UseBackColor = True
        Me.ec_valstat.AppearanceCell.Options.UseTextOptions = True
        Me.ec_valstat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_valstat.Caption = "Valore statistico"
        Me.ec_valstat.Enabled = True
        Me.ec_valstat.FieldName = "ec_valstat"
        Me.ec_valstat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_valstat.Name = "ec_valstat"
        Me.ec_valstat.NTSRepositoryComboBox = Nothing
        Me.ec_valstat.NTSRepositoryItemCheck = Nothing
        Me.ec_valstat.NTSRepositoryItemMemo = Nothing
        Me.ec_valstat.NTSRepositoryItemText = Nothing
        Me.ec_valstat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_valstat.OptionsFilter.AllowFilter = False
        Me.ec_valstat.Visible = True
        Me.ec_valstat.VisibleIndex = 45
        '
        'ec_proorig
        '
        Me.ec_proorig.AppearanceCell.Options.UseBackColor = True
        Me.ec_proorig.AppearanceCell.Options.UseTextOptions = True
        Me.ec_proorig.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_proorig.Caption = "Prov. orig./paese pagam."
        Me.ec_proorig.Enabled = True
        Me.ec_proorig.FieldName = "ec_proorig"
        Me.ec_proorig.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_proorig.Name = "ec_proorig"
        Me.ec_proorig.NTSRepositoryComboBox = Nothing
        Me.ec_proorig.NTSRepositoryItemCheck = Nothing
        Me.ec_proorig.NTSRepositoryItemMemo = Nothing
        Me.ec_proorig.NTSRepositoryItemText = Nothing
        Me.ec_proorig.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_proorig.OptionsFilter.AllowFilter = False
        Me.ec_proorig.Visible = True
        Me.ec_proorig.VisibleIndex = 46
        '
        'ec_percvst
        '
        Me.ec_percvst.AppearanceCell.Options.UseBackColor = True
        Me.ec_percvst.AppearanceCell.Options.UseTextOptions = True
        Me.ec_percvst.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_percvst.Caption = "Perc. valore stat."
        Me.ec_percvst.Enabled = True
        Me.ec_percvst.FieldName = "ec_percvst"
        Me.ec_percvst.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_percvst.Name = "ec_percvst"
        Me.ec_percvst.NTSRepositoryComboBox = Nothing
        Me.ec_percvst.NTSRepositoryItemCheck = Nothing
        Me.ec_percvst.NTSRepositoryItemMemo = Nothing
        Me.ec_percvst.NTSRepositoryItemText = Nothing
        Me.ec_percvst.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_percvst.OptionsFilter.AllowFilter = False
        Me.ec_percvst.Visible = True
        Me.ec_percvst.VisibleIndex = 47
        '
        'ec_prtipo
        '
        Me.ec_prtipo.AppearanceCell.Options.UseBackColor = True
        Me.ec_prtipo.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prtipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_prtipo.Caption = "Imp. tipo"
        Me.ec_prtipo.Enabled = False
        Me.ec_prtipo.FieldName = "ec_prtipo"
        Me.ec_prtipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prtipo.Name = "ec_prtipo"
        Me.ec_prtipo.NTSRepositoryComboBox = Nothing
        Me.ec_prtipo.NTSRepositoryItemCheck = Nothing
        Me.ec_prtipo.NTSRepositoryItemMemo = Nothing
        Me.ec_prtipo.NTSRepositoryItemText = Nothing
        Me.ec_prtipo.OptionsColumn.AllowEdit = False
        Me.ec_prtipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_prtipo.OptionsColumn.ReadOnly = True
        Me.ec_prtipo.OptionsFilter.AllowFilter = False
        '
        'ec_pranno
        '
        Me.ec_pranno.AppearanceCell.Options.UseBackColor = True
        Me.ec_pranno.AppearanceCell.Options.UseTextOptions = True
        Me.ec_pranno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_pranno.Caption = "Imp anno"
        Me.ec_pranno.Enabled = False
        Me.ec_pranno.FieldName = "ec_pranno"
        Me.ec_pranno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_pranno.Name = "ec_pranno"
        Me.ec_pranno.NTSRepositoryComboBox = Nothing
        Me.ec_pranno.NTSRepositoryItemCheck = Nothing
        Me.ec_pranno.NTSRepositoryItemMemo = Nothing
        Me.ec_pranno.NTSRepositoryItemText = Nothing
        Me.ec_pranno.OptionsColumn.AllowEdit = False
        Me.ec_pranno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_pranno.OptionsColumn.ReadOnly = True
        Me.ec_pranno.OptionsFilter.AllowFilter = False
        '
        'ec_prserie
        '
        Me.ec_prserie.AppearanceCell.Options.UseBackColor = True
        Me.ec_prserie.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_prserie.Caption = "Imp. serie"
        Me.ec_prserie.Enabled = False
        Me.ec_prserie.FieldName = "ec_prserie"
        Me.ec_prserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prserie.Name = "ec_prserie"
        Me.ec_prserie.NTSRepositoryComboBox = Nothing
        Me.ec_prserie.NTSRepositoryItemCheck = Nothing
        Me.ec_prserie.NTSRepositoryItemMemo = Nothing
        Me.ec_prserie.NTSRepositoryItemText = Nothing
        Me.ec_prserie.OptionsColumn.AllowEdit = False
        Me.ec_prserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_prserie.OptionsColumn.ReadOnly = True
        Me.ec_prserie.OptionsFilter.AllowFilter = False
        '
        'ec_prnum
        '
        Me.ec_prnum.AppearanceCell.Options.UseBackColor = True
        Me.ec_prnum.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prnum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_prnum.Caption = "Imp. num"
        Me.ec_prnum.Enabled = False
        Me.ec_prnum.FieldName = "ec_prnum"
        Me.ec_prnum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prnum.Name = "ec_prnum"
        Me.ec_prnum.NTSRepositoryComboBox = Nothing
        Me.ec_prnum.NTSRepositoryItemCheck = Nothing
        Me.ec_prnum.NTSRepositoryItemMemo = Nothing
        Me.ec_prnum.NTSRepositoryItemText = Nothing
        Me.ec_prnum.OptionsColumn.AllowEdit = False
        Me.ec_prnum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_prnum.OptionsColumn.ReadOnly = True
        Me.ec_prnum.OptionsFilter.AllowFilter = False
        '
        'ec_prriga
        '
        Me.ec_prriga.AppearanceCell.Options.UseBackColor = True
        Me.ec_prriga.AppearanceCell.Options.UseTextOptions = True
        Me.ec_prriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_prriga.Caption = "Imp. riga"
        Me.ec_prriga.Enabled = False
        Me.ec_prriga.FieldName = "ec_prriga"
        Me.ec_prriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_prriga.Name = "ec_prriga"
        Me.ec_prriga.NTSRepositoryComboBox = Nothing
        Me.ec_prriga.NTSRepositoryItemCheck = Nothing
        Me.ec_prriga.NTSRepositoryItemMemo = Nothing

    End Sub

End Class
