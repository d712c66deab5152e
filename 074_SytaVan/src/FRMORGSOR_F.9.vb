Partial Public Class FRMORGSOR_F
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "

    'Richiesto da Progettazione Windows Form
    Private Sub InitializeComponentPart8()
        '
        'ec_codtpro.NTSRepositoryItemCheck
        '
        Me.ec_codtpro.NTSRepositoryItemCheck = Nothing
        '
        'ec_codtpro.NTSRepositoryItemMemo
        '
        Me.ec_codtpro.NTSRepositoryItemMemo = Nothing
        '
        'ec_codtpro.NTSRepositoryItemText
        '
        Me.ec_codtpro.NTSRepositoryItemText = Nothing
        Me.ec_codtpro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_codtpro.OptionsFilter.AllowFilter = False
        Me.xxo_codtpro.AppearanceCell.Options.UseBackColor = True
        Me.xxo_codtpro.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_codtpro.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_codtpro.Caption = "Descr. promoz."
        Me.xxo_codtpro.Enabled = False
        Me.xxo_codtpro.FieldName = "xxo_codtpro"
        Me.xxo_codtpro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_codtpro.Name = "xxo_codtpro"
        '
        'xxo_codtpro.NTSRepositoryComboBox
        '
        Me.xxo_codtpro.NTSRepositoryComboBox = Nothing
        '
        'xxo_codtpro.NTSRepositoryItemCheck
        '
        Me.xxo_codtpro.NTSRepositoryItemCheck = Nothing
        '
        'xxo_codtpro.NTSRepositoryItemMemo
        '
        Me.xxo_codtpro.NTSRepositoryItemMemo = Nothing
        '
        'xxo_codtpro.NTSRepositoryItemText
        '
        Me.xxo_codtpro.NTSRepositoryItemText = Nothing
        Me.xxo_codtpro.OptionsColumn.AllowEdit = False
        Me.xxo_codtpro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_codtpro.OptionsColumn.ReadOnly = True
        Me.xxo_codtpro.OptionsFilter.AllowFilter = False
        Me.ec_datini.AppearanceCell.Options.UseBackColor = True
        Me.ec_datini.AppearanceCell.Options.UseTextOptions = True
        Me.ec_datini.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_datini.Caption = "Dt iniz. comp. econ."
        Me.ec_datini.Enabled = True
        Me.ec_datini.FieldName = "ec_datini"
        Me.ec_datini.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_datini.Name = "ec_datini"
        '
        'ec_datini.NTSRepositoryComboBox
        '
        Me.ec_datini.NTSRepositoryComboBox = Nothing
        '
        'ec_datini.NTSRepositoryItemCheck
        '
        Me.ec_datini.NTSRepositoryItemCheck = Nothing
        '
        'ec_datini.NTSRepositoryItemMemo
        '
        Me.ec_datini.NTSRepositoryItemMemo = Nothing
        '
        'ec_datini.NTSRepositoryItemText
        '
        Me.ec_datini.NTSRepositoryItemText = Nothing
        Me.ec_datini.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_datini.OptionsFilter.AllowFilter = False
        Me.ec_datfin.AppearanceCell.Options.UseBackColor = True
        Me.ec_datfin.AppearanceCell.Options.UseTextOptions = True
        Me.ec_datfin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_datfin.Caption = "Dt fin. comp. econ."
        Me.ec_datfin.Enabled = True
        Me.ec_datfin.FieldName = "ec_datfin"
        Me.ec_datfin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_datfin.Name = "ec_datfin"
        '
        'ec_datfin.NTSRepositoryComboBox
        '
        Me.ec_datfin.NTSRepositoryComboBox = Nothing
        '
        'ec_datfin.NTSRepositoryItemCheck
        '
        Me.ec_datfin.NTSRepositoryItemCheck = Nothing
        '
        'ec_datfin.NTSRepositoryItemMemo
        '
        Me.ec_datfin.NTSRepositoryItemMemo = Nothing
        '
        'ec_datfin.NTSRepositoryItemText
        '
        Me.ec_datfin.NTSRepositoryItemText = Nothing
        Me.ec_datfin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_datfin.OptionsFilter.AllowFilter = False
        Me.ec_coddivi.AppearanceCell.Options.UseBackColor = True
        Me.ec_coddivi.AppearanceCell.Options.UseTextOptions = True
        Me.ec_coddivi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_coddivi.Caption = "Divisione CA"
        Me.ec_coddivi.Enabled = True
        Me.ec_coddivi.FieldName = "ec_coddivi"
        Me.ec_coddivi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_coddivi.Name = "ec_coddivi"
        '
        'ec_coddivi.NTSRepositoryComboBox
        '
        Me.ec_coddivi.NTSRepositoryComboBox = Nothing
        '
        'ec_coddivi.NTSRepositoryItemCheck
        '
        Me.ec_coddivi.NTSRepositoryItemCheck = Nothing
        '
        'ec_coddivi.NTSRepositoryItemMemo
        '
        Me.ec_coddivi.NTSRepositoryItemMemo = Nothing
        '
        'ec_coddivi.NTSRepositoryItemText
        '
        Me.ec_coddivi.NTSRepositoryItemText = Nothing
        Me.ec_coddivi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_coddivi.OptionsFilter.AllowFilter = False
        Me.xxo_coddivi.AppearanceCell.Options.UseBackColor = True
        Me.xxo_coddivi.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_coddivi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_coddivi.Caption = "Descr. Divisione CA"
        Me.xxo_coddivi.Enabled = False
        Me.xxo_coddivi.FieldName = "xxo_coddivi"
        Me.xxo_coddivi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_coddivi.Name = "xxo_coddivi"
        '
        'xxo_coddivi.NTSRepositoryComboBox
        '
        Me.xxo_coddivi.NTSRepositoryComboBox = Nothing
        '
        'xxo_coddivi.NTSRepositoryItemCheck
        '
        Me.xxo_coddivi.NTSRepositoryItemCheck = Nothing
        '
        'xxo_coddivi.NTSRepositoryItemMemo
        '
        Me.xxo_coddivi.NTSRepositoryItemMemo = Nothing
        '
        'xxo_coddivi.NTSRepositoryItemText
        '
        Me.xxo_coddivi.NTSRepositoryItemText = Nothing
        Me.xxo_coddivi.OptionsColumn.AllowEdit = False
        Me.xxo_coddivi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_coddivi.OptionsColumn.ReadOnly = True
        Me.xxo_coddivi.OptionsFilter.AllowFilter = False
        Me.xxo_codalt.AppearanceCell.Options.UseBackColor = True
        Me.xxo_codalt.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_codalt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_codalt.Caption = "Cod. altern. articolo"
        Me.xxo_codalt.Enabled = False
        Me.xxo_codalt.FieldName = "xxo_codalt"
        Me.xxo_codalt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_codalt.Name = "xxo_codalt"
        '
        'xxo_codalt.NTSRepositoryComboBox
        '
        Me.xxo_codalt.NTSRepositoryComboBox = Nothing
        '
        'xxo_codalt.NTSRepositoryItemCheck
        '
        Me.xxo_codalt.NTSRepositoryItemCheck = Nothing
        '
        'xxo_codalt.NTSRepositoryItemMemo
        '
        Me.xxo_codalt.NTSRepositoryItemMemo = Nothing
        '
        'xxo_codalt.NTSRepositoryItemText
        '
        Me.xxo_codalt.NTSRepositoryItemText = Nothing
        Me.xxo_codalt.OptionsColumn.AllowEdit = False
        Me.xxo_codalt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_codalt.OptionsColumn.ReadOnly = True
        Me.xxo_codalt.OptionsFilter.AllowFilter = False
        Me.ec_flprzmod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flprzmod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flprzmod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flprzmod.Caption = "Prezzo modificato"
        Me.ec_flprzmod.Enabled = False
        Me.ec_flprzmod.FieldName = "ec_flprzmod"
        Me.ec_flprzmod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flprzmod.Name = "ec_flprzmod"
        '
        'ec_flprzmod.NTSRepositoryComboBox
        '
        Me.ec_flprzmod.NTSRepositoryComboBox = Nothing
        '
        'ec_flprzmod.NTSRepositoryItemCheck
        '
        Me.ec_flprzmod.NTSRepositoryItemCheck = Nothing
        '
        'ec_flprzmod.NTSRepositoryItemMemo
        '
        Me.ec_flprzmod.NTSRepositoryItemMemo = Nothing
        '
        'ec_flprzmod.NTSRepositoryItemText
        '
        Me.ec_flprzmod.NTSRepositoryItemText = Nothing
        Me.ec_flprzmod.OptionsColumn.AllowEdit = False
        Me.ec_flprzmod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flprzmod.OptionsColumn.ReadOnly = True
        Me.ec_flprzmod.OptionsFilter.AllowFilter = False
        Me.ec_flsc1mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc1mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc1mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flsc1mod.Caption = "Sconto 1 modificato"
        Me.ec_flsc1mod.Enabled = False
        Me.ec_flsc1mod.FieldName = "ec_flsc1mod"
        Me.ec_flsc1mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc1mod.Name = "ec_flsc1mod"
        '
        'ec_flsc1mod.NTSRepositoryComboBox
        '
        Me.ec_flsc1mod.NTSRepositoryComboBox = Nothing
        '
        'ec_flsc1mod.NTSRepositoryItemCheck
        '
        Me.ec_flsc1mod.NTSRepositoryItemCheck = Nothing
        '
        'ec_flsc1mod.NTSRepositoryItemMemo
        '
        Me.ec_flsc1mod.NTSRepositoryItemMemo = Nothing
        '
        'ec_flsc1mod.NTSRepositoryItemText
        '
        Me.ec_flsc1mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc1mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc1mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flsc1mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc1mod.OptionsFilter.AllowFilter = False
        Me.ec_flsc2mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc2mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc2mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flsc2mod.Caption = "Sconto 2 modificato"
        Me.ec_flsc2mod.Enabled = False
        Me.ec_flsc2mod.FieldName = "ec_flsc2mod"
        Me.ec_flsc2mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc2mod.Name = "ec_flsc2mod"
        '
        'ec_flsc2mod.NTSRepositoryComboBox
        '
        Me.ec_flsc2mod.NTSRepositoryComboBox = Nothing
        '
        'ec_flsc2mod.NTSRepositoryItemCheck
        '
        Me.ec_flsc2mod.NTSRepositoryItemCheck = Nothing
        '
        'ec_flsc2mod.NTSRepositoryItemMemo
        '
        Me.ec_flsc2mod.NTSRepositoryItemMemo = Nothing
        '
        'ec_flsc2mod.NTSRepositoryItemText
        '
        Me.ec_flsc2mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc2mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc2mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flsc2mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc2mod.OptionsFilter.AllowFilter = False
        Me.ec_flsc3mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc3mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc3mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flsc3mod.Caption = "Sconto 3 modificato"
        Me.ec_flsc3mod.Enabled = False
        Me.ec_flsc3mod.FieldName = "ec_flsc3mod"
        Me.ec_flsc3mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc3mod.Name = "ec_flsc3mod"
        '
        'ec_flsc3mod.NTSRepositoryComboBox
        '
        Me.ec_flsc3mod.NTSRepositoryComboBox = Nothing
        '
        'ec_flsc3mod.NTSRepositoryItemCheck
        '
        Me.ec_flsc3mod.NTSRepositoryItemCheck = Nothing
        '
        'ec_flsc3mod.NTSRepositoryItemMemo
        '
        Me.ec_flsc3mod.NTSRepositoryItemMemo = Nothing
        '
        'ec_flsc3mod.NTSRepositoryItemText
        '
        Me.ec_flsc3mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc3mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc3mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flsc3mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc3mod.OptionsFilter.AllowFilter = False
        Me.ec_flsc4mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc4mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc4mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flsc4mod.Caption = "Sconto 4 modificato"
        Me.ec_flsc4mod.Enabled = False
        Me.ec_flsc4mod.FieldName = "ec_flsc4mod"
        Me.ec_flsc4mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc4mod.Name = "ec_flsc4mod"
        '
        'ec_flsc4mod.NTSRepositoryComboBox
        '
        Me.ec_flsc4mod.NTSRepositoryComboBox = Nothing
        '
        'ec_flsc4mod.NTSRepositoryItemCheck
        '
        Me.ec_flsc4mod.NTSRepositoryItemCheck = Nothing
        '
        'ec_flsc4mod.NTSRepositoryItemMemo
        '
        Me.ec_flsc4mod.NTSRepositoryItemMemo = Nothing
        '
        'ec_flsc4mod.NTSRepositoryItemText
        '
        Me.ec_flsc4mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc4mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc4mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flsc4mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc4mod.OptionsFilter.AllowFilter = False
        Me.ec_flsc5mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc5mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc5mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flsc5mod.Caption = "Sconto 5 modificato"
        Me.ec_flsc5mod.Enabled = False
        Me.ec_flsc5mod.FieldName = "ec_flsc5mod"
        Me.ec_flsc5mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc5mod.Name = "ec_flsc5mod"
        '
        'ec_flsc5mod.NTSRepositoryComboBox
        '
        Me.ec_flsc5mod.NTSRepositoryComboBox = Nothing
        '
        'ec_flsc5mod.NTSRepositoryItemCheck
        '
        Me.ec_flsc5mod.NTSRepositoryItemCheck = Nothing
        '
        'ec_flsc5mod.NTSRepositoryItemMemo
        '
        Me.ec_flsc5mod.NTSRepositoryItemMemo = Nothing
        '
        'ec_flsc5mod.NTSRepositoryItemText
        '
        Me.ec_flsc5mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc5mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc5mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flsc5mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc5mod.OptionsFilter.AllowFilter = False
        Me.ec_flsc6mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc6mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc6mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flsc6mod.Caption = "Sconto 6 modificato"
        Me.ec_flsc6mod.Enabled = False
        Me.ec_flsc6mod.FieldName = "ec_flsc6mod"
        Me.ec_flsc6mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc6mod.Name = "ec_flsc6mod"
        '
        'ec_flsc6mod.NTSRepositoryComboBox
        '
        Me.ec_flsc6mod.NTSRepositoryComboBox = Nothing
        '
        'ec_flsc6mod.NTSRepositoryItemCheck
        '
        Me.ec_flsc6mod.NTSRepositoryItemCheck = Nothing
        '
        'ec_flsc6mod.NTSRepositoryItemMemo
        '
        Me.ec_flsc6mod.NTSRepositoryItemMemo = Nothing
        '
        'ec_flsc6mod.NTSRepositoryItemText
        '
        Me.ec_flsc6mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc6mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc6mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flsc6mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc6mod.OptionsFilter.AllowFilter = False
        Me.ec_flprov1mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flprov1mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flprov1mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flprov1mod.Caption = "Provvigione agente 1 modificata"
        Me.ec_flprov1mod.Enabled = False
        Me.ec_flprov1mod.FieldName = "ec_flprov1mod"
        Me.ec_flprov1mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flprov1mod.Name = "ec_flprov1mod"
        '
        'ec_flprov1mod.NTSRepositoryComboBox
        '
        Me.ec_flprov1mod.NTSRepositoryComboBox = Nothing
        '
        'ec_flprov1mod.NTSRepositoryItemCheck
        '
        Me.ec_flprov1mod.NTSRepositoryItemCheck = Nothing
        '
        'ec_flprov1mod.NTSRepositoryItemMemo
        '
        Me.ec_flprov1mod.NTSRepositoryItemMemo = Nothing
        '
        'ec_flprov1mod.NTSRepositoryItemText
        '
        Me.ec_flprov1mod.NTSRepositoryItemText = Nothing
        Me.ec_flprov1mod.OptionsColumn.AllowEdit = False
        Me.ec_flprov1mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flprov1mod.OptionsColumn.ReadOnly = True
        Me.ec_flprov1mod.OptionsFilter.AllowFilter = False
        Me.ec_flprov2mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flprov2mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flprov2mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_flprov2mod.Caption = "Provvigione agente 2 modificata"
        Me.ec_flprov2mod.Enabled = False
        Me.ec_flprov2mod.FieldName = "ec_flprov2mod"
        Me.ec_flprov2mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flprov2mod.Name = "ec_flprov2mod"
        '
        'ec_flprov2mod.NTSRepositoryComboBox
        '
        Me.ec_flprov2mod.NTSRepositoryComboBox = Nothing
        '
        'ec_flprov2mod.NTSRepositoryItemCheck
        '
        Me.ec_flprov2mod.NTSRepositoryItemCheck = Nothing
        '
        'ec_flprov2mod.NTSRepositoryItemMemo
        '
        Me.ec_flprov2mod.NTSRepositoryItemMemo = Nothing
        '
        'ec_flprov2mod.NTSRepositoryItemText
        '
        Me.ec_flprov2mod.NTSRepositoryItemText = Nothing
        Me.ec_flprov2mod.OptionsColumn.AllowEdit = False
        Me.ec_flprov2mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ec_flprov2mod.OptionsColumn.ReadOnly = True
        Me.ec_flprov2mod.OptionsFilter.AllowFilter = False
        Me.xxo_valoreiva.AppearanceCell.Options.UseBackColor = True
        Me.xxo_valoreiva.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_valoreiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_valoreiva.Caption = "Valore Ivato"
        Me.xxo_valoreiva.Enabled = False
        Me.xxo_valoreiva.FieldName = "xxo_valoreiva"
        Me.xxo_valoreiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_valoreiva.Name = "xxo_valoreiva"
        '
        'xxo_valoreiva.NTSRepositoryComboBox
        '
        Me.xxo_valoreiva.NTSRepositoryComboBox = Nothing
        '
        'xxo_valoreiva.NTSRepositoryItemCheck
        '
        Me.xxo_valoreiva.NTSRepositoryItemCheck = Nothing
        '
        'xxo_valoreiva.NTSRepositoryItemMemo
        '
        Me.xxo_valoreiva.NTSRepositoryItemMemo = Nothing
        '
        'xxo_valoreiva.NTSRepositoryItemText
        '
        Me.xxo_valoreiva.NTSRepositoryItemText = Nothing
        Me.xxo_valoreiva.OptionsColumn.AllowEdit = False
        Me.xxo_valoreiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xxo_valoreiva.OptionsColumn.ReadOnly = True
        Me.xxo_valoreiva.OptionsFilter.AllowFilter = False
        '
        'pnCorpo
        '
        Me.pnCorpo.AllowDrop = True
        Me.pnCorpo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCorpo.Appearance.Options.UseBackColor = True
        Me.pnCorpo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCorpo.Controls.Add(Me.lbSconto)
        Me.pnCorpo.Controls.Add(Me.edSconto)
        Me.pnCorpo.Controls.Add(Me.edUltCost)
        Me.pnCorpo.Controls.Add(Me.edPreList)
        Me.pnCorpo.Controls.Add(Me.edOrdinato)
        Me.pnCorpo.Controls.Add(Me.edDispNetta)
        Me.pnCorpo.Controls.Add(Me.edImpegnato)
        Me.pnCorpo.Controls.Add(Me.lbOrdinImpegn)
        Me.pnCorpo.Controls.Add(Me.edDispon)
        Me.pnCorpo.Controls.Add(Me.lbDispon)
        Me.pnCorpo.Controls.Add(Me.lbPreList)
        Me.pnCorpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCorpo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnCorpo.Location = New System.Drawing.Point(0, 0)
        Me.pnCorpo.Name = "pnCorpo"
        Me.pnCorpo.NTSActiveTrasparency = True
        Me.pnCorpo.Size = New System.Drawing.Size(722, 41)
        Me.pnCorpo.TabIndex = 1
        '
        'lbSconto
        '
        Me.lbSconto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSconto.AutoSize = True
        Me.lbSconto.BackColor = System.Drawing.Color.Transparent
        Me.lbSconto.Location = New System.Drawing.Point(263, 14)
        Me.lbSconto.Name = "lbSconto"
        Me.lbSconto.NTSDbField = ""
        Me.lbSconto.Size = New System.Drawing.Size(64, 13)
        Me.lbSconto.TabIndex = 50
        Me.lbSconto.Text = "Sc.Effettivo"
        Me.lbSconto.Tooltip = ""
        Me.lbSconto.UseMnemonic = False
        '
        'edSconto
        '
        Me.edSconto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edSconto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSconto.EditValue = "0"
        Me.edSconto.Enabled = False
        Me.edSconto.Location = New System.Drawing.Point(328, 11)
        Me.edSconto.Name = "edSconto"
        Me.edSconto.NTSDbField = ""
        Me.edSconto.NTSFormat = "0"
        Me.edSconto.NTSForzaVisZoom = False
        Me.edSconto.NTSOldValue = ""
        Me.edSconto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edSconto.Properties.Appearance.Options.UseBackColor = True
        Me.edSconto.Properties.Appearance.Options.UseTextOptions = True
        Me.edSconto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edSconto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSconto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSconto.Properties.AutoHeight = False
        Me.edSconto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edSconto.Properties.MaxLength = 65536
        Me.edSconto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSconto.Size = New System.Drawing.Size(57, 20)
        Me.edSconto.TabIndex = 49
        '
        'edUltCost
        '
        Me.edUltCost.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edUltCost.Cursor = System.Windows.Forms.Cursors.Default
        Me.edUltCost.EditValue = "0"
        Me.edUltCost.Enabled = False
        Me.edUltCost.Location = New System.Drawing.Point(177, 11)
        Me.edUltCost.Name = "edUltCost"
        Me.edUltCost.NTSDbField = ""
        Me.edUltCost.NTSFormat = "0"
        Me.edUltCost.NTSForzaVisZoom = False
        Me.edUltCost.NTSOldValue = ""
        Me.edUltCost.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edUltCost.Properties.Appearance.Options.UseBackColor = True
        Me.edUltCost.Properties.Appearance.Options.UseTextOptions = True
        Me.edUltCost.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edUltCost.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edUltCost.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edUltCost.Properties.AutoHeight = False
        Me.edUltCost.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edUltCost.Properties.MaxLength = 65536
        Me.edUltCost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edUltCost.Size = New System.Drawing.Size(80, 20)
        Me.edUltCost.TabIndex = 48
        '
        'edPreList
        '
        Me.edPreList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edPreList.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPreList.EditValue = "0"
        Me.edPreList.Enabled = False
        Me.edPreList.Location = New System.Drawing.Point(91, 11)
        Me.edPreList.Name = "edPreList"
        Me.edPreList.NTSDbField = ""
        Me.edPreList.NTSFormat = "0"
        Me.edPreList.NTSForzaVisZoom = False
        Me.edPreList.NTSOldValue = ""
        Me.edPreList.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edPreList.Properties.Appearance.Options.UseBackColor = True
        Me.edPreList.Properties.Appearance.Options.UseTextOptions = True
        Me.edPreList.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edPreList.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPreList.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPreList.Properties.AutoHeight = False
        Me.edPreList.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPreList.Properties.MaxLength = 65536
        Me.edPreList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPreList.Size = New System.Drawing.Size(80, 20)
        Me.edPreList.TabIndex = 47
        '
        'edOrdinato
        '
        Me.edOrdinato.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edOrdinato.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOrdinato.EditValue = "0"
        Me.edOrdinato.Enabled = False
        Me.edOrdinato.Location = New System.Drawing.Point(617, 20)
        Me.edOrdinato.Name = "edOrdinato"
        Me.edOrdinato.NTSDbField = ""
        Me.edOrdinato.NTSFormat = "0"
        Me.edOrdinato.NTSForzaVisZoom = False
        Me.edOrdinato.NTSOldValue = ""
        Me.edOrdinato.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edOrdinato.Properties.Appearance.Options.UseBackColor = True
        Me.edOrdinato.Properties.Appearance.Options.UseTextOptions = True
        Me.edOrdinato.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edOrdinato.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOrdinato.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOrdinato.Properties.AutoHeight = False
        Me.edOrdinato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOrdinato.Properties.MaxLength = 65536
        Me.edOrdinato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOrdinato.Size = New System.Drawing.Size(99, 20)
        Me.edOrdinato.TabIndex = 46
        '
        'edDispNetta
        '
        Me.edDispNetta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDispNetta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDispNetta.EditValue = "0"
        Me.edDispNetta.Enabled = False
        Me.edDispNetta.Location = New System.Drawing.Point(617, 0)
        Me.edDispNetta.Name = "edDispNetta"
        Me.edDispNetta.NTSDbField = ""
        Me.edDispNetta.NTSFormat = "0"
        Me.edDispNetta.NTSForzaVisZoom = False
        Me.edDispNetta.NTSOldValue = ""
        Me.edDispNetta.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edDispNetta.Properties.Appearance.Options.UseBackColor = True
        Me.edDispNetta.Properties.Appearance.Options.UseTextOptions = True
        Me.edDispNetta.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDispNetta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDispNetta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDispNetta.Properties.AutoHeight = False
        Me.edDispNetta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDispNetta.Properties.MaxLength = 65536
        Me.edDispNetta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDispNetta.Size = New System.Drawing.Size(99, 20)
        Me.edDispNetta.TabIndex = 46
        '
        'edImpegnato
        '
        Me.edImpegnato.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edImpegnato.Cursor = System.Windows.Forms.Cursors.Default
        Me.edImpegnato.EditValue = "0"
        Me.edImpegnato.Enabled = False
        Me.edImpegnato.Location = New System.Drawing.Point(507, 20)
        Me.edImpegnato.Name = "edImpegnato"
        Me.edImpegnato.NTSDbField = ""
        Me.edImpegnato.NTSFormat = "0"
        Me.edImpegnato.NTSForzaVisZoom = False
        Me.edImpegnato.NTSOldValue = ""
        Me.edImpegnato.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edImpegnato.Properties.Appearance.Options.UseBackColor = True
        Me.edImpegnato.Properties.Appearance.Options.UseTextOptions = True
        Me.edImpegnato.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edImpegnato.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edImpegnato.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edImpegnato.Properties.AutoHeight = False
        Me.edImpegnato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edImpegnato.Properties.MaxLength = 65536
        Me.edImpegnato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edImpegnato.Size = New System.Drawing.Size(104, 20)
        Me.edImpegnato.TabIndex = 45
        '
        'lbOrdinImpegn
        '
        Me.lbOrdinImpegn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbOrdinImpegn.AutoSize = True
        Me.lbOrdinImpegn.BackColor = System.Drawing.Color.Transparent
        Me.lbOrdinImpegn.Location = New System.Drawing.Point(391, 23)
        Me.lbOrdinImpegn.Name = "lbOrdinImpegn"
        Me.lbOrdinImpegn.NTSDbField = ""
        Me.lbOrdinImpegn.Size = New System.Drawing.Size(109, 13)
        Me.lbOrdinImpegn.TabIndex = 5
        Me.lbOrdinImpegn.Text = "Impegnato / ordinato"
        Me.lbOrdinImpegn.Tooltip = ""
        Me.lbOrdinImpegn.UseMnemonic = False
        '
        'edDispon
        '
        Me.edDispon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDispon.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDispon.EditValue = "0"
        Me.edDispon.Enabled = False
        Me.edDispon.Location = New System.Drawing.Point(507, 0)
        Me.edDispon.Name = "edDispon"
        Me.edDispon.NTSDbField = ""
        Me.edDispon.NTSFormat = "0"
        Me.edDispon.NTSForzaVisZoom = False
        Me.edDispon.NTSOldValue = ""
        Me.edDispon.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edDispon.Properties.Appearance.Options.UseBackColor = True
        Me.edDispon.Properties.Appearance.Options.UseTextOptions = True
        Me.edDispon.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDispon.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDispon.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDispon.Properties.AutoHeight = False
        Me.edDispon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDispon.Properties.MaxLength = 65536
        Me.edDispon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDispon.Size = New System.Drawing.Size(104, 20)
        Me.edDispon.TabIndex = 45
        '
        'lbDispon
        '
        Me.lbDispon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDispon.AutoSize = True
        Me.lbDispon.BackColor = System.Drawing.Color.Transparent
        Me.lbDispon.Location = New System.Drawing.Point(391, 3)
        Me.lbDispon.Name = "lbDispon"
        Me.lbDispon.NTSDbField = ""
        Me.lbDispon.Size = New System.Drawing.Size(110, 13)
        Me.lbDispon.TabIndex = 5
        Me.lbDispon.Text = "Disponib./ disp. netta"
        Me.lbDispon.Tooltip = ""
        Me.lbDispon.UseMnemonic = False
        '
        'lbPreList
        '
        Me.lbPreList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbPreList.AutoSize = True
        Me.lbPreList.BackColor = System.Drawing.Color.Transparent
        Me.lbPreList.Location = New System.Drawing.Point(3, 14)
        Me.lbPreList.Name = "lbPreList"
        Me.lbPreList.NTSDbField = ""
        Me.lbPreList.Size = New System.Drawing.Size(82, 13)
        Me.lbPreList.TabIndex = 3
        Me.lbPreList.Text = "Listino/ult costo"
        Me.lbPreList.Tooltip = ""
        Me.lbPreList.UseMnemonic = False
        '
        'TabPage1
        '
        Me.TabPage1.AllowDrop = True
        Me.TabPage1.Controls.Add(Me.pnTestataDx)
        Me.TabPage1.Controls.Add(Me.pnTestataSx)
        Me.TabPage1.Enable = True
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(722, 384)
        Me.TabPage1.Text = "&1 - Testata"
        '
        'pnTestataDx
        '
        Me.pnTestataDx.AllowDrop = True
        Me.pnTestataDx.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTestataDx.Appearance.Options.UseBackColor = True
        Me.pnTestataDx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTestataDx.Controls.Add(Me.pnDatiTesta2)
        Me.pnTestataDx.Controls.Add(Me.pnDatiTesta1)
        Me.pnTestataDx.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTestataDx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTestataDx.Location = New System.Drawing.Point(153, 0)
        Me.pnTestataDx.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTestataDx.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTestataDx.Name = "pnTestataDx"
        Me.pnTestataDx.NTSActiveTrasparency = True
        Me.pnTestataDx.Size = New System.Drawing.Size(569, 384)
        Me.pnTestataDx.TabIndex = 1
        '
        'pnDatiTesta2
        '
        Me.pnDatiTesta2.AllowDrop = True
        Me.pnDatiTesta2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDatiTesta2.Appearance.Options.UseBackColor = True
        Me.pnDatiTesta2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDatiTesta2.Controls.Add(Me.edEt_valuta)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_cambio)
        Me.pnDatiTesta2.Controls.Add(Me.lbXx_valuta)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_valuta)
        Me.pnDatiTesta2.Controls.Add(Me.lbXx_controp)
        Me.pnDatiTesta2.Controls.Add(Me.lbXx_codese)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_controp)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_codese)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_controp)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_codese)
        Me.pnDatiTesta2.Controls.Add(Me.fmBanca)
        Me.pnDatiTesta2.Controls.Add(Me.fmOpzioni)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_datcons)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_datcons)
        Me.pnDatiTesta2.Controls.Add(Me.edEt_magaz)
        Me.pnDatiTesta2.Controls.Add(Me.lbEt_magaz)
    End Sub

#End Region

End Class
