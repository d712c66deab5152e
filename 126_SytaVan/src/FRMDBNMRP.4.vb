Imports SytaVan.CLW
Imports SytaVan.CLN__CAT
Imports System.Data.SqlClient
Imports SytaVan.CLNut__funzioni
Partial Public Class FRMDBNMRP

    Inherits FRM__CHIL

    '-------------------------------------------------
#Region " Vari collegati alla logica : fine modificabili  "
    '-------------------------------------------------

    Private Sub InitializeComponentPart2()

        dxx_conto.Visible = True
        Me.dxx_conto.VisibleIndex = 17
        ' 
        ' dxx_desconto
        ' 
        Me.dxx_desconto.AppearanceCell.Options.UseBackColor = True
        Me.dxx_desconto.AppearanceCell.Options.UseTextOptions = True
        Me.dxx_desconto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dxx_desconto.Caption = "Descr. Cliente/Forn."
        Me.dxx_desconto.Enabled = True
        Me.dxx_desconto.FieldName = "dxx_desconto"
        Me.dxx_desconto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dxx_desconto.Name = "dxx_desconto"
        Me.dxx_desconto.NTSRepositoryComboBox = Nothing
        Me.dxx_desconto.NTSRepositoryItemCheck = Nothing
        Me.dxx_desconto.NTSRepositoryItemMemo = Nothing
        Me.dxx_desconto.NTSRepositoryItemText = Nothing
        Me.dxx_desconto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dxx_desconto.OptionsFilter.AllowFilter = False
        Me.dxx_desconto.Visible = True
        Me.dxx_desconto.VisibleIndex = 18
        ' 
        ' dtta_tctaglia
        ' 
        Me.dtta_tctaglia.AppearanceCell.Options.UseBackColor = True
        Me.dtta_tctaglia.AppearanceCell.Options.UseTextOptions = True
        Me.dtta_tctaglia.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dtta_tctaglia.Caption = "Taglia"
        Me.dtta_tctaglia.Enabled = True
        Me.dtta_tctaglia.FieldName = "dtta_tctaglia"
        Me.dtta_tctaglia.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dtta_tctaglia.Name = "dtta_tctaglia"
        Me.dtta_tctaglia.NTSRepositoryComboBox = Nothing
        Me.dtta_tctaglia.NTSRepositoryItemCheck = Nothing
        Me.dtta_tctaglia.NTSRepositoryItemMemo = Nothing
        Me.dtta_tctaglia.NTSRepositoryItemText = Nothing
        Me.dtta_tctaglia.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dtta_tctaglia.OptionsFilter.AllowFilter = False
        Me.dtta_tctaglia.Visible = True
        Me.dtta_tctaglia.VisibleIndex = 19

        '
        'ixx_dstipork
        '
        Me.ixx_dstipork.AppearanceCell.Options.UseBackColor = True
        Me.ixx_dstipork.AppearanceCell.Options.UseTextOptions = True
        Me.ixx_dstipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap

        Me.ixx_dstipork.Caption = "Tipo"
        Me.ixx_dstipork.Enabled = True
        Me.ixx_dstipork.FieldName = "ixx_dstipork"
        Me.ixx_dstipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ixx_dstipork.Name = "ixx_dstipork"
        Me.ixx_dstipork.NTSRepositoryComboBox = Nothing
        Me.ixx_dstipork.NTSRepositoryItemCheck = Nothing
        Me.ixx_dstipork.NTSRepositoryItemMemo = Nothing
        Me.ixx_dstipork.NTSRepositoryItemText = Nothing
        Me.ixx_dstipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ixx_dstipork.OptionsFilter.AllowFilter = False
        Me.ixx_dstipork.Visible = True
        Me.ixx_dstipork.VisibleIndex = 0

        '
        'ixx_canc
        '
        Me.ixx_canc.AppearanceCell.Options.UseBackColor = True
        Me.ixx_canc.AppearanceCell.Options.UseTextOptions = True
        Me.ixx_canc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap

        Me.ixx_canc.Caption = "Canc."
        Me.ixx_canc.Enabled = True
        Me.ixx_canc.FieldName = "ixx_canc"
        Me.ixx_canc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ixx_canc.Name = "ixx_canc"
        Me.ixx_canc.NTSRepositoryComboBox = Nothing
        Me.ixx_canc.NTSRepositoryItemCheck = Nothing
        Me.ixx_canc.NTSRepositoryItemMemo = Nothing
        Me.ixx_canc.NTSRepositoryItemText = Nothing
        Me.ixx_canc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ixx_canc.OptionsFilter.AllowFilter = False
        Me.ixx_canc.Visible = True
        Me.ixx_canc.VisibleIndex = 1

        '
        'ixx_ident
        '
        Me.ixx_ident.AppearanceCell.Options.UseBackColor = True
        Me.ixx_ident.AppearanceCell.Options.UseTextOptions = True
        Me.ixx_ident.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap

        Me.ixx_ident.Caption = "Identificativo"
        Me.ixx_ident.Enabled = True
        Me.ixx_ident.FieldName = "ixx_ident"
        Me.ixx_ident.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ixx_ident.Name = "ixx_ident"
        Me.ixx_ident.NTSRepositoryComboBox = Nothing
        Me.ixx_ident.NTSRepositoryItemCheck = Nothing
        Me.ixx_ident.NTSRepositoryItemMemo = Nothing
        Me.ixx_ident.NTSRepositoryItemText = Nothing
        Me.ixx_ident.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ixx_ident.OptionsFilter.AllowFilter = False
        Me.ixx_ident.Visible = True
        Me.ixx_ident.VisibleIndex = 2

        '
        'itta_quant
        '
        Me.itta_quant.AppearanceCell.Options.UseBackColor = True
        Me.itta_quant.AppearanceCell.Options.UseTextOptions = True
        Me.itta_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap


        Me.itta_quant.Caption = "Quantità"
        Me.itta_quant.Enabled = True
        Me.itta_quant.FieldName = "itta_quant"
        Me.itta_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.itta_quant.Name = "itta_quant"
        Me.itta_quant.NTSRepositoryComboBox = Nothing
        Me.itta_quant.NTSRepositoryItemCheck = Nothing
        Me.itta_quant.NTSRepositoryItemMemo = Nothing
        Me.itta_quant.NTSRepositoryItemText = Nothing
        Me.itta_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.itta_quant.OptionsFilter.AllowFilter = False
        Me.itta_quant.Visible = True
        Me.itta_quant.VisibleIndex = 3

        '
        'ixx_qtaord
        '
        Me.ixx_qtaord.AppearanceCell.Options.UseBackColor = True
        Me.ixx_qtaord.AppearanceCell.Options.UseTextOptions = True
        Me.ixx_qtaord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap


        Me.ixx_qtaord.Caption = "Q.tà ord."
        Me.ixx_qtaord.Enabled = True
        Me.ixx_qtaord.FieldName = "ixx_qtaord"
        Me.ixx_qtaord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ixx_qtaord.Name = "ixx_qtaord"
        Me.ixx_qtaord.NTSRepositoryComboBox = Nothing
        Me.ixx_qtaord.NTSRepositoryItemCheck = Nothing
        Me.ixx_qtaord.NTSRepositoryItemMemo = Nothing
        Me.ixx_qtaord.NTSRepositoryItemText = Nothing
        Me.ixx_qtaord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ixx_qtaord.OptionsFilter.AllowFilter = False
        Me.ixx_qtaord.Visible = True
        Me.ixx_qtaord.VisibleIndex = 4
        '
        'imo_quaeva
        '
        Me.imo_quaeva.AppearanceCell.Options.UseBackColor = True
        Me.imo_quaeva.AppearanceCell.Options.UseTextOptions = True
        Me.imo_quaeva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap


        Me.imo_quaeva.Caption = "Q.tà evasa"
        Me.imo_quaeva.Enabled = True
        Me.imo_quaeva.FieldName = "imo_quaeva"
        Me.imo_quaeva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.imo_quaeva.Name = "imo_quaeva"
        Me.imo_quaeva.NTSRepositoryComboBox = Nothing
        Me.imo_quaeva.NTSRepositoryItemCheck = Nothing
        Me.imo_quaeva.NTSRepositoryItemMemo = Nothing
        Me.imo_quaeva.NTSRepositoryItemText = Nothing
        Me.imo_quaeva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.imo_quaeva.OptionsFilter.AllowFilter = False
        Me.imo_quaeva.Visible = True
        Me.imo_quaeva.VisibleIndex = 5
        '
        'imo_flevas
        '
        Me.imo_flevas.AppearanceCell.Options.UseBackColor = True
        Me.imo_flevas.AppearanceCell.Options.UseTextOptions = True
        Me.imo_flevas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap


        Me.imo_flevas.Caption = "Evaso"
        Me.imo_flevas.Enabled = True
        Me.imo_flevas.FieldName = "imo_flevas"
        Me.imo_flevas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.imo_flevas.Name = "imo_flevas"
        Me.imo_flevas.NTSRepositoryComboBox = Nothing
        Me.imo_flevas.NTSRepositoryItemCheck = Nothing
        Me.imo_flevas.NTSRepositoryItemMemo = Nothing
        Me.imo_flevas.NTSRepositoryItemText = Nothing
        Me.imo_flevas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.imo_flevas.OptionsFilter.AllowFilter = False
        Me.imo_flevas.Visible = True
        Me.imo_flevas.VisibleIndex = 6
        '
        'imo_quapre
        '
        Me.imo_quapre.AppearanceCell.Options.UseBackColor = True
        Me.imo_quapre.AppearanceCell.Options.UseTextOptions = True
        Me.imo_quapre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap


        Me.imo_quapre.Caption = "Q.tà pren."
        Me.imo_quapre.Enabled = True
        Me.imo_quapre.FieldName = "imo_quapre"
        Me.imo_quapre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.imo_quapre.Name = "imo_quapre"
        Me.imo_quapre.NTSRepositoryComboBox = Nothing
        Me.imo_quapre.NTSRepositoryItemCheck = Nothing
        Me.imo_quapre.NTSRepositoryItemMemo = Nothing
        Me.imo_quapre.NTSRepositoryItemText = Nothing
        Me.imo_quapre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.imo_quapre.OptionsFilter.AllowFilter = False
        Me.imo_quapre.Visible = True
        Me.imo_quapre.VisibleIndex = 7
        '
        'imo_flevapre
        '
        Me.imo_flevapre.AppearanceCell.Options.UseBackColor = True
        Me.imo_flevapre.AppearanceCell.Options.UseTextOptions = True
        Me.imo_flevapre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap


        Me.imo_flevapre.Caption = "Pren."
        Me.imo_flevapre.Enabled = True
        Me.imo_flevapre.FieldName = "imo_flevapre"
        Me.imo_flevapre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.imo_flevapre.Name = "imo_flevapre"
        Me.imo_flevapre.NTSRepositoryComboBox = Nothing
        Me.imo_flevapre.NTSRepositoryItemCheck = Nothing
        Me.imo_flevapre.NTSRepositoryItemMemo = Nothing
        Me.imo_flevapre.NTSRepositoryItemText = Nothing
        Me.imo_flevapre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.imo_flevapre.OptionsFilter.AllowFilter = False
        Me.imo_flevapre.Visible = True
        Me.imo_flevapre.VisibleIndex = 8
        '
        'ixx_qtares
        '
        Me.ixx_qtares.AppearanceCell.Options.UseBackColor = True
        Me.ixx_qtares.AppearanceCell.Options.UseTextOptions = True
        Me.ixx_qtares.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap


        Me.ixx_qtares.Caption = "Q.tà residua"
        Me.ixx_qtares.Enabled = True
        Me.ixx_qtares.FieldName = "ixx_qtares"
        Me.ixx_qtares.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ixx_qtares.Name = "ixx_qtares"
        Me.ixx_qtares.NTSRepositoryComboBox = Nothing
        Me.ixx_qtares.NTSRepositoryItemCheck = Nothing
        Me.ixx_qtares.NTSRepositoryItemMemo = Nothing
        Me.ixx_qtares.NTSRepositoryItemText = Nothing
        Me.ixx_qtares.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ixx_qtares.OptionsFilter.AllowFilter = False
        Me.ixx_qtares.Visible = True
        Me.ixx_qtares.VisibleIndex = 9
        '
        'itta_codmaga
        '
        Me.itta_codmaga.AppearanceCell.Options.UseBackColor = True
        Me.itta_codmaga.AppearanceCell.Options.UseTextOptions = True
        Me.itta_codmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap


        Me.itta_codmaga.Caption = "Mag."
        Me.itta_codmaga.Enabled = True
        Me.itta_codmaga.FieldName = "itta_codmaga"
        Me.itta_codmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.itta_codmaga.Name = "itta_codmaga"
        Me.itta_codmaga.NTSRepositoryComboBox = Nothing
        Me.itta_codmaga.NTSRepositoryItemCheck = Nothing
        Me.itta_codmaga.NTSRepositoryItemMemo = Nothing
        Me.itta_codmaga.NTSRepositoryItemText = Nothing
        Me.itta_codmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.itta_codmaga.OptionsFilter.AllowFilter = False
        Me.itta_codmaga.Visible = True
        Me.itta_codmaga.VisibleIndex = 10
        '
        'ixx_codmaga
        '
        Me.ixx_codmaga.AppearanceCell.Options.UseBackColor = True
        Me.ixx_codmaga.AppearanceCell.Options.UseTextOptions = True
        Me.ixx_codmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap


        Me.ixx_codmaga.Caption = "Descr. Mag."
        Me.ixx_codmaga.Enabled = True
        Me.ixx_codmaga.FieldName = "ixx_codmaga"
        Me.ixx_codmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ixx_codmaga.Name = "ixx_codmaga"
        Me.ixx_codmaga.NTSRepositoryComboBox = Nothing
        Me.ixx_codmaga.NTSRepositoryItemCheck = Nothing
        Me.ixx_codmaga.NTSRepositoryItemMemo = Nothing
        Me.ixx_codmaga.NTSRepositoryItemText = Nothing
        Me.ixx_codmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ixx_codmaga.OptionsFilter.AllowFilter = False
        Me.ixx_codmaga.Visible = True
        Me.ixx_codmaga.VisibleIndex = 11
        '
        'itta_commeca
        '
        Me.itta_commeca.AppearanceCell.Options.UseBackColor = True
        Me.itta_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.itta_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap


        Me.itta_commeca.Caption = "Comm. M."
        Me.itta_commeca.Enabled = True
        Me.itta_commeca.FieldName = "itta_commeca"
        Me.itta_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.itta_commeca.Name = "itta_commeca"
        Me.itta_commeca.NTSRepositoryComboBox = Nothing
        Me.itta_commeca.NTSRepositoryItemCheck = Nothing
        Me.itta_commeca.NTSRepositoryItemMemo = Nothing
        Me.itta_commeca.NTSRepositoryItemText = Nothing
        Me.itta_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.itta_commeca.OptionsFilter.AllowFilter = False
        Me.itta_commeca.Visible = True
        Me.itta_commeca.VisibleIndex = 12
        '
        'ixx_commeca
        '
        Me.ixx_commeca.AppearanceCell.Options.UseBackColor = True
        Me.ixx_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.ixx_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap


        Me.ixx_commeca.Caption = "Descr. Comm. M."
        Me.ixx_commeca.Enabled = True
        Me.ixx_commeca.FieldName = "ixx_commeca"
        Me.ixx_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ixx_commeca.Name = "ixx_commeca"
        Me.ixx_commeca.NTSRepositoryComboBox = Nothing
        Me.ixx_commeca.NTSRepositoryItemCheck = Nothing
        Me.ixx_commeca.NTSRepositoryItemMemo = Nothing
        Me.ixx_commeca.NTSRepositoryItemText = Nothing
        Me.ixx_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ixx_commeca.OptionsFilter.AllowFilter = False
        Me.ixx_commeca.Visible = True
        Me.ixx_commeca.VisibleIndex = 13
        '
        'ixx_datcons
        '
        Me.ixx_datcons.AppearanceCell.Options.UseBackColor = True
        Me.ixx_datcons.AppearanceCell.Options.UseTextOptions = True
        Me.ixx_datcons.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap


        Me.ixx_datcons.Caption = "Data cons."
        Me.ixx_datcons.Enabled = True
        Me.ixx_datcons.FieldName = "ixx_datcons"
        Me.ixx_datcons.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ixx_datcons.Name = "ixx_datcons"
        Me.ixx_datcons.NTSRepositoryComboBox = Nothing
        Me.ixx_datcons.NTSRepositoryItemCheck = Nothing
        Me.ixx_datcons.NTSRepositoryItemMemo = Nothing
        Me.ixx_datcons.NTSRepositoryItemText = Nothing
        Me.ixx_datcons.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ixx_datcons.OptionsFilter.AllowFilter = False
        Me.ixx_datcons.Visible = True
        Me.ixx_datcons.VisibleIndex = 14
        '
        'ixx_datord
        '
        Me.ixx_datord.AppearanceCell.Options.UseBackColor = True
        Me.ixx_datord.AppearanceCell.Options.UseTextOptions = True
        Me.ixx_datord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap


        Me.ixx_datord.Caption = "Data ord."
        Me.ixx_datord.Enabled = True
        Me.ixx_datord.FieldName = "ixx_datord"
        Me.ixx_datord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ixx_datord.Name = "ixx_datord"
        Me.ixx_datord.NTSRepositoryComboBox = Nothing
        Me.ixx_datord.NTSRepositoryItemCheck = Nothing
        Me.ixx_datord.NTSRepositoryItemMemo = Nothing
        Me.ixx_datord.NTSRepositoryItemText = Nothing
        Me.ixx_datord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ixx_datord.OptionsFilter.AllowFilter = False
        Me.ixx_datord.Visible = True
        Me.ixx_datord.VisibleIndex = 15
        '
        'ixx_conto
        '
        Me.ixx_conto.AppearanceCell.Options.UseBackColor = True
        Me.ixx_conto.AppearanceCell.Options.UseTextOptions = True
        Me.ixx_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap

        Me.ixx_conto.Caption = "Cliente/Forn."
        Me.ixx_conto.Enabled = True
        Me.ixx_conto.FieldName = "ixx_conto"
        Me.ixx_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ixx_conto.Name = "ixx_conto"
        Me.ixx_conto.NTSRepositoryComboBox = Nothing
        Me.ixx_conto.NTSRepositoryItemCheck = Nothing
        Me.ixx_conto.NTSRepositoryItemMemo = Nothing
        Me.ixx_conto.NTSRepositoryItemText = Nothing
        Me.ixx_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ixx_conto.OptionsFilter.AllowFilter = False
        Me.ixx_conto.Visible = True
        Me.ixx_conto.VisibleIndex = 16

        '
        'ixx_desconto
        '
        Me.ixx_desconto.AppearanceCell.Options.UseBackColor = True
        Me.ixx_desconto.AppearanceCell.Options.UseTextOptions = True
        Me.ixx_desconto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap

        Me.ixx_desconto.Caption = "Descr. Cliente/Forn."
        Me.ixx_desconto.Enabled = True
        Me.ixx_desconto.FieldName = "ixx_desconto"
        Me.ixx_desconto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ixx_desconto.Name = "ixx_desconto"
        Me.ixx_desconto.NTSRepositoryComboBox = Nothing
        Me.ixx_desconto.NTSRepositoryItemCheck = Nothing
        Me.ixx_desconto.NTSRepositoryItemMemo = Nothing
        Me.ixx_desconto.NTSRepositoryItemText = Nothing
        Me.ixx_desconto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ixx_desconto.OptionsFilter.AllowFilter = False
        Me.ixx_desconto.Visible = True
        Me.ixx_desconto.VisibleIndex = 17

        '
        'itta_tctaglia
        '
        Me.itta_tctaglia.AppearanceCell.Options.UseBackColor = True
        Me.itta_tctaglia.AppearanceCell.Options.UseTextOptions = True
        Me.itta_tctaglia.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap

        Me.itta_tctaglia.Caption = "Taglia"
        Me.itta_tctaglia.Enabled = True
        Me.itta_tctaglia.FieldName = "itta_tctaglia"
        Me.itta_tctaglia.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.itta_tctaglia.Name = "itta_tctaglia"
        Me.itta_tctaglia.NTSRepositoryComboBox = Nothing
        Me.itta_tctaglia.NTSRepositoryItemCheck = Nothing
        Me.itta_tctaglia.NTSRepositoryItemMemo = Nothing
        Me.itta_tctaglia.NTSRepositoryItemText = Nothing
        Me.itta_tctaglia.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.itta_tctaglia.OptionsFilter.AllowFilter = False
        Me.itta_tctaglia.Visible = True
        Me.itta_tctaglia.VisibleIndex = 18
        '
        'lbTagliaLabel
        '
        Me.lbTagliaLabel.AutoSize = True
        Me.lbTagliaLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbTagliaLabel.Location = New System.Drawing.Point(350, 55)
        Me.lbTagliaLabel.Name = "lbTagliaLabel"
        Me.lbTagliaLabel.NTSDbField = ""
        Me.lbTagliaLabel.Size = New System.Drawing.Size(91, 13)
        Me.lbTagliaLabel.TabIndex = 10
        Me.lbTagliaLabel.Text = "Taglia (' ' = tutte)"
        Me.lbTagliaLabel.Tooltip = ""
        Me.lbTagliaLabel.UseMnemonic = False
        '
        'edTaglia
        '
        Me.edTaglia.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTaglia.EditValue = " "
        Me.edTaglia.Location = New System.Drawing.Point(496, 52)
        Me.edTaglia.Name = "edTaglia"
        Me.edTaglia.NTSDbField = ""
        Me.edTaglia.NTSForzaVisZoom = False
        Me.edTaglia.NTSOldValue = " "
        Me.edTaglia.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTaglia.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTaglia.Properties.AutoHeight = False
        Me.edTaglia.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTaglia.Properties.MaxLength = 65536
        Me.edTaglia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTaglia.Size = New System.Drawing.Size(75, 20)
        Me.edTaglia.TabIndex = 9
        '
        'lbFase
        '
        Me.lbFase.BackColor = System.Drawing.Color.Transparent
        Me.lbFase.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbFase.Location = New System.Drawing.Point(207, 51)
        Me.lbFase.Name = "lbFase"
        Me.lbFase.NTSDbField = ""
        Me.lbFase.Size = New System.Drawing.Size(137, 20)
        Me.lbFase.TabIndex = 8
        Me.lbFase.Tooltip = ""
        Me.lbFase.UseMnemonic = False
        '
        'edFase
        '
        Me.edFase.Cursor = System.Windows.Forms.Cursors.Default
        Me.edFase.EditValue = "0"
        Me.edFase.Location = New System.Drawing.Point(136, 51)
        Me.edFase.Name = "edFase"
        Me.edFase.NTSDbField = ""
        Me.edFase.NTSFormat = "0"
        Me.edFase.NTSForzaVisZoom = False
        Me.edFase.NTSOldValue = ""
        Me.edFase.Properties.Appearance.Options.UseTextOptions = True
        Me.edFase.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
        Me.edFase.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edFase.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edFase.Properties.AutoHeight = False
        Me.edFase.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edFase.Properties.MaxLength = 65536
        Me.edFase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edFase.Size = New System.Drawing.Size(65, 20)
        Me.edFase.TabIndex = 7
        '
        'lbFaseLabel
        '
        Me.lbFaseLabel.AutoSize = True
        Me.lbFaseLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbFaseLabel.Location = New System.Drawing.Point(9, 54)
        Me.lbFaseLabel.Name = "lbFaseLabel"
        Me.lbFaseLabel.NTSDbField = ""
        Me.lbFaseLabel.Size = New System.Drawing.Size(30, 13)
        Me.lbFaseLabel.TabIndex = 6
        Me.lbFaseLabel.Text = "Fase"
        Me.lbFaseLabel.Tooltip = ""
        Me.lbFaseLabel.UseMnemonic = False
        '
        'lbArticolo
        '
        Me.lbArticolo.BackColor = System.Drawing.Color.Transparent
        Me.lbArticolo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbArticolo.Location = New System.Drawing.Point(350, 29)
        Me.lbArticolo.Name = "lbArticolo"
        Me.lbArticolo.NTSDbField = ""
        Me.lbArticolo.Size = New System.Drawing.Size(221, 20)
        Me.lbArticolo.TabIndex = 5
        Me.lbArticolo.Tooltip = ""
        Me.lbArticolo.UseMnemonic = False
        '
        'edArticolo
        '
        Me.edArticolo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edArticolo.Location = New System.Drawing.Point(136, 29)
        Me.edArticolo.Name = "edArticolo"
        Me.edArticolo.NTSDbField = ""
        Me.edArticolo.NTSForzaVisZoom = False
        Me.edArticolo.NTSOldValue = ""
        Me.edArticolo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edArticolo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edArticolo.Properties.AutoHeight = False
        Me.edArticolo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edArticolo.Properties.MaxLength = 65536
        Me.edArticolo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edArticolo.Size = New System.Drawing.Size(208, 20)
        Me.edArticolo.TabIndex = 4
        '
        'lbArticoloLabel
        '
        Me.lbArticoloLabel.AutoSize = True
        Me.lbArticoloLabel.BackColor = System.Drawing.Color.Transparent
        Me.lbArticoloLabel.Location = New System.Drawing.Point(9, 32)
        Me.lbArticoloLabel.Name = "lbArticoloLabel"
        Me.lbArticoloLabel.NTSDbField = ""
        Me.lbArticoloLabel.Size = New System.Drawing.Size(43, 13)
        Me.lbArticoloLabel.TabIndex = 3
        Me.lbArticoloLabel.Text = "Articolo"
        Me.lbArticoloLabel.Tooltip = ""
        Me.lbArticoloLabel.UseMnemonic = False
        '
        'cbDirezione
        '
        Me.cbDirezione.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbDirezione.DataSource = Nothing
        Me.cbDirezione.DisplayMember = ""
        Me.cbDirezione.Location = New System.Drawing.Point(136, 7)
        Me.cbDirezione.Name = "cbDirezione"
        Me.cbDirezione.NTSDbField = ""
        Me.cbDirezione.Properties.AutoHeight = False
        Me.cbDirezione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbDirezione.Properties.DropDownRows = 30
        Me.cbDirezione.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbDirezione.SelectedValue = ""
        Me.cbDirezione.Size = New System.Drawing.Size(435, 20)
        Me.cbDirezione.TabIndex = 1
        Me.cbDirezione.ValueMember = ""
        '
        'lbDirezione
        '
        Me.lbDirezione.AutoSize = True
        Me.lbDirezione.BackColor = System.Drawing.Color.Transparent
        Me.lbDirezione.Location = New System.Drawing.Point(9, 10)
        Me.lbDirezione.Name = "lbDirezione"
        Me.lbDirezione.NTSDbField = ""
        Me.lbDirezione.Size = New System.Drawing.Size(121, 13)
        Me.lbDirezione.TabIndex = 0
        Me.lbDirezione.Text = "Direzione analisi articolo"
        Me.lbDirezione.Tooltip = ""
        Me.lbDirezione.UseMnemonic = False
        '
        'tsNmrp
        '
        Me.tsNmrp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsNmrp.Location = New System.Drawing.Point(0, 30)
        Me.tsNmrp.Name = "tsNmrp"
        Me.tsNmrp.SelectedTabPage = Me.NtsTabPage3
        Me.tsNmrp.Size = New System.Drawing.Size(638, 414)
        Me.tsNmrp.TabIndex = 7
        Me.tsNmrp.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.NtsTabPage1, Me.NtsTabPage2, Me.NtsTabPage3})
        Me.tsNmrp.Text = "NtsTabControl1"
        '
        'NtsTabPage3
        '
        Me.NtsTabPage3.AllowDrop = True
        Me.NtsTabPage3.Controls.Add(Me.pnTab3)
        Me.NtsTabPage3.Enable = True
        Me.NtsTabPage3.Name = "NtsTabPage3"
        Me.NtsTabPage3.Size = New System.Drawing.Size(629, 384)
        Me.NtsTabPage3.Text = "&3 - Flusso"
        '
        'pnTab3
        '
        Me.pnTab3.AllowDrop = True
        Me.pnTab3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTab3.Appearance.Options.UseBackColor = True
        Me.pnTab3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTab3.Controls.Add(Me.lbCaption)
        Me.pnTab3.Controls.Add(Me.lbOrdDisp)
        Me.pnTab3.Controls.Add(Me.lbImpFabb)
        Me.pnTab3.Controls.Add(Me.pnFlussoGrafico)
        Me.pnTab3.Controls.Add(Me.pnFlussoTopDx)
        Me.pnTab3.Controls.Add(Me.pnFlussoTopSx)
        Me.pnTab3.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTab3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTab3.Location = New System.Drawing.Point(0, 0)
        Me.pnTab3.Name = "pnTab3"
        Me.pnTab3.NTSActiveTrasparency = True
        Me.pnTab3.Size = New System.Drawing.Size(629, 384)
        Me.pnTab3.TabIndex = 8
        Me.pnTab3.Text = "NtsPanel1"
        '
        'lbCaption
        '
        Me.lbCaption.AutoSize = True
        Me.lbCaption.BackColor = System.Drawing.Color.Transparent
        Me.lbCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCaption.Location = New System.Drawing.Point(10, 0)
        Me.lbCaption.Name = "lbCaption"
        Me.lbCaption.NTSDbField = ""
        Me.lbCaption.Size = New System.Drawing.Size(16, 13)
        Me.lbCaption.TabIndex = 14
        Me.lbCaption.Text = "..."
        Me.lbCaption.Tooltip = ""
        Me.lbCaption.UseMnemonic = False
        '
        'lbOrdDisp
        '
        Me.lbOrdDisp.AutoSize = True
        Me.lbOrdDisp.BackColor = System.Drawing.Color.Transparent
        Me.lbOrdDisp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbOrdDisp.Location = New System.Drawing.Point(394, 20)
        Me.lbOrdDisp.Name = "lbOrdDisp"
        Me.lbOrdDisp.NTSDbField = ""
        Me.lbOrdDisp.Size = New System.Drawing.Size(121, 13)
        Me.lbOrdDisp.TabIndex = 13
        Me.lbOrdDisp.Text = "Ordini / Disponibilità"
        Me.lbOrdDisp.Tooltip = ""
        Me.lbOrdDisp.UseMnemonic = False
        '
        'lbImpFabb
        '
        Me.lbImpFabb.AutoSize = True
        Me.lbImpFabb.BackColor = System.Drawing.Color.Transparent
        Me.lbImpFabb.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImpFabb.Location = New System.Drawing.Point(10, 20)
        Me.lbImpFabb.Name = "lbImpFabb"
        Me.lbImpFabb.NTSDbField = ""
        Me.lbImpFabb.Size = New System.Drawing.Size(126, 13)
        Me.lbImpFabb.TabIndex = 12
        Me.lbImpFabb.Text = "Impegni / Fabbisogni"
        Me.lbImpFabb.Tooltip = ""
        Me.lbImpFabb.UseMnemonic = False
        '
        'pnFlussoGrafico
        '
        Me.pnFlussoGrafico.AllowDrop = True
        Me.pnFlussoGrafico.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnFlussoGrafico.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFlussoGrafico.Appearance.Options.UseBackColor = True
        Me.pnFlussoGrafico.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pnFlussoGrafico.Controls.Add(Me.pnFldo)
        Me.pnFlussoGrafico.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFlussoGrafico.Location = New System.Drawing.Point(0, 215)
        Me.pnFlussoGrafico.Name = "pnFlussoGrafico"
        Me.pnFlussoGrafico.NTSActiveTrasparency = True
        Me.pnFlussoGrafico.Size = New System.Drawing.Size(628, 169)
        Me.pnFlussoGrafico.TabIndex = 11
        Me.pnFlussoGrafico.Text = "NtsPanel3"
        '
        'pnFldo
        '
        Me.pnFldo.AllowDrop = True
        Me.pnFldo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFldo.Appearance.Options.UseBackColor = True
        Me.pnFldo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFldo.Controls.Add(Me.pnNodi)
        Me.pnFldo.Controls.Add(Me.HScrool)
        Me.pnFldo.Controls.Add(Me.VScrool)
        Me.pnFldo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFldo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFldo.Location = New System.Drawing.Point(2, 2)
        Me.pnFldo.Name = "pnFldo"
        Me.pnFldo.NTSActiveTrasparency = True
        Me.pnFldo.Size = New System.Drawing.Size(624, 165)
        Me.pnFldo.TabIndex = 10
        Me.pnFldo.Text = "NtsPanel1"
        '
        'pnNodi
        '
        Me.pnNodi.AllowDrop = True
        Me.pnNodi.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnNodi.Appearance.Options.UseBackColor = True
        Me.pnNodi.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pnNodi.Controls.Add(Me.lbMemo)
        Me.pnNodi.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnNodi.Location = New System.Drawing.Point(0, 0)
        Me.pnNodi.Name = "pnNodi"
        Me.pnNodi.NTSActiveTrasparency = True
        Me.pnNodi.Size = New System.Drawing.Size(346, 318)
        Me.pnNodi.TabIndex = 0
        Me.pnNodi.Text = "NtsPanel1"
        '
        'lbMemo
        '
        Me.lbMemo.AutoSize = True
        Me.lbMemo.BackColor = System.Drawing.Color.Transparent
        Me.lbMemo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbMemo.ForeColor = System.Drawing.Color.Gray
        Me.lbMemo.Location = New System.Drawing.Point(2, 2)
        Me.lbMemo.Name = "lbMemo"
        Me.lbMemo.NTSDbField = ""
        Me.lbMemo.Size = New System.Drawing.Size(632, 26)
        Me.lbMemo.TabIndex = 0
    End Sub

#End Region
End Class
