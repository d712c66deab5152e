Imports System.ComponentModel
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports System.Drawing

Partial Public Class FRMDBTTA1

    Inherits FRM__CHIL

#Region " Designer "

    Public Overridable Sub InitializeComponent()
        Me.pnTtat = New SytaVan.NTSPanel
        Me.pnFill = New SytaVan.NTSPanel
        Me.grTtat = New SytaVan.NTSGrid
        Me.grvTtat = New SytaVan.NTSGridView
        Me.as_codcent = New SytaVan.NTSGridColumn
        Me.xx_codcent = New SytaVan.NTSGridColumn
        Me.at_riga = New SytaVan.NTSGridColumn
        Me.at_fase = New SytaVan.NTSGridColumn
        Me.at_coddb = New SytaVan.NTSGridColumn
        Me.xx_coddb = New SytaVan.NTSGridColumn
        Me.at_codlavo = New SytaVan.NTSGridColumn
        Me.xx_codlavo = New SytaVan.NTSGridColumn
        Me.at_tempattpr = New SytaVan.NTSGridColumn
        Me.xx_tempattpr = New SytaVan.NTSGridColumn
        Me.at_tempesepr = New SytaVan.NTSGridColumn
        Me.xx_tempesepr = New SytaVan.NTSGridColumn
        Me.at_tempattees = New SytaVan.NTSGridColumn
        Me.at_tempesees = New SytaVan.NTSGridColumn
        Me.at_dtminima = New SytaVan.NTSGridColumn
        Me.at_tipork = New SytaVan.NTSGridColumn
        Me.at_anno = New SytaVan.NTSGridColumn
        Me.at_serie = New SytaVan.NTSGridColumn
        Me.at_numord = New SytaVan.NTSGridColumn
        Me.at_suriga = New SytaVan.NTSGridColumn
        Me.at_qtapr = New SytaVan.NTSGridColumn
        Me.at_datcons = New SytaVan.NTSGridColumn
        Me.at_terzista = New SytaVan.NTSGridColumn
        Me.at_suolprogr = New SytaVan.NTSGridColumn
        Me.at_note = New SytaVan.NTSGridColumn
        Me.codditt = New SytaVan.NTSGridColumn
        Me.at_idproj = New SytaVan.NTSGridColumn
        Me.xx_idproj = New SytaVan.NTSGridColumn
        Me.pnTop = New SytaVan.NTSPanel
        Me.cmdCancel = New SytaVan.NTSButton
        Me.fmTipo = New SytaVan.NTSGroupBox
        Me.opTipo1 = New SytaVan.NTSRadioButton
        Me.opTipo0 = New SytaVan.NTSRadioButton
        Me.fmOrdine = New SytaVan.NTSGroupBox
        Me.ckSerie = New SytaVan.NTSCheckBox
        Me.lbNumordfin = New SytaVan.NTSLabel
        Me.edNumordfin = New SytaVan.NTSTextBoxNum
        Me.edNumordini = New SytaVan.NTSTextBoxNum
        Me.lbNumordini = New SytaVan.NTSLabel
        Me.edSerie = New SytaVan.NTSTextBoxStr
        Me.edAnno = New SytaVan.NTSTextBoxNum
        Me.lbAnno = New SytaVan.NTSLabel
        Me.lbDatconsfin = New SytaVan.NTSLabel
        Me.edDatconsfin = New SytaVan.NTSTextBoxData
        Me.edFasefin = New SytaVan.NTSTextBoxNum
        Me.lbFasefin = New SytaVan.NTSLabel
        Me.edCodlavofin = New SytaVan.NTSTextBoxNum
        Me.lbCodlavofin = New SytaVan.NTSLabel
        Me.edCodcentfin = New SytaVan.NTSTextBoxNum
        Me.lbCodcentfin = New SytaVan.NTSLabel
        Me.edCodartini = New SytaVan.NTSTextBoxStr
        Me.lbCodartini = New SytaVan.NTSLabel
        Me.lbDatconsini = New SytaVan.NTSLabel
        Me.edDatconsini = New SytaVan.NTSTextBoxData
        Me.edFaseini = New SytaVan.NTSTextBoxNum
        Me.lbFaseini = New SytaVan.NTSLabel
        Me.edCodlavoini = New SytaVan.NTSTextBoxNum
        Me.lbCodlavoini = New SytaVan.NTSLabel
        Me.edCodcentini = New SytaVan.NTSTextBoxNum
        Me.cmdOk = New SytaVan.NTSButton
        Me.cmdContinue = New SytaVan.NTSButton
        Me.lbCodcentini = New SytaVan.NTSLabel
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTtat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTtat.SuspendLayout()
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFill.SuspendLayout()
        CType(Me.grTtat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvTtat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.fmTipo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTipo.SuspendLayout()
        CType(Me.opTipo1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opTipo0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmOrdine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmOrdine.SuspendLayout()
        CType(Me.ckSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNumordfin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNumordini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatconsfin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edFasefin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodlavofin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodcentfin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodartini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatconsini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edFaseini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodlavoini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodcentini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        '
        'frmAuto
        '
        Me.frmAuto.Appearance.BackColor = System.Drawing.Color.Black
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'pnTtat
        '
        Me.pnTtat.AllowDrop = True
        Me.pnTtat.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTtat.Appearance.Options.UseBackColor = True
        Me.pnTtat.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTtat.Controls.Add(Me.pnFill)
        Me.pnTtat.Controls.Add(Me.pnTop)
        Me.pnTtat.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTtat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTtat.Location = New System.Drawing.Point(0, 0)
        Me.pnTtat.Name = "pnTtat"
        Me.pnTtat.NTSActiveTrasparency = True
        Me.pnTtat.Size = New System.Drawing.Size(673, 442)
        Me.pnTtat.TabIndex = 0
        Me.pnTtat.Text = "NtsPanel1"
        '
        'pnFill
        '
        Me.pnFill.AllowDrop = True
        Me.pnFill.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFill.Appearance.Options.UseBackColor = True
        Me.pnFill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFill.Controls.Add(Me.grTtat)
        Me.pnFill.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFill.Location = New System.Drawing.Point(0, 240)
        Me.pnFill.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnFill.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnFill.Name = "pnFill"
        Me.pnFill.NTSActiveTrasparency = True
        Me.pnFill.Size = New System.Drawing.Size(673, 202)
        Me.pnFill.TabIndex = 43
        Me.pnFill.Text = "NtsPanel1"
        '
        'grTtat
        '
        Me.grTtat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grTtat.EmbeddedNavigator.Name = ""
        Me.grTtat.Location = New System.Drawing.Point(0, 0)
        Me.grTtat.MainView = Me.grvTtat
        Me.grTtat.Name = "grTtat"
        Me.grTtat.Size = New System.Drawing.Size(673, 202)
        Me.grTtat.TabIndex = 42
        Me.grTtat.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvTtat})
        '
        'grvTtat
        '
        Me.grvTtat.ActiveFilterEnabled = False
        '
        'as_codcent
        '
        Me.as_codcent.AppearanceCell.Options.UseBackColor = True
        Me.as_codcent.AppearanceCell.Options.UseTextOptions = True
        Me.as_codcent.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.as_codcent.Caption = "Centro"
        Me.as_codcent.Enabled = False
        Me.as_codcent.FieldName = "as_codcent"
        Me.as_codcent.Name = "as_codcent"
        Me.as_codcent.NTSRepositoryComboBox = Nothing
        Me.as_codcent.NTSRepositoryItemCheck = Nothing
        Me.as_codcent.NTSRepositoryItemMemo = Nothing
        Me.as_codcent.NTSRepositoryItemText = Nothing
        Me.as_codcent.OptionsColumn.AllowEdit = False
        Me.as_codcent.OptionsColumn.ReadOnly = True
        Me.as_codcent.Visible = True
        Me.as_codcent.VisibleIndex = 19
        '
        'xx_codcent
        '
        Me.xx_codcent.AppearanceCell.Options.UseBackColor = True
        Me.xx_codcent.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codcent.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codcent.Caption = "Descr. centro"
        Me.xx_codcent.Enabled = False
        Me.xx_codcent.FieldName = "xx_codcent"
        Me.xx_codcent.Name = "xx_codcent"
        Me.xx_codcent.NTSRepositoryComboBox = Nothing
        Me.xx_codcent.NTSRepositoryItemCheck = Nothing
        Me.xx_codcent.NTSRepositoryItemMemo = Nothing
        Me.xx_codcent.NTSRepositoryItemText = Nothing
        Me.xx_codcent.OptionsColumn.AllowEdit = False
        Me.xx_codcent.OptionsColumn.ReadOnly = True
        Me.xx_codcent.Visible = True
        Me.xx_codcent.VisibleIndex = 20
        Me.grvTtat.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.at_riga, Me.at_fase, Me.at_coddb, Me.xx_coddb, Me.at_codlavo, Me.xx_codlavo, Me.at_tempattpr, Me.xx_tempattpr, Me.at_tempesepr, Me.xx_tempesepr, Me.at_tempattees, Me.at_tempesees, Me.at_dtminima, Me.at_tipork, Me.at_anno, Me.at_serie, Me.at_numord, Me.at_suriga, Me.at_qtapr, Me.at_datcons, Me.at_terzista, Me.at_suolprogr, Me.at_note, Me.codditt, Me.as_codcent, Me.xx_codcent})
        Me.grvTtat.Enabled = True
        Me.grvTtat.GridControl = Me.grTtat
        Me.grvTtat.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvTtat.MinRowHeight = 14
        Me.grvTtat.Name = "grvTtat"
        Me.grvTtat.NTSAllowDelete = True
        Me.grvTtat.NTSAllowInsert = True
        Me.grvTtat.NTSAllowUpdate = True
        Me.grvTtat.NTSMenuContext = Nothing
        Me.grvTtat.OptionsCustomization.AllowRowSizing = True
        Me.grvTtat.OptionsFilter.AllowFilterEditor = False
        Me.grvTtat.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvTtat.OptionsNavigation.UseTabKey = False
        Me.grvTtat.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvTtat.OptionsView.ColumnAutoWidth = False
        Me.grvTtat.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvTtat.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvTtat.OptionsView.ShowGroupPanel = False
        Me.grvTtat.RowHeight = 14
        '
        'at_riga
        '
        Me.at_riga.AppearanceCell.Options.UseBackColor = True
        Me.at_riga.AppearanceCell.Options.UseTextOptions = True
        Me.at_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_riga.Caption = "AT_RIGA"
        Me.at_riga.Enabled = False
        Me.at_riga.FieldName = "at_riga"
        Me.at_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_riga.Name = "at_riga"
        Me.at_riga.NTSRepositoryComboBox = Nothing
        Me.at_riga.NTSRepositoryItemCheck = Nothing
        Me.at_riga.NTSRepositoryItemMemo = Nothing
        Me.at_riga.NTSRepositoryItemText = Nothing
        Me.at_riga.OptionsColumn.AllowEdit = False
        Me.at_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_riga.OptionsColumn.ReadOnly = True
        Me.at_riga.OptionsFilter.AllowFilter = False
        '
        'at_fase
        '
        Me.at_fase.AppearanceCell.Options.UseBackColor = True
        Me.at_fase.AppearanceCell.Options.UseTextOptions = True
        Me.at_fase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_fase.Caption = "Fase"
        Me.at_fase.Enabled = False
        Me.at_fase.FieldName = "at_fase"
        Me.at_fase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_fase.Name = "at_fase"
        Me.at_fase.NTSRepositoryComboBox = Nothing
        Me.at_fase.NTSRepositoryItemCheck = Nothing
        Me.at_fase.NTSRepositoryItemMemo = Nothing
        Me.at_fase.NTSRepositoryItemText = Nothing
        Me.at_fase.OptionsColumn.AllowEdit = False
        Me.at_fase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_fase.OptionsColumn.ReadOnly = True
        Me.at_fase.OptionsFilter.AllowFilter = False
        Me.at_fase.Visible = True
        Me.at_fase.VisibleIndex = 0
        '
        'at_coddb
        '
        Me.at_coddb.AppearanceCell.Options.UseBackColor = True
        Me.at_coddb.AppearanceCell.Options.UseTextOptions = True
        Me.at_coddb.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_coddb.Caption = "Distinta base"
        Me.at_coddb.Enabled = False
        Me.at_coddb.FieldName = "at_coddb"
        Me.at_coddb.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_coddb.Name = "at_coddb"
        Me.at_coddb.NTSRepositoryComboBox = Nothing
        Me.at_coddb.NTSRepositoryItemCheck = Nothing
        Me.at_coddb.NTSRepositoryItemMemo = Nothing
        Me.at_coddb.NTSRepositoryItemText = Nothing
        Me.at_coddb.OptionsColumn.AllowEdit = False
        Me.at_coddb.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_coddb.OptionsColumn.ReadOnly = True
        Me.at_coddb.OptionsFilter.AllowFilter = False
        Me.at_coddb.Visible = True
        Me.at_coddb.VisibleIndex = 1
        '
        'xx_coddb
        '
        Me.xx_coddb.AppearanceCell.Options.UseBackColor = True
        Me.xx_coddb.AppearanceCell.Options.UseTextOptions = True
        Me.xx_coddb.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_coddb.Caption = "Descriz. distinta base"
        Me.xx_coddb.Enabled = False
        Me.xx_coddb.FieldName = "xx_coddb"
        Me.xx_coddb.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_coddb.Name = "xx_coddb"
        Me.xx_coddb.NTSRepositoryComboBox = Nothing
        Me.xx_coddb.NTSRepositoryItemCheck = Nothing
        Me.xx_coddb.NTSRepositoryItemMemo = Nothing
        Me.xx_coddb.NTSRepositoryItemText = Nothing
        Me.xx_coddb.OptionsColumn.AllowEdit = False
        Me.xx_coddb.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_coddb.OptionsColumn.ReadOnly = True
        Me.xx_coddb.OptionsFilter.AllowFilter = False
        Me.xx_coddb.Visible = True
        Me.xx_coddb.VisibleIndex = 2
        '
        'at_codlavo
        '
        Me.at_codlavo.AppearanceCell.Options.UseBackColor = True
        Me.at_codlavo.AppearanceCell.Options.UseTextOptions = True
        Me.at_codlavo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_codlavo.Caption = "Cod. lavor."
        Me.at_codlavo.Enabled = False
        Me.at_codlavo.FieldName = "at_codlavo"
        Me.at_codlavo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_codlavo.Name = "at_codlavo"
        Me.at_codlavo.NTSRepositoryComboBox = Nothing
        Me.at_codlavo.NTSRepositoryItemCheck = Nothing
        Me.at_codlavo.NTSRepositoryItemMemo = Nothing
        Me.at_codlavo.NTSRepositoryItemText = Nothing
        Me.at_codlavo.OptionsColumn.AllowEdit = False
        Me.at_codlavo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_codlavo.OptionsColumn.ReadOnly = True
        Me.at_codlavo.OptionsFilter.AllowFilter = False
        Me.at_codlavo.Visible = True
        Me.at_codlavo.VisibleIndex = 3
        '
        'xx_codlavo
        '
        Me.xx_codlavo.AppearanceCell.Options.UseBackColor = True
        Me.xx_codlavo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codlavo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codlavo.Caption = "Descr. lav."
        Me.xx_codlavo.Enabled = False
        Me.xx_codlavo.FieldName = "xx_codlavo"
        Me.xx_codlavo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codlavo.Name = "xx_codlavo"
        Me.xx_codlavo.NTSRepositoryComboBox = Nothing
        Me.xx_codlavo.NTSRepositoryItemCheck = Nothing
        Me.xx_codlavo.NTSRepositoryItemMemo = Nothing
        Me.xx_codlavo.NTSRepositoryItemText = Nothing
        Me.xx_codlavo.OptionsColumn.AllowEdit = False
        Me.xx_codlavo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codlavo.OptionsColumn.ReadOnly = True
        Me.xx_codlavo.OptionsFilter.AllowFilter = False
        Me.xx_codlavo.Visible = True
        Me.xx_codlavo.VisibleIndex = 4
        '
        'at_tempattpr
        '
        Me.at_tempattpr.AppearanceCell.Options.UseBackColor = True
        Me.at_tempattpr.AppearanceCell.Options.UseTextOptions = True
        Me.at_tempattpr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_tempattpr.Caption = "AT_TEMPATTPR"
        Me.at_tempattpr.Enabled = False
        Me.at_tempattpr.FieldName = "at_tempattpr"
        Me.at_tempattpr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_tempattpr.Name = "at_tempattpr"
        Me.at_tempattpr.NTSRepositoryComboBox = Nothing
        Me.at_tempattpr.NTSRepositoryItemCheck = Nothing
        Me.at_tempattpr.NTSRepositoryItemMemo = Nothing
        Me.at_tempattpr.NTSRepositoryItemText = Nothing
        Me.at_tempattpr.OptionsColumn.AllowEdit = False
        Me.at_tempattpr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_tempattpr.OptionsColumn.ReadOnly = True
        Me.at_tempattpr.OptionsFilter.AllowFilter = False
        '
        'xx_tempattpr
        '
        Me.xx_tempattpr.AppearanceCell.Options.UseBackColor = True
        Me.xx_tempattpr.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tempattpr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tempattpr.Caption = "Attrezz.previsto"
        Me.xx_tempattpr.Enabled = False
        Me.xx_tempattpr.FieldName = "xx_tempattpr"
        Me.xx_tempattpr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tempattpr.Name = "xx_tempattpr"
        Me.xx_tempattpr.NTSRepositoryComboBox = Nothing
        Me.xx_tempattpr.NTSRepositoryItemCheck = Nothing
        Me.xx_tempattpr.NTSRepositoryItemMemo = Nothing
        Me.xx_tempattpr.NTSRepositoryItemText = Nothing
        Me.xx_tempattpr.OptionsColumn.AllowEdit = False
        Me.xx_tempattpr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tempattpr.OptionsColumn.ReadOnly = True
        Me.xx_tempattpr.OptionsFilter.AllowFilter = False
        Me.xx_tempattpr.Visible = True
        Me.xx_tempattpr.VisibleIndex = 5
        '
        'at_tempesepr
        '
        Me.at_tempesepr.AppearanceCell.Options.UseBackColor = True
        Me.at_tempesepr.AppearanceCell.Options.UseTextOptions = True
        Me.at_tempesepr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_tempesepr.Caption = "AT_TEMPESEPR"
        Me.at_tempesepr.Enabled = False
        Me.at_tempesepr.FieldName = "at_tempesepr"
        Me.at_tempesepr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_tempesepr.Name = "at_tempesepr"
        Me.at_tempesepr.NTSRepositoryComboBox = Nothing
        Me.at_tempesepr.NTSRepositoryItemCheck = Nothing
        Me.at_tempesepr.NTSRepositoryItemMemo = Nothing
        Me.at_tempesepr.NTSRepositoryItemText = Nothing
        Me.at_tempesepr.OptionsColumn.AllowEdit = False
        Me.at_tempesepr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_tempesepr.OptionsColumn.ReadOnly = True
        Me.at_tempesepr.OptionsFilter.AllowFilter = False
        '
        'xx_tempesepr
        '
        Me.xx_tempesepr.AppearanceCell.Options.UseBackColor = True
        Me.xx_tempesepr.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tempesepr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tempesepr.Caption = "Esecuz.previsto"
        Me.xx_tempesepr.Enabled = False
        Me.xx_tempesepr.FieldName = "xx_tempesepr"
        Me.xx_tempesepr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tempesepr.Name = "xx_tempesepr"
        Me.xx_tempesepr.NTSRepositoryComboBox = Nothing
        Me.xx_tempesepr.NTSRepositoryItemCheck = Nothing
        Me.xx_tempesepr.NTSRepositoryItemMemo = Nothing
        Me.xx_tempesepr.NTSRepositoryItemText = Nothing
        Me.xx_tempesepr.OptionsColumn.AllowEdit = False
        Me.xx_tempesepr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tempesepr.OptionsColumn.ReadOnly = True
        Me.xx_tempesepr.OptionsFilter.AllowFilter = False
        Me.xx_tempesepr.Visible = True
        Me.xx_tempesepr.VisibleIndex = 6
        '
        'at_tempattees
        '
        Me.at_tempattees.AppearanceCell.Options.UseBackColor = True
        Me.at_tempattees.AppearanceCell.Options.UseTextOptions = True
        Me.at_tempattees.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_tempattees.Caption = "AT_TEMPATTEES"
        Me.at_tempattees.Enabled = False
        Me.at_tempattees.FieldName = "at_tempattees"
        Me.at_tempattees.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_tempattees.Name = "at_tempattees"
        Me.at_tempattees.NTSRepositoryComboBox = Nothing
        Me.at_tempattees.NTSRepositoryItemCheck = Nothing
        Me.at_tempattees.NTSRepositoryItemMemo = Nothing
        Me.at_tempattees.NTSRepositoryItemText = Nothing
        Me.at_tempattees.OptionsColumn.AllowEdit = False
        Me.at_tempattees.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_tempattees.OptionsColumn.ReadOnly = True
        Me.at_tempattees.OptionsFilter.AllowFilter = False
        '
        'at_tempesees
        '
        Me.at_tempesees.AppearanceCell.Options.UseBackColor = True
        Me.at_tempesees.AppearanceCell.Options.UseTextOptions = True
        Me.at_tempesees.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_tempesees.Caption = "AT_TEMPESEES"
        Me.at_tempesees.Enabled = False
        Me.at_tempesees.FieldName = "at_tempesees"
        Me.at_tempesees.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_tempesees.Name = "at_tempesees"
        Me.at_tempesees.NTSRepositoryComboBox = Nothing
        Me.at_tempesees.NTSRepositoryItemCheck = Nothing
        Me.at_tempesees.NTSRepositoryItemMemo = Nothing
        Me.at_tempesees.NTSRepositoryItemText = Nothing
        Me.at_tempesees.OptionsColumn.AllowEdit = False
        Me.at_tempesees.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_tempesees.OptionsColumn.ReadOnly = True
        Me.at_tempesees.OptionsFilter.AllowFilter = False
        '
        'at_dtminima
        '
        Me.at_dtminima.AppearanceCell.Options.UseBackColor = True
        Me.at_dtminima.AppearanceCell.Options.UseTextOptions = True
        Me.at_dtminima.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_dtminima.Caption = "Dt.min.inizio lav."
        Me.at_dtminima.Enabled = False
        Me.at_dtminima.FieldName = "at_dtminima"
        Me.at_dtminima.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_dtminima.Name = "at_dtminima"
        Me.at_dtminima.NTSRepositoryComboBox = Nothing
        Me.at_dtminima.NTSRepositoryItemCheck = Nothing
        Me.at_dtminima.NTSRepositoryItemMemo = Nothing
        Me.at_dtminima.NTSRepositoryItemText = Nothing
        Me.at_dtminima.OptionsColumn.AllowEdit = False
        Me.at_dtminima.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_dtminima.OptionsColumn.ReadOnly = True
        Me.at_dtminima.OptionsFilter.AllowFilter = False
        Me.at_dtminima.Visible = True
        Me.at_dtminima.VisibleIndex = 7
        '
        'at_tipork
        '
        Me.at_tipork.AppearanceCell.Options.UseBackColor = True
        Me.at_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.at_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_tipork.Caption = "AT_SUTIPORK"
        Me.at_tipork.Enabled = False
        Me.at_tipork.FieldName = "at_tipork"
        Me.at_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_tipork.Name = "at_tipork"
        Me.at_tipork.NTSRepositoryComboBox = Nothing
        Me.at_tipork.NTSRepositoryItemCheck = Nothing
        Me.at_tipork.NTSRepositoryItemMemo = Nothing
        Me.at_tipork.NTSRepositoryItemText = Nothing
        Me.at_tipork.OptionsColumn.AllowEdit = False
        Me.at_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_tipork.OptionsColumn.ReadOnly = True
        Me.at_tipork.OptionsFilter.AllowFilter = False
        '
        'at_anno
        '
        Me.at_anno.AppearanceCell.Options.UseBackColor = True
        Me.at_anno.AppearanceCell.Options.UseTextOptions = True
        Me.at_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_anno.Caption = "Anno ord."
        Me.at_anno.Enabled = False
        Me.at_anno.FieldName = "at_anno"
        Me.at_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_anno.Name = "at_anno"
        Me.at_anno.NTSRepositoryComboBox = Nothing
        Me.at_anno.NTSRepositoryItemCheck = Nothing
        Me.at_anno.NTSRepositoryItemMemo = Nothing
        Me.at_anno.NTSRepositoryItemText = Nothing
        Me.at_anno.OptionsColumn.AllowEdit = False
        Me.at_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_anno.OptionsColumn.ReadOnly = True
        Me.at_anno.OptionsFilter.AllowFilter = False
        Me.at_anno.Visible = True
        Me.at_anno.VisibleIndex = 8
        '
        'at_serie
        '
        Me.at_serie.AppearanceCell.Options.UseBackColor = True
        Me.at_serie.AppearanceCell.Options.UseTextOptions = True
        Me.at_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_serie.Caption = "Serie ord."
        Me.at_serie.Enabled = False
        Me.at_serie.FieldName = "at_serie"
        Me.at_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_serie.Name = "at_serie"
        Me.at_serie.NTSRepositoryComboBox = Nothing
        Me.at_serie.NTSRepositoryItemCheck = Nothing
        Me.at_serie.NTSRepositoryItemMemo = Nothing
        Me.at_serie.NTSRepositoryItemText = Nothing
        Me.at_serie.OptionsColumn.AllowEdit = False
        Me.at_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_serie.OptionsColumn.ReadOnly = True
        Me.at_serie.OptionsFilter.AllowFilter = False
        Me.at_serie.Visible = True
        Me.at_serie.VisibleIndex = 9
        '
        'at_numord
        '
        Me.at_numord.AppearanceCell.Options.UseBackColor = True
        Me.at_numord.AppearanceCell.Options.UseTextOptions = True
        Me.at_numord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_numord.Caption = "N.ord."
        Me.at_numord.Enabled = False
        Me.at_numord.FieldName = "at_numord"
        Me.at_numord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_numord.Name = "at_numord"
        Me.at_numord.NTSRepositoryComboBox = Nothing
        Me.at_numord.NTSRepositoryItemCheck = Nothing
        Me.at_numord.NTSRepositoryItemMemo = Nothing
        Me.at_numord.NTSRepositoryItemText = Nothing
        Me.at_numord.OptionsColumn.AllowEdit = False
        Me.at_numord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_numord.OptionsColumn.ReadOnly = True
        Me.at_numord.OptionsFilter.AllowFilter = False
        Me.at_numord.Visible = True
        Me.at_numord.VisibleIndex = 10
        '
        'at_suriga
        '
        Me.at_suriga.AppearanceCell.Options.UseBackColor = True
        Me.at_suriga.AppearanceCell.Options.UseTextOptions = True
        Me.at_suriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_suriga.Caption = "Riga ord."
        Me.at_suriga.Enabled = False
        Me.at_suriga.FieldName = "at_suriga"
        Me.at_suriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_suriga.Name = "at_suriga"
        Me.at_suriga.NTSRepositoryComboBox = Nothing
        Me.at_suriga.NTSRepositoryItemCheck = Nothing
        Me.at_suriga.NTSRepositoryItemMemo = Nothing
        Me.at_suriga.NTSRepositoryItemText = Nothing
        Me.at_suriga.OptionsColumn.AllowEdit = False
        Me.at_suriga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_suriga.OptionsColumn.ReadOnly = True
        Me.at_suriga.OptionsFilter.AllowFilter = False
        Me.at_suriga.Visible = True
        Me.at_suriga.VisibleIndex = 11
        '
        'at_qtapr
        '
        Me.at_qtapr.AppearanceCell.Options.UseBackColor = True
        Me.at_qtapr.AppearanceCell.Options.UseTextOptions = True
        Me.at_qtapr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_qtapr.Caption = "Qtà prev.da lavor."
        Me.at_qtapr.Enabled = False
        Me.at_qtapr.FieldName = "at_qtapr"
        Me.at_qtapr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_qtapr.Name = "at_qtapr"
        Me.at_qtapr.NTSRepositoryComboBox = Nothing
        Me.at_qtapr.NTSRepositoryItemCheck = Nothing
        Me.at_qtapr.NTSRepositoryItemMemo = Nothing
        Me.at_qtapr.NTSRepositoryItemText = Nothing
        Me.at_qtapr.OptionsColumn.AllowEdit = False
        Me.at_qtapr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_qtapr.OptionsColumn.ReadOnly = True
        Me.at_qtapr.OptionsFilter.AllowFilter = False
        Me.at_qtapr.Visible = True
        Me.at_qtapr.VisibleIndex = 12
        '
        'at_datcons
        '
        Me.at_datcons.AppearanceCell.Options.UseBackColor = True
        Me.at_datcons.AppearanceCell.Options.UseTextOptions = True
        Me.at_datcons.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_datcons.Caption = "Data consegna"
        Me.at_datcons.Enabled = False
        Me.at_datcons.FieldName = "at_datcons"
        Me.at_datcons.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_datcons.Name = "at_datcons"
        Me.at_datcons.NTSRepositoryComboBox = Nothing
        Me.at_datcons.NTSRepositoryItemCheck = Nothing
        Me.at_datcons.NTSRepositoryItemMemo = Nothing
        Me.at_datcons.NTSRepositoryItemText = Nothing
        Me.at_datcons.OptionsColumn.AllowEdit = False
        Me.at_datcons.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_datcons.OptionsColumn.ReadOnly = True
        Me.at_datcons.OptionsFilter.AllowFilter = False
        Me.at_datcons.Visible = True
        Me.at_datcons.VisibleIndex = 13
        '
        'at_terzista
        '
        Me.at_terzista.AppearanceCell.Options.UseBackColor = True
        Me.at_terzista.AppearanceCell.Options.UseTextOptions = True
        Me.at_terzista.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_terzista.Caption = "Terzista"
        Me.at_terzista.Enabled = False
        Me.at_terzista.FieldName = "at_terzista"
        Me.at_terzista.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_terzista.Name = "at_terzista"
        Me.at_terzista.NTSRepositoryComboBox = Nothing
        Me.at_terzista.NTSRepositoryItemCheck = Nothing
        Me.at_terzista.NTSRepositoryItemMemo = Nothing
        Me.at_terzista.NTSRepositoryItemText = Nothing
        Me.at_terzista.OptionsColumn.AllowEdit = False
        Me.at_terzista.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_terzista.OptionsColumn.ReadOnly = True
        Me.at_terzista.OptionsFilter.AllowFilter = False
        Me.at_terzista.Visible = True
        Me.at_terzista.VisibleIndex = 14
        '
        'at_suolprogr
        '
        Me.at_suolprogr.AppearanceCell.Options.UseBackColor = True
        Me.at_suolprogr.AppearanceCell.Options.UseTextOptions = True
        Me.at_suolprogr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_suolprogr.Caption = "Num. proposta succ."
        Me.at_suolprogr.Enabled = False
        Me.at_suolprogr.FieldName = "at_suolprogr"
        Me.at_suolprogr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_suolprogr.Name = "at_suolprogr"
        Me.at_suolprogr.NTSRepositoryComboBox = Nothing
        Me.at_suolprogr.NTSRepositoryItemCheck = Nothing
        Me.at_suolprogr.NTSRepositoryItemMemo = Nothing
        Me.at_suolprogr.NTSRepositoryItemText = Nothing
        Me.at_suolprogr.OptionsColumn.AllowEdit = False
        Me.at_suolprogr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_suolprogr.OptionsColumn.ReadOnly = True
        Me.at_suolprogr.OptionsFilter.AllowFilter = False
        Me.at_suolprogr.Visible = True
        Me.at_suolprogr.VisibleIndex = 15
        '
        'at_note
        '
        Me.at_note.AppearanceCell.Options.UseBackColor = True
        Me.at_note.AppearanceCell.Options.UseTextOptions = True
        Me.at_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_note.Caption = "Note"
        Me.at_note.Enabled = False
        Me.at_note.FieldName = "at_note"
        Me.at_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_note.Name = "at_note"
        Me.at_note.NTSRepositoryComboBox = Nothing
        Me.at_note.NTSRepositoryItemCheck = Nothing
        Me.at_note.NTSRepositoryItemMemo = Nothing
        Me.at_note.NTSRepositoryItemText = Nothing
        Me.at_note.OptionsColumn.AllowEdit = False
        Me.at_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_note.OptionsColumn.ReadOnly = True
        Me.at_note.OptionsFilter.AllowFilter = False
        Me.at_note.Visible = True
        Me.at_note.VisibleIndex = 16
        '
        'codditt
        '
        Me.codditt.AppearanceCell.Options.UseBackColor = True
        Me.codditt.AppearanceCell.Options.UseTextOptions = True
        Me.codditt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.codditt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.codditt.OptionsColumn.ReadOnly = True
        Me.codditt.OptionsFilter.AllowFilter = False
        '
        'at_idproj
        '
        Me.at_idproj.AppearanceCell.Options.UseBackColor = True
        Me.at_idproj.AppearanceCell.Options.UseTextOptions = True
        Me.at_idproj.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.at_idproj.Caption = "Centro"
        Me.at_idproj.Enabled = False
        Me.at_idproj.FieldName = "at_idproj"
        Me.at_idproj.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.at_idproj.Name = "at_idproj"
        Me.at_idproj.NTSRepositoryComboBox = Nothing
        Me.at_idproj.NTSRepositoryItemCheck = Nothing
        Me.at_idproj.NTSRepositoryItemMemo = Nothing
        Me.at_idproj.NTSRepositoryItemText = Nothing
        Me.at_idproj.OptionsColumn.AllowEdit = False
        Me.at_idproj.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.at_idproj.OptionsColumn.ReadOnly = True
        Me.at_idproj.OptionsFilter.AllowFilter = False
        Me.at_idproj.Visible = True
        Me.at_idproj.VisibleIndex = 17
        '
        'xx_idproj
        '
        Me.xx_idproj.AppearanceCell.Options.UseBackColor = True
        Me.xx_idproj.AppearanceCell.Options.UseTextOptions = True
        Me.xx_idproj.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_idproj.Caption = "Descr. centro"
        Me.xx_idproj.Enabled = False
        Me.xx_idproj.FieldName = "xx_idproj"
        Me.xx_idproj.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_idproj.Name = "xx_idproj"
        Me.xx_idproj.NTSRepositoryComboBox = Nothing
        Me.xx_idproj.NTSRepositoryItemCheck = Nothing
        Me.xx_idproj.NTSRepositoryItemMemo = Nothing
        Me.xx_idproj.NTSRepositoryItemText = Nothing
        Me.xx_idproj.OptionsColumn.AllowEdit = False
        Me.xx_idproj.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_idproj.OptionsColumn.ReadOnly = True
        Me.xx_idproj.OptionsFilter.AllowFilter = False
        Me.xx_idproj.Visible = True
        Me.xx_idproj.VisibleIndex = 18
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.cmdCancel)
        Me.pnTop.Controls.Add(Me.fmTipo)
        Me.pnTop.Controls.Add(Me.fmOrdine)
        Me.pnTop.Controls.Add(Me.lbDatconsfin)
        Me.pnTop.Controls.Add(Me.edDatconsfin)
        Me.pnTop.Controls.Add(Me.edFasefin)
        Me.pnTop.Controls.Add(Me.lbFasefin)
        Me.pnTop.Controls.Add(Me.edCodlavofin)
        Me.pnTop.Controls.Add(Me.lbCodlavofin)
        Me.pnTop.Controls.Add(Me.edCodcentfin)
        Me.pnTop.Controls.Add(Me.lbCodcentfin)
        Me.pnTop.Controls.Add(Me.edCodartini)
        Me.pnTop.Controls.Add(Me.lbCodartini)
        Me.pnTop.Controls.Add(Me.lbDatconsini)
        Me.pnTop.Controls.Add(Me.edDatconsini)
        Me.pnTop.Controls.Add(Me.edFaseini)
        Me.pnTop.Controls.Add(Me.lbFaseini)
        Me.pnTop.Controls.Add(Me.edCodlavoini)
        Me.pnTop.Controls.Add(Me.lbCodlavoini)
        Me.pnTop.Controls.Add(Me.edCodcentini)
        Me.pnTop.Controls.Add(Me.cmdOk)
        Me.pnTop.Controls.Add(Me.cmdContinue)
        Me.pnTop.Controls.Add(Me.lbCodcentini)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 0)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.NTSActiveTrasparency = True
        Me.pnTop.Size = New System.Drawing.Size(673, 240)
        Me.pnTop.TabIndex = 42
        Me.pnTop.Text = "NtsPanel1"
        '
        'cmdCancel
        '
        Me.cmdCancel.ImagePath = ""
        Me.cmdCancel.ImageText = ""
        Me.cmdCancel.Location = New System.Drawing.Point(564, 64)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.NTSContextMenu = Nothing
        Me.cmdCancel.Size = New System.Drawing.Size(90, 26)
        Me.cmdCancel.TabIndex = 63
        Me.cmdCancel.Text = "Ann&ulla"
        '
        'fmTipo
        '
        Me.fmTipo.AllowDrop = True
        Me.fmTipo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTipo.Appearance.Options.UseBackColor = True
        Me.fmTipo.Controls.Add(Me.opTipo1)
        Me.fmTipo.Controls.Add(Me.opTipo0)
        Me.fmTipo.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTipo.Location = New System.Drawing.Point(436, 139)
        Me.fmTipo.Name = "fmTipo"
        Me.fmTipo.Size = New System.Drawing.Size(218, 89)
        Me.fmTipo.TabIndex = 62
        Me.fmTipo.Text = "Tipo : "
        '
        'opTipo1
        '
        Me.opTipo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.opTipo1.Location = New System.Drawing.Point(10, 57)
        Me.opTipo1.Name = "opTipo1"
        Me.opTipo1.NTSCheckValue = "S"
        Me.opTipo1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opTipo1.Properties.Appearance.Options.UseBackColor = True
        Me.opTipo1.Properties.AutoHeight = False
        Me.opTipo1.Properties.Caption = "Lavorazioni c/o ter&zisti"
        Me.opTipo1.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opTipo1.Size = New System.Drawing.Size(133, 19)
        Me.opTipo1.TabIndex = 1
        '
        'opTipo0
        '
        Me.opTipo0.Cursor = System.Windows.Forms.Cursors.Default
        Me.opTipo0.EditValue = True
        Me.opTipo0.Location = New System.Drawing.Point(10, 32)
        Me.opTipo0.Name = "opTipo0"
        Me.opTipo0.NTSCheckValue = "S"
        Me.opTipo0.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opTipo0.Properties.Appearance.Options.UseBackColor = True
        Me.opTipo0.Properties.AutoHeight = False
        Me.opTipo0.Properties.Caption = "Lavorazioni &interne"
        Me.opTipo0.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opTipo0.Size = New System.Drawing.Size(116, 19)
        Me.opTipo0.TabIndex = 0
        '
        'fmOrdine
        '
        Me.fmOrdine.AllowDrop = True
        Me.fmOrdine.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmOrdine.Appearance.Options.UseBackColor = True
        Me.fmOrdine.Controls.Add(Me.ckSerie)
        Me.fmOrdine.Controls.Add(Me.lbNumordfin)
        Me.fmOrdine.Controls.Add(Me.edNumordfin)
        Me.fmOrdine.Controls.Add(Me.edNumordini)
        Me.fmOrdine.Controls.Add(Me.lbNumordini)
        Me.fmOrdine.Controls.Add(Me.edSerie)
        Me.fmOrdine.Controls.Add(Me.edAnno)
        Me.fmOrdine.Controls.Add(Me.lbAnno)
        Me.fmOrdine.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmOrdine.Location = New System.Drawing.Point(14, 139)
        Me.fmOrdine.Name = "fmOrdine"
        Me.fmOrdine.Size = New System.Drawing.Size(416, 89)
        Me.fmOrdine.TabIndex = 61
        Me.fmOrdine.Text = "Ordine: "
        '
        'ckSerie
        '
        Me.ckSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckSerie.EditValue = True
        Me.ckSerie.Location = New System.Drawing.Point(233, 27)
        Me.ckSerie.Name = "ckSerie"
        Me.ckSerie.NTSCheckValue = "S"
        Me.ckSerie.NTSUnCheckValue = "N"
        Me.ckSerie.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckSerie.Properties.Appearance.Options.UseBackColor = True
        Me.ckSerie.Properties.AutoHeight = False
        Me.ckSerie.Properties.Caption = "Serie"
        Me.ckSerie.Size = New System.Drawing.Size(46, 19)
        Me.ckSerie.TabIndex = 45
        '
        'lbNumordfin
        '
        Me.lbNumordfin.AutoSize = True
        Me.lbNumordfin.BackColor = System.Drawing.Color.Transparent
        Me.lbNumordfin.Location = New System.Drawing.Point(230, 57)
        Me.lbNumordfin.Name = "lbNumordfin"
        Me.lbNumordfin.NTSDbField = ""
        Me.lbNumordfin.Size = New System.Drawing.Size(55, 13)
        Me.lbNumordfin.TabIndex = 36
        Me.lbNumordfin.Text = "Al numero"
        Me.lbNumordfin.Tooltip = ""
        Me.lbNumordfin.UseMnemonic = False
        '
        'edNumordfin
        '
        Me.edNumordfin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumordfin.EditValue = "0"
        Me.edNumordfin.Location = New System.Drawing.Point(299, 54)
        Me.edNumordfin.Name = "edNumordfin"
        Me.edNumordfin.NTSDbField = ""
        Me.edNumordfin.NTSFormat = "0"
        Me.edNumordfin.NTSForzaVisZoom = False
        Me.edNumordfin.NTSOldValue = ""
        Me.edNumordfin.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumordfin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumordfin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumordfin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumordfin.Properties.AutoHeight = False
        Me.edNumordfin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNumordfin.Properties.MaxLength = 65536
        Me.edNumordfin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumordfin.Size = New System.Drawing.Size(84, 20)
        Me.edNumordfin.TabIndex = 35
        '
        'edNumordini
        '
        Me.edNumordini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumordini.EditValue = "0"
        Me.edNumordini.Location = New System.Drawing.Point(124, 54)
        Me.edNumordini.Name = "edNumordini"
        Me.edNumordini.NTSDbField = ""
        Me.edNumordini.NTSFormat = "0"
        Me.edNumordini.NTSForzaVisZoom = False
        Me.edNumordini.NTSOldValue = ""
        Me.edNumordini.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumordini.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumordini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumordini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumordini.Properties.AutoHeight = False
        Me.edNumordini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNumordini.Properties.MaxLength = 65536
        Me.edNumordini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumordini.Size = New System.Drawing.Size(84, 20)
        Me.edNumordini.TabIndex = 34
        '
        'lbNumordini
        '
        Me.lbNumordini.AutoSize = True
        Me.lbNumordini.BackColor = System.Drawing.Color.Transparent
        Me.lbNumordini.Location = New System.Drawing.Point(7, 57)
        Me.lbNumordini.Name = "lbNumordini"
        Me.lbNumordini.NTSDbField = ""
        Me.lbNumordini.Size = New System.Drawing.Size(61, 13)
        Me.lbNumordini.TabIndex = 33
        Me.lbNumordini.Text = "Dal numero"
        Me.lbNumordini.Tooltip = ""
        Me.lbNumordini.UseMnemonic = False
        '
        'edSerie
        '
        Me.edSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSerie.EditValue = ""
        Me.edSerie.Location = New System.Drawing.Point(299, 26)
        Me.edSerie.Name = "edSerie"
        Me.edSerie.NTSDbField = ""
        Me.edSerie.NTSForzaVisZoom = False
        Me.edSerie.NTSOldValue = ""
        Me.edSerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSerie.Properties.AutoHeight = False
        Me.edSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edSerie.Properties.MaxLength = 65536
        Me.edSerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSerie.Size = New System.Drawing.Size(45, 20)
        Me.edSerie.TabIndex = 31
        '
        'edAnno
        '
        Me.edAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnno.EditValue = "0"
        Me.edAnno.Location = New System.Drawing.Point(124, 23)
        Me.edAnno.Name = "edAnno"
        Me.edAnno.NTSDbField = ""
        Me.edAnno.NTSFormat = "0"
        Me.edAnno.NTSForzaVisZoom = False
        Me.edAnno.NTSOldValue = ""
        Me.edAnno.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnno.Properties.AutoHeight = False
        Me.edAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnno.Properties.MaxLength = 65536
        Me.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnno.Size = New System.Drawing.Size(61, 20)
        Me.edAnno.TabIndex = 24
        '
        'lbAnno
        '
        Me.lbAnno.AutoSize = True
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(7, 26)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.NTSDbField = ""
        Me.lbAnno.Size = New System.Drawing.Size(97, 13)
        Me.lbAnno.TabIndex = 23
        Me.lbAnno.Text = "Anno (0=qualsiasi)"
        Me.lbAnno.Tooltip = ""
        Me.lbAnno.UseMnemonic = False
        '
        'lbDatconsfin
        '
        Me.lbDatconsfin.AutoSize = True
        Me.lbDatconsfin.BackColor = System.Drawing.Color.Transparent
        Me.lbDatconsfin.Location = New System.Drawing.Point(292, 90)
        Me.lbDatconsfin.Name = "lbDatconsfin"
        Me.lbDatconsfin.NTSDbField = ""
        Me.lbDatconsfin.Size = New System.Drawing.Size(97, 13)
        Me.lbDatconsfin.TabIndex = 60
        Me.lbDatconsfin.Text = "alla data consegna"
        Me.lbDatconsfin.Tooltip = ""
        Me.lbDatconsfin.UseMnemonic = False
        '
        'edDatconsfin
        '
        Me.edDatconsfin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatconsfin.EditValue = "01/01/1900"
        Me.edDatconsfin.Location = New System.Drawing.Point(419, 87)
        Me.edDatconsfin.Name = "edDatconsfin"
        Me.edDatconsfin.NTSDbField = ""
        Me.edDatconsfin.NTSForzaVisZoom = False
        Me.edDatconsfin.NTSOldValue = ""
        Me.edDatconsfin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatconsfin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatconsfin.Properties.AutoHeight = False
        Me.edDatconsfin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDatconsfin.Properties.MaxLength = 65536
        Me.edDatconsfin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatconsfin.Size = New System.Drawing.Size(84, 20)
        Me.edDatconsfin.TabIndex = 59
        '
        'edFasefin
        '
        Me.edFasefin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edFasefin.EditValue = "0"
        Me.edFasefin.Location = New System.Drawing.Point(419, 61)
        Me.edFasefin.Name = "edFasefin"
        Me.edFasefin.NTSDbField = ""
        Me.edFasefin.NTSFormat = "0"
        Me.edFasefin.NTSForzaVisZoom = False
        Me.edFasefin.NTSOldValue = ""
        Me.edFasefin.Properties.Appearance.Options.UseTextOptions = True
        Me.edFasefin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edFasefin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edFasefin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edFasefin.Properties.AutoHeight = False
        Me.edFasefin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edFasefin.Properties.MaxLength = 65536
        Me.edFasefin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edFasefin.Size = New System.Drawing.Size(61, 20)
        Me.edFasefin.TabIndex = 58
        '
        'lbFasefin
        '
        Me.lbFasefin.AutoSize = True
        Me.lbFasefin.BackColor = System.Drawing.Color.Transparent
        Me.lbFasefin.Location = New System.Drawing.Point(292, 64)
        Me.lbFasefin.Name = "lbFasefin"
        Me.lbFasefin.NTSDbField = ""
        Me.lbFasefin.Size = New System.Drawing.Size(37, 13)
        Me.lbFasefin.TabIndex = 57
        Me.lbFasefin.Text = "a fase"
        Me.lbFasefin.Tooltip = ""
        Me.lbFasefin.UseMnemonic = False
        '
        'edCodlavofin
        '
        Me.edCodlavofin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodlavofin.EditValue = "0"
        Me.edCodlavofin.Location = New System.Drawing.Point(419, 35)
        Me.edCodlavofin.Name = "edCodlavofin"
        Me.edCodlavofin.NTSDbField = ""
        Me.edCodlavofin.NTSFormat = "0"
        Me.edCodlavofin.NTSForzaVisZoom = False
        Me.edCodlavofin.NTSOldValue = ""
        Me.edCodlavofin.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodlavofin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodlavofin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodlavofin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodlavofin.Properties.AutoHeight = False
        Me.edCodlavofin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodlavofin.Properties.MaxLength = 65536
        Me.edCodlavofin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodlavofin.Size = New System.Drawing.Size(61, 20)
        Me.edCodlavofin.TabIndex = 56
        '
        'lbCodlavofin
        '
        Me.lbCodlavofin.AutoSize = True
        Me.lbCodlavofin.BackColor = System.Drawing.Color.Transparent
        Me.lbCodlavofin.Location = New System.Drawing.Point(292, 38)
        Me.lbCodlavofin.Name = "lbCodlavofin"
        Me.lbCodlavofin.NTSDbField = ""
        Me.lbCodlavofin.Size = New System.Drawing.Size(92, 13)
        Me.lbCodlavofin.TabIndex = 55
        Me.lbCodlavofin.Text = "a tipo lavorazione"
        Me.lbCodlavofin.Tooltip = ""
        Me.lbCodlavofin.UseMnemonic = False
        '
        'edCodcentfin
        '
        Me.edCodcentfin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodcentfin.EditValue = "0"
        Me.edCodcentfin.Location = New System.Drawing.Point(419, 9)
        Me.edCodcentfin.Name = "edCodcentfin"
        Me.edCodcentfin.NTSDbField = ""
        Me.edCodcentfin.NTSFormat = "0"
        Me.edCodcentfin.NTSForzaVisZoom = False
        Me.edCodcentfin.NTSOldValue = ""
        Me.edCodcentfin.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodcentfin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodcentfin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodcentfin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodcentfin.Properties.AutoHeight = False
        Me.edCodcentfin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodcentfin.Properties.MaxLength = 65536
        Me.edCodcentfin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodcentfin.Size = New System.Drawing.Size(61, 20)
        Me.edCodcentfin.TabIndex = 54
        '
        'lbCodcentfin
        '
        Me.lbCodcentfin.AutoSize = True
        Me.lbCodcentfin.BackColor = System.Drawing.Color.Transparent
        Me.lbCodcentfin.Location = New System.Drawing.Point(292, 12)
        Me.lbCodcentfin.Name = "lbCodcentfin"
        Me.lbCodcentfin.NTSDbField = ""
        Me.lbCodcentfin.Size = New System.Drawing.Size(105, 13)
        Me.lbCodcentfin.TabIndex = 53
        Me.lbCodcentfin.Text = "a centro lavorazione"
        Me.lbCodcentfin.Tooltip = ""
        Me.lbCodcentfin.UseMnemonic = False
        '
        'edCodartini
        '
        Me.edCodartini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodartini.EditValue = ""
        Me.edCodartini.Location = New System.Drawing.Point(138, 113)
        Me.edCodartini.Name = "edCodartini"
        Me.edCodartini.NTSDbField = ""
        Me.edCodartini.NTSForzaVisZoom = False
        Me.edCodartini.NTSOldValue = ""
        Me.edCodartini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodartini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodartini.Properties.AutoHeight = False
        Me.edCodartini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodartini.Properties.MaxLength = 65536
        Me.edCodartini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodartini.Size = New System.Drawing.Size(151, 20)
        Me.edCodartini.TabIndex = 52
        '
        'lbCodartini
        '
        Me.lbCodartini.AutoSize = True
        Me.lbCodartini.BackColor = System.Drawing.Color.Transparent
        Me.lbCodartini.Location = New System.Drawing.Point(11, 116)
        Me.lbCodartini.Name = "lbCodartini"
        Me.lbCodartini.NTSDbField = ""
        Me.lbCodartini.Size = New System.Drawing.Size(43, 13)
        Me.lbCodartini.TabIndex = 51
        Me.lbCodartini.Text = "Articolo"
        Me.lbCodartini.Tooltip = ""
        Me.lbCodartini.UseMnemonic = False
        '
        'lbDatconsini
        '
        Me.lbDatconsini.AutoSize = True
        Me.lbDatconsini.BackColor = System.Drawing.Color.Transparent
        Me.lbDatconsini.Location = New System.Drawing.Point(11, 90)
        Me.lbDatconsini.Name = "lbDatconsini"
        Me.lbDatconsini.NTSDbField = ""
        Me.lbDatconsini.Size = New System.Drawing.Size(104, 13)
        Me.lbDatconsini.TabIndex = 50
        Me.lbDatconsini.Text = "Dalla data consegna"
        Me.lbDatconsini.Tooltip = ""
        Me.lbDatconsini.UseMnemonic = False
        '
        'edDatconsini
        '
        Me.edDatconsini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatconsini.EditValue = "01/01/1900"
        Me.edDatconsini.Location = New System.Drawing.Point(138, 87)
        Me.edDatconsini.Name = "edDatconsini"
        Me.edDatconsini.NTSDbField = ""
        Me.edDatconsini.NTSForzaVisZoom = False
        Me.edDatconsini.NTSOldValue = ""
        Me.edDatconsini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatconsini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatconsini.Properties.AutoHeight = False
        Me.edDatconsini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDatconsini.Properties.MaxLength = 65536
        Me.edDatconsini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatconsini.Size = New System.Drawing.Size(84, 20)
        Me.edDatconsini.TabIndex = 49
        '
        'edFaseini
        '
        Me.edFaseini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edFaseini.EditValue = "0"
        Me.edFaseini.Location = New System.Drawing.Point(138, 61)
        Me.edFaseini.Name = "edFaseini"
        Me.edFaseini.NTSDbField = ""
        Me.edFaseini.NTSFormat = "0"
        Me.edFaseini.NTSForzaVisZoom = False
        Me.edFaseini.NTSOldValue = ""
        Me.edFaseini.Properties.Appearance.Options.UseTextOptions = True
        Me.edFaseini.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edFaseini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edFaseini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edFaseini.Properties.AutoHeight = False
        Me.edFaseini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edFaseini.Properties.MaxLength = 65536
        Me.edFaseini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edFaseini.Size = New System.Drawing.Size(61, 20)
        Me.edFaseini.TabIndex = 48
        '
        'lbFaseini
        '
        Me.lbFaseini.AutoSize = True
        Me.lbFaseini.BackColor = System.Drawing.Color.Transparent
        Me.lbFaseini.Location = New System.Drawing.Point(11, 64)
        Me.lbFaseini.Name = "lbFaseini"
        Me.lbFaseini.NTSDbField = ""
        Me.lbFaseini.Size = New System.Drawing.Size(44, 13)
        Me.lbFaseini.TabIndex = 47
        Me.lbFaseini.Text = "Da fase"
        Me.lbFaseini.Tooltip = ""
        Me.lbFaseini.UseMnemonic = False
        '
        'edCodlavoini
        '
        Me.edCodlavoini.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edCodlavoini.EditValue = "0"
        Me.edCodlavoini.Location = New System.Drawing.Point(138, 35)
        Me.edCodlavoini.Name = "edCodlavoini"
        Me.edCodlavoini.NTSDbField = ""
        Me.edCodlavoini.NTSFormat = "0"
        Me.edCodlavoini.NTSForzaVisZoom = False
        Me.edCodlavoini.NTSOldValue = ""
        Me.edCodlavoini.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodlavoini.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodlavoini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodlavoini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodlavoini.Properties.AutoHeight = False
        Me.edCodlavoini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodlavoini.Properties.MaxLength = 65536
        Me.edCodlavoini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodlavoini.Size = New System.Drawing.Size(61, 20)
        Me.edCodlavoini.TabIndex = 46
        '
        'lbCodlavoini
        '
        Me.lbCodlavoini.AutoSize = True
        Me.lbCodlavoini.BackColor = System.Drawing.Color.Transparent
        Me.lbCodlavoini.Location = New System.Drawing.Point(11, 38)
        Me.lbCodlavoini.Name = "lbCodlavoini"
        Me.lbCodlavoini.NTSDbField = ""
        Me.lbCodlavoini.Size = New System.Drawing.Size(99, 13)
        Me.lbCodlavoini.TabIndex = 45
        Me.lbCodlavoini.Text = "Da tipo lavorazione"
        Me.lbCodlavoini.Tooltip = ""
        Me.lbCodlavoini.UseMnemonic = False
        '
        'edCodcentini
        '
        Me.edCodcentini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodcentini.EditValue = "0"
        Me.edCodcentini.Location = New System.Drawing.Point(138, 9)
        Me.edCodcentini.Name = "edCodcentini"
        Me.edCodcentini.NTSDbField = ""
        Me.edCodcentini.NTSFormat = "0"
        Me.edCodcentini.NTSForzaVisZoom = False
        Me.edCodcentini.NTSOldValue = ""
        Me.edCodcentini.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodcentini.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodcentini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodcentini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodcentini.Properties.AutoHeight = False
        Me.edCodcentini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodcentini.Properties.MaxLength = 65536
        Me.edCodcentini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodcentini.Size = New System.Drawing.Size(61, 20)
        Me.edCodcentini.TabIndex = 44
        '
        'cmdOk
        '
        Me.cmdOk.ImagePath = ""
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(564, 38)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.NTSContextMenu = Nothing
        Me.cmdOk.Size = New System.Drawing.Size(90, 26)
        Me.cmdOk.TabIndex = 43
        Me.cmdOk.Text = "Selez&iona"
        '
        'cmdContinue
        '
        Me.cmdContinue.ImagePath = ""
        Me.cmdContinue.ImageText = ""
        Me.cmdContinue.Location = New System.Drawing.Point(564, 12)
        Me.cmdContinue.Name = "cmdContinue"
        Me.cmdContinue.NTSContextMenu = Nothing
        Me.cmdContinue.Size = New System.Drawing.Size(90, 26)
        Me.cmdContinue.TabIndex = 42
        Me.cmdContinue.Text = "&Ricerca"
        '
        'lbCodcentini
        '
        Me.lbCodcentini.AutoSize = True
        Me.lbCodcentini.BackColor = System.Drawing.Color.Transparent
        Me.lbCodcentini.Location = New System.Drawing.Point(11, 12)
        Me.lbCodcentini.Name = "lbCodcentini"
        Me.lbCodcentini.NTSDbField = ""
        Me.lbCodcentini.Size = New System.Drawing.Size(112, 13)
        Me.lbCodcentini.TabIndex = 41
        Me.lbCodcentini.Text = "Da centro lavorazione"
        Me.lbCodcentini.Tooltip = ""
        Me.lbCodcentini.UseMnemonic = False
        '
        'FRMDBTTA1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(673, 442)
        Me.Controls.Add(Me.pnTtat)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMDBTTA1"
        Me.Text = "ZOOM LAVORAZIONI DA ESEGUIRE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTtat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTtat.ResumeLayout(False)
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFill.ResumeLayout(False)
        CType(Me.grTtat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvTtat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        CType(Me.fmTipo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTipo.ResumeLayout(False)
        Me.fmTipo.PerformLayout()
        CType(Me.opTipo1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opTipo0.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmOrdine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmOrdine.ResumeLayout(False)
        Me.fmOrdine.PerformLayout()
        CType(Me.ckSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumordfin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumordini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatconsfin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edFasefin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodlavofin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodcentfin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodartini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatconsini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edFaseini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodlavoini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodcentini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
