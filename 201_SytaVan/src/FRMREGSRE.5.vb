Imports SytaVan.CLN__STD


Partial Public Class FRMREGSRE
    Inherits SytaVan.FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "

    Private Sub InitializeComponentPart6()
        '
        'ec_flsc1mod
        '
        Me.ec_flsc1mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc1mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_flsc1mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc1mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc2mod
        '
        Me.ec_flsc2mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc2mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc2mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flsc2mod.Caption = "Sconto 2 modificato"
        Me.ec_flsc2mod.Enabled = False
        Me.ec_flsc2mod.FieldName = "ec_flsc2mod"
        Me.ec_flsc2mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc2mod.Name = "ec_flsc2mod"
        Me.ec_flsc2mod.NTSRepositoryComboBox = Nothing
        Me.ec_flsc2mod.NTSRepositoryItemCheck = Nothing
        Me.ec_flsc2mod.NTSRepositoryItemMemo = Nothing
        Me.ec_flsc2mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc2mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc2mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_flsc2mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc2mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc3mod
        '
        Me.ec_flsc3mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc3mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc3mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flsc3mod.Caption = "Sconto 3 modificato"
        Me.ec_flsc3mod.Enabled = False
        Me.ec_flsc3mod.FieldName = "ec_flsc3mod"
        Me.ec_flsc3mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc3mod.Name = "ec_flsc3mod"
        Me.ec_flsc3mod.NTSRepositoryComboBox = Nothing
        Me.ec_flsc3mod.NTSRepositoryItemCheck = Nothing
        Me.ec_flsc3mod.NTSRepositoryItemMemo = Nothing
        Me.ec_flsc3mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc3mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc3mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_flsc3mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc3mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc4mod
        '
        Me.ec_flsc4mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc4mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc4mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flsc4mod.Caption = "Sconto 4 modificato"
        Me.ec_flsc4mod.Enabled = False
        Me.ec_flsc4mod.FieldName = "ec_flsc4mod"
        Me.ec_flsc4mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc4mod.Name = "ec_flsc4mod"
        Me.ec_flsc4mod.NTSRepositoryComboBox = Nothing
        Me.ec_flsc4mod.NTSRepositoryItemCheck = Nothing
        Me.ec_flsc4mod.NTSRepositoryItemMemo = Nothing
        Me.ec_flsc4mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc4mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc4mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_flsc4mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc4mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc5mod
        '
        Me.ec_flsc5mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc5mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc5mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flsc5mod.Caption = "Sconto 5 modificato"
        Me.ec_flsc5mod.Enabled = False
        Me.ec_flsc5mod.FieldName = "ec_flsc5mod"
        Me.ec_flsc5mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc5mod.Name = "ec_flsc5mod"
        Me.ec_flsc5mod.NTSRepositoryComboBox = Nothing
        Me.ec_flsc5mod.NTSRepositoryItemCheck = Nothing
        Me.ec_flsc5mod.NTSRepositoryItemMemo = Nothing
        Me.ec_flsc5mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc5mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc5mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_flsc5mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc5mod.OptionsFilter.AllowFilter = False
        '
        'ec_flsc6mod
        '
        Me.ec_flsc6mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flsc6mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flsc6mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flsc6mod.Caption = "Sconto 6 modificato"
        Me.ec_flsc6mod.Enabled = False
        Me.ec_flsc6mod.FieldName = "ec_flsc6mod"
        Me.ec_flsc6mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flsc6mod.Name = "ec_flsc6mod"
        Me.ec_flsc6mod.NTSRepositoryComboBox = Nothing
        Me.ec_flsc6mod.NTSRepositoryItemCheck = Nothing
        Me.ec_flsc6mod.NTSRepositoryItemMemo = Nothing
        Me.ec_flsc6mod.NTSRepositoryItemText = Nothing
        Me.ec_flsc6mod.OptionsColumn.AllowEdit = False
        Me.ec_flsc6mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_flsc6mod.OptionsColumn.ReadOnly = True
        Me.ec_flsc6mod.OptionsFilter.AllowFilter = False
        '
        'ec_flprov1mod
        '
        Me.ec_flprov1mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flprov1mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flprov1mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flprov1mod.Caption = "Provvigione agente 1 modificata"
        Me.ec_flprov1mod.Enabled = False
        Me.ec_flprov1mod.FieldName = "ec_flprov1mod"
        Me.ec_flprov1mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flprov1mod.Name = "ec_flprov1mod"
        Me.ec_flprov1mod.NTSRepositoryComboBox = Nothing
        Me.ec_flprov1mod.NTSRepositoryItemCheck = Nothing
        Me.ec_flprov1mod.NTSRepositoryItemMemo = Nothing
        Me.ec_flprov1mod.NTSRepositoryItemText = Nothing
        Me.ec_flprov1mod.OptionsColumn.AllowEdit = False
        Me.ec_flprov1mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_flprov1mod.OptionsColumn.ReadOnly = True
        Me.ec_flprov1mod.OptionsFilter.AllowFilter = False
        '
        'ec_flprov2mod
        '
        Me.ec_flprov2mod.AppearanceCell.Options.UseBackColor = True
        Me.ec_flprov2mod.AppearanceCell.Options.UseTextOptions = True
        Me.ec_flprov2mod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_flprov2mod.Caption = "Provvigione agente 2 modificata"
        Me.ec_flprov2mod.Enabled = False
        Me.ec_flprov2mod.FieldName = "ec_flprov2mod"
        Me.ec_flprov2mod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_flprov2mod.Name = "ec_flprov2mod"
        Me.ec_flprov2mod.NTSRepositoryComboBox = Nothing
        Me.ec_flprov2mod.NTSRepositoryItemCheck = Nothing
        Me.ec_flprov2mod.NTSRepositoryItemMemo = Nothing
        Me.ec_flprov2mod.NTSRepositoryItemText = Nothing
        Me.ec_flprov2mod.OptionsColumn.AllowEdit = False
        Me.ec_flprov2mod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_flprov2mod.OptionsColumn.ReadOnly = True
        Me.ec_flprov2mod.OptionsFilter.AllowFilter = False
        '
        'ec_salcon
        '
        Me.ec_salcon.AppearanceCell.Options.UseBackColor = True
        Me.ec_salcon.AppearanceCell.Options.UseTextOptions = True
        Me.ec_salcon.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ec_salcon.Caption = "Saldo Ordine"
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
        'xxo_comanda
        '
        Me.xxo_comanda.AppearanceCell.Options.UseBackColor = True
        Me.xxo_comanda.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_comanda.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_comanda.Caption = "Comanda Evasa"
        Me.xxo_comanda.Enabled = False
        Me.xxo_comanda.FieldName = "xxo_comanda"
        Me.xxo_comanda.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_comanda.Name = "xxo_comanda"
        Me.xxo_comanda.NTSRepositoryComboBox = Nothing
        Me.xxo_comanda.NTSRepositoryItemCheck = Nothing
        Me.xxo_comanda.NTSRepositoryItemMemo = Nothing
        Me.xxo_comanda.NTSRepositoryItemText = Nothing
        Me.xxo_comanda.OptionsColumn.AllowEdit = False
        Me.xxo_comanda.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_comanda.OptionsColumn.ReadOnly = True
        Me.xxo_comanda.OptionsFilter.AllowFilter = False
        '
        'xxo_prezzo
        '
        Me.xxo_prezzo.AppearanceCell.Options.UseBackColor = True
        Me.xxo_prezzo.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_prezzo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_prezzo.Caption = "Prezzo"
        Me.xxo_prezzo.Enabled = False
        Me.xxo_prezzo.FieldName = "xxo_prezzo"
        Me.xxo_prezzo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_prezzo.Name = "xxo_prezzo"
        Me.xxo_prezzo.NTSRepositoryComboBox = Nothing
        Me.xxo_prezzo.NTSRepositoryItemCheck = Nothing
        Me.xxo_prezzo.NTSRepositoryItemMemo = Nothing
        Me.xxo_prezzo.NTSRepositoryItemText = Nothing
        Me.xxo_prezzo.OptionsColumn.AllowEdit = False
        Me.xxo_prezzo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_prezzo.OptionsColumn.ReadOnly = True
        Me.xxo_prezzo.OptionsFilter.AllowFilter = False
        '
        'xxo_prezzoivato
        '
        Me.xxo_prezzoivato.AppearanceCell.Options.UseBackColor = True
        Me.xxo_prezzoivato.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_prezzoivato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_prezzoivato.Caption = "Prezzo Ivato"
        Me.xxo_prezzoivato.Enabled = False
        Me.xxo_prezzoivato.FieldName = "xxo_prezzoivato"
        Me.xxo_prezzoivato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_prezzoivato.Name = "xxo_prezzoivato"
        Me.xxo_prezzoivato.NTSRepositoryComboBox = Nothing
        Me.xxo_prezzoivato.NTSRepositoryItemCheck = Nothing
        Me.xxo_prezzoivato.NTSRepositoryItemMemo = Nothing
        Me.xxo_prezzoivato.NTSRepositoryItemText = Nothing
        Me.xxo_prezzoivato.OptionsColumn.AllowEdit = False
        Me.xxo_prezzoivato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_prezzoivato.OptionsColumn.ReadOnly = True
        Me.xxo_prezzoivato.OptionsFilter.AllowFilter = False
        '
        'xxo_percricarico
        '
        Me.xxo_percricarico.AppearanceCell.Options.UseBackColor = True
        Me.xxo_percricarico.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_percricarico.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_percricarico.Caption = "% Ricarico"
        Me.xxo_percricarico.Enabled = False
        Me.xxo_percricarico.FieldName = "xxo_percricarico"
        Me.xxo_percricarico.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_percricarico.Name = "xxo_percricarico"
        Me.xxo_percricarico.NTSRepositoryComboBox = Nothing
        Me.xxo_percricarico.NTSRepositoryItemCheck = Nothing
        Me.xxo_percricarico.NTSRepositoryItemMemo = Nothing
        Me.xxo_percricarico.NTSRepositoryItemText = Nothing
        Me.xxo_percricarico.OptionsColumn.AllowEdit = False
        Me.xxo_percricarico.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_percricarico.OptionsColumn.ReadOnly = True
        Me.xxo_percricarico.OptionsFilter.AllowFilter = False
        '
        'xxo_percmargine
        '
        Me.xxo_percmargine.AppearanceCell.Options.UseBackColor = True
        Me.xxo_percmargine.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_percmargine.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_percmargine.Caption = "% Margine"
        Me.xxo_percmargine.Enabled = False
        Me.xxo_percmargine.FieldName = "xxo_percmargine"
        Me.xxo_percmargine.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_percmargine.Name = "xxo_percmargine"
        Me.xxo_percmargine.NTSRepositoryComboBox = Nothing
        Me.xxo_percmargine.NTSRepositoryItemCheck = Nothing
        Me.xxo_percmargine.NTSRepositoryItemMemo = Nothing
        Me.xxo_percmargine.NTSRepositoryItemText = Nothing
        Me.xxo_percmargine.OptionsColumn.AllowEdit = False
        Me.xxo_percmargine.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_percmargine.OptionsColumn.ReadOnly = True
        Me.xxo_percmargine.OptionsFilter.AllowFilter = False
        '
        'xxo_marginevalore
        '
        Me.xxo_marginevalore.AppearanceCell.Options.UseBackColor = True
        Me.xxo_marginevalore.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_marginevalore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xxo_marginevalore.Caption = "Margine valore"
        Me.xxo_marginevalore.Enabled = False
        Me.xxo_marginevalore.FieldName = "xxo_marginevalore"
        Me.xxo_marginevalore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_marginevalore.Name = "xxo_marginevalore"
        Me.xxo_marginevalore.NTSRepositoryComboBox = Nothing
        Me.xxo_marginevalore.NTSRepositoryItemCheck = Nothing
        Me.xxo_marginevalore.NTSRepositoryItemMemo = Nothing
        Me.xxo_marginevalore.NTSRepositoryItemText = Nothing
        Me.xxo_marginevalore.OptionsColumn.AllowEdit = False
        Me.xxo_marginevalore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_marginevalore.OptionsColumn.ReadOnly = True
        Me.xxo_marginevalore.OptionsFilter.AllowFilter = False
        '
        'pnBar2
        '
        Me.pnBar2.AllowDrop = True
        Me.pnBar2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBar2.Appearance.Options.UseBackColor = True
        Me.pnBar2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBar2.Controls.Add(Me.cmdBar215)
        Me.pnBar2.Controls.Add(Me.cmdBar201)
        Me.pnBar2.Controls.Add(Me.cmdBar209)
        Me.pnBar2.Controls.Add(Me.cmdBar202)
        Me.pnBar2.Controls.Add(Me.cmdBar214)
        Me.pnBar2.Controls.Add(Me.cmdBar203)
        Me.pnBar2.Controls.Add(Me.cmdBar208)
        Me.pnBar2.Controls.Add(Me.cmdBar204)
        Me.pnBar2.Controls.Add(Me.cmdBar213)
        Me.pnBar2.Controls.Add(Me.cmdBar210)
        Me.pnBar2.Controls.Add(Me.cmdBar207)
        Me.pnBar2.Controls.Add(Me.cmdBar205)
        Me.pnBar2.Controls.Add(Me.cmdBar212)
        Me.pnBar2.Controls.Add(Me.cmdBar211)
        Me.pnBar2.Controls.Add(Me.cmdBar206)
        Me.pnBar2.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnBar2.Location = New System.Drawing.Point(345, 47)
        Me.pnBar2.Name = "pnBar2"
        Me.pnBar2.NTSActiveTrasparency = True
        Me.pnBar2.Size = New System.Drawing.Size(95, 216)
        Me.pnBar2.TabIndex = 7
        Me.pnBar2.Tag = "C"
        Me.pnBar2.Text = "Barra 2"
        Me.pnBar2.Visible = False
        '
        'cmdBar215
        '
        Me.cmdBar215.AllowFocus = False
        Me.cmdBar215.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar215.Appearance.Options.UseTextOptions = True
        Me.cmdBar215.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar215.ImagePath = ""
        Me.cmdBar215.ImageText = ""
        Me.cmdBar215.Location = New System.Drawing.Point(6, 644)
        Me.cmdBar215.Name = "cmdBar215"
        Me.cmdBar215.NTSContextMenu = Nothing
        Me.cmdBar215.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar215.TabIndex = 3
        Me.cmdBar215.TabStop = False
        Me.cmdBar215.Tag = "O"
        Me.cmdBar215.Visible = False
        '
        'cmdBar201
        '
        Me.cmdBar201.AllowFocus = False
        Me.cmdBar201.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar201.Appearance.Options.UseTextOptions = True
        Me.cmdBar201.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar201.ImagePath = ""
        Me.cmdBar201.ImageText = ""
        Me.cmdBar201.Location = New System.Drawing.Point(6, 0)
        Me.cmdBar201.Name = "cmdBar201"
        Me.cmdBar201.NTSContextMenu = Nothing
        Me.cmdBar201.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar201.TabIndex = 11
        Me.cmdBar201.TabStop = False
        Me.cmdBar201.Tag = "A"
        Me.cmdBar201.Visible = False
        '
        'cmdBar209
        '
        Me.cmdBar209.AllowFocus = False
        Me.cmdBar209.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar209.Appearance.Options.UseTextOptions = True
        Me.cmdBar209.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar209.ImagePath = ""
        Me.cmdBar209.ImageText = ""
        Me.cmdBar209.Location = New System.Drawing.Point(6, 368)
        Me.cmdBar209.Name = "cmdBar209"
        Me.cmdBar209.NTSContextMenu = Nothing
        Me.cmdBar209.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar209.TabIndex = 15
        Me.cmdBar209.TabStop = False
        Me.cmdBar209.Tag = "I"
        Me.cmdBar209.Visible = False
        '
        'cmdBar202
        '
        Me.cmdBar202.AllowFocus = False
        Me.cmdBar202.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar202.Appearance.Options.UseTextOptions = True
        Me.cmdBar202.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar202.ImagePath = ""
        Me.cmdBar202.ImageText = ""
        Me.cmdBar202.Location = New System.Drawing.Point(6, 46)
        Me.cmdBar202.Name = "cmdBar202"
        Me.cmdBar202.NTSContextMenu = Nothing
        Me.cmdBar202.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar202.TabIndex = 10
        Me.cmdBar202.TabStop = False
        Me.cmdBar202.Tag = "B"
        Me.cmdBar202.Visible = False
        '
        'cmdBar214
        '
        Me.cmdBar214.AllowFocus = False
        Me.cmdBar214.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar214.Appearance.Options.UseTextOptions = True
        Me.cmdBar214.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar214.ImagePath = ""
        Me.cmdBar214.ImageText = ""
        Me.cmdBar214.Location = New System.Drawing.Point(6, 598)
        Me.cmdBar214.Name = "cmdBar214"
        Me.cmdBar214.NTSContextMenu = Nothing
        Me.cmdBar214.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar214.TabIndex = 3
        Me.cmdBar214.TabStop = False
        Me.cmdBar214.Tag = "N"
        Me.cmdBar214.Visible = False
        '
        'cmdBar203
        '
        Me.cmdBar203.AllowFocus = False
        Me.cmdBar203.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar203.Appearance.Options.UseTextOptions = True
        Me.cmdBar203.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar203.ImagePath = ""
        Me.cmdBar203.ImageText = ""
        Me.cmdBar203.Location = New System.Drawing.Point(6, 92)
        Me.cmdBar203.Name = "cmdBar203"
        Me.cmdBar203.NTSContextMenu = Nothing
        Me.cmdBar203.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar203.TabIndex = 9
        Me.cmdBar203.TabStop = False
        Me.cmdBar203.Tag = "C"
        Me.cmdBar203.Visible = False
        '
        'cmdBar208
        '
        Me.cmdBar208.AllowFocus = False
        Me.cmdBar208.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar208.Appearance.Options.UseTextOptions = True
        Me.cmdBar208.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar208.ImagePath = ""
        Me.cmdBar208.ImageText = ""
        Me.cmdBar208.Location = New System.Drawing.Point(6, 322)
        Me.cmdBar208.Name = "cmdBar208"
        Me.cmdBar208.NTSContextMenu = Nothing
        Me.cmdBar208.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar208.TabIndex = 16
        Me.cmdBar208.TabStop = False
        Me.cmdBar208.Tag = "H"
        Me.cmdBar208.Visible = False
        '
        'cmdBar204
        '
        Me.cmdBar204.AllowFocus = False
        Me.cmdBar204.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar204.Appearance.Options.UseTextOptions = True
        Me.cmdBar204.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar204.ImagePath = ""
        Me.cmdBar204.ImageText = ""
        Me.cmdBar204.Location = New System.Drawing.Point(6, 138)
        Me.cmdBar204.Name = "cmdBar204"
        Me.cmdBar204.NTSContextMenu = Nothing
        Me.cmdBar204.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar204.TabIndex = 14
        Me.cmdBar204.TabStop = False
        Me.cmdBar204.Tag = "D"
        Me.cmdBar204.Visible = False
        '
        'cmdBar213
        '
        Me.cmdBar213.AllowFocus = False
        Me.cmdBar213.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar213.Appearance.Options.UseTextOptions = True
        Me.cmdBar213.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar213.ImagePath = ""
        Me.cmdBar213.ImageText = ""
        Me.cmdBar213.Location = New System.Drawing.Point(6, 552)
        Me.cmdBar213.Name = "cmdBar213"
        Me.cmdBar213.NTSContextMenu = Nothing
        Me.cmdBar213.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar213.TabIndex = 3
        Me.cmdBar213.TabStop = False
        Me.cmdBar213.Tag = "M"
        Me.cmdBar213.Visible = False
        '
        'cmdBar210
        '
        Me.cmdBar210.AllowFocus = False
        Me.cmdBar210.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar210.Appearance.Options.UseTextOptions = True
        Me.cmdBar210.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar210.ImagePath = ""
        Me.cmdBar210.ImageText = ""
        Me.cmdBar210.Location = New System.Drawing.Point(6, 414)
        Me.cmdBar210.Name = "cmdBar210"
        Me.cmdBar210.NTSContextMenu = Nothing
        Me.cmdBar210.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar210.TabIndex = 3
        Me.cmdBar210.TabStop = False
        Me.cmdBar210.Tag = "J"
        Me.cmdBar210.Visible = False
        '
        'cmdBar207
        '
        Me.cmdBar207.AllowFocus = False
        Me.cmdBar207.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar207.Appearance.Options.UseTextOptions = True
        Me.cmdBar207.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar207.ImagePath = ""
        Me.cmdBar207.ImageText = ""
        Me.cmdBar207.Location = New System.Drawing.Point(6, 276)
        Me.cmdBar207.Name = "cmdBar207"
        Me.cmdBar207.NTSContextMenu = Nothing
        Me.cmdBar207.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar207.TabIndex = 17
        Me.cmdBar207.TabStop = False
        Me.cmdBar207.Tag = "G"
        Me.cmdBar207.Visible = False
        '
        'cmdBar205
        '
        Me.cmdBar205.AllowFocus = False
        Me.cmdBar205.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar205.Appearance.Options.UseTextOptions = True
        Me.cmdBar205.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar205.ImagePath = ""
        Me.cmdBar205.ImageText = ""
        Me.cmdBar205.Location = New System.Drawing.Point(6, 184)
        Me.cmdBar205.Name = "cmdBar205"
        Me.cmdBar205.NTSContextMenu = Nothing
        Me.cmdBar205.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar205.TabIndex = 13
        Me.cmdBar205.TabStop = False
        Me.cmdBar205.Tag = "E"
        Me.cmdBar205.Visible = False
        '
        'cmdBar212
        '
        Me.cmdBar212.AllowFocus = False
        Me.cmdBar212.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar212.Appearance.Options.UseTextOptions = True
        Me.cmdBar212.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar212.ImagePath = ""
        Me.cmdBar212.ImageText = ""
        Me.cmdBar212.Location = New System.Drawing.Point(6, 506)
        Me.cmdBar212.Name = "cmdBar212"
        Me.cmdBar212.NTSContextMenu = Nothing
        Me.cmdBar212.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar212.TabIndex = 3
        Me.cmdBar212.TabStop = False
        Me.cmdBar212.Tag = "L"
        Me.cmdBar212.Visible = False
        '
        'cmdBar211
        '
        Me.cmdBar211.AllowFocus = False
        Me.cmdBar211.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar211.Appearance.Options.UseTextOptions = True
        Me.cmdBar211.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar211.ImagePath = ""
        Me.cmdBar211.ImageText = ""
        Me.cmdBar211.Location = New System.Drawing.Point(6, 460)
        Me.cmdBar211.Name = "cmdBar211"
        Me.cmdBar211.NTSContextMenu = Nothing
        Me.cmdBar211.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar211.TabIndex = 3
        Me.cmdBar211.TabStop = False
        Me.cmdBar211.Tag = "K"
        Me.cmdBar211.Visible = False
        '
        'cmdBar206
        '
        Me.cmdBar206.AllowFocus = False
        Me.cmdBar206.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar206.Appearance.Options.UseTextOptions = True
        Me.cmdBar206.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar206.ImagePath = ""
        Me.cmdBar206.ImageText = ""
        Me.cmdBar206.Location = New System.Drawing.Point(6, 230)
        Me.cmdBar206.Name = "cmdBar206"
        Me.cmdBar206.NTSContextMenu = Nothing
        Me.cmdBar206.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar206.TabIndex = 12
        Me.cmdBar206.TabStop = False
        Me.cmdBar206.Tag = "F"
        Me.cmdBar206.Visible = False
        '
        'pnBar1
        '
        Me.pnBar1.AllowDrop = True
        Me.pnBar1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBar1.Appearance.Options.UseBackColor = True
        Me.pnBar1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBar1.Controls.Add(Me.cmdBar115)
        Me.pnBar1.Controls.Add(Me.cmdBar101)
        Me.pnBar1.Controls.Add(Me.cmdBar109)
        Me.pnBar1.Controls.Add(Me.cmdBar102)
        Me.pnBar1.Controls.Add(Me.cmdBar114)
        Me.pnBar1.Controls.Add(Me.cmdBar103)
        Me.pnBar1.Controls.Add(Me.cmdBar108)
        Me.pnBar1.Controls.Add(Me.cmdBar104)
        Me.pnBar1.Controls.Add(Me.cmdBar113)
        Me.pnBar1.Controls.Add(Me.cmdBar110)
        Me.pnBar1.Controls.Add(Me.cmdBar107)
        Me.pnBar1.Controls.Add(Me.cmdBar105)
        Me.pnBar1.Controls.Add(Me.cmdBar112)
        Me.pnBar1.Controls.Add(Me.cmdBar111)
        Me.pnBar1.Controls.Add(Me.cmdBar106)
        Me.pnBar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnBar1.Location = New System.Drawing.Point(440, 47)
        Me.pnBar1.Name = "pnBar1"
        Me.pnBar1.NTSActiveTrasparency = True
        Me.pnBar1.Size = New System.Drawing.Size(95, 216)
        Me.pnBar1.TabIndex = 6
        Me.pnBar1.Tag = "B"
        Me.pnBar1.Text = "Barra 1"
        Me.pnBar1.Visible = False
        '
        'cmdBar115
        '
        Me.cmdBar115.AllowFocus = False
        Me.cmdBar115.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar115.Appearance.Options.UseTextOptions = True
        Me.cmdBar115.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar115.ImagePath = ""
        Me.cmdBar115.ImageText = ""
        Me.cmdBar115.Location = New System.Drawing.Point(6, 644)
        Me.cmdBar115.Name = "cmdBar115"
        Me.cmdBar115.NTSContextMenu = Nothing
        Me.cmdBar115.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar115.TabIndex = 3
        Me.cmdBar115.TabStop = False
        Me.cmdBar115.Tag = "O"
        Me.cmdBar115.Visible = False
        '
        'cmdBar101
        '
        Me.cmdBar101.AllowFocus = False
        Me.cmdBar101.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar101.Appearance.Options.UseTextOptions = True
        Me.cmdBar101.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar101.ImagePath = ""
        Me.cmdBar101.ImageText = ""
        Me.cmdBar101.Location = New System.Drawing.Point(6, 0)
        Me.cmdBar101.Name = "cmdBar101"
        Me.cmdBar101.NTSContextMenu = Nothing
        Me.cmdBar101.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar101.TabIndex = 11
        Me.cmdBar101.TabStop = False
        Me.cmdBar101.Tag = "A"
        Me.cmdBar101.Visible = False
        '
        'cmdBar109
        '
        Me.cmdBar109.AllowFocus = False
        Me.cmdBar109.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar109.Appearance.Options.UseTextOptions = True
        Me.cmdBar109.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar109.ImagePath = ""
        Me.cmdBar109.ImageText = ""
        Me.cmdBar109.Location = New System.Drawing.Point(6, 368)
        Me.cmdBar109.Name = "cmdBar109"
        Me.cmdBar109.NTSContextMenu = Nothing
        Me.cmdBar109.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar109.TabIndex = 15
        Me.cmdBar109.TabStop = False
        Me.cmdBar109.Tag = "I"
        Me.cmdBar109.Visible = False
        '
        'cmdBar102
        '
        Me.cmdBar102.AllowFocus = False
        Me.cmdBar102.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar102.Appearance.Options.UseTextOptions = True
        Me.cmdBar102.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar102.ImagePath = ""
        Me.cmdBar102.ImageText = ""
        Me.cmdBar102.Location = New System.Drawing.Point(6, 46)
        Me.cmdBar102.Name = "cmdBar102"
        Me.cmdBar102.NTSContextMenu = Nothing
        Me.cmdBar102.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar102.TabIndex = 10
        Me.cmdBar102.TabStop = False
        Me.cmdBar102.Tag = "B"
        Me.cmdBar102.Visible = False
        '
        'cmdBar114
        '
        Me.cmdBar114.AllowFocus = False
        Me.cmdBar114.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar114.Appearance.Options.UseTextOptions = True
        Me.cmdBar114.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar114.ImagePath = ""
        Me.cmdBar114.ImageText = ""
        Me.cmdBar114.Location = New System.Drawing.Point(6, 598)
        Me.cmdBar114.Name = "cmdBar114"
        Me.cmdBar114.NTSContextMenu = Nothing
        Me.cmdBar114.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar114.TabIndex = 3
        Me.cmdBar114.TabStop = False
        Me.cmdBar114.Tag = "N"
        Me.cmdBar114.Visible = False
        '
        'cmdBar103
        '
        Me.cmdBar103.AllowFocus = False
        Me.cmdBar103.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar103.Appearance.Options.UseTextOptions = True
        Me.cmdBar103.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar103.ImagePath = ""
        Me.cmdBar103.ImageText = ""
        Me.cmdBar103.Location = New System.Drawing.Point(6, 92)
        Me.cmdBar103.Name = "cmdBar103"
        Me.cmdBar103.NTSContextMenu = Nothing
        Me.cmdBar103.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar103.TabIndex = 9
        Me.cmdBar103.TabStop = False
        Me.cmdBar103.Tag = "C"
        Me.cmdBar103.Visible = False
        '
        'cmdBar108
        '
        Me.cmdBar108.AllowFocus = False
        Me.cmdBar108.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar108.Appearance.Options.UseTextOptions = True
        Me.cmdBar108.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar108.ImagePath = ""
        Me.cmdBar108.ImageText = ""
        Me.cmdBar108.Location = New System.Drawing.Point(6, 322)
        Me.cmdBar108.Name = "cmdBar108"
        Me.cmdBar108.NTSContextMenu = Nothing
        Me.cmdBar108.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar108.TabIndex = 16
        Me.cmdBar108.TabStop = False
        Me.cmdBar108.Tag = "H"
        Me.cmdBar108.Visible = False
        '
        'cmdBar104
        '
        Me.cmdBar104.AllowFocus = False
        Me.cmdBar104.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar104.Appearance.Options.UseTextOptions = True
        Me.cmdBar104.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar104.ImagePath = ""
        Me.cmdBar104.ImageText = ""
        Me.cmdBar104.Location = New System.Drawing.Point(6, 138)
        Me.cmdBar104.Name = "cmdBar104"
        Me.cmdBar104.NTSContextMenu = Nothing
        Me.cmdBar104.Size = New System.Drawing.Size(85, 40)
        Me.cmdBar104.TabIndex = 14
        Me.cmdBar104.TabStop = False
        Me.cmdBar104.Tag = "D"
        Me.cmdBar104.Visible = False
        '
        'cmdBar113
        '
        Me.cmdBar113.AllowFocus = False
        Me.cmdBar113.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBar113.Appearance.Options.UseTextOptions = True
        Me.cmdBar113.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdBar113.ImagePath = ""
        Me.cmdBar113.ImageText = ""
        Me.cmdBar113.Location = New System.Drawing.Point(6, 552)
        Me.cmdBar113.Name = "cmdBar113"
        Me.cmdBar113.NTSContextMenu = Nothing
    End Sub

#End Region


End Class
