Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports bSoc


Partial Public Class FRMVEBOLL_F
    Inherits SytaVan.FRM__CHIL


#Region " Codice Generato dalla Progettazione Windows Form "

    Private Sub InitializeComponentPart7()
        '
        'xxo_lottox
        '
        Me.xxo_lottox.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_lottox.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_lottox.Caption = "Lotto"
        Me.xxo_lottox.Enabled = True
        Me.xxo_lottox.FieldName = "xxo_lottox"
        Me.xxo_lottox.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_lottox.Name = "xxo_lottox"
        Me.xxo_lottox.NTSRepositoryComboBox = Nothing
        Me.xxo_lottox.NTSRepositoryItemCheck = Nothing
        Me.xxo_lottox.NTSRepositoryItemMemo = Nothing
        Me.xxo_lottox.NTSRepositoryItemText = Nothing
        Me.xxo_lottox.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_lottox.OptionsFilter.AllowFilter = False
        '
        'ec_codcena
        '
        Me.ec_codcena.AppearanceCell.Options.UseBackColor = True
        Me.ec_codcena.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codcena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codcena.Caption = "Centro C.A."
        Me.ec_codcena.Enabled = True
        Me.ec_codcena.FieldName = "ec_codcena"
        Me.ec_codcena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codcena.Name = "ec_codcena"
        Me.ec_codcena.NTSRepositoryComboBox = Nothing
        Me.ec_codcena.NTSRepositoryItemCheck = Nothing
        Me.ec_codcena.NTSRepositoryItemMemo = Nothing
        Me.ec_codcena.NTSRepositoryItemText = Nothing
        Me.ec_codcena.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_codcena.OptionsFilter.AllowFilter = False
        '
        'xxo_codcena
        '
        Me.xxo_codcena.AppearanceCell.Options.UseBackColor = True
        Me.xxo_codcena.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_codcena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_codcena.Caption = "Descr. centro"
        Me.xxo_codcena.Enabled = False
        Me.xxo_codcena.FieldName = "xxo_codcena"
        Me.xxo_codcena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_codcena.Name = "xxo_codcena"
        Me.xxo_codcena.NTSRepositoryComboBox = Nothing
        Me.xxo_codcena.NTSRepositoryItemCheck = Nothing
        Me.xxo_codcena.NTSRepositoryItemMemo = Nothing
        Me.xxo_codcena.NTSRepositoryItemText = Nothing
        Me.xxo_codcena.OptionsColumn.AllowEdit = False
        Me.xxo_codcena.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_codcena.OptionsColumn.ReadOnly = True
        Me.xxo_codcena.OptionsFilter.AllowFilter = False
        '
        'ec_note
        '
        Me.ec_note.AppearanceCell.Options.UseBackColor = True
        Me.ec_note.AppearanceCell.Options.UseTextOptions = True
        Me.ec_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_note.Caption = "Note"
        Me.ec_note.Enabled = True
        Me.ec_note.FieldName = "ec_note"
        Me.ec_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_note.Name = "ec_note"
        Me.ec_note.NTSRepositoryComboBox = Nothing
        Me.ec_note.NTSRepositoryItemCheck = Nothing
        Me.ec_note.NTSRepositoryItemMemo = Nothing
        Me.ec_note.NTSRepositoryItemText = Nothing
        Me.ec_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_note.OptionsFilter.AllowFilter = False
        Me.ec_note.Visible = True
        Me.ec_note.VisibleIndex = 17
        '
        'ec_causale2
        '
        Me.ec_causale2.AppearanceCell.Options.UseBackColor = True
        Me.ec_causale2.AppearanceCell.Options.UseTextOptions = True
        Me.ec_causale2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_causale2.Caption = "Causale 2"
        Me.ec_causale2.Enabled = True
        Me.ec_causale2.FieldName = "ec_causale2"
        Me.ec_causale2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_causale2.Name = "ec_causale2"
        Me.ec_causale2.NTSRepositoryComboBox = Nothing
        Me.ec_causale2.NTSRepositoryItemCheck = Nothing
        Me.ec_causale2.NTSRepositoryItemMemo = Nothing
        Me.ec_causale2.NTSRepositoryItemText = Nothing
        Me.ec_causale2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_causale2.OptionsFilter.AllowFilter = False
        '
        'xxo_causale2
        '
        Me.xxo_causale2.AppearanceCell.Options.UseBackColor = True
        Me.xxo_causale2.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_causale2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_causale2.Caption = "Descr. causale 2"
        Me.xxo_causale2.Enabled = False
        Me.xxo_causale2.FieldName = "xxo_causale2"
        Me.xxo_causale2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_causale2.Name = "xxo_causale2"
        Me.xxo_causale2.NTSRepositoryComboBox = Nothing
        Me.xxo_causale2.NTSRepositoryItemCheck = Nothing
        Me.xxo_causale2.NTSRepositoryItemMemo = Nothing
        Me.xxo_causale2.NTSRepositoryItemText = Nothing
        Me.xxo_causale2.OptionsColumn.AllowEdit = False
        Me.xxo_causale2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_causale2.OptionsColumn.ReadOnly = True
        Me.xxo_causale2.OptionsFilter.AllowFilter = False
        '
        'ec_magaz2
        '
        Me.ec_magaz2.AppearanceCell.Options.UseBackColor = True
        Me.ec_magaz2.AppearanceCell.Options.UseTextOptions = True
        Me.ec_magaz2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_magaz2.Caption = "Magaz 2"
        Me.ec_magaz2.Enabled = True
        Me.ec_magaz2.FieldName = "ec_magaz2"
        Me.ec_magaz2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_magaz2.Name = "ec_magaz2"
        Me.ec_magaz2.NTSRepositoryComboBox = Nothing
        Me.ec_magaz2.NTSRepositoryItemCheck = Nothing
        Me.ec_magaz2.NTSRepositoryItemMemo = Nothing
        Me.ec_magaz2.NTSRepositoryItemText = Nothing
        Me.ec_magaz2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_magaz2.OptionsFilter.AllowFilter = False
        '
        'xxo_magaz2
        '
        Me.xxo_magaz2.AppearanceCell.Options.UseBackColor = True
        Me.xxo_magaz2.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_magaz2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_magaz2.Caption = "Descr. magaz. 2"
        Me.xxo_magaz2.Enabled = False
        Me.xxo_magaz2.FieldName = "xxo_magaz2"
        Me.xxo_magaz2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_magaz2.Name = "xxo_magaz2"
        Me.xxo_magaz2.NTSRepositoryComboBox = Nothing
        Me.xxo_magaz2.NTSRepositoryItemCheck = Nothing
        Me.xxo_magaz2.NTSRepositoryItemMemo = Nothing
        Me.xxo_magaz2.NTSRepositoryItemText = Nothing
        Me.xxo_magaz2.OptionsColumn.AllowEdit = False
        Me.xxo_magaz2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_magaz2.OptionsColumn.ReadOnly = True
        Me.xxo_magaz2.OptionsFilter.AllowFilter = False
        '
        'ec_valore
        '
        Me.ec_valore.AppearanceCell.Options.UseBackColor = True
        Me.ec_valore.AppearanceCell.Options.UseTextOptions = True
        Me.ec_valore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_valore.Caption = "Valore riga"
        Me.ec_valore.Enabled = True
        Me.ec_valore.FieldName = "ec_valore"
        Me.ec_valore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_valore.Name = "ec_valore"
        Me.ec_valore.NTSRepositoryComboBox = Nothing
        Me.ec_valore.NTSRepositoryItemCheck = Nothing
        Me.ec_valore.NTSRepositoryItemMemo = Nothing
        Me.ec_valore.NTSRepositoryItemText = Nothing
        Me.ec_valore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_valore.OptionsFilter.AllowFilter = False
        Me.ec_valore.Visible = True
        Me.ec_valore.VisibleIndex = 18
        '
        'ec_contocontr
        '
        Me.ec_contocontr.AppearanceCell.Options.UseBackColor = True
        Me.ec_contocontr.AppearanceCell.Options.UseTextOptions = True
        Me.ec_contocontr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_contocontr.Caption = "Conto controp."
        Me.ec_contocontr.Enabled = True
        Me.ec_contocontr.FieldName = "ec_contocontr"
        Me.ec_contocontr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_contocontr.Name = "ec_contocontr"
        Me.ec_contocontr.NTSRepositoryComboBox = Nothing
        Me.ec_contocontr.NTSRepositoryItemCheck = Nothing
        Me.ec_contocontr.NTSRepositoryItemMemo = Nothing
        Me.ec_contocontr.NTSRepositoryItemText = Nothing
        Me.ec_contocontr.OptionsColumn.AllowEdit = False
        Me.ec_contocontr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_contocontr.OptionsFilter.AllowFilter = False
        '
        'xxo_contocon
        '
        Me.xxo_contocon.AppearanceCell.Options.UseBackColor = True
        Me.xxo_contocon.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_contocon.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_contocon.Caption = "Descr. conto controp."
        Me.xxo_contocon.Enabled = False
        Me.xxo_contocon.FieldName = "xxo_contocon"
        Me.xxo_contocon.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_contocon.Name = "xxo_contocon"
        Me.xxo_contocon.NTSRepositoryComboBox = Nothing
        Me.xxo_contocon.NTSRepositoryItemCheck = Nothing
        Me.xxo_contocon.NTSRepositoryItemMemo = Nothing
        Me.xxo_contocon.NTSRepositoryItemText = Nothing
        Me.xxo_contocon.OptionsColumn.AllowEdit = False
        Me.xxo_contocon.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_contocon.OptionsColumn.ReadOnly = True
        Me.xxo_contocon.OptionsFilter.AllowFilter = False
        '
        'ec_codclie
        '
        Me.ec_codclie.AppearanceCell.Options.UseBackColor = True
        Me.ec_codclie.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codclie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codclie.Caption = "Cod. cliente"
        Me.ec_codclie.Enabled = True
        Me.ec_codclie.FieldName = "ec_codclie"
        Me.ec_codclie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codclie.Name = "ec_codclie"
        Me.ec_codclie.NTSRepositoryComboBox = Nothing
        Me.ec_codclie.NTSRepositoryItemCheck = Nothing
        Me.ec_codclie.NTSRepositoryItemMemo = Nothing
        Me.ec_codclie.NTSRepositoryItemText = Nothing
        Me.ec_codclie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_codclie.OptionsFilter.AllowFilter = False
        '
        'xxo_codclie
        '
        Me.xxo_codclie.AppearanceCell.Options.UseBackColor = True
        Me.xxo_codclie.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_codclie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_codclie.Caption = "Descr. cliente"
        Me.xxo_codclie.Enabled = False
        Me.xxo_codclie.FieldName = "xxo_codclie"
        Me.xxo_codclie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_codclie.Name = "xxo_codclie"
        Me.xxo_codclie.NTSRepositoryComboBox = Nothing
        Me.xxo_codclie.NTSRepositoryItemCheck = Nothing
        Me.xxo_codclie.NTSRepositoryItemMemo = Nothing
        Me.xxo_codclie.NTSRepositoryItemText = Nothing
        Me.xxo_codclie.OptionsColumn.AllowEdit = False
        Me.xxo_codclie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_codclie.OptionsColumn.ReadOnly = True
        Me.xxo_codclie.OptionsFilter.AllowFilter = False
        '
        'ec_misura1
        '
        Me.ec_misura1.AppearanceCell.Options.UseBackColor = True
        Me.ec_misura1.AppearanceCell.Options.UseTextOptions = True
        Me.ec_misura1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_misura1.Caption = "Misura 1"
        Me.ec_misura1.Enabled = True
        Me.ec_misura1.FieldName = "ec_misura1"
        Me.ec_misura1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_misura1.Name = "ec_misura1"
        Me.ec_misura1.NTSRepositoryComboBox = Nothing
        Me.ec_misura1.NTSRepositoryItemCheck = Nothing
        Me.ec_misura1.NTSRepositoryItemMemo = Nothing
        Me.ec_misura1.NTSRepositoryItemText = Nothing
        Me.ec_misura1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_misura1.OptionsFilter.AllowFilter = False
        '
        'ec_misura2
        '
        Me.ec_misura2.AppearanceCell.Options.UseBackColor = True
        Me.ec_misura2.AppearanceCell.Options.UseTextOptions = True
        Me.ec_misura2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_misura2.Caption = "Misura 2"
        Me.ec_misura2.Enabled = True
        Me.ec_misura2.FieldName = "ec_misura2"
        Me.ec_misura2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_misura2.Name = "ec_misura2"
        Me.ec_misura2.NTSRepositoryComboBox = Nothing
        Me.ec_misura2.NTSRepositoryItemCheck = Nothing
        Me.ec_misura2.NTSRepositoryItemMemo = Nothing
        Me.ec_misura2.NTSRepositoryItemText = Nothing
        Me.ec_misura2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_misura2.OptionsFilter.AllowFilter = False
        '
        'ec_misura3
        '
        Me.ec_misura3.AppearanceCell.Options.UseBackColor = True
        Me.ec_misura3.AppearanceCell.Options.UseTextOptions = True
        Me.ec_misura3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_misura3.Caption = "Misura 3"
        Me.ec_misura3.Enabled = True
        Me.ec_misura3.FieldName = "ec_misura3"
        Me.ec_misura3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_misura3.Name = "ec_misura3"
        Me.ec_misura3.NTSRepositoryComboBox = Nothing
        Me.ec_misura3.NTSRepositoryItemCheck = Nothing
        Me.ec_misura3.NTSRepositoryItemMemo = Nothing
        Me.ec_misura3.NTSRepositoryItemText = Nothing
        Me.ec_misura3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_misura3.OptionsFilter.AllowFilter = False
        '
        'xxo_codarfo
        '
        Me.xxo_codarfo.AppearanceCell.Options.UseBackColor = True
        Me.xxo_codarfo.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_codarfo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_codarfo.Caption = "Cod.Art.cli/forn"
        Me.xxo_codarfo.Enabled = True
        Me.xxo_codarfo.FieldName = "xxo_codarfo"
        Me.xxo_codarfo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_codarfo.Name = "xxo_codarfo"
        Me.xxo_codarfo.NTSRepositoryComboBox = Nothing
        Me.xxo_codarfo.NTSRepositoryItemCheck = Nothing
        Me.xxo_codarfo.NTSRepositoryItemMemo = Nothing
        Me.xxo_codarfo.NTSRepositoryItemText = Nothing
        Me.xxo_codarfo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_codarfo.OptionsFilter.AllowFilter = False
        '
        'ec_perqta
        '
        Me.ec_perqta.AppearanceCell.Options.UseBackColor = True
        Me.ec_perqta.AppearanceCell.Options.UseTextOptions = True
        Me.ec_perqta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_perqta.Caption = "Prz/Qta"
        Me.ec_perqta.Enabled = False
        Me.ec_perqta.FieldName = "ec_perqta"
        Me.ec_perqta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_perqta.Name = "ec_perqta"
        Me.ec_perqta.NTSRepositoryComboBox = Nothing
        Me.ec_perqta.NTSRepositoryItemCheck = Nothing
        Me.ec_perqta.NTSRepositoryItemMemo = Nothing
        Me.ec_perqta.NTSRepositoryItemText = Nothing
        Me.ec_perqta.OptionsColumn.AllowEdit = False
        Me.ec_perqta.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_perqta.OptionsColumn.ReadOnly = True
        Me.ec_perqta.OptionsFilter.AllowFilter = False
        '
        'ec_flkit
        '
        Me.ec_flkit.AppearanceCell.Options.UseBackColor = True
        Me.ec_flkit.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flkit.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flkit.Caption = "Tipo Kit"
        Me.ec_flkit.Enabled = True
        Me.ec_flkit.FieldName = "ec_flkit"
        Me.ec_flkit.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flkit.Name = "ec_flkit"
        Me.ec_flkit.NTSRepositoryComboBox = Nothing
        Me.ec_flkit.NTSRepositoryItemCheck = Nothing
        Me.ec_flkit.NTSRepositoryItemMemo = Nothing
        Me.ec_flkit.NTSRepositoryItemText = Nothing
        Me.ec_flkit.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flkit.OptionsFilter.AllowFilter = False
        Me.ec_flkit.Visible = True
        Me.ec_flkit.VisibleIndex = 19
        '
        'ec_ktriga
        '
        Me.ec_ktriga.AppearanceCell.Options.UseBackColor = True
        Me.ec_ktriga.AppearanceCell.Options.UseTextOptions = True
        Me.ec_ktriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_ktriga.Caption = "Rif. riga kit"
        Me.ec_ktriga.Enabled = True
        Me.ec_ktriga.FieldName = "ec_ktriga"
        Me.ec_ktriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_ktriga.Name = "ec_ktriga"
        Me.ec_ktriga.NTSRepositoryComboBox = Nothing
        Me.ec_ktriga.NTSRepositoryItemCheck = Nothing
        Me.ec_ktriga.NTSRepositoryItemMemo = Nothing
        Me.ec_ktriga.NTSRepositoryItemText = Nothing
        Me.ec_ktriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_ktriga.OptionsFilter.AllowFilter = False
        '
        'ec_umprz
        '
        Me.ec_umprz.AppearanceCell.Options.UseBackColor = True
        Me.ec_umprz.AppearanceCell.Options.UseTextOptions = True
        Me.ec_umprz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_umprz.Caption = "Prezzi x u.d.m."
        Me.ec_umprz.Enabled = False
        Me.ec_umprz.FieldName = "ec_umprz"
        Me.ec_umprz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_umprz.Name = "ec_umprz"
        Me.ec_umprz.NTSRepositoryComboBox = Nothing
        Me.ec_umprz.NTSRepositoryItemCheck = Nothing
        Me.ec_umprz.NTSRepositoryItemMemo = Nothing
        Me.ec_umprz.NTSRepositoryItemText = Nothing
        Me.ec_umprz.OptionsColumn.AllowEdit = False
        Me.ec_umprz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_umprz.OptionsColumn.ReadOnly = True
        Me.ec_umprz.OptionsFilter.AllowFilter = False
        '
        'ec_fase
        '
        Me.ec_fase.AppearanceCell.Options.UseBackColor = True
        Me.ec_fase.AppearanceCell.Options.UseTextOptions = True
        Me.ec_fase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_fase.Caption = "Fase"
        Me.ec_fase.Enabled = True
        Me.ec_fase.FieldName = "ec_fase"
        Me.ec_fase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_fase.Name = "ec_fase"
        Me.ec_fase.NTSRepositoryComboBox = Nothing
        Me.ec_fase.NTSRepositoryItemCheck = Nothing
        Me.ec_fase.NTSRepositoryItemMemo = Nothing
        Me.ec_fase.NTSRepositoryItemText = Nothing
        Me.ec_fase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_fase.OptionsFilter.AllowFilter = False
        '
        'xxo_fase
        '
        Me.xxo_fase.AppearanceCell.Options.UseBackColor = True
        Me.xxo_fase.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_fase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_fase.Caption = "Descr. fase"
        Me.xxo_fase.Enabled = False
        Me.xxo_fase.FieldName = "xxo_fase"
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
        Me.ec_pmtaskid.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.xxo_pmtaskid.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.xxo_pmqtares.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.xxo_pmqtarim.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.xxo_pmvalres.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.xxo_pmvalrim.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.ec_pmsalcon.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.xxo_pmqtadisda.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.xxo_pmvaldisda.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.xxo_darave.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.ec_ubicaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.xxo_codtagl.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.ec_flprznet.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        '
        'ec_codtpro
        '
        Me.ec_codtpro.AppearanceCell.Options.UseBackColor = True
        Me.ec_codtpro.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codtpro.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_codtpro.Caption = "Cod. promoz."
        Me.ec_codtpro.Enabled = True
        Me.ec_codtpro.FieldName = "ec_codtpro"
    End Sub

#End Region

End Class
