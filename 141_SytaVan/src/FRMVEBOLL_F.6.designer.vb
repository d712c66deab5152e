Partial Class FRMVEBOLL_F
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart8()
        '
        'ec_codtpro
        '
        Me.ec_codtpro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codtpro.Name = "ec_codtpro"
        Me.ec_codtpro.NTSRepositoryComboBox = Nothing
        Me.ec_codtpro.NTSRepositoryItemCheck = Nothing
        Me.ec_codtpro.NTSRepositoryItemMemo = Nothing
        Me.ec_codtpro.NTSRepositoryItemText = Nothing
        Me.ec_codtpro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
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
        Me.xxo_codtpro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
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
        Me.ec_datini.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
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
        Me.ec_datfin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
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
        Me.ec_ortipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_ortipo.OptionsColumn.ReadOnly = True
        Me.ec_ortipo.OptionsFilter.AllowFilter = False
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
        Me.ec_oranno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_oranno.OptionsColumn.ReadOnly = True
        Me.ec_oranno.OptionsFilter.AllowFilter = False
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
        Me.ec_orserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_orserie.OptionsColumn.ReadOnly = True
        Me.ec_orserie.OptionsFilter.AllowFilter = False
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
        Me.ec_ornum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_ornum.OptionsColumn.ReadOnly = True
        Me.ec_ornum.OptionsFilter.AllowFilter = False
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
        Me.ec_orriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_orriga.OptionsColumn.ReadOnly = True
        Me.ec_orriga.OptionsFilter.AllowFilter = False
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
        Me.ec_salcon.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_salcon.OptionsFilter.AllowFilter = False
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
        Me.ec_commen.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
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
        Me.ec_codnomc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codnomc.OptionsFilter.AllowFilter = False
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
        Me.ec_massakg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_massakg.OptionsFilter.AllowFilter = False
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
        Me.ec_massaum2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_massaum2.OptionsFilter.AllowFilter = False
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
        Me.ec_valstat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_valstat.OptionsFilter.AllowFilter = False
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
        Me.ec_proorig.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_proorig.OptionsFilter.AllowFilter = False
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
        Me.ec_percvst.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_percvst.OptionsFilter.AllowFilter = False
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
        Me.ec_prtipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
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
        Me.ec_pranno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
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
        Me.ec_prserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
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
        Me.ec_prnum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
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
        Me.ec_prriga.NTSRepositoryItemText = Nothing
        Me.ec_prriga.OptionsColumn.AllowEdit = False
        Me.ec_prriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_prriga.OptionsColumn.ReadOnly = True
        Me.ec_prriga.OptionsFilter.AllowFilter = False
        '
        'ec_cltipo
        '
        Me.ec_cltipo.AppearanceCell.Options.UseBackColor = True
        Me.ec_cltipo.AppearanceCell.Options.UseTextOptions = True
        Me.ec_cltipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_cltipo.Caption = "C/lav. tipo"
        Me.ec_cltipo.Enabled = True
        Me.ec_cltipo.FieldName = "ec_cltipo"
        Me.ec_cltipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_cltipo.Name = "ec_cltipo"
        Me.ec_cltipo.NTSRepositoryComboBox = Nothing
        Me.ec_cltipo.NTSRepositoryItemCheck = Nothing
        Me.ec_cltipo.NTSRepositoryItemMemo = Nothing
        Me.ec_cltipo.NTSRepositoryItemText = Nothing
        Me.ec_cltipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_cltipo.OptionsFilter.AllowFilter = False
        '
        'ec_clanno
        '
        Me.ec_clanno.AppearanceCell.Options.UseBackColor = True
        Me.ec_clanno.AppearanceCell.Options.UseTextOptions = True
        Me.ec_clanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_clanno.Caption = "C/lav. anno"
        Me.ec_clanno.Enabled = True
        Me.ec_clanno.FieldName = "ec_clanno"
        Me.ec_clanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_clanno.Name = "ec_clanno"
        Me.ec_clanno.NTSRepositoryComboBox = Nothing
        Me.ec_clanno.NTSRepositoryItemCheck = Nothing
        Me.ec_clanno.NTSRepositoryItemMemo = Nothing
        Me.ec_clanno.NTSRepositoryItemText = Nothing
        Me.ec_clanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_clanno.OptionsFilter.AllowFilter = False
        '
        'ec_clserie
        '
        Me.ec_clserie.AppearanceCell.Options.UseBackColor = True
        Me.ec_clserie.AppearanceCell.Options.UseTextOptions = True
        Me.ec_clserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_clserie.Caption = "C/lav. serie"
        Me.ec_clserie.Enabled = True
        Me.ec_clserie.FieldName = "ec_clserie"
        Me.ec_clserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_clserie.Name = "ec_clserie"
        Me.ec_clserie.NTSRepositoryComboBox = Nothing
        Me.ec_clserie.NTSRepositoryItemCheck = Nothing
        Me.ec_clserie.NTSRepositoryItemMemo = Nothing
        Me.ec_clserie.NTSRepositoryItemText = Nothing
        Me.ec_clserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_clserie.OptionsFilter.AllowFilter = False
        '
        'ec_clnum
        '
        Me.ec_clnum.AppearanceCell.Options.UseBackColor = True
        Me.ec_clnum.AppearanceCell.Options.UseTextOptions = True
        Me.ec_clnum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_clnum.Caption = "C/lav. num."
        Me.ec_clnum.Enabled = True
        Me.ec_clnum.FieldName = "ec_clnum"
        Me.ec_clnum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_clnum.Name = "ec_clnum"
        Me.ec_clnum.NTSRepositoryComboBox = Nothing
        Me.ec_clnum.NTSRepositoryItemCheck = Nothing
        Me.ec_clnum.NTSRepositoryItemMemo = Nothing
        Me.ec_clnum.NTSRepositoryItemText = Nothing
        Me.ec_clnum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_clnum.OptionsFilter.AllowFilter = False
        '
        'ec_clriga
        '
        Me.ec_clriga.AppearanceCell.Options.UseBackColor = True
        Me.ec_clriga.AppearanceCell.Options.UseTextOptions = True
        Me.ec_clriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_clriga.Caption = "C/lav. riga"
        Me.ec_clriga.Enabled = True
        Me.ec_clriga.FieldName = "ec_clriga"
        Me.ec_clriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_clriga.Name = "ec_clriga"
        Me.ec_clriga.NTSRepositoryComboBox = Nothing
        Me.ec_clriga.NTSRepositoryItemCheck = Nothing
        Me.ec_clriga.NTSRepositoryItemMemo = Nothing
        Me.ec_clriga.NTSRepositoryItemText = Nothing
        Me.ec_clriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_clriga.OptionsFilter.AllowFilter = False
        '
        'ec_nptipo
        '
        Me.ec_nptipo.AppearanceCell.Options.UseBackColor = True
        Me.ec_nptipo.AppearanceCell.Options.UseTextOptions = True
        Me.ec_nptipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_nptipo.Caption = "N.pr. tipo"
        Me.ec_nptipo.Enabled = False
        Me.ec_nptipo.FieldName = "ec_nptipo"
        Me.ec_nptipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_nptipo.Name = "ec_nptipo"
        Me.ec_nptipo.NTSRepositoryComboBox = Nothing
        Me.ec_nptipo.NTSRepositoryItemCheck = Nothing
        Me.ec_nptipo.NTSRepositoryItemMemo = Nothing
        Me.ec_nptipo.NTSRepositoryItemText = Nothing
        Me.ec_nptipo.OptionsColumn.AllowEdit = False
        Me.ec_nptipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_nptipo.OptionsColumn.ReadOnly = True
        Me.ec_nptipo.OptionsFilter.AllowFilter = False
        '
        'ec_npanno
        '
        Me.ec_npanno.AppearanceCell.Options.UseBackColor = True
        Me.ec_npanno.AppearanceCell.Options.UseTextOptions = True
        Me.ec_npanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_npanno.Caption = "N.pr. anno"
        Me.ec_npanno.Enabled = False
        Me.ec_npanno.FieldName = "ec_npanno"
        Me.ec_npanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_npanno.Name = "ec_npanno"
        Me.ec_npanno.NTSRepositoryComboBox = Nothing
        Me.ec_npanno.NTSRepositoryItemCheck = Nothing
        Me.ec_npanno.NTSRepositoryItemMemo = Nothing
        Me.ec_npanno.NTSRepositoryItemText = Nothing
        Me.ec_npanno.OptionsColumn.AllowEdit = False
        Me.ec_npanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_npanno.OptionsColumn.ReadOnly = True
        Me.ec_npanno.OptionsFilter.AllowFilter = False
        '
        'ec_npserie
        '
        Me.ec_npserie.AppearanceCell.Options.UseBackColor = True
        Me.ec_npserie.AppearanceCell.Options.UseTextOptions = True
        Me.ec_npserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_npserie.Caption = "N.pr. serie"
        Me.ec_npserie.Enabled = False
        Me.ec_npserie.FieldName = "ec_npserie"
        Me.ec_npserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_npserie.Name = "ec_npserie"
        Me.ec_npserie.NTSRepositoryComboBox = Nothing
        Me.ec_npserie.NTSRepositoryItemCheck = Nothing
        Me.ec_npserie.NTSRepositoryItemMemo = Nothing
        Me.ec_npserie.NTSRepositoryItemText = Nothing
        Me.ec_npserie.OptionsColumn.AllowEdit = False
        Me.ec_npserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_npserie.OptionsColumn.ReadOnly = True
        Me.ec_npserie.OptionsFilter.AllowFilter = False
        '
        'ec_npnum
        '
        Me.ec_npnum.AppearanceCell.Options.UseBackColor = True
        Me.ec_npnum.AppearanceCell.Options.UseTextOptions = True
        Me.ec_npnum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_npnum.Caption = "N.pr. num"
        Me.ec_npnum.Enabled = False
        Me.ec_npnum.FieldName = "ec_npnum"
        Me.ec_npnum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_npnum.Name = "ec_npnum"
        Me.ec_npnum.NTSRepositoryComboBox = Nothing
        Me.ec_npnum.NTSRepositoryItemCheck = Nothing
        Me.ec_npnum.NTSRepositoryItemMemo = Nothing
        Me.ec_npnum.NTSRepositoryItemText = Nothing
        Me.ec_npnum.OptionsColumn.AllowEdit = False
        Me.ec_npnum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_npnum.OptionsColumn.ReadOnly = True
        Me.ec_npnum.OptionsFilter.AllowFilter = False
        '
        'ec_npriga
        '
        Me.ec_npriga.AppearanceCell.Options.UseBackColor = True
        Me.ec_npriga.AppearanceCell.Options.UseTextOptions = True
        Me.ec_npriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_npriga.Caption = "N.pr. riga"
        Me.ec_npriga.Enabled = False
        Me.ec_npriga.FieldName = "ec_npriga"
        Me.ec_npriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_npriga.Name = "ec_npriga"
        Me.ec_npriga.NTSRepositoryComboBox = Nothing
        Me.ec_npriga.NTSRepositoryItemCheck = Nothing
        Me.ec_npriga.NTSRepositoryItemMemo = Nothing
        Me.ec_npriga.NTSRepositoryItemText = Nothing
        Me.ec_npriga.OptionsColumn.AllowEdit = False
        Me.ec_npriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_npriga.OptionsColumn.ReadOnly = True
        Me.ec_npriga.OptionsFilter.AllowFilter = False
        '
        'ec_npqtadis
        '
        Me.ec_npqtadis.AppearanceCell.Options.UseBackColor = True
        Me.ec_npqtadis.AppearanceCell.Options.UseTextOptions = True
        Me.ec_npqtadis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_npqtadis.Caption = "N.pr. qta disimp."
        Me.ec_npqtadis.Enabled = False
        Me.ec_npqtadis.FieldName = "ec_npqtadis"
        Me.ec_npqtadis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_npqtadis.Name = "ec_npqtadis"
        Me.ec_npqtadis.NTSRepositoryComboBox = Nothing
        Me.ec_npqtadis.NTSRepositoryItemCheck = Nothing
        Me.ec_npqtadis.NTSRepositoryItemMemo = Nothing
        Me.ec_npqtadis.NTSRepositoryItemText = Nothing
        Me.ec_npqtadis.OptionsColumn.AllowEdit = False
        Me.ec_npqtadis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_npqtadis.OptionsColumn.ReadOnly = True
        Me.ec_npqtadis.OptionsFilter.AllowFilter = False
        '
        'ec_npcoldis
        '
        Me.ec_npcoldis.AppearanceCell.Options.UseBackColor = True
        Me.ec_npcoldis.AppearanceCell.Options.UseTextOptions = True
        Me.ec_npcoldis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_npcoldis.Caption = "N.pr. colli disimp."
        Me.ec_npcoldis.Enabled = False
        Me.ec_npcoldis.FieldName = "ec_npcoldis"
        Me.ec_npcoldis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_npcoldis.Name = "ec_npcoldis"
        Me.ec_npcoldis.NTSRepositoryComboBox = Nothing
        Me.ec_npcoldis.NTSRepositoryItemCheck = Nothing
        Me.ec_npcoldis.NTSRepositoryItemMemo = Nothing
        Me.ec_npcoldis.NTSRepositoryItemText = Nothing
        Me.ec_npcoldis.OptionsColumn.AllowEdit = False
        Me.ec_npcoldis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_npcoldis.OptionsColumn.ReadOnly = True
        Me.ec_npcoldis.OptionsFilter.AllowFilter = False
        '
        'ec_npvaldis
        '
        Me.ec_npvaldis.AppearanceCell.Options.UseBackColor = True
        Me.ec_npvaldis.AppearanceCell.Options.UseTextOptions = True
        Me.ec_npvaldis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_npvaldis.Caption = "N.pr. val. disimp."
        Me.ec_npvaldis.Enabled = False
        Me.ec_npvaldis.FieldName = "ec_npvaldis"
        Me.ec_npvaldis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_npvaldis.Name = "ec_npvaldis"
        Me.ec_npvaldis.NTSRepositoryComboBox = Nothing
        Me.ec_npvaldis.NTSRepositoryItemCheck = Nothing
        Me.ec_npvaldis.NTSRepositoryItemMemo = Nothing
        Me.ec_npvaldis.NTSRepositoryItemText = Nothing
        Me.ec_npvaldis.OptionsColumn.AllowEdit = False
        Me.ec_npvaldis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_npvaldis.OptionsColumn.ReadOnly = True
        Me.ec_npvaldis.OptionsFilter.AllowFilter = False
        '
        'ec_npsalcon
        '
        Me.ec_npsalcon.AppearanceCell.Options.UseBackColor = True
        Me.ec_npsalcon.AppearanceCell.Options.UseTextOptions = True
        Me.ec_npsalcon.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_npsalcon.Caption = "N.pr. evasa"
        Me.ec_npsalcon.Enabled = True
        Me.ec_npsalcon.FieldName = "ec_npsalcon"
        Me.ec_npsalcon.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_npsalcon.Name = "ec_npsalcon"
        Me.ec_npsalcon.NTSRepositoryComboBox = Nothing
        Me.ec_npsalcon.NTSRepositoryItemCheck = Nothing
        Me.ec_npsalcon.NTSRepositoryItemMemo = Nothing
        Me.ec_npsalcon.NTSRepositoryItemText = Nothing
        Me.ec_npsalcon.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_npsalcon.OptionsFilter.AllowFilter = False
        '
        'ec_nprcoleva
        '
        Me.ec_nprcoleva.AppearanceCell.Options.UseBackColor = True
        Me.ec_nprcoleva.AppearanceCell.Options.UseTextOptions = True
        Me.ec_nprcoleva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_nprcoleva.Caption = "N.Pr.Colli evasi"
        Me.ec_nprcoleva.Enabled = False
        Me.ec_nprcoleva.FieldName = "ec_nprcoleva"
        Me.ec_nprcoleva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_nprcoleva.Name = "ec_nprcoleva"
        Me.ec_nprcoleva.NTSRepositoryComboBox = Nothing
        Me.ec_nprcoleva.NTSRepositoryItemCheck = Nothing
        Me.ec_nprcoleva.NTSRepositoryItemMemo = Nothing
    End Sub
End Class
