Partial Class FRMRECHIC
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart3()
        '
        'cmd5
        '
        Me.cmd5.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd5.ImagePath = ""
        Me.cmd5.ImageText = ""
        Me.cmd5.Location = New System.Drawing.Point(67, 305)
        Me.cmd5.Name = "cmd5"
        Me.cmd5.NTSContextMenu = Nothing
        Me.cmd5.Size = New System.Drawing.Size(60, 50)
        Me.cmd5.TabIndex = 27
        Me.cmd5.Text = "5"
        '
        'cmd4
        '
        Me.cmd4.AllowFocus = False
        Me.cmd4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd4.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd4.Appearance.Options.UseFont = True
        Me.cmd4.Appearance.Options.UseTextOptions = True
        Me.cmd4.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd4.ImagePath = ""
        Me.cmd4.ImageText = ""
        Me.cmd4.Location = New System.Drawing.Point(4, 305)
        Me.cmd4.Name = "cmd4"
        Me.cmd4.NTSContextMenu = Nothing
        Me.cmd4.Size = New System.Drawing.Size(60, 50)
        Me.cmd4.TabIndex = 26
        Me.cmd4.Text = "4"
        '
        'cmd3
        '
        Me.cmd3.AllowFocus = False
        Me.cmd3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd3.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd3.Appearance.Options.UseFont = True
        Me.cmd3.Appearance.Options.UseTextOptions = True
        Me.cmd3.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd3.ImagePath = ""
        Me.cmd3.ImageText = ""
        Me.cmd3.Location = New System.Drawing.Point(130, 252)
        Me.cmd3.Name = "cmd3"
        Me.cmd3.NTSContextMenu = Nothing
        Me.cmd3.Size = New System.Drawing.Size(60, 50)
        Me.cmd3.TabIndex = 25
        Me.cmd3.Text = "3"
        '
        'cmd2
        '
        Me.cmd2.AllowFocus = False
        Me.cmd2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd2.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd2.Appearance.Options.UseFont = True
        Me.cmd2.Appearance.Options.UseTextOptions = True
        Me.cmd2.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd2.ImagePath = ""
        Me.cmd2.ImageText = ""
        Me.cmd2.Location = New System.Drawing.Point(67, 252)
        Me.cmd2.Name = "cmd2"
        Me.cmd2.NTSContextMenu = Nothing
        Me.cmd2.Size = New System.Drawing.Size(60, 50)
        Me.cmd2.TabIndex = 24
        Me.cmd2.Text = "2"
        '
        'cmd1
        '
        Me.cmd1.AllowFocus = False
        Me.cmd1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd1.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd1.Appearance.Options.UseFont = True
        Me.cmd1.Appearance.Options.UseTextOptions = True
        Me.cmd1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd1.ImagePath = ""
        Me.cmd1.ImageText = ""
        Me.cmd1.Location = New System.Drawing.Point(4, 252)
        Me.cmd1.Name = "cmd1"
        Me.cmd1.NTSContextMenu = Nothing
        Me.cmd1.Size = New System.Drawing.Size(60, 50)
        Me.cmd1.TabIndex = 23
        Me.cmd1.Text = "1"
        '
        'pnFill
        '
        Me.pnFill.AllowDrop = True
        Me.pnFill.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFill.Appearance.Options.UseBackColor = True
        Me.pnFill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFill.Controls.Add(Me.grDett)
        Me.pnFill.Controls.Add(Me.slMiddle)
        Me.pnFill.Controls.Add(Me.grChic)
        Me.pnFill.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFill.Location = New System.Drawing.Point(0, 0)
        Me.pnFill.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnFill.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnFill.Name = "pnFill"
        Me.pnFill.NTSActiveTrasparency = True
        Me.pnFill.Size = New System.Drawing.Size(526, 328)
        Me.pnFill.TabIndex = 3
        Me.pnFill.Text = "NtsPanel1"
        '
        'grDett
        '
        Me.grDett.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grDett.EmbeddedNavigator.Name = ""
        Me.grDett.Location = New System.Drawing.Point(0, 258)
        Me.grDett.MainView = Me.grvDett
        Me.grDett.Name = "grDett"
        Me.grDett.Size = New System.Drawing.Size(526, 70)
        Me.grDett.TabIndex = 1
        Me.grDett.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvDett})
        '
        'grvDett
        '
        Me.grvDett.ActiveFilterEnabled = False
        Me.grvDett.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tm_anno, Me.tm_serie, Me.tm_numdoc, Me.tm_tipork, Me.xx_totdoc, Me.xx_incassato, Me.mc_datmov, Me.mc_oramovi, Me.mc_opnome, Me.mc_conto, Me.tm_conto, Me.xx_conto, Me.mc_tipincecr, Me.mc_importo, Me.mc_note, Me.tm_codpaga2, Me.xx_codpaga2, Me.tm_pagato2valu, Me.xx_desvalu, Me.tm_pagato2v, Me.tm_pagato2, Me.tm_codpaga, Me.xx_codpaga, Me.tm_pagato, Me.tm_resto, Me.tm_totdoc})
        Me.grvDett.Enabled = False
        Me.grvDett.GridControl = Me.grDett
        Me.grvDett.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvDett.MinRowHeight = 14
        Me.grvDett.Name = "grvDett"
        Me.grvDett.NTSAllowDelete = True
        Me.grvDett.NTSAllowInsert = True
        Me.grvDett.NTSAllowUpdate = True
        Me.grvDett.NTSMenuContext = Nothing
        Me.grvDett.OptionsBehavior.Editable = False
        Me.grvDett.OptionsCustomization.AllowRowSizing = True
        Me.grvDett.OptionsFilter.AllowFilterEditor = False
        Me.grvDett.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvDett.OptionsNavigation.UseTabKey = False
        Me.grvDett.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvDett.OptionsView.ColumnAutoWidth = False
        Me.grvDett.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvDett.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvDett.OptionsView.ShowGroupPanel = False
        Me.grvDett.RowHeight = 22
        '
        'tm_anno
        '
        Me.tm_anno.AppearanceCell.Options.UseBackColor = True
        Me.tm_anno.AppearanceCell.Options.UseTextOptions = True
        Me.tm_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_anno.Caption = "Anno"
        Me.tm_anno.Enabled = True
        Me.tm_anno.FieldName = "tm_anno"
        Me.tm_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_anno.Name = "tm_anno"
        Me.tm_anno.NTSRepositoryComboBox = Nothing
        Me.tm_anno.NTSRepositoryItemCheck = Nothing
        Me.tm_anno.NTSRepositoryItemMemo = Nothing
        Me.tm_anno.NTSRepositoryItemText = Nothing
        Me.tm_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_anno.OptionsFilter.AllowFilter = False
        Me.tm_anno.Visible = True
        Me.tm_anno.VisibleIndex = 0
        '
        'tm_serie
        '
        Me.tm_serie.AppearanceCell.Options.UseBackColor = True
        Me.tm_serie.AppearanceCell.Options.UseTextOptions = True
        Me.tm_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_serie.Caption = "Serie"
        Me.tm_serie.Enabled = True
        Me.tm_serie.FieldName = "tm_serie"
        Me.tm_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_serie.Name = "tm_serie"
        Me.tm_serie.NTSRepositoryComboBox = Nothing
        Me.tm_serie.NTSRepositoryItemCheck = Nothing
        Me.tm_serie.NTSRepositoryItemMemo = Nothing
        Me.tm_serie.NTSRepositoryItemText = Nothing
        Me.tm_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_serie.OptionsFilter.AllowFilter = False
        Me.tm_serie.Visible = True
        Me.tm_serie.VisibleIndex = 1
        '
        'tm_numdoc
        '
        Me.tm_numdoc.AppearanceCell.Options.UseBackColor = True
        Me.tm_numdoc.AppearanceCell.Options.UseTextOptions = True
        Me.tm_numdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_numdoc.Caption = "Num."
        Me.tm_numdoc.Enabled = True
        Me.tm_numdoc.FieldName = "tm_numdoc"
        Me.tm_numdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_numdoc.Name = "tm_numdoc"
        Me.tm_numdoc.NTSRepositoryComboBox = Nothing
        Me.tm_numdoc.NTSRepositoryItemCheck = Nothing
        Me.tm_numdoc.NTSRepositoryItemMemo = Nothing
        Me.tm_numdoc.NTSRepositoryItemText = Nothing
        Me.tm_numdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_numdoc.OptionsFilter.AllowFilter = False
        Me.tm_numdoc.Visible = True
        Me.tm_numdoc.VisibleIndex = 2
        '
        'tm_tipork
        '
        Me.tm_tipork.AppearanceCell.Options.UseBackColor = True
        Me.tm_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.tm_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_tipork.Caption = "Tipo"
        Me.tm_tipork.Enabled = True
        Me.tm_tipork.FieldName = "tm_tipork"
        Me.tm_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_tipork.Name = "tm_tipork"
        Me.tm_tipork.NTSRepositoryComboBox = Nothing
        Me.tm_tipork.NTSRepositoryItemCheck = Nothing
        Me.tm_tipork.NTSRepositoryItemMemo = Nothing
        Me.tm_tipork.NTSRepositoryItemText = Nothing
        Me.tm_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_tipork.OptionsFilter.AllowFilter = False
        Me.tm_tipork.Visible = True
        Me.tm_tipork.VisibleIndex = 3
        '
        'xx_totdoc
        '
        Me.xx_totdoc.AppearanceCell.Options.UseBackColor = True
        Me.xx_totdoc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_totdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_totdoc.Caption = "Importo"
        Me.xx_totdoc.Enabled = True
        Me.xx_totdoc.FieldName = "xx_totdoc"
        Me.xx_totdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_totdoc.Name = "xx_totdoc"
        Me.xx_totdoc.NTSRepositoryComboBox = Nothing
        Me.xx_totdoc.NTSRepositoryItemCheck = Nothing
        Me.xx_totdoc.NTSRepositoryItemMemo = Nothing
        Me.xx_totdoc.NTSRepositoryItemText = Nothing
        Me.xx_totdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_totdoc.OptionsFilter.AllowFilter = False
        Me.xx_totdoc.Visible = True
        Me.xx_totdoc.VisibleIndex = 4
        '
        'xx_incassato
        '
        Me.xx_incassato.AppearanceCell.Options.UseBackColor = True
        Me.xx_incassato.AppearanceCell.Options.UseTextOptions = True
        Me.xx_incassato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_incassato.Caption = "Incassato"
        Me.xx_incassato.Enabled = True
        Me.xx_incassato.FieldName = "xx_incassato"
        Me.xx_incassato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_incassato.Name = "xx_incassato"
        Me.xx_incassato.NTSRepositoryComboBox = Nothing
        Me.xx_incassato.NTSRepositoryItemCheck = Nothing
        Me.xx_incassato.NTSRepositoryItemMemo = Nothing
        Me.xx_incassato.NTSRepositoryItemText = Nothing
        Me.xx_incassato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_incassato.OptionsFilter.AllowFilter = False
        Me.xx_incassato.Visible = True
        Me.xx_incassato.VisibleIndex = 5
        '
        'mc_datmov
        '
        Me.mc_datmov.AppearanceCell.Options.UseBackColor = True
        Me.mc_datmov.AppearanceCell.Options.UseTextOptions = True
        Me.mc_datmov.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mc_datmov.Caption = "Data"
        Me.mc_datmov.Enabled = True
        Me.mc_datmov.FieldName = "mc_datmov"
        Me.mc_datmov.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_datmov.Name = "mc_datmov"
        Me.mc_datmov.NTSRepositoryComboBox = Nothing
        Me.mc_datmov.NTSRepositoryItemCheck = Nothing
        Me.mc_datmov.NTSRepositoryItemMemo = Nothing
        Me.mc_datmov.NTSRepositoryItemText = Nothing
        Me.mc_datmov.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_datmov.OptionsFilter.AllowFilter = False
        Me.mc_datmov.Visible = True
        Me.mc_datmov.VisibleIndex = 6
        '
        'mc_oramovi
        '
        Me.mc_oramovi.AppearanceCell.Options.UseBackColor = True
        Me.mc_oramovi.AppearanceCell.Options.UseTextOptions = True
        Me.mc_oramovi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mc_oramovi.Caption = "Ora"
        Me.mc_oramovi.Enabled = True
        Me.mc_oramovi.FieldName = "mc_oramovi"
        Me.mc_oramovi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_oramovi.Name = "mc_oramovi"
        Me.mc_oramovi.NTSRepositoryComboBox = Nothing
        Me.mc_oramovi.NTSRepositoryItemCheck = Nothing
        Me.mc_oramovi.NTSRepositoryItemMemo = Nothing
        Me.mc_oramovi.NTSRepositoryItemText = Nothing
        Me.mc_oramovi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_oramovi.OptionsFilter.AllowFilter = False
        Me.mc_oramovi.Visible = True
        Me.mc_oramovi.VisibleIndex = 7
        '
        'mc_opnome
        '
        Me.mc_opnome.AppearanceCell.Options.UseBackColor = True
        Me.mc_opnome.AppearanceCell.Options.UseTextOptions = True
        Me.mc_opnome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mc_opnome.Caption = "Operatore"
        Me.mc_opnome.Enabled = True
        Me.mc_opnome.FieldName = "mc_opnome"
        Me.mc_opnome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_opnome.Name = "mc_opnome"
        Me.mc_opnome.NTSRepositoryComboBox = Nothing
        Me.mc_opnome.NTSRepositoryItemCheck = Nothing
        Me.mc_opnome.NTSRepositoryItemMemo = Nothing
        Me.mc_opnome.NTSRepositoryItemText = Nothing
        Me.mc_opnome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_opnome.OptionsFilter.AllowFilter = False
        Me.mc_opnome.Visible = True
        Me.mc_opnome.VisibleIndex = 8
        '
        'mc_conto
        '
        Me.mc_conto.AppearanceCell.Options.UseBackColor = True
        Me.mc_conto.AppearanceCell.Options.UseTextOptions = True
        Me.mc_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mc_conto.Caption = "Cliente"
        Me.mc_conto.Enabled = True
        Me.mc_conto.FieldName = "mc_conto"
        Me.mc_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_conto.Name = "mc_conto"
        Me.mc_conto.NTSRepositoryComboBox = Nothing
        Me.mc_conto.NTSRepositoryItemCheck = Nothing
        Me.mc_conto.NTSRepositoryItemMemo = Nothing
        Me.mc_conto.NTSRepositoryItemText = Nothing
        Me.mc_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_conto.OptionsFilter.AllowFilter = False
        Me.mc_conto.Visible = True
        Me.mc_conto.VisibleIndex = 10
        '
        'tm_conto
        '
        Me.tm_conto.AppearanceCell.Options.UseBackColor = True
        Me.tm_conto.AppearanceCell.Options.UseTextOptions = True
        Me.tm_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_conto.Caption = "Cliente"
        Me.tm_conto.Enabled = True
        Me.tm_conto.FieldName = "tm_conto"
        Me.tm_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_conto.Name = "tm_conto"
        Me.tm_conto.NTSRepositoryComboBox = Nothing
        Me.tm_conto.NTSRepositoryItemCheck = Nothing
        Me.tm_conto.NTSRepositoryItemMemo = Nothing
        Me.tm_conto.NTSRepositoryItemText = Nothing
        Me.tm_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_conto.OptionsFilter.AllowFilter = False
        Me.tm_conto.Visible = True
        Me.tm_conto.VisibleIndex = 11
        '
        'xx_conto
        '
        Me.xx_conto.AppearanceCell.Options.UseBackColor = True
        Me.xx_conto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_conto.Caption = "Descr. cliente"
        Me.xx_conto.Enabled = True
        Me.xx_conto.FieldName = "xx_conto"
        Me.xx_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_conto.Name = "xx_conto"
        Me.xx_conto.NTSRepositoryComboBox = Nothing
        Me.xx_conto.NTSRepositoryItemCheck = Nothing
        Me.xx_conto.NTSRepositoryItemMemo = Nothing
        Me.xx_conto.NTSRepositoryItemText = Nothing
        Me.xx_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_conto.OptionsFilter.AllowFilter = False
        Me.xx_conto.Visible = True
        Me.xx_conto.VisibleIndex = 12
        '
        'mc_tipincecr
        '
        Me.mc_tipincecr.AppearanceCell.Options.UseBackColor = True
        Me.mc_tipincecr.AppearanceCell.Options.UseTextOptions = True
        Me.mc_tipincecr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mc_tipincecr.Caption = "Versamento"
        Me.mc_tipincecr.Enabled = True
        Me.mc_tipincecr.FieldName = "mc_tipincecr"
        Me.mc_tipincecr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_tipincecr.Name = "mc_tipincecr"
        Me.mc_tipincecr.NTSRepositoryComboBox = Nothing
        Me.mc_tipincecr.NTSRepositoryItemCheck = Nothing
        Me.mc_tipincecr.NTSRepositoryItemMemo = Nothing
        Me.mc_tipincecr.NTSRepositoryItemText = Nothing
        Me.mc_tipincecr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_tipincecr.OptionsFilter.AllowFilter = False
        Me.mc_tipincecr.Visible = True
        Me.mc_tipincecr.VisibleIndex = 9
        '
        'mc_importo
        '
        Me.mc_importo.AppearanceCell.Options.UseBackColor = True
        Me.mc_importo.AppearanceCell.Options.UseTextOptions = True
        Me.mc_importo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mc_importo.Caption = "Importo"
        Me.mc_importo.Enabled = True
        Me.mc_importo.FieldName = "mc_importo"
        Me.mc_importo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_importo.Name = "mc_importo"
        Me.mc_importo.NTSRepositoryComboBox = Nothing
        Me.mc_importo.NTSRepositoryItemCheck = Nothing
        Me.mc_importo.NTSRepositoryItemMemo = Nothing
        Me.mc_importo.NTSRepositoryItemText = Nothing
        Me.mc_importo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_importo.OptionsFilter.AllowFilter = False
        Me.mc_importo.Visible = True
        Me.mc_importo.VisibleIndex = 13
        '
        'mc_note
        '
        Me.mc_note.AppearanceCell.Options.UseBackColor = True
        Me.mc_note.AppearanceCell.Options.UseTextOptions = True
        Me.mc_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mc_note.Caption = "Note"
        Me.mc_note.Enabled = True
        Me.mc_note.FieldName = "mc_note"
        Me.mc_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mc_note.Name = "mc_note"
        Me.mc_note.NTSRepositoryComboBox = Nothing
        Me.mc_note.NTSRepositoryItemCheck = Nothing
        Me.mc_note.NTSRepositoryItemMemo = Nothing
        Me.mc_note.NTSRepositoryItemText = Nothing
        Me.mc_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mc_note.OptionsFilter.AllowFilter = False
        Me.mc_note.Visible = True
        Me.mc_note.VisibleIndex = 14
        '
        'tm_codpaga2
        '
        Me.tm_codpaga2.AppearanceCell.Options.UseBackColor = True
        Me.tm_codpaga2.AppearanceCell.Options.UseTextOptions = True
        Me.tm_codpaga2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_codpaga2.Caption = "Cod. pagamento"
        Me.tm_codpaga2.Enabled = True
        Me.tm_codpaga2.FieldName = "tm_codpaga2"
        Me.tm_codpaga2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_codpaga2.Name = "tm_codpaga2"
        Me.tm_codpaga2.NTSRepositoryComboBox = Nothing
        Me.tm_codpaga2.NTSRepositoryItemCheck = Nothing
        Me.tm_codpaga2.NTSRepositoryItemMemo = Nothing
        Me.tm_codpaga2.NTSRepositoryItemText = Nothing
        Me.tm_codpaga2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_codpaga2.OptionsFilter.AllowFilter = False
        Me.tm_codpaga2.Visible = True
        Me.tm_codpaga2.VisibleIndex = 15
        '
        'xx_codpaga2
        '
        Me.xx_codpaga2.AppearanceCell.Options.UseBackColor = True
        Me.xx_codpaga2.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codpaga2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codpaga2.Caption = "Descr. pagamento"
        Me.xx_codpaga2.Enabled = True
        Me.xx_codpaga2.FieldName = "xx_codpaga2"
        Me.xx_codpaga2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codpaga2.Name = "xx_codpaga2"
        Me.xx_codpaga2.NTSRepositoryComboBox = Nothing
        Me.xx_codpaga2.NTSRepositoryItemCheck = Nothing
        Me.xx_codpaga2.NTSRepositoryItemMemo = Nothing
        Me.xx_codpaga2.NTSRepositoryItemText = Nothing
        Me.xx_codpaga2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codpaga2.OptionsFilter.AllowFilter = False
        Me.xx_codpaga2.Visible = True
        Me.xx_codpaga2.VisibleIndex = 16
        '
        'tm_pagato2valu
        '
        Me.tm_pagato2valu.AppearanceCell.Options.UseBackColor = True
        Me.tm_pagato2valu.AppearanceCell.Options.UseTextOptions = True
        Me.tm_pagato2valu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_pagato2valu.Caption = "Valuta"
        Me.tm_pagato2valu.Enabled = True
        Me.tm_pagato2valu.FieldName = "tm_pagato2valu"
        Me.tm_pagato2valu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_pagato2valu.Name = "tm_pagato2valu"
        Me.tm_pagato2valu.NTSRepositoryComboBox = Nothing
        Me.tm_pagato2valu.NTSRepositoryItemCheck = Nothing
        Me.tm_pagato2valu.NTSRepositoryItemMemo = Nothing
        Me.tm_pagato2valu.NTSRepositoryItemText = Nothing
        Me.tm_pagato2valu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_pagato2valu.OptionsFilter.AllowFilter = False
        Me.tm_pagato2valu.Visible = True
        Me.tm_pagato2valu.VisibleIndex = 17
        '
        'xx_desvalu
        '
        Me.xx_desvalu.AppearanceCell.Options.UseBackColor = True
        Me.xx_desvalu.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desvalu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_desvalu.Caption = "Descr. Valuta"
        Me.xx_desvalu.Enabled = True
        Me.xx_desvalu.FieldName = "xx_desvalu"
        Me.xx_desvalu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desvalu.Name = "xx_desvalu"
        Me.xx_desvalu.NTSRepositoryComboBox = Nothing
        Me.xx_desvalu.NTSRepositoryItemCheck = Nothing
        Me.xx_desvalu.NTSRepositoryItemMemo = Nothing
        Me.xx_desvalu.NTSRepositoryItemText = Nothing
        Me.xx_desvalu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desvalu.OptionsFilter.AllowFilter = False
        Me.xx_desvalu.Visible = True
        Me.xx_desvalu.VisibleIndex = 18
        '
        'tm_pagato2v
        '
        Me.tm_pagato2v.AppearanceCell.Options.UseBackColor = True
        Me.tm_pagato2v.AppearanceCell.Options.UseTextOptions = True
        Me.tm_pagato2v.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_pagato2v.Caption = "Pagato in valuta"
        Me.tm_pagato2v.Enabled = True
        Me.tm_pagato2v.FieldName = "tm_pagato2v"
        Me.tm_pagato2v.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_pagato2v.Name = "tm_pagato2v"
        Me.tm_pagato2v.NTSRepositoryComboBox = Nothing
        Me.tm_pagato2v.NTSRepositoryItemCheck = Nothing
        Me.tm_pagato2v.NTSRepositoryItemMemo = Nothing
        Me.tm_pagato2v.NTSRepositoryItemText = Nothing
        Me.tm_pagato2v.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_pagato2v.OptionsFilter.AllowFilter = False
        Me.tm_pagato2v.Visible = True
        Me.tm_pagato2v.VisibleIndex = 19
        '
        'tm_pagato2
        '
        Me.tm_pagato2.AppearanceCell.Options.UseBackColor = True
        Me.tm_pagato2.AppearanceCell.Options.UseTextOptions = True
        Me.tm_pagato2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_pagato2.Caption = "Pagato"
        Me.tm_pagato2.Enabled = True
        Me.tm_pagato2.FieldName = "tm_pagato2"
        Me.tm_pagato2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_pagato2.Name = "tm_pagato2"
        Me.tm_pagato2.NTSRepositoryComboBox = Nothing
        Me.tm_pagato2.NTSRepositoryItemCheck = Nothing
        Me.tm_pagato2.NTSRepositoryItemMemo = Nothing
        Me.tm_pagato2.NTSRepositoryItemText = Nothing
        Me.tm_pagato2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_pagato2.OptionsFilter.AllowFilter = False
        Me.tm_pagato2.Visible = True
        Me.tm_pagato2.VisibleIndex = 20
        '
        'tm_codpaga
        '
        Me.tm_codpaga.AppearanceCell.Options.UseBackColor = True
        Me.tm_codpaga.AppearanceCell.Options.UseTextOptions = True
        Me.tm_codpaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_codpaga.Caption = "Cod. pagamento 2"
        Me.tm_codpaga.Enabled = True
        Me.tm_codpaga.FieldName = "tm_codpaga"
        Me.tm_codpaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_codpaga.Name = "tm_codpaga"
        Me.tm_codpaga.NTSRepositoryComboBox = Nothing
        Me.tm_codpaga.NTSRepositoryItemCheck = Nothing
        Me.tm_codpaga.NTSRepositoryItemMemo = Nothing
        Me.tm_codpaga.NTSRepositoryItemText = Nothing
        Me.tm_codpaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_codpaga.OptionsFilter.AllowFilter = False
        Me.tm_codpaga.Visible = True
        Me.tm_codpaga.VisibleIndex = 21
        '
        'xx_codpaga
        '
        Me.xx_codpaga.AppearanceCell.Options.UseBackColor = True
        Me.xx_codpaga.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codpaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codpaga.Caption = "Descr. pagamento 2"
        Me.xx_codpaga.Enabled = True
        Me.xx_codpaga.FieldName = "xx_codpaga"
        Me.xx_codpaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codpaga.Name = "xx_codpaga"
        Me.xx_codpaga.NTSRepositoryComboBox = Nothing
        Me.xx_codpaga.NTSRepositoryItemCheck = Nothing
        Me.xx_codpaga.NTSRepositoryItemMemo = Nothing
        Me.xx_codpaga.NTSRepositoryItemText = Nothing
        Me.xx_codpaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codpaga.OptionsFilter.AllowFilter = False
        Me.xx_codpaga.Visible = True
        Me.xx_codpaga.VisibleIndex = 22
        '
        'tm_pagato
        '
        Me.tm_pagato.AppearanceCell.Options.UseBackColor = True
        Me.tm_pagato.AppearanceCell.Options.UseTextOptions = True
        Me.tm_pagato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_pagato.Caption = "Pagato 2"
        Me.tm_pagato.Enabled = True
        Me.tm_pagato.FieldName = "tm_pagato"
        Me.tm_pagato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_pagato.Name = "tm_pagato"
        Me.tm_pagato.NTSRepositoryComboBox = Nothing
        Me.tm_pagato.NTSRepositoryItemCheck = Nothing
        Me.tm_pagato.NTSRepositoryItemMemo = Nothing
        Me.tm_pagato.NTSRepositoryItemText = Nothing
        Me.tm_pagato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_pagato.OptionsFilter.AllowFilter = False
        Me.tm_pagato.Visible = True
        Me.tm_pagato.VisibleIndex = 23
        '
        'tm_resto
        '
        Me.tm_resto.AppearanceCell.Options.UseBackColor = True
        Me.tm_resto.AppearanceCell.Options.UseTextOptions = True
        Me.tm_resto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_resto.Caption = "Resto"
        Me.tm_resto.Enabled = True
        Me.tm_resto.FieldName = "tm_resto"
        Me.tm_resto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_resto.Name = "tm_resto"
        Me.tm_resto.NTSRepositoryComboBox = Nothing
        Me.tm_resto.NTSRepositoryItemCheck = Nothing
        Me.tm_resto.NTSRepositoryItemMemo = Nothing
        Me.tm_resto.NTSRepositoryItemText = Nothing
        Me.tm_resto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_resto.OptionsFilter.AllowFilter = False
        Me.tm_resto.Visible = True
        Me.tm_resto.VisibleIndex = 24
        '
        'tm_totdoc
        '
        Me.tm_totdoc.AppearanceCell.Options.UseBackColor = True
        Me.tm_totdoc.AppearanceCell.Options.UseTextOptions = True
        Me.tm_totdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_totdoc.Caption = "Totale Documento"
        Me.tm_totdoc.Enabled = True
        Me.tm_totdoc.FieldName = "tm_totdoc"
        Me.tm_totdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_totdoc.Name = "tm_totdoc"
        Me.tm_totdoc.NTSRepositoryComboBox = Nothing
        Me.tm_totdoc.NTSRepositoryItemCheck = Nothing
        Me.tm_totdoc.NTSRepositoryItemMemo = Nothing
        Me.tm_totdoc.NTSRepositoryItemText = Nothing
        Me.tm_totdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tm_totdoc.OptionsFilter.AllowFilter = False
        Me.tm_totdoc.Visible = True
        Me.tm_totdoc.VisibleIndex = 25
        '
        'slMiddle
        '
        Me.slMiddle.Dock = System.Windows.Forms.DockStyle.Top
        Me.slMiddle.Location = New System.Drawing.Point(0, 255)
        Me.slMiddle.Name = "slMiddle"
        Me.slMiddle.Size = New System.Drawing.Size(526, 3)
        Me.slMiddle.TabIndex = 2
        Me.slMiddle.TabStop = False
        '
        'grChic
        '
        Me.grChic.Dock = System.Windows.Forms.DockStyle.Top
        Me.grChic.EmbeddedNavigator.Name = ""
        Me.grChic.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.grChic.Location = New System.Drawing.Point(0, 0)
        Me.grChic.MainView = Me.grvChic
        Me.grChic.Name = "grChic"
        Me.grChic.Size = New System.Drawing.Size(526, 255)
        Me.grChic.TabIndex = 0
        Me.grChic.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvChic})
        '
        'grvChic
        '
        Me.grvChic.ActiveFilterEnabled = False
        Me.grvChic.Appearance.FocusedCell.BackColor = System.Drawing.Color.FloralWhite
        Me.grvChic.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvChic.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.cd_causale, Me.cd_contnoval, Me.cd_contval1, Me.cd_contval2, Me.cd_contval3, Me.cd_contval4, Me.cd_contval5, Me.cd_contanti, Me.cd_assegni, Me.cd_buonipasto, Me.cd_bancomat, Me.cd_cartecredito, Me.cd_finanziamento, Me.cd_tessera, Me.cd_altro, Me.cd_totale})
        Me.grvChic.Enabled = False
        Me.grvChic.GridControl = Me.grChic
        Me.grvChic.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvChic.MinRowHeight = 14
        Me.grvChic.Name = "grvChic"
        Me.grvChic.NTSAllowDelete = True
        Me.grvChic.NTSAllowInsert = True
        Me.grvChic.NTSAllowUpdate = True
        Me.grvChic.NTSMenuContext = Nothing
        Me.grvChic.OptionsBehavior.Editable = False
        Me.grvChic.OptionsCustomization.AllowRowSizing = True
        Me.grvChic.OptionsFilter.AllowFilterEditor = False
        Me.grvChic.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvChic.OptionsNavigation.UseTabKey = False
        Me.grvChic.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvChic.OptionsView.ColumnAutoWidth = False
        Me.grvChic.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvChic.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvChic.OptionsView.ShowGroupPanel = False
        Me.grvChic.RowHeight = 22
    End Sub

End Class
