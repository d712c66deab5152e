Partial Public Class FRMCSHLPG
    Inherits SytaVan.FRM__CHIL

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnHlpg = New SytaVan.NTSPanel
        Me.grHlpg = New SytaVan.NTSGrid
        Me.grvHlpg = New SytaVan.NTSGridView
        Me.codditt = New SytaVan.NTSGridColumn
        Me.instid = New SytaVan.NTSGridColumn
        Me.tt_riga = New SytaVan.NTSGridColumn
        Me.xx_ora = New SytaVan.NTSGridColumn
        Me.tt_ora = New SytaVan.NTSGridColumn
        Me.tt_testo01 = New SytaVan.NTSGridColumn
        Me.tt_ncol01 = New SytaVan.NTSGridColumn
        Me.tt_testo02 = New SytaVan.NTSGridColumn
        Me.tt_ncol02 = New SytaVan.NTSGridColumn
        Me.tt_testo03 = New SytaVan.NTSGridColumn
        Me.tt_ncol03 = New SytaVan.NTSGridColumn
        Me.tt_testo04 = New SytaVan.NTSGridColumn
        Me.tt_ncol04 = New SytaVan.NTSGridColumn
        Me.tt_testo05 = New SytaVan.NTSGridColumn
        Me.tt_ncol05 = New SytaVan.NTSGridColumn
        Me.tt_testo06 = New SytaVan.NTSGridColumn
        Me.tt_ncol06 = New SytaVan.NTSGridColumn
        Me.tt_testo07 = New SytaVan.NTSGridColumn
        Me.tt_ncol07 = New SytaVan.NTSGridColumn
        Me.tt_testo08 = New SytaVan.NTSGridColumn
        Me.tt_ncol08 = New SytaVan.NTSGridColumn
        Me.tt_testo09 = New SytaVan.NTSGridColumn
        Me.tt_ncol09 = New SytaVan.NTSGridColumn
        Me.tt_testo10 = New SytaVan.NTSGridColumn
        Me.tt_ncol10 = New SytaVan.NTSGridColumn
        Me.tt_testo11 = New SytaVan.NTSGridColumn
        Me.tt_ncol11 = New SytaVan.NTSGridColumn
        Me.tt_testo12 = New SytaVan.NTSGridColumn
        Me.tt_ncol12 = New SytaVan.NTSGridColumn
        Me.tt_testo13 = New SytaVan.NTSGridColumn
        Me.tt_ncol13 = New SytaVan.NTSGridColumn
        Me.tt_testo14 = New SytaVan.NTSGridColumn
        Me.tt_ncol14 = New SytaVan.NTSGridColumn
        Me.tt_testo15 = New SytaVan.NTSGridColumn
        Me.tt_ncol15 = New SytaVan.NTSGridColumn
        Me.tt_testo16 = New SytaVan.NTSGridColumn
        Me.tt_ncol16 = New SytaVan.NTSGridColumn
        Me.tt_testo17 = New SytaVan.NTSGridColumn
        Me.tt_ncol17 = New SytaVan.NTSGridColumn
        Me.tt_testo18 = New SytaVan.NTSGridColumn
        Me.tt_ncol18 = New SytaVan.NTSGridColumn
        Me.tt_testo19 = New SytaVan.NTSGridColumn
        Me.tt_ncol19 = New SytaVan.NTSGridColumn
        Me.tt_testo20 = New SytaVan.NTSGridColumn
        Me.tt_ncol20 = New SytaVan.NTSGridColumn
        Me.tt_testo21 = New SytaVan.NTSGridColumn
        Me.tt_ncol21 = New SytaVan.NTSGridColumn
        Me.tt_testo22 = New SytaVan.NTSGridColumn
        Me.tt_ncol22 = New SytaVan.NTSGridColumn
        Me.tt_testo23 = New SytaVan.NTSGridColumn
        Me.tt_ncol23 = New SytaVan.NTSGridColumn
        Me.tt_testo24 = New SytaVan.NTSGridColumn
        Me.tt_ncol24 = New SytaVan.NTSGridColumn
        Me.tt_testo25 = New SytaVan.NTSGridColumn
        Me.tt_ncol25 = New SytaVan.NTSGridColumn
        Me.tt_testo26 = New SytaVan.NTSGridColumn
        Me.tt_ncol26 = New SytaVan.NTSGridColumn
        Me.tt_testo27 = New SytaVan.NTSGridColumn
        Me.tt_ncol27 = New SytaVan.NTSGridColumn
        Me.tt_testo28 = New SytaVan.NTSGridColumn
        Me.tt_ncol28 = New SytaVan.NTSGridColumn
        Me.tt_testo29 = New SytaVan.NTSGridColumn
        Me.tt_ncol29 = New SytaVan.NTSGridColumn
        Me.tt_testo30 = New SytaVan.NTSGridColumn
        Me.tt_ncol30 = New SytaVan.NTSGridColumn
        Me.pnTop = New SytaVan.NTSPanel
        Me.ckAncheNonConfermati = New SytaVan.NTSCheckBox
        Me.cmdSuccessivo = New SytaVan.NTSButton
        Me.cmdPrecedente = New SytaVan.NTSButton
        Me.lbDataPiano = New SytaVan.NTSLabel
        Me.cmdConferma = New SytaVan.NTSButton
        Me.cmdDettaglio = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnHlpg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnHlpg.SuspendLayout()
        CType(Me.grHlpg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvHlpg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.ckAncheNonConfermati.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        '
        'frmAuto
        '
        Me.frmAuto.Appearance.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'pnHlpg
        '
        Me.pnHlpg.AllowDrop = True
        Me.pnHlpg.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnHlpg.Appearance.Options.UseBackColor = True
        Me.pnHlpg.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnHlpg.Controls.Add(Me.grHlpg)
        Me.pnHlpg.Controls.Add(Me.pnTop)
        Me.pnHlpg.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnHlpg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnHlpg.Location = New System.Drawing.Point(0, 0)
        Me.pnHlpg.Name = "pnHlpg"
        Me.pnHlpg.NTSActiveTrasparency = True
        Me.pnHlpg.Size = New System.Drawing.Size(615, 387)
        Me.pnHlpg.TabIndex = 0
        Me.pnHlpg.Text = "NtsPanel1"
        '
        'grHlpg
        '
        Me.grHlpg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grHlpg.EmbeddedNavigator.Name = ""
        Me.grHlpg.Location = New System.Drawing.Point(0, 87)
        Me.grHlpg.MainView = Me.grvHlpg
        Me.grHlpg.Name = "grHlpg"
        Me.grHlpg.Size = New System.Drawing.Size(615, 300)
        Me.grHlpg.TabIndex = 21
        Me.grHlpg.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvHlpg})
        '
        'grvHlpg
        '
        Me.grvHlpg.ActiveFilterEnabled = False
        Me.grvHlpg.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codditt, Me.instid, Me.tt_riga, Me.xx_ora, Me.tt_ora, Me.tt_testo01, Me.tt_ncol01, Me.tt_testo02, Me.tt_ncol02, Me.tt_testo03, Me.tt_ncol03, Me.tt_testo04, Me.tt_ncol04, Me.tt_testo05, Me.tt_ncol05, Me.tt_testo06, Me.tt_ncol06, Me.tt_testo07, Me.tt_ncol07, Me.tt_testo08, Me.tt_ncol08, Me.tt_testo09, Me.tt_ncol09, Me.tt_testo10, Me.tt_ncol10, Me.tt_testo11, Me.tt_ncol11, Me.tt_testo12, Me.tt_ncol12, Me.tt_testo13, Me.tt_ncol13, Me.tt_testo14, Me.tt_ncol14, Me.tt_testo15, Me.tt_ncol15, Me.tt_testo16, Me.tt_ncol16, Me.tt_testo17, Me.tt_ncol17, Me.tt_testo18, Me.tt_ncol18, Me.tt_testo19, Me.tt_ncol19, Me.tt_testo20, Me.tt_ncol20, Me.tt_testo21, Me.tt_ncol21, Me.tt_testo22, Me.tt_ncol22, Me.tt_testo23, Me.tt_ncol23, Me.tt_testo24, Me.tt_ncol24, Me.tt_testo25, Me.tt_ncol25, Me.tt_testo26, Me.tt_ncol26, Me.tt_testo27, Me.tt_ncol27, Me.tt_testo28, Me.tt_ncol28, Me.tt_testo29, Me.tt_ncol29, Me.tt_testo30, Me.tt_ncol30})
        Me.grvHlpg.Enabled = True
        Me.grvHlpg.GridControl = Me.grHlpg
        Me.grvHlpg.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvHlpg.MinRowHeight = 14
        Me.grvHlpg.Name = "grvHlpg"
        Me.grvHlpg.NTSAllowDelete = True
        Me.grvHlpg.NTSAllowInsert = True
        Me.grvHlpg.NTSAllowUpdate = True
        Me.grvHlpg.NTSMenuContext = Nothing
        Me.grvHlpg.OptionsCustomization.AllowRowSizing = True
        Me.grvHlpg.OptionsFilter.AllowFilterEditor = False
        Me.grvHlpg.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvHlpg.OptionsNavigation.UseTabKey = False
        Me.grvHlpg.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvHlpg.OptionsView.ColumnAutoWidth = False
        Me.grvHlpg.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvHlpg.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvHlpg.OptionsView.ShowGroupPanel = False
        Me.grvHlpg.RowHeight = 14
        '
        'codditt
        '
        Me.codditt.AppearanceCell.Options.UseBackColor = True
        Me.codditt.AppearanceCell.Options.UseTextOptions = True
        Me.codditt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.codditt.Caption = "codditt"
        Me.codditt.Enabled = True
        Me.codditt.FieldName = "codditt"
        Me.codditt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.codditt.Name = "codditt"
        Me.codditt.NTSRepositoryComboBox = Nothing
        Me.codditt.NTSRepositoryItemCheck = Nothing
        Me.codditt.NTSRepositoryItemMemo = Nothing
        Me.codditt.NTSRepositoryItemText = Nothing
        Me.codditt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.codditt.OptionsFilter.AllowFilter = False
        '
        'instid
        '
        Me.instid.AppearanceCell.Options.UseBackColor = True
        Me.instid.AppearanceCell.Options.UseTextOptions = True
        Me.instid.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.instid.Caption = "instid"
        Me.instid.Enabled = True
        Me.instid.FieldName = "instid"
        Me.instid.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.instid.Name = "instid"
        Me.instid.NTSRepositoryComboBox = Nothing
        Me.instid.NTSRepositoryItemCheck = Nothing
        Me.instid.NTSRepositoryItemMemo = Nothing
        Me.instid.NTSRepositoryItemText = Nothing
        Me.instid.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.instid.OptionsFilter.AllowFilter = False
        '
        'tt_riga
        '
        Me.tt_riga.AppearanceCell.Options.UseBackColor = True
        Me.tt_riga.AppearanceCell.Options.UseTextOptions = True
        Me.tt_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_riga.Caption = "tt_riga"
        Me.tt_riga.Enabled = True
        Me.tt_riga.FieldName = "tt_riga"
        Me.tt_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_riga.Name = "tt_riga"
        Me.tt_riga.NTSRepositoryComboBox = Nothing
        Me.tt_riga.NTSRepositoryItemCheck = Nothing
        Me.tt_riga.NTSRepositoryItemMemo = Nothing
        Me.tt_riga.NTSRepositoryItemText = Nothing
        Me.tt_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_riga.OptionsFilter.AllowFilter = False
        '
        'xx_ora
        '
        Me.xx_ora.AppearanceCell.Options.UseBackColor = True
        Me.xx_ora.AppearanceCell.Options.UseTextOptions = True
        Me.xx_ora.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_ora.Caption = "Ora"
        Me.xx_ora.Enabled = True
        Me.xx_ora.FieldName = "xx_ora"
        Me.xx_ora.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_ora.Name = "xx_ora"
        Me.xx_ora.NTSRepositoryComboBox = Nothing
        Me.xx_ora.NTSRepositoryItemCheck = Nothing
        Me.xx_ora.NTSRepositoryItemMemo = Nothing
        Me.xx_ora.NTSRepositoryItemText = Nothing
        Me.xx_ora.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_ora.OptionsFilter.AllowFilter = False
        Me.xx_ora.Visible = True
        Me.xx_ora.VisibleIndex = 0
        '
        'tt_ora
        '
        Me.tt_ora.AppearanceCell.Options.UseBackColor = True
        Me.tt_ora.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ora.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ora.Caption = "Ora"
        Me.tt_ora.Enabled = True
        Me.tt_ora.FieldName = "tt_ora"
        Me.tt_ora.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ora.Name = "tt_ora"
        Me.tt_ora.NTSRepositoryComboBox = Nothing
        Me.tt_ora.NTSRepositoryItemCheck = Nothing
        Me.tt_ora.NTSRepositoryItemMemo = Nothing
        Me.tt_ora.NTSRepositoryItemText = Nothing
        Me.tt_ora.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ora.OptionsFilter.AllowFilter = False
        '
        'tt_testo01
        '
        Me.tt_testo01.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo01.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo01.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo01.Caption = "Testo 1"
        Me.tt_testo01.Enabled = True
        Me.tt_testo01.FieldName = "tt_testo01"
        Me.tt_testo01.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo01.Name = "tt_testo01"
        Me.tt_testo01.NTSRepositoryComboBox = Nothing
        Me.tt_testo01.NTSRepositoryItemCheck = Nothing
        Me.tt_testo01.NTSRepositoryItemMemo = Nothing
        Me.tt_testo01.NTSRepositoryItemText = Nothing
        Me.tt_testo01.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo01.OptionsFilter.AllowFilter = False
        Me.tt_testo01.Visible = True
        Me.tt_testo01.VisibleIndex = 1
        '
        'tt_ncol01
        '
        Me.tt_ncol01.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol01.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol01.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol01.Caption = "Col1"
        Me.tt_ncol01.Enabled = True
        Me.tt_ncol01.FieldName = "tt_ncol01"
        Me.tt_ncol01.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol01.Name = "tt_ncol01"
        Me.tt_ncol01.NTSRepositoryComboBox = Nothing
        Me.tt_ncol01.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol01.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol01.NTSRepositoryItemText = Nothing
        Me.tt_ncol01.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol01.OptionsFilter.AllowFilter = False
        '
        'tt_testo02
        '
        Me.tt_testo02.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo02.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo02.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo02.Caption = "Testo 2"
        Me.tt_testo02.Enabled = True
        Me.tt_testo02.FieldName = "tt_testo02"
        Me.tt_testo02.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo02.Name = "tt_testo02"
        Me.tt_testo02.NTSRepositoryComboBox = Nothing
        Me.tt_testo02.NTSRepositoryItemCheck = Nothing
        Me.tt_testo02.NTSRepositoryItemMemo = Nothing
        Me.tt_testo02.NTSRepositoryItemText = Nothing
        Me.tt_testo02.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo02.OptionsFilter.AllowFilter = False
        Me.tt_testo02.Visible = True
        Me.tt_testo02.VisibleIndex = 2
        '
        'tt_ncol02
        '
        Me.tt_ncol02.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol02.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol02.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol02.Caption = "Col2"
        Me.tt_ncol02.Enabled = True
        Me.tt_ncol02.FieldName = "tt_ncol02"
        Me.tt_ncol02.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol02.Name = "tt_ncol02"
        Me.tt_ncol02.NTSRepositoryComboBox = Nothing
        Me.tt_ncol02.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol02.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol02.NTSRepositoryItemText = Nothing
        Me.tt_ncol02.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol02.OptionsFilter.AllowFilter = False
        '
        'tt_testo03
        '
        Me.tt_testo03.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo03.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo03.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo03.Caption = "Testo 3"
        Me.tt_testo03.Enabled = True
        Me.tt_testo03.FieldName = "tt_testo03"
        Me.tt_testo03.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo03.Name = "tt_testo03"
        Me.tt_testo03.NTSRepositoryComboBox = Nothing
        Me.tt_testo03.NTSRepositoryItemCheck = Nothing
        Me.tt_testo03.NTSRepositoryItemMemo = Nothing
        Me.tt_testo03.NTSRepositoryItemText = Nothing
        Me.tt_testo03.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo03.OptionsFilter.AllowFilter = False
        Me.tt_testo03.Visible = True
        Me.tt_testo03.VisibleIndex = 3
        '
        'tt_ncol03
        '
        Me.tt_ncol03.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol03.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol03.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol03.Caption = "Col3"
        Me.tt_ncol03.Enabled = True
        Me.tt_ncol03.FieldName = "tt_ncol03"
        Me.tt_ncol03.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol03.Name = "tt_ncol03"
        Me.tt_ncol03.NTSRepositoryComboBox = Nothing
        Me.tt_ncol03.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol03.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol03.NTSRepositoryItemText = Nothing
        Me.tt_ncol03.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol03.OptionsFilter.AllowFilter = False
        '
        'tt_testo04
        '
        Me.tt_testo04.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo04.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo04.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo04.Caption = "Testo 4"
        Me.tt_testo04.Enabled = True
        Me.tt_testo04.FieldName = "tt_testo04"
        Me.tt_testo04.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo04.Name = "tt_testo04"
        Me.tt_testo04.NTSRepositoryComboBox = Nothing
        Me.tt_testo04.NTSRepositoryItemCheck = Nothing
        Me.tt_testo04.NTSRepositoryItemMemo = Nothing
        Me.tt_testo04.NTSRepositoryItemText = Nothing
        Me.tt_testo04.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo04.OptionsFilter.AllowFilter = False
        Me.tt_testo04.Visible = True
        Me.tt_testo04.VisibleIndex = 4
        '
        'tt_ncol04
        '
        Me.tt_ncol04.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol04.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol04.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol04.Caption = "Col4"
        Me.tt_ncol04.Enabled = True
        Me.tt_ncol04.FieldName = "tt_ncol04"
        Me.tt_ncol04.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol04.Name = "tt_ncol04"
        Me.tt_ncol04.NTSRepositoryComboBox = Nothing
        Me.tt_ncol04.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol04.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol04.NTSRepositoryItemText = Nothing
        Me.tt_ncol04.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol04.OptionsFilter.AllowFilter = False
        '
        'tt_testo05
        '
        Me.tt_testo05.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo05.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo05.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo05.Caption = "Testo 5"
        Me.tt_testo05.Enabled = True
        Me.tt_testo05.FieldName = "tt_testo05"
        Me.tt_testo05.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo05.Name = "tt_testo05"
        Me.tt_testo05.NTSRepositoryComboBox = Nothing
        Me.tt_testo05.NTSRepositoryItemCheck = Nothing
        Me.tt_testo05.NTSRepositoryItemMemo = Nothing
        Me.tt_testo05.NTSRepositoryItemText = Nothing
        Me.tt_testo05.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo05.OptionsFilter.AllowFilter = False
        Me.tt_testo05.Visible = True
        Me.tt_testo05.VisibleIndex = 5
        '
        'tt_ncol05
        '
        Me.tt_ncol05.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol05.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol05.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol05.Caption = "Col5"
        Me.tt_ncol05.Enabled = True
        Me.tt_ncol05.FieldName = "tt_ncol05"
        Me.tt_ncol05.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol05.Name = "tt_ncol05"
        Me.tt_ncol05.NTSRepositoryComboBox = Nothing
        Me.tt_ncol05.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol05.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol05.NTSRepositoryItemText = Nothing
        Me.tt_ncol05.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol05.OptionsFilter.AllowFilter = False
        '
        'tt_testo06
        '
        Me.tt_testo06.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo06.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo06.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo06.Caption = "Testo 6"
        Me.tt_testo06.Enabled = True
        Me.tt_testo06.FieldName = "tt_testo06"
        Me.tt_testo06.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo06.Name = "tt_testo06"
        Me.tt_testo06.NTSRepositoryComboBox = Nothing
        Me.tt_testo06.NTSRepositoryItemCheck = Nothing
        Me.tt_testo06.NTSRepositoryItemMemo = Nothing
        Me.tt_testo06.NTSRepositoryItemText = Nothing
        Me.tt_testo06.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo06.OptionsFilter.AllowFilter = False
        Me.tt_testo06.Visible = True
        Me.tt_testo06.VisibleIndex = 6
        '
        'tt_ncol06
        '
        Me.tt_ncol06.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol06.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol06.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol06.Caption = "Col6"
        Me.tt_ncol06.Enabled = True
        Me.tt_ncol06.FieldName = "tt_ncol06"
        Me.tt_ncol06.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol06.Name = "tt_ncol06"
        Me.tt_ncol06.NTSRepositoryComboBox = Nothing
        Me.tt_ncol06.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol06.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol06.NTSRepositoryItemText = Nothing
        Me.tt_ncol06.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol06.OptionsFilter.AllowFilter = False
        '
        'tt_testo07
        '
        Me.tt_testo07.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo07.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo07.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo07.Caption = "Testo 7"
        Me.tt_testo07.Enabled = True
        Me.tt_testo07.FieldName = "tt_testo07"
        Me.tt_testo07.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo07.Name = "tt_testo07"
        Me.tt_testo07.NTSRepositoryComboBox = Nothing
        Me.tt_testo07.NTSRepositoryItemCheck = Nothing
        Me.tt_testo07.NTSRepositoryItemMemo = Nothing
        Me.tt_testo07.NTSRepositoryItemText = Nothing
        Me.tt_testo07.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo07.OptionsFilter.AllowFilter = False
        Me.tt_testo07.Visible = True
        Me.tt_testo07.VisibleIndex = 7
        '
        'tt_ncol07
        '
        Me.tt_ncol07.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol07.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol07.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol07.Caption = "Col7"
        Me.tt_ncol07.Enabled = True
        Me.tt_ncol07.FieldName = "tt_ncol07"
        Me.tt_ncol07.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol07.Name = "tt_ncol07"
        Me.tt_ncol07.NTSRepositoryComboBox = Nothing
        Me.tt_ncol07.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol07.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol07.NTSRepositoryItemText = Nothing
        Me.tt_ncol07.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol07.OptionsFilter.AllowFilter = False
        '
        'tt_testo08
        '
        Me.tt_testo08.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo08.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo08.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo08.Caption = "Testo 8"
        Me.tt_testo08.Enabled = True
        Me.tt_testo08.FieldName = "tt_testo08"
        Me.tt_testo08.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo08.Name = "tt_testo08"
        Me.tt_testo08.NTSRepositoryComboBox = Nothing
        Me.tt_testo08.NTSRepositoryItemCheck = Nothing
        Me.tt_testo08.NTSRepositoryItemMemo = Nothing
        Me.tt_testo08.NTSRepositoryItemText = Nothing
        Me.tt_testo08.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo08.OptionsFilter.AllowFilter = False
        Me.tt_testo08.Visible = True
        Me.tt_testo08.VisibleIndex = 8
        '
        'tt_ncol08
        '
        Me.tt_ncol08.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol08.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol08.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol08.Caption = "Col8"
        Me.tt_ncol08.Enabled = True
        Me.tt_ncol08.FieldName = "tt_ncol08"
        Me.tt_ncol08.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol08.Name = "tt_ncol08"
        Me.tt_ncol08.NTSRepositoryComboBox = Nothing
        Me.tt_ncol08.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol08.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol08.NTSRepositoryItemText = Nothing
        Me.tt_ncol08.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol08.OptionsFilter.AllowFilter = False
        '
        'tt_testo09
        '
        Me.tt_testo09.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo09.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo09.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo09.Caption = "Testo 9"
        Me.tt_testo09.Enabled = True
        Me.tt_testo09.FieldName = "tt_testo09"
        Me.tt_testo09.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo09.Name = "tt_testo09"
        Me.tt_testo09.NTSRepositoryComboBox = Nothing
        Me.tt_testo09.NTSRepositoryItemCheck = Nothing
        Me.tt_testo09.NTSRepositoryItemMemo = Nothing
        Me.tt_testo09.NTSRepositoryItemText = Nothing
        Me.tt_testo09.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo09.OptionsFilter.AllowFilter = False
        Me.tt_testo09.Visible = True
        Me.tt_testo09.VisibleIndex = 9
        '
        'tt_ncol09
        '
        Me.tt_ncol09.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol09.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol09.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol09.Caption = "Col9"
        Me.tt_ncol09.Enabled = True
        Me.tt_ncol09.FieldName = "tt_ncol09"
        Me.tt_ncol09.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol09.Name = "tt_ncol09"
        Me.tt_ncol09.NTSRepositoryComboBox = Nothing
        Me.tt_ncol09.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol09.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol09.NTSRepositoryItemText = Nothing
        Me.tt_ncol09.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol09.OptionsFilter.AllowFilter = False
        '
        'tt_testo10
        '
        Me.tt_testo10.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo10.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo10.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo10.Caption = "Testo 10"
        Me.tt_testo10.Enabled = True
        Me.tt_testo10.FieldName = "tt_testo10"
        Me.tt_testo10.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo10.Name = "tt_testo10"
        Me.tt_testo10.NTSRepositoryComboBox = Nothing
        Me.tt_testo10.NTSRepositoryItemCheck = Nothing
        Me.tt_testo10.NTSRepositoryItemMemo = Nothing
        Me.tt_testo10.NTSRepositoryItemText = Nothing
        Me.tt_testo10.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo10.OptionsFilter.AllowFilter = False
        Me.tt_testo10.Visible = True
        Me.tt_testo10.VisibleIndex = 10
        '
        'tt_ncol10
        '
        Me.tt_ncol10.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol10.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol10.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol10.Caption = "Col10"
        Me.tt_ncol10.Enabled = True
        Me.tt_ncol10.FieldName = "tt_ncol10"
        Me.tt_ncol10.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol10.Name = "tt_ncol10"
        Me.tt_ncol10.NTSRepositoryComboBox = Nothing
        Me.tt_ncol10.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol10.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol10.NTSRepositoryItemText = Nothing
        Me.tt_ncol10.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol10.OptionsFilter.AllowFilter = False
        '
        'tt_testo11
        '
        Me.tt_testo11.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo11.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo11.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo11.Caption = "Testo 11"
        Me.tt_testo11.Enabled = True
        Me.tt_testo11.FieldName = "tt_testo11"
        Me.tt_testo11.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo11.Name = "tt_testo11"
        Me.tt_testo11.NTSRepositoryComboBox = Nothing
        Me.tt_testo11.NTSRepositoryItemCheck = Nothing
        Me.tt_testo11.NTSRepositoryItemMemo = Nothing
        Me.tt_testo11.NTSRepositoryItemText = Nothing
        Me.tt_testo11.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo11.OptionsFilter.AllowFilter = False
        Me.tt_testo11.Visible = True
        Me.tt_testo11.VisibleIndex = 11
        '
        'tt_ncol11
        '
        Me.tt_ncol11.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol11.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol11.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol11.Caption = "Col11"
        Me.tt_ncol11.Enabled = True
        Me.tt_ncol11.FieldName = "tt_ncol11"
        Me.tt_ncol11.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol11.Name = "tt_ncol11"
        Me.tt_ncol11.NTSRepositoryComboBox = Nothing
        Me.tt_ncol11.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol11.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol11.NTSRepositoryItemText = Nothing
        Me.tt_ncol11.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol11.OptionsFilter.AllowFilter = False
        '
        'tt_testo12
        '
        Me.tt_testo12.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo12.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo12.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo12.Caption = "Testo 12"
        Me.tt_testo12.Enabled = True
        Me.tt_testo12.FieldName = "tt_testo12"
        Me.tt_testo12.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo12.Name = "tt_testo12"
        Me.tt_testo12.NTSRepositoryComboBox = Nothing
        Me.tt_testo12.NTSRepositoryItemCheck = Nothing
        Me.tt_testo12.NTSRepositoryItemMemo = Nothing
        Me.tt_testo12.NTSRepositoryItemText = Nothing
        Me.tt_testo12.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo12.OptionsFilter.AllowFilter = False
        Me.tt_testo12.Visible = True
        Me.tt_testo12.VisibleIndex = 12
        '
        'tt_ncol12
        '
        Me.tt_ncol12.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol12.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol12.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol12.Caption = "Col12"
        Me.tt_ncol12.Enabled = True
        Me.tt_ncol12.FieldName = "tt_ncol12"
        Me.tt_ncol12.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol12.Name = "tt_ncol12"
        Me.tt_ncol12.NTSRepositoryComboBox = Nothing
        Me.tt_ncol12.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol12.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol12.NTSRepositoryItemText = Nothing
        Me.tt_ncol12.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol12.OptionsFilter.AllowFilter = False
        '
        'tt_testo13
        '
        Me.tt_testo13.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo13.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo13.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo13.Caption = "Testo 13"
        Me.tt_testo13.Enabled = True
        Me.tt_testo13.FieldName = "tt_testo13"
        Me.tt_testo13.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo13.Name = "tt_testo13"
        Me.tt_testo13.NTSRepositoryComboBox = Nothing
        Me.tt_testo13.NTSRepositoryItemCheck = Nothing
        Me.tt_testo13.NTSRepositoryItemMemo = Nothing
        Me.tt_testo13.NTSRepositoryItemText = Nothing
        Me.tt_testo13.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo13.OptionsFilter.AllowFilter = False
        Me.tt_testo13.Visible = True
        Me.tt_testo13.VisibleIndex = 13
        '
        'tt_ncol13
        '
        Me.tt_ncol13.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol13.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol13.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol13.Caption = "Col13"
        Me.tt_ncol13.Enabled = True
        Me.tt_ncol13.FieldName = "tt_ncol13"
        Me.tt_ncol13.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol13.Name = "tt_ncol13"
        Me.tt_ncol13.NTSRepositoryComboBox = Nothing
        Me.tt_ncol13.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol13.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol13.NTSRepositoryItemText = Nothing
        Me.tt_ncol13.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol13.OptionsFilter.AllowFilter = False
        '
        'tt_testo14
        '
        Me.tt_testo14.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo14.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo14.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo14.Caption = "Testo 14"
        Me.tt_testo14.Enabled = True
        Me.tt_testo14.FieldName = "tt_testo14"
        Me.tt_testo14.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo14.Name = "tt_testo14"
        Me.tt_testo14.NTSRepositoryComboBox = Nothing
        Me.tt_testo14.NTSRepositoryItemCheck = Nothing
        Me.tt_testo14.NTSRepositoryItemMemo = Nothing
        Me.tt_testo14.NTSRepositoryItemText = Nothing
        Me.tt_testo14.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo14.OptionsFilter.AllowFilter = False
        Me.tt_testo14.Visible = True
        Me.tt_testo14.VisibleIndex = 14
        '
        'tt_ncol14
        '
        Me.tt_ncol14.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol14.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol14.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol14.Caption = "Col14"
        Me.tt_ncol14.Enabled = True
        Me.tt_ncol14.FieldName = "tt_ncol14"
        Me.tt_ncol14.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol14.Name = "tt_ncol14"
        Me.tt_ncol14.NTSRepositoryComboBox = Nothing
        Me.tt_ncol14.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol14.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol14.NTSRepositoryItemText = Nothing
        Me.tt_ncol14.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol14.OptionsFilter.AllowFilter = False
        '
        'tt_testo15
        '
        Me.tt_testo15.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo15.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo15.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo15.Caption = "Testo 15"
        Me.tt_testo15.Enabled = True
        Me.tt_testo15.FieldName = "tt_testo15"
        Me.tt_testo15.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo15.Name = "tt_testo15"
        Me.tt_testo15.NTSRepositoryComboBox = Nothing
        Me.tt_testo15.NTSRepositoryItemCheck = Nothing
        Me.tt_testo15.NTSRepositoryItemMemo = Nothing
        Me.tt_testo15.NTSRepositoryItemText = Nothing
        Me.tt_testo15.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo15.OptionsFilter.AllowFilter = False
        Me.tt_testo15.Visible = True
        Me.tt_testo15.VisibleIndex = 15
        '
        'tt_ncol15
        '
        Me.tt_ncol15.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol15.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol15.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol15.Caption = "Col15"
        Me.tt_ncol15.Enabled = True
        Me.tt_ncol15.FieldName = "tt_ncol15"
        Me.tt_ncol15.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol15.Name = "tt_ncol15"
        Me.tt_ncol15.NTSRepositoryComboBox = Nothing
        Me.tt_ncol15.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol15.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol15.NTSRepositoryItemText = Nothing
        Me.tt_ncol15.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol15.OptionsFilter.AllowFilter = False
        '
        'tt_testo16
        '
        Me.tt_testo16.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo16.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo16.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo16.Caption = "Testo 16"
        Me.tt_testo16.Enabled = True
        Me.tt_testo16.FieldName = "tt_testo16"
        Me.tt_testo16.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo16.Name = "tt_testo16"
        Me.tt_testo16.NTSRepositoryComboBox = Nothing
        Me.tt_testo16.NTSRepositoryItemCheck = Nothing
        Me.tt_testo16.NTSRepositoryItemMemo = Nothing
        Me.tt_testo16.NTSRepositoryItemText = Nothing
        Me.tt_testo16.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo16.OptionsFilter.AllowFilter = False
        Me.tt_testo16.Visible = True
        Me.tt_testo16.VisibleIndex = 16
        '
        'tt_ncol16
        '
        Me.tt_ncol16.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol16.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol16.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol16.Caption = "Col16"
        Me.tt_ncol16.Enabled = True
        Me.tt_ncol16.FieldName = "tt_ncol16"
        Me.tt_ncol16.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol16.Name = "tt_ncol16"
        Me.tt_ncol16.NTSRepositoryComboBox = Nothing
        Me.tt_ncol16.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol16.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol16.NTSRepositoryItemText = Nothing
        Me.tt_ncol16.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol16.OptionsFilter.AllowFilter = False
        '
        'tt_testo17
        '
        Me.tt_testo17.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo17.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo17.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo17.Caption = "Testo 17"
        Me.tt_testo17.Enabled = True
        Me.tt_testo17.FieldName = "tt_testo17"
        Me.tt_testo17.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo17.Name = "tt_testo17"
        Me.tt_testo17.NTSRepositoryComboBox = Nothing
        Me.tt_testo17.NTSRepositoryItemCheck = Nothing
        Me.tt_testo17.NTSRepositoryItemMemo = Nothing
        Me.tt_testo17.NTSRepositoryItemText = Nothing
        Me.tt_testo17.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo17.OptionsFilter.AllowFilter = False
        Me.tt_testo17.Visible = True
        Me.tt_testo17.VisibleIndex = 17
        '
        'tt_ncol17
        '
        Me.tt_ncol17.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol17.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol17.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol17.Caption = "Col17"
        Me.tt_ncol17.Enabled = True
        Me.tt_ncol17.FieldName = "tt_ncol17"
        Me.tt_ncol17.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol17.Name = "tt_ncol17"
        Me.tt_ncol17.NTSRepositoryComboBox = Nothing
        Me.tt_ncol17.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol17.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol17.NTSRepositoryItemText = Nothing
        Me.tt_ncol17.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol17.OptionsFilter.AllowFilter = False
        '
        'tt_testo18
        '
        Me.tt_testo18.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo18.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo18.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo18.Caption = "Testo 18"
        Me.tt_testo18.Enabled = True
        Me.tt_testo18.FieldName = "tt_testo18"
        Me.tt_testo18.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo18.Name = "tt_testo18"
        Me.tt_testo18.NTSRepositoryComboBox = Nothing
        Me.tt_testo18.NTSRepositoryItemCheck = Nothing
        Me.tt_testo18.NTSRepositoryItemMemo = Nothing
        Me.tt_testo18.NTSRepositoryItemText = Nothing
        Me.tt_testo18.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo18.OptionsFilter.AllowFilter = False
        Me.tt_testo18.Visible = True
        Me.tt_testo18.VisibleIndex = 18
        '
        'tt_ncol18
        '
        Me.tt_ncol18.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol18.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol18.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol18.Caption = "Col18"
        Me.tt_ncol18.Enabled = True
        Me.tt_ncol18.FieldName = "tt_ncol18"
        Me.tt_ncol18.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol18.Name = "tt_ncol18"
        Me.tt_ncol18.NTSRepositoryComboBox = Nothing
        Me.tt_ncol18.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol18.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol18.NTSRepositoryItemText = Nothing
        Me.tt_ncol18.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol18.OptionsFilter.AllowFilter = False
        '
        'tt_testo19
        '
        Me.tt_testo19.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo19.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo19.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo19.Caption = "Testo 19"
        Me.tt_testo19.Enabled = True
        Me.tt_testo19.FieldName = "tt_testo19"
        Me.tt_testo19.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo19.Name = "tt_testo19"
        Me.tt_testo19.NTSRepositoryComboBox = Nothing
        Me.tt_testo19.NTSRepositoryItemCheck = Nothing
        Me.tt_testo19.NTSRepositoryItemMemo = Nothing
        Me.tt_testo19.NTSRepositoryItemText = Nothing
        Me.tt_testo19.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo19.OptionsFilter.AllowFilter = False
        Me.tt_testo19.Visible = True
        Me.tt_testo19.VisibleIndex = 19
        '
        'tt_ncol19
        '
        Me.tt_ncol19.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol19.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol19.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol19.Caption = "Col19"
        Me.tt_ncol19.Enabled = True
        Me.tt_ncol19.FieldName = "tt_ncol19"
        Me.tt_ncol19.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol19.Name = "tt_ncol19"
        Me.tt_ncol19.NTSRepositoryComboBox = Nothing
        Me.tt_ncol19.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol19.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol19.NTSRepositoryItemText = Nothing
        Me.tt_ncol19.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol19.OptionsFilter.AllowFilter = False
        '
        'tt_testo20
        '
        Me.tt_testo20.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo20.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo20.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo20.Caption = "Testo 20"
        Me.tt_testo20.Enabled = True
        Me.tt_testo20.FieldName = "tt_testo20"
        Me.tt_testo20.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo20.Name = "tt_testo20"
        Me.tt_testo20.NTSRepositoryComboBox = Nothing
        Me.tt_testo20.NTSRepositoryItemCheck = Nothing
        Me.tt_testo20.NTSRepositoryItemMemo = Nothing
        Me.tt_testo20.NTSRepositoryItemText = Nothing
        Me.tt_testo20.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo20.OptionsFilter.AllowFilter = False
        Me.tt_testo20.Visible = True
        Me.tt_testo20.VisibleIndex = 20
        '
        'tt_ncol20
        '
        Me.tt_ncol20.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol20.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol20.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol20.Caption = "Col20"
        Me.tt_ncol20.Enabled = True
        Me.tt_ncol20.FieldName = "tt_ncol20"
        Me.tt_ncol20.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol20.Name = "tt_ncol20"
        Me.tt_ncol20.NTSRepositoryComboBox = Nothing
        Me.tt_ncol20.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol20.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol20.NTSRepositoryItemText = Nothing
        Me.tt_ncol20.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol20.OptionsFilter.AllowFilter = False
        '
        'tt_testo21
        '
        Me.tt_testo21.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo21.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo21.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo21.Caption = "Testo 21"
        Me.tt_testo21.Enabled = True
        Me.tt_testo21.FieldName = "tt_testo21"
        Me.tt_testo21.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo21.Name = "tt_testo21"
        Me.tt_testo21.NTSRepositoryComboBox = Nothing
        Me.tt_testo21.NTSRepositoryItemCheck = Nothing
        Me.tt_testo21.NTSRepositoryItemMemo = Nothing
        Me.tt_testo21.NTSRepositoryItemText = Nothing
        Me.tt_testo21.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo21.OptionsFilter.AllowFilter = False
        Me.tt_testo21.Visible = True
        Me.tt_testo21.VisibleIndex = 21
        '
        'tt_ncol21
        '
        Me.tt_ncol21.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol21.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol21.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol21.Caption = "Col21"
        Me.tt_ncol21.Enabled = True
        Me.tt_ncol21.FieldName = "tt_ncol21"
        Me.tt_ncol21.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol21.Name = "tt_ncol21"
        Me.tt_ncol21.NTSRepositoryComboBox = Nothing
        Me.tt_ncol21.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol21.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol21.NTSRepositoryItemText = Nothing
        Me.tt_ncol21.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol21.OptionsFilter.AllowFilter = False
        '
        'tt_testo22
        '
        Me.tt_testo22.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo22.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo22.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo22.Caption = "Testo 22"
        Me.tt_testo22.Enabled = True
        Me.tt_testo22.FieldName = "tt_testo22"
        Me.tt_testo22.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo22.Name = "tt_testo22"
        Me.tt_testo22.NTSRepositoryComboBox = Nothing
        Me.tt_testo22.NTSRepositoryItemCheck = Nothing
        Me.tt_testo22.NTSRepositoryItemMemo = Nothing
        Me.tt_testo22.NTSRepositoryItemText = Nothing
        Me.tt_testo22.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo22.OptionsFilter.AllowFilter = False
        Me.tt_testo22.Visible = True
        Me.tt_testo22.VisibleIndex = 22
        '
        'tt_ncol22
        '
        Me.tt_ncol22.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol22.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol22.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol22.Caption = "Col22"
        Me.tt_ncol22.Enabled = True
        Me.tt_ncol22.FieldName = "tt_ncol22"
        Me.tt_ncol22.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol22.Name = "tt_ncol22"
        Me.tt_ncol22.NTSRepositoryComboBox = Nothing
        Me.tt_ncol22.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol22.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol22.NTSRepositoryItemText = Nothing
        Me.tt_ncol22.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol22.OptionsFilter.AllowFilter = False
        '
        'tt_testo23
        '
        Me.tt_testo23.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo23.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo23.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo23.Caption = "Testo 23"
        Me.tt_testo23.Enabled = True
        Me.tt_testo23.FieldName = "tt_testo23"
        Me.tt_testo23.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo23.Name = "tt_testo23"
        Me.tt_testo23.NTSRepositoryComboBox = Nothing
        Me.tt_testo23.NTSRepositoryItemCheck = Nothing
        Me.tt_testo23.NTSRepositoryItemMemo = Nothing
        Me.tt_testo23.NTSRepositoryItemText = Nothing
        Me.tt_testo23.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo23.OptionsFilter.AllowFilter = False
        Me.tt_testo23.Visible = True
        Me.tt_testo23.VisibleIndex = 23
        '
        'tt_ncol23
        '
        Me.tt_ncol23.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol23.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol23.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol23.Caption = "Col23"
        Me.tt_ncol23.Enabled = True
        Me.tt_ncol23.FieldName = "tt_ncol23"
        Me.tt_ncol23.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol23.Name = "tt_ncol23"
        Me.tt_ncol23.NTSRepositoryComboBox = Nothing
        Me.tt_ncol23.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol23.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol23.NTSRepositoryItemText = Nothing
        Me.tt_ncol23.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol23.OptionsFilter.AllowFilter = False
        '
        'tt_testo24
        '
        Me.tt_testo24.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo24.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo24.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo24.Caption = "Testo 24"
        Me.tt_testo24.Enabled = True
        Me.tt_testo24.FieldName = "tt_testo24"
        Me.tt_testo24.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo24.Name = "tt_testo24"
        Me.tt_testo24.NTSRepositoryComboBox = Nothing
        Me.tt_testo24.NTSRepositoryItemCheck = Nothing
        Me.tt_testo24.NTSRepositoryItemMemo = Nothing
        Me.tt_testo24.NTSRepositoryItemText = Nothing
        Me.tt_testo24.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo24.OptionsFilter.AllowFilter = False
        Me.tt_testo24.Visible = True
        Me.tt_testo24.VisibleIndex = 24
        '
        'tt_ncol24
        '
        Me.tt_ncol24.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol24.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol24.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol24.Caption = "Col24"
        Me.tt_ncol24.Enabled = True
        Me.tt_ncol24.FieldName = "tt_ncol24"
        Me.tt_ncol24.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol24.Name = "tt_ncol24"
        Me.tt_ncol24.NTSRepositoryComboBox = Nothing
        Me.tt_ncol24.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol24.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol24.NTSRepositoryItemText = Nothing
        Me.tt_ncol24.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol24.OptionsFilter.AllowFilter = False
        '
        'tt_testo25
        '
        Me.tt_testo25.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo25.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo25.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo25.Caption = "Testo 25"
        Me.tt_testo25.Enabled = True
        Me.tt_testo25.FieldName = "tt_testo25"
        Me.tt_testo25.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo25.Name = "tt_testo25"
        Me.tt_testo25.NTSRepositoryComboBox = Nothing
        Me.tt_testo25.NTSRepositoryItemCheck = Nothing
        Me.tt_testo25.NTSRepositoryItemMemo = Nothing
        Me.tt_testo25.NTSRepositoryItemText = Nothing
        Me.tt_testo25.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo25.OptionsFilter.AllowFilter = False
        Me.tt_testo25.Visible = True
        Me.tt_testo25.VisibleIndex = 25
        '
        'tt_ncol25
        '
        Me.tt_ncol25.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol25.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol25.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol25.Caption = "Col25"
        Me.tt_ncol25.Enabled = True
        Me.tt_ncol25.FieldName = "tt_ncol25"
        Me.tt_ncol25.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol25.Name = "tt_ncol25"
        Me.tt_ncol25.NTSRepositoryComboBox = Nothing
        Me.tt_ncol25.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol25.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol25.NTSRepositoryItemText = Nothing
        Me.tt_ncol25.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol25.OptionsFilter.AllowFilter = False
        '
        'tt_testo26
        '
        Me.tt_testo26.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo26.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo26.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo26.Caption = "Testo 26"
        Me.tt_testo26.Enabled = True
        Me.tt_testo26.FieldName = "tt_testo26"
        Me.tt_testo26.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo26.Name = "tt_testo26"
        Me.tt_testo26.NTSRepositoryComboBox = Nothing
        Me.tt_testo26.NTSRepositoryItemCheck = Nothing
        Me.tt_testo26.NTSRepositoryItemMemo = Nothing
        Me.tt_testo26.NTSRepositoryItemText = Nothing
        Me.tt_testo26.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo26.OptionsFilter.AllowFilter = False
        Me.tt_testo26.Visible = True
        Me.tt_testo26.VisibleIndex = 26
        '
        'tt_ncol26
        '
        Me.tt_ncol26.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol26.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol26.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol26.Caption = "Col26"
        Me.tt_ncol26.Enabled = True
        Me.tt_ncol26.FieldName = "tt_ncol26"
        Me.tt_ncol26.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol26.Name = "tt_ncol26"
        Me.tt_ncol26.NTSRepositoryComboBox = Nothing
        Me.tt_ncol26.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol26.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol26.NTSRepositoryItemText = Nothing
        Me.tt_ncol26.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol26.OptionsFilter.AllowFilter = False
        '
        'tt_testo27
        '
        Me.tt_testo27.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo27.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo27.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo27.Caption = "Testo 27"
        Me.tt_testo27.Enabled = True
        Me.tt_testo27.FieldName = "tt_testo27"
        Me.tt_testo27.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo27.Name = "tt_testo27"
        Me.tt_testo27.NTSRepositoryComboBox = Nothing
        Me.tt_testo27.NTSRepositoryItemCheck = Nothing
        Me.tt_testo27.NTSRepositoryItemMemo = Nothing
        Me.tt_testo27.NTSRepositoryItemText = Nothing
        Me.tt_testo27.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo27.OptionsFilter.AllowFilter = False
        Me.tt_testo27.Visible = True
        Me.tt_testo27.VisibleIndex = 27
        '
        'tt_ncol27
        '
        Me.tt_ncol27.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol27.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol27.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol27.Caption = "Col27"
        Me.tt_ncol27.Enabled = True
        Me.tt_ncol27.FieldName = "tt_ncol27"
        Me.tt_ncol27.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol27.Name = "tt_ncol27"
        Me.tt_ncol27.NTSRepositoryComboBox = Nothing
        Me.tt_ncol27.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol27.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol27.NTSRepositoryItemText = Nothing
        Me.tt_ncol27.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol27.OptionsFilter.AllowFilter = False
        '
        'tt_testo28
        '
        Me.tt_testo28.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo28.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo28.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo28.Caption = "Testo 28"
        Me.tt_testo28.Enabled = True
        Me.tt_testo28.FieldName = "tt_testo28"
        Me.tt_testo28.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo28.Name = "tt_testo28"
        Me.tt_testo28.NTSRepositoryComboBox = Nothing
        Me.tt_testo28.NTSRepositoryItemCheck = Nothing
        Me.tt_testo28.NTSRepositoryItemMemo = Nothing
        Me.tt_testo28.NTSRepositoryItemText = Nothing
        Me.tt_testo28.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo28.OptionsFilter.AllowFilter = False
        Me.tt_testo28.Visible = True
        Me.tt_testo28.VisibleIndex = 28
        '
        'tt_ncol28
        '
        Me.tt_ncol28.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol28.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol28.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol28.Caption = "Col28"
        Me.tt_ncol28.Enabled = True
        Me.tt_ncol28.FieldName = "tt_ncol28"
        Me.tt_ncol28.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol28.Name = "tt_ncol28"
        Me.tt_ncol28.NTSRepositoryComboBox = Nothing
        Me.tt_ncol28.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol28.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol28.NTSRepositoryItemText = Nothing
        Me.tt_ncol28.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol28.OptionsFilter.AllowFilter = False
        '
        'tt_testo29
        '
        Me.tt_testo29.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo29.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo29.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo29.Caption = "Testo 29"
        Me.tt_testo29.Enabled = True
        Me.tt_testo29.FieldName = "tt_testo29"
        Me.tt_testo29.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo29.Name = "tt_testo29"
        Me.tt_testo29.NTSRepositoryComboBox = Nothing
        Me.tt_testo29.NTSRepositoryItemCheck = Nothing
        Me.tt_testo29.NTSRepositoryItemMemo = Nothing
        Me.tt_testo29.NTSRepositoryItemText = Nothing
        Me.tt_testo29.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo29.OptionsFilter.AllowFilter = False
        Me.tt_testo29.Visible = True
        Me.tt_testo29.VisibleIndex = 29
        '
        'tt_ncol29
        '
        Me.tt_ncol29.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol29.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol29.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol29.Caption = "Col29"
        Me.tt_ncol29.Enabled = True
        Me.tt_ncol29.FieldName = "tt_ncol29"
        Me.tt_ncol29.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol29.Name = "tt_ncol29"
        Me.tt_ncol29.NTSRepositoryComboBox = Nothing
        Me.tt_ncol29.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol29.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol29.NTSRepositoryItemText = Nothing
        Me.tt_ncol29.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol29.OptionsFilter.AllowFilter = False
        '
        'tt_testo30
        '
        Me.tt_testo30.AppearanceCell.Options.UseBackColor = True
        Me.tt_testo30.AppearanceCell.Options.UseTextOptions = True
        Me.tt_testo30.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_testo30.Caption = "Testo 30"
        Me.tt_testo30.Enabled = True
        Me.tt_testo30.FieldName = "tt_testo30"
        Me.tt_testo30.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_testo30.Name = "tt_testo30"
        Me.tt_testo30.NTSRepositoryComboBox = Nothing
        Me.tt_testo30.NTSRepositoryItemCheck = Nothing
        Me.tt_testo30.NTSRepositoryItemMemo = Nothing
        Me.tt_testo30.NTSRepositoryItemText = Nothing
        Me.tt_testo30.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_testo30.OptionsFilter.AllowFilter = False
        Me.tt_testo30.Visible = True
        Me.tt_testo30.VisibleIndex = 30
        '
        'tt_ncol30
        '
        Me.tt_ncol30.AppearanceCell.Options.UseBackColor = True
        Me.tt_ncol30.AppearanceCell.Options.UseTextOptions = True
        Me.tt_ncol30.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_ncol30.Caption = "Col30"
        Me.tt_ncol30.Enabled = True
        Me.tt_ncol30.FieldName = "tt_ncol30"
        Me.tt_ncol30.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_ncol30.Name = "tt_ncol30"
        Me.tt_ncol30.NTSRepositoryComboBox = Nothing
        Me.tt_ncol30.NTSRepositoryItemCheck = Nothing
        Me.tt_ncol30.NTSRepositoryItemMemo = Nothing
        Me.tt_ncol30.NTSRepositoryItemText = Nothing
        Me.tt_ncol30.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_ncol30.OptionsFilter.AllowFilter = False
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.ckAncheNonConfermati)
        Me.pnTop.Controls.Add(Me.cmdSuccessivo)
        Me.pnTop.Controls.Add(Me.cmdPrecedente)
        Me.pnTop.Controls.Add(Me.lbDataPiano)
        Me.pnTop.Controls.Add(Me.cmdConferma)
        Me.pnTop.Controls.Add(Me.cmdDettaglio)
        Me.pnTop.Controls.Add(Me.cmdAnnulla)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 0)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.NTSActiveTrasparency = True
        Me.pnTop.Size = New System.Drawing.Size(615, 87)
        Me.pnTop.TabIndex = 20
        Me.pnTop.Text = "NtsPanel1"
        '
        'ckAncheNonConfermati
        '
        Me.ckAncheNonConfermati.Location = New System.Drawing.Point(3, 67)
        Me.ckAncheNonConfermati.Name = "ckAncheNonConfermati"
        Me.ckAncheNonConfermati.NTSCheckValue = "S"
        Me.ckAncheNonConfermati.NTSUnCheckValue = "N"
        Me.ckAncheNonConfermati.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAncheNonConfermati.Properties.Appearance.Options.UseBackColor = True
        Me.ckAncheNonConfermati.Properties.AutoHeight = False
        Me.ckAncheNonConfermati.Properties.Caption = "Anche non confermati customer service"
        Me.ckAncheNonConfermati.Size = New System.Drawing.Size(229, 14)
        Me.ckAncheNonConfermati.TabIndex = 24
        '
        'cmdSuccessivo
        '
        Me.cmdSuccessivo.ImageText = ""
        Me.cmdSuccessivo.Location = New System.Drawing.Point(200, 6)
        Me.cmdSuccessivo.Name = "cmdSuccessivo"
        Me.cmdSuccessivo.NTSContextMenu = Nothing
        Me.cmdSuccessivo.Size = New System.Drawing.Size(68, 26)
        Me.cmdSuccessivo.TabIndex = 22
        Me.cmdSuccessivo.Text = "Successivo"
        '
        'cmdPrecedente
        '
        Me.cmdPrecedente.ImageText = ""
        Me.cmdPrecedente.Location = New System.Drawing.Point(3, 6)
        Me.cmdPrecedente.Name = "cmdPrecedente"
        Me.cmdPrecedente.NTSContextMenu = Nothing
        Me.cmdPrecedente.Size = New System.Drawing.Size(68, 26)
        Me.cmdPrecedente.TabIndex = 21
        Me.cmdPrecedente.Text = "Precedente"
        '
        'lbDataPiano
        '
        Me.lbDataPiano.BackColor = System.Drawing.Color.Transparent
        Me.lbDataPiano.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDataPiano.Location = New System.Drawing.Point(87, 9)
        Me.lbDataPiano.Name = "lbDataPiano"
        Me.lbDataPiano.NTSDbField = ""
        Me.lbDataPiano.Size = New System.Drawing.Size(93, 20)
        Me.lbDataPiano.TabIndex = 19
        Me.lbDataPiano.Tooltip = ""
        Me.lbDataPiano.UseMnemonic = False
        '
        'cmdConferma
        '
        Me.cmdConferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConferma.ImageText = ""
        Me.cmdConferma.Location = New System.Drawing.Point(509, 6)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.NTSContextMenu = Nothing
        Me.cmdConferma.Size = New System.Drawing.Size(94, 26)
        Me.cmdConferma.TabIndex = 4
        Me.cmdConferma.Text = "&Conferma"
        '
        'cmdDettaglio
        '
        Me.cmdDettaglio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDettaglio.ImageText = ""
        Me.cmdDettaglio.Location = New System.Drawing.Point(509, 32)
        Me.cmdDettaglio.Name = "cmdDettaglio"
        Me.cmdDettaglio.NTSContextMenu = Nothing
        Me.cmdDettaglio.Size = New System.Drawing.Size(94, 26)
        Me.cmdDettaglio.TabIndex = 7
        Me.cmdDettaglio.Text = "&Dettaglio..."
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(509, 58)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.NTSContextMenu = Nothing
        Me.cmdAnnulla.Size = New System.Drawing.Size(94, 26)
        Me.cmdAnnulla.TabIndex = 5
        Me.cmdAnnulla.Text = "Annulla"
        '
        'FRMCSHLPG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(615, 387)
        Me.Controls.Add(Me.pnHlpg)
        Me.Name = "FRMCSHLPG"
        Me.Text = "CALENDARIO"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnHlpg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnHlpg.ResumeLayout(False)
        CType(Me.grHlpg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvHlpg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        CType(Me.ckAncheNonConfermati.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
