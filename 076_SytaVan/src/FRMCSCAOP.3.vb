Option Strict Off
Option Explicit On
Partial Public Class FRMCSCAOP
    Inherits FRM__CHIL

    Private Sub InitializeComponent()
        Me.pnCaop = New SytaVan.NTSPanel()
        Me.grCaop = New SytaVan.NTSGrid()
        Me.grvCaop = New SytaVan.NTSGridView()
        Me.codditt = New SytaVan.NTSGridColumn()
        Me.instid = New SytaVan.NTSGridColumn()
        Me.tt_codorga = New SytaVan.NTSGridColumn()
        Me.tt_desorga = New SytaVan.NTSGridColumn()
        Me.tt_tempo01m = New SytaVan.NTSGridColumn()
        Me.tt_nimp01m = New SytaVan.NTSGridColumn()
        Me.tt_tempo01p = New SytaVan.NTSGridColumn()
        Me.tt_nimp01p = New SytaVan.NTSGridColumn()
        Me.tt_tempo02m = New SytaVan.NTSGridColumn()
        Me.tt_nimp02m = New SytaVan.NTSGridColumn()
        Me.tt_tempo02p = New SytaVan.NTSGridColumn()
        Me.tt_nimp02p = New SytaVan.NTSGridColumn()
        Me.tt_tempo03m = New SytaVan.NTSGridColumn()
        Me.tt_nimp03m = New SytaVan.NTSGridColumn()
        Me.tt_tempo03p = New SytaVan.NTSGridColumn()
        Me.tt_nimp03p = New SytaVan.NTSGridColumn()
        Me.tt_tempo04m = New SytaVan.NTSGridColumn()
        Me.tt_nimp04m = New SytaVan.NTSGridColumn()
        Me.tt_tempo04p = New SytaVan.NTSGridColumn()
        Me.tt_nimp04p = New SytaVan.NTSGridColumn()
        Me.tt_tempo05m = New SytaVan.NTSGridColumn()
        Me.tt_nimp05m = New SytaVan.NTSGridColumn()
        Me.tt_tempo05p = New SytaVan.NTSGridColumn()
        Me.tt_nimp05p = New SytaVan.NTSGridColumn()
        Me.tt_tempo06m = New SytaVan.NTSGridColumn()
        Me.tt_nimp06m = New SytaVan.NTSGridColumn()
        Me.tt_tempo06p = New SytaVan.NTSGridColumn()
        Me.tt_nimp06p = New SytaVan.NTSGridColumn()
        Me.tt_tempo07m = New SytaVan.NTSGridColumn()
        Me.tt_nimp07m = New SytaVan.NTSGridColumn()
        Me.tt_tempo07p = New SytaVan.NTSGridColumn()
        Me.tt_nimp07p = New SytaVan.NTSGridColumn()
        Me.tt_tempo08m = New SytaVan.NTSGridColumn()
        Me.tt_nimp08m = New SytaVan.NTSGridColumn()
        Me.tt_tempo08p = New SytaVan.NTSGridColumn()
        Me.tt_nimp08p = New SytaVan.NTSGridColumn()
        Me.tt_tempo09m = New SytaVan.NTSGridColumn()
        Me.tt_nimp09m = New SytaVan.NTSGridColumn()
        Me.tt_tempo09p = New SytaVan.NTSGridColumn()
        Me.tt_nimp09p = New SytaVan.NTSGridColumn()
        Me.tt_tempo10m = New SytaVan.NTSGridColumn()
        Me.tt_nimp10m = New SytaVan.NTSGridColumn()
        Me.tt_tempo10p = New SytaVan.NTSGridColumn()
        Me.tt_nimp10p = New SytaVan.NTSGridColumn()
        Me.tt_tempo11m = New SytaVan.NTSGridColumn()
        Me.tt_nimp11m = New SytaVan.NTSGridColumn()
        Me.tt_tempo11p = New SytaVan.NTSGridColumn()
        Me.tt_nimp11p = New SytaVan.NTSGridColumn()
        Me.tt_tempo12m = New SytaVan.NTSGridColumn()
        Me.tt_nimp12m = New SytaVan.NTSGridColumn()
        Me.tt_tempo12p = New SytaVan.NTSGridColumn()
        Me.tt_nimp12p = New SytaVan.NTSGridColumn()
        Me.tt_tempo13m = New SytaVan.NTSGridColumn()
        Me.tt_nimp13m = New SytaVan.NTSGridColumn()
        Me.tt_tempo13p = New SytaVan.NTSGridColumn()
        Me.tt_nimp13p = New SytaVan.NTSGridColumn()
        Me.tt_tempo14m = New SytaVan.NTSGridColumn()
        Me.tt_nimp14m = New SytaVan.NTSGridColumn()
        Me.tt_tempo14p = New SytaVan.NTSGridColumn()
        Me.tt_nimp14p = New SytaVan.NTSGridColumn()
        Me.tt_tempo15m = New SytaVan.NTSGridColumn()
        Me.tt_nimp15m = New SytaVan.NTSGridColumn()
        Me.tt_tempo15p = New SytaVan.NTSGridColumn()
        Me.tt_nimp15p = New SytaVan.NTSGridColumn()
        Me.pnTop = New SytaVan.NTSPanel()
        Me.ckAncheNonConfermati = New SytaVan.NTSCheckBox()
        Me.NtsGroupBox1 = New SytaVan.NTSGroupBox()
        Me.edMattinafin = New SytaVan.NTSTextBoxNum()
        Me.edMattinaini = New SytaVan.NTSTextBoxNum()
        Me.lbMattinafin = New SytaVan.NTSLabel()
        Me.lbMattinaini = New SytaVan.NTSLabel()
        Me.cmdConferma = New SytaVan.NTSButton()
        Me.NtsGroupBox3 = New SytaVan.NTSGroupBox()
        Me.lbLegenda6 = New SytaVan.NTSLabel()
        Me.lbLegenda5 = New SytaVan.NTSLabel()
        Me.lbLegenda4 = New SytaVan.NTSLabel()
        Me.lbLegenda3 = New SytaVan.NTSLabel()
        Me.lbLegenda2 = New SytaVan.NTSLabel()
        Me.lbLegenda1 = New SytaVan.NTSLabel()
        Me.lbLegenda6x = New SytaVan.NTSLabel()
        Me.lbLegenda5x = New SytaVan.NTSLabel()
        Me.lbLegenda4x = New SytaVan.NTSLabel()
        Me.lbLegenda1x = New SytaVan.NTSLabel()
        Me.lbLegenda3x = New SytaVan.NTSLabel()
        Me.lbLegenda2x = New SytaVan.NTSLabel()
        Me.cmdAnnulla = New SytaVan.NTSButton()
        Me.NtsGroupBox2 = New SytaVan.NTSGroupBox()
        Me.edPomeriggiofin = New SytaVan.NTSTextBoxNum()
        Me.edPomeriggioini = New SytaVan.NTSTextBoxNum()
        Me.lbPomeriggiofin = New SytaVan.NTSLabel()
        Me.lbPomeriggioini = New SytaVan.NTSLabel()
        Me.cmdElenco = New SytaVan.NTSButton()
        Me.cmdPianoGiornaliero = New SytaVan.NTSButton()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCaop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCaop.SuspendLayout()
        CType(Me.grCaop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvCaop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.ckAncheNonConfermati.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsGroupBox1.SuspendLayout()
        CType(Me.edMattinafin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edMattinaini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsGroupBox3.SuspendLayout()
        CType(Me.NtsGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsGroupBox2.SuspendLayout()
        CType(Me.edPomeriggiofin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPomeriggioini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'pnCaop
        '
        Me.pnCaop.AllowDrop = True
        Me.pnCaop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCaop.Appearance.Options.UseBackColor = True
        Me.pnCaop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.[Default]
        Me.pnCaop.Controls.Add(Me.grCaop)
        Me.pnCaop.Controls.Add(Me.pnTop)
        Me.pnCaop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCaop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnCaop.Location = New System.Drawing.Point(0, 0)
        Me.pnCaop.Name = "pnCaop"
        Me.pnCaop.NTSActiveTrasparency = True
        Me.pnCaop.Size = New System.Drawing.Size(678, 399)
        Me.pnCaop.TabIndex = 0
        Me.pnCaop.Text = "NtsPanel1"
        '
        'grCaop
        '
        Me.grCaop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grCaop.EmbeddedNavigator.Name = ""
        Me.grCaop.Location = New System.Drawing.Point(0, 166)
        Me.grCaop.MainView = Me.grvCaop
        Me.grCaop.Name = "grCaop"
        Me.grCaop.Size = New System.Drawing.Size(678, 233)
        Me.grCaop.TabIndex = 25
        Me.grCaop.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvCaop})
        '
        'grvCaop
        '
        Me.grvCaop.ActiveFilterEnabled = False
        Me.grvCaop.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codditt, Me.instid, Me.tt_codorga, Me.tt_desorga, Me.tt_tempo01m, Me.tt_nimp01m, Me.tt_tempo01p, Me.tt_nimp01p, Me.tt_tempo02m, Me.tt_nimp02m, Me.tt_tempo02p, Me.tt_nimp02p, Me.tt_tempo03m, Me.tt_nimp03m, Me.tt_tempo03p, Me.tt_nimp03p, Me.tt_tempo04m, Me.tt_nimp04m, Me.tt_tempo04p, Me.tt_nimp04p, Me.tt_tempo05m, Me.tt_nimp05m, Me.tt_tempo05p, Me.tt_nimp05p, Me.tt_tempo06m, Me.tt_nimp06m, Me.tt_tempo06p, Me.tt_nimp06p, Me.tt_tempo07m, Me.tt_nimp07m, Me.tt_tempo07p, Me.tt_nimp07p, Me.tt_tempo08m, Me.tt_nimp08m, Me.tt_tempo08p, Me.tt_nimp08p, Me.tt_tempo09m, Me.tt_nimp09m, Me.tt_tempo09p, Me.tt_nimp09p, Me.tt_tempo10m, Me.tt_nimp10m, Me.tt_tempo10p, Me.tt_nimp10p, Me.tt_tempo11m, Me.tt_nimp11m, Me.tt_tempo11p, Me.tt_nimp11p, Me.tt_tempo12m, Me.tt_nimp12m, Me.tt_tempo12p, Me.tt_nimp12p, Me.tt_tempo13m, Me.tt_nimp13m, Me.tt_tempo13p, Me.tt_nimp13p, Me.tt_tempo14m, Me.tt_nimp14m, Me.tt_tempo14p, Me.tt_nimp14p, Me.tt_tempo15m, Me.tt_nimp15m, Me.tt_tempo15p, Me.tt_nimp15p})
        Me.grvCaop.Enabled = True
        Me.grvCaop.GridControl = Me.grCaop
        Me.grvCaop.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvCaop.MinRowHeight = 14
        Me.grvCaop.Name = "grvCaop"
        Me.grvCaop.NTSAllowDelete = True
        Me.grvCaop.NTSAllowInsert = True
        Me.grvCaop.NTSAllowUpdate = True
        Me.grvCaop.NTSMenuContext = Nothing
        Me.grvCaop.OptionsCustomization.AllowRowSizing = True
        Me.grvCaop.OptionsFilter.AllowFilterEditor = False
        Me.grvCaop.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvCaop.OptionsNavigation.UseTabKey = False
        Me.grvCaop.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvCaop.OptionsView.ColumnAutoWidth = False
        Me.grvCaop.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvCaop.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvCaop.OptionsView.ShowGroupPanel = False
        Me.grvCaop.RowHeight = 14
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
        'tt_codorga
        '
        Me.tt_codorga.AppearanceCell.Options.UseBackColor = True
        Me.tt_codorga.AppearanceCell.Options.UseTextOptions = True
        Me.tt_codorga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_codorga.Caption = "Codice"
        Me.tt_codorga.Enabled = True
        Me.tt_codorga.FieldName = "tt_codorga"
        Me.tt_codorga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_codorga.Name = "tt_codorga"
        Me.tt_codorga.NTSRepositoryComboBox = Nothing
        Me.tt_codorga.NTSRepositoryItemCheck = Nothing
        Me.tt_codorga.NTSRepositoryItemMemo = Nothing
        Me.tt_codorga.NTSRepositoryItemText = Nothing
        Me.tt_codorga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_codorga.OptionsFilter.AllowFilter = False
        Me.tt_codorga.Visible = True
        Me.tt_codorga.VisibleIndex = 0
        '
        'tt_desorga
        '
        Me.tt_desorga.AppearanceCell.Options.UseBackColor = True
        Me.tt_desorga.AppearanceCell.Options.UseTextOptions = True
        Me.tt_desorga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_desorga.Caption = "Nome operatore"
        Me.tt_desorga.Enabled = True
        Me.tt_desorga.FieldName = "tt_desorga"
        Me.tt_desorga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_desorga.Name = "tt_desorga"
        Me.tt_desorga.NTSRepositoryComboBox = Nothing
        Me.tt_desorga.NTSRepositoryItemCheck = Nothing
        Me.tt_desorga.NTSRepositoryItemMemo = Nothing
        Me.tt_desorga.NTSRepositoryItemText = Nothing
        Me.tt_desorga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_desorga.OptionsFilter.AllowFilter = False
        Me.tt_desorga.Visible = True
        Me.tt_desorga.VisibleIndex = 1
        '
        'tt_tempo01m
        '
        Me.tt_tempo01m.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo01m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo01m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo01m.Caption = "T. g 1 AM"
        Me.tt_tempo01m.Enabled = True
        Me.tt_tempo01m.FieldName = "tt_tempo01m"
        Me.tt_tempo01m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo01m.Name = "tt_tempo01m"
        Me.tt_tempo01m.NTSRepositoryComboBox = Nothing
        Me.tt_tempo01m.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo01m.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo01m.NTSRepositoryItemText = Nothing
        Me.tt_tempo01m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo01m.OptionsFilter.AllowFilter = False
        Me.tt_tempo01m.Visible = True
        Me.tt_tempo01m.VisibleIndex = 2
        '
        'tt_nimp01m
        '
        Me.tt_nimp01m.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp01m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp01m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp01m.Caption = "01 m"
        Me.tt_nimp01m.Enabled = True
        Me.tt_nimp01m.FieldName = "tt_nimp01m"
        Me.tt_nimp01m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp01m.Name = "tt_nimp01m"
        Me.tt_nimp01m.NTSRepositoryComboBox = Nothing
        Me.tt_nimp01m.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp01m.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp01m.NTSRepositoryItemText = Nothing
        Me.tt_nimp01m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp01m.OptionsFilter.AllowFilter = False
        Me.tt_nimp01m.Visible = True
        Me.tt_nimp01m.VisibleIndex = 3
        '
        'tt_tempo01p
        '
        Me.tt_tempo01p.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo01p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo01p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo01p.Caption = "T. g 1 PM"
        Me.tt_tempo01p.Enabled = True
        Me.tt_tempo01p.FieldName = "tt_tempo01p"
        Me.tt_tempo01p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo01p.Name = "tt_tempo01p"
        Me.tt_tempo01p.NTSRepositoryComboBox = Nothing
        Me.tt_tempo01p.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo01p.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo01p.NTSRepositoryItemText = Nothing
        Me.tt_tempo01p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo01p.OptionsFilter.AllowFilter = False
        Me.tt_tempo01p.Visible = True
        Me.tt_tempo01p.VisibleIndex = 4
        '
        'tt_nimp01p
        '
        Me.tt_nimp01p.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp01p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp01p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp01p.Caption = "01 p"
        Me.tt_nimp01p.Enabled = True
        Me.tt_nimp01p.FieldName = "tt_nimp01p"
        Me.tt_nimp01p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp01p.Name = "tt_nimp01p"
        Me.tt_nimp01p.NTSRepositoryComboBox = Nothing
        Me.tt_nimp01p.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp01p.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp01p.NTSRepositoryItemText = Nothing
        Me.tt_nimp01p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp01p.OptionsFilter.AllowFilter = False
        Me.tt_nimp01p.Visible = True
        Me.tt_nimp01p.VisibleIndex = 5
        '
        'tt_tempo02m
        '
        Me.tt_tempo02m.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo02m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo02m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo02m.Caption = "T. g 2 AM"
        Me.tt_tempo02m.Enabled = True
        Me.tt_tempo02m.FieldName = "tt_tempo02m"
        Me.tt_tempo02m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo02m.Name = "tt_tempo02m"
        Me.tt_tempo02m.NTSRepositoryComboBox = Nothing
        Me.tt_tempo02m.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo02m.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo02m.NTSRepositoryItemText = Nothing
        Me.tt_tempo02m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo02m.OptionsFilter.AllowFilter = False
        Me.tt_tempo02m.Visible = True
        Me.tt_tempo02m.VisibleIndex = 6
        '
        'tt_nimp02m
        '
        Me.tt_nimp02m.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp02m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp02m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp02m.Caption = "02 m"
        Me.tt_nimp02m.Enabled = True
        Me.tt_nimp02m.FieldName = "tt_nimp02m"
        Me.tt_nimp02m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp02m.Name = "tt_nimp02m"
        Me.tt_nimp02m.NTSRepositoryComboBox = Nothing
        Me.tt_nimp02m.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp02m.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp02m.NTSRepositoryItemText = Nothing
        Me.tt_nimp02m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp02m.OptionsFilter.AllowFilter = False
        Me.tt_nimp02m.Visible = True
        Me.tt_nimp02m.VisibleIndex = 7
        '
        'tt_tempo02p
        '
        Me.tt_tempo02p.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo02p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo02p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo02p.Caption = "T. g 2 PM"
        Me.tt_tempo02p.Enabled = True
        Me.tt_tempo02p.FieldName = "tt_tempo02p"
        Me.tt_tempo02p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo02p.Name = "tt_tempo02p"
        Me.tt_tempo02p.NTSRepositoryComboBox = Nothing
        Me.tt_tempo02p.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo02p.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo02p.NTSRepositoryItemText = Nothing
        Me.tt_tempo02p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo02p.OptionsFilter.AllowFilter = False
        Me.tt_tempo02p.Visible = True
        Me.tt_tempo02p.VisibleIndex = 8
        '
        'tt_nimp02p
        '
        Me.tt_nimp02p.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp02p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp02p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp02p.Caption = "02 p"
        Me.tt_nimp02p.Enabled = True
        Me.tt_nimp02p.FieldName = "tt_nimp02p"
        Me.tt_nimp02p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp02p.Name = "tt_nimp02p"
        Me.tt_nimp02p.NTSRepositoryComboBox = Nothing
        Me.tt_nimp02p.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp02p.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp02p.NTSRepositoryItemText = Nothing
        Me.tt_nimp02p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp02p.OptionsFilter.AllowFilter = False
        Me.tt_nimp02p.Visible = True
        Me.tt_nimp02p.VisibleIndex = 9
        '
        'tt_tempo03m
        '
        Me.tt_tempo03m.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo03m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo03m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo03m.Caption = "T. g 3 AM"
        Me.tt_tempo03m.Enabled = True
        Me.tt_tempo03m.FieldName = "tt_tempo03m"
        Me.tt_tempo03m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo03m.Name = "tt_tempo03m"
        Me.tt_tempo03m.NTSRepositoryComboBox = Nothing
        Me.tt_tempo03m.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo03m.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo03m.NTSRepositoryItemText = Nothing
        Me.tt_tempo03m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo03m.OptionsFilter.AllowFilter = False
        Me.tt_tempo03m.Visible = True
        Me.tt_tempo03m.VisibleIndex = 10
        '
        'tt_nimp03m
        '
        Me.tt_nimp03m.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp03m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp03m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp03m.Caption = "03 m"
        Me.tt_nimp03m.Enabled = True
        Me.tt_nimp03m.FieldName = "tt_nimp03m"
        Me.tt_nimp03m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp03m.Name = "tt_nimp03m"
        Me.tt_nimp03m.NTSRepositoryComboBox = Nothing
        Me.tt_nimp03m.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp03m.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp03m.NTSRepositoryItemText = Nothing
        Me.tt_nimp03m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp03m.OptionsFilter.AllowFilter = False
        Me.tt_nimp03m.Visible = True
        Me.tt_nimp03m.VisibleIndex = 11
        '
        'tt_tempo03p
        '
        Me.tt_tempo03p.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo03p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo03p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo03p.Caption = "T. g 3 PM"
        Me.tt_tempo03p.Enabled = True
        Me.tt_tempo03p.FieldName = "tt_tempo03p"
        Me.tt_tempo03p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo03p.Name = "tt_tempo03p"
        Me.tt_tempo03p.NTSRepositoryComboBox = Nothing
        Me.tt_tempo03p.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo03p.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo03p.NTSRepositoryItemText = Nothing
        Me.tt_tempo03p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo03p.OptionsFilter.AllowFilter = False
        Me.tt_tempo03p.Visible = True
        Me.tt_tempo03p.VisibleIndex = 12
        '
        'tt_nimp03p
        '
        Me.tt_nimp03p.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp03p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp03p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp03p.Caption = "03 p"
        Me.tt_nimp03p.Enabled = True
        Me.tt_nimp03p.FieldName = "tt_nimp03p"
        Me.tt_nimp03p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp03p.Name = "tt_nimp03p"
        Me.tt_nimp03p.NTSRepositoryComboBox = Nothing
        Me.tt_nimp03p.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp03p.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp03p.NTSRepositoryItemText = Nothing
        Me.tt_nimp03p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp03p.OptionsFilter.AllowFilter = False
        Me.tt_nimp03p.Visible = True
        Me.tt_nimp03p.VisibleIndex = 13
        '
        'tt_tempo04m
        '
        Me.tt_tempo04m.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo04m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo04m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo04m.Caption = "T. g 4 AM"
        Me.tt_tempo04m.Enabled = True
        Me.tt_tempo04m.FieldName = "tt_tempo04m"
        Me.tt_tempo04m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo04m.Name = "tt_tempo04m"
        Me.tt_tempo04m.NTSRepositoryComboBox = Nothing
        Me.tt_tempo04m.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo04m.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo04m.NTSRepositoryItemText = Nothing
        Me.tt_tempo04m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo04m.OptionsFilter.AllowFilter = False
        Me.tt_tempo04m.Visible = True
        Me.tt_tempo04m.VisibleIndex = 14
        '
        'tt_nimp04m
        '
        Me.tt_nimp04m.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp04m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp04m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp04m.Caption = "04 m"
        Me.tt_nimp04m.Enabled = True
        Me.tt_nimp04m.FieldName = "tt_nimp04m"
        Me.tt_nimp04m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp04m.Name = "tt_nimp04m"
        Me.tt_nimp04m.NTSRepositoryComboBox = Nothing
        Me.tt_nimp04m.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp04m.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp04m.NTSRepositoryItemText = Nothing
        Me.tt_nimp04m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp04m.OptionsFilter.AllowFilter = False
        Me.tt_nimp04m.Visible = True
        Me.tt_nimp04m.VisibleIndex = 15
        '
        'tt_tempo04p
        '
        Me.tt_tempo04p.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo04p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo04p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo04p.Caption = "T. g 4 PM"
        Me.tt_tempo04p.Enabled = True
        Me.tt_tempo04p.FieldName = "tt_tempo04p"
        Me.tt_tempo04p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo04p.Name = "tt_tempo04p"
        Me.tt_tempo04p.NTSRepositoryComboBox = Nothing
        Me.tt_tempo04p.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo04p.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo04p.NTSRepositoryItemText = Nothing
        Me.tt_tempo04p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo04p.OptionsFilter.AllowFilter = False
        Me.tt_tempo04p.Visible = True
        Me.tt_tempo04p.VisibleIndex = 16
        '
        'tt_nimp04p
        '
        Me.tt_nimp04p.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp04p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp04p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp04p.Caption = "04 p"
        Me.tt_nimp04p.Enabled = True
        Me.tt_nimp04p.FieldName = "tt_nimp04p"
        Me.tt_nimp04p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp04p.Name = "tt_nimp04p"
        Me.tt_nimp04p.NTSRepositoryComboBox = Nothing
        Me.tt_nimp04p.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp04p.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp04p.NTSRepositoryItemText = Nothing
        Me.tt_nimp04p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp04p.OptionsFilter.AllowFilter = False
        Me.tt_nimp04p.Visible = True
        Me.tt_nimp04p.VisibleIndex = 17
        '
        'tt_tempo05m
        '
        Me.tt_tempo05m.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo05m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo05m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo05m.Caption = "T. g 5 AM"
        Me.tt_tempo05m.Enabled = True
        Me.tt_tempo05m.FieldName = "tt_tempo05m"
        Me.tt_tempo05m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo05m.Name = "tt_tempo05m"
        Me.tt_tempo05m.NTSRepositoryComboBox = Nothing
        Me.tt_tempo05m.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo05m.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo05m.NTSRepositoryItemText = Nothing
        Me.tt_tempo05m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo05m.OptionsFilter.AllowFilter = False
        Me.tt_tempo05m.Visible = True
        Me.tt_tempo05m.VisibleIndex = 18
        '
        'tt_nimp05m
        '
        Me.tt_nimp05m.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp05m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp05m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp05m.Caption = "05 m"
        Me.tt_nimp05m.Enabled = True
        Me.tt_nimp05m.FieldName = "tt_nimp05m"
        Me.tt_nimp05m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp05m.Name = "tt_nimp05m"
        Me.tt_nimp05m.NTSRepositoryComboBox = Nothing
        Me.tt_nimp05m.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp05m.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp05m.NTSRepositoryItemText = Nothing
        Me.tt_nimp05m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp05m.OptionsFilter.AllowFilter = False
        Me.tt_nimp05m.Visible = True
        Me.tt_nimp05m.VisibleIndex = 19
        '
        'tt_tempo05p
        '
        Me.tt_tempo05p.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo05p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo05p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo05p.Caption = "T. g 5 PM"
        Me.tt_tempo05p.Enabled = True
        Me.tt_tempo05p.FieldName = "tt_tempo05p"
        Me.tt_tempo05p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo05p.Name = "tt_tempo05p"
        Me.tt_tempo05p.NTSRepositoryComboBox = Nothing
        Me.tt_tempo05p.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo05p.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo05p.NTSRepositoryItemText = Nothing
        Me.tt_tempo05p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo05p.OptionsFilter.AllowFilter = False
        Me.tt_tempo05p.Visible = True
        Me.tt_tempo05p.VisibleIndex = 20
        '
        'tt_nimp05p
        '
        Me.tt_nimp05p.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp05p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp05p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp05p.Caption = "05 p"
        Me.tt_nimp05p.Enabled = True
        Me.tt_nimp05p.FieldName = "tt_nimp05p"
        Me.tt_nimp05p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp05p.Name = "tt_nimp05p"
        Me.tt_nimp05p.NTSRepositoryComboBox = Nothing
        Me.tt_nimp05p.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp05p.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp05p.NTSRepositoryItemText = Nothing
        Me.tt_nimp05p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp05p.OptionsFilter.AllowFilter = False
        Me.tt_nimp05p.Visible = True
        Me.tt_nimp05p.VisibleIndex = 21
        '
        'tt_tempo06m
        '
        Me.tt_tempo06m.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo06m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo06m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo06m.Caption = "T. g 6 AM"
        Me.tt_tempo06m.Enabled = True
        Me.tt_tempo06m.FieldName = "tt_tempo06m"
        Me.tt_tempo06m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo06m.Name = "tt_tempo06m"
        Me.tt_tempo06m.NTSRepositoryComboBox = Nothing
        Me.tt_tempo06m.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo06m.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo06m.NTSRepositoryItemText = Nothing
        Me.tt_tempo06m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo06m.OptionsFilter.AllowFilter = False
        Me.tt_tempo06m.Visible = True
        Me.tt_tempo06m.VisibleIndex = 22
        '
        'tt_nimp06m
        '
        Me.tt_nimp06m.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp06m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp06m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp06m.Caption = "06 m"
        Me.tt_nimp06m.Enabled = True
        Me.tt_nimp06m.FieldName = "tt_nimp06m"
        Me.tt_nimp06m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp06m.Name = "tt_nimp06m"
        Me.tt_nimp06m.NTSRepositoryComboBox = Nothing
        Me.tt_nimp06m.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp06m.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp06m.NTSRepositoryItemText = Nothing
        Me.tt_nimp06m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp06m.OptionsFilter.AllowFilter = False
        Me.tt_nimp06m.Visible = True
        Me.tt_nimp06m.VisibleIndex = 23
        '
        'tt_tempo06p
        '
        Me.tt_tempo06p.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo06p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo06p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo06p.Caption = "T. g 6 PM"
        Me.tt_tempo06p.Enabled = True
        Me.tt_tempo06p.FieldName = "tt_tempo06p"
        Me.tt_tempo06p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo06p.Name = "tt_tempo06p"
        Me.tt_tempo06p.NTSRepositoryComboBox = Nothing
        Me.tt_tempo06p.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo06p.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo06p.NTSRepositoryItemText = Nothing
        Me.tt_tempo06p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo06p.OptionsFilter.AllowFilter = False
        Me.tt_tempo06p.Visible = True
        Me.tt_tempo06p.VisibleIndex = 24
        '
        'tt_nimp06p
        '
        Me.tt_nimp06p.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp06p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp06p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp06p.Caption = "06 p"
        Me.tt_nimp06p.Enabled = True
        Me.tt_nimp06p.FieldName = "tt_nimp06p"
        Me.tt_nimp06p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp06p.Name = "tt_nimp06p"
        Me.tt_nimp06p.NTSRepositoryComboBox = Nothing
        Me.tt_nimp06p.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp06p.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp06p.NTSRepositoryItemText = Nothing
        Me.tt_nimp06p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp06p.OptionsFilter.AllowFilter = False
        Me.tt_nimp06p.Visible = True
        Me.tt_nimp06p.VisibleIndex = 25
        '
        'tt_tempo07m
        '
        Me.tt_tempo07m.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo07m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo07m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo07m.Caption = "T. g 7 AM"
        Me.tt_tempo07m.Enabled = True
        Me.tt_tempo07m.FieldName = "tt_tempo07m"
        Me.tt_tempo07m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo07m.Name = "tt_tempo07m"
        Me.tt_tempo07m.NTSRepositoryComboBox = Nothing
        Me.tt_tempo07m.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo07m.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo07m.NTSRepositoryItemText = Nothing
        Me.tt_tempo07m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo07m.OptionsFilter.AllowFilter = False
        Me.tt_tempo07m.Visible = True
        Me.tt_tempo07m.VisibleIndex = 26
        '
        'tt_nimp07m
        '
        Me.tt_nimp07m.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp07m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp07m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp07m.Caption = "07 m"
        Me.tt_nimp07m.Enabled = True
        Me.tt_nimp07m.FieldName = "tt_nimp07m"
        Me.tt_nimp07m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp07m.Name = "tt_nimp07m"
        Me.tt_nimp07m.NTSRepositoryComboBox = Nothing
        Me.tt_nimp07m.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp07m.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp07m.NTSRepositoryItemText = Nothing
        Me.tt_nimp07m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp07m.OptionsFilter.AllowFilter = False
        Me.tt_nimp07m.Visible = True
        Me.tt_nimp07m.VisibleIndex = 27
        '
        'tt_tempo07p
        '
        Me.tt_tempo07p.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo07p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo07p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo07p.Caption = "T. g 7 PM"
        Me.tt_tempo07p.Enabled = True
        Me.tt_tempo07p.FieldName = "tt_tempo07p"
        Me.tt_tempo07p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo07p.Name = "tt_tempo07p"
        Me.tt_tempo07p.NTSRepositoryComboBox = Nothing
        Me.tt_tempo07p.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo07p.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo07p.NTSRepositoryItemText = Nothing
        Me.tt_tempo07p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo07p.OptionsFilter.AllowFilter = False
        Me.tt_tempo07p.Visible = True
        Me.tt_tempo07p.VisibleIndex = 28
        '
        'tt_nimp07p
        '
        Me.tt_nimp07p.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp07p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp07p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp07p.Caption = "07 p"
        Me.tt_nimp07p.Enabled = True
        Me.tt_nimp07p.FieldName = "tt_nimp07p"
        Me.tt_nimp07p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp07p.Name = "tt_nimp07p"
        Me.tt_nimp07p.NTSRepositoryComboBox = Nothing
        Me.tt_nimp07p.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp07p.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp07p.NTSRepositoryItemText = Nothing
        Me.tt_nimp07p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp07p.OptionsFilter.AllowFilter = False
        Me.tt_nimp07p.Visible = True
        Me.tt_nimp07p.VisibleIndex = 29
        '
        'tt_tempo08m
        '
        Me.tt_tempo08m.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo08m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo08m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo08m.Caption = "T. g 8 AM"
        Me.tt_tempo08m.Enabled = True
        Me.tt_tempo08m.FieldName = "tt_tempo08m"
        Me.tt_tempo08m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo08m.Name = "tt_tempo08m"
        Me.tt_tempo08m.NTSRepositoryComboBox = Nothing
        Me.tt_tempo08m.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo08m.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo08m.NTSRepositoryItemText = Nothing
        Me.tt_tempo08m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo08m.OptionsFilter.AllowFilter = False
        Me.tt_tempo08m.Visible = True
        Me.tt_tempo08m.VisibleIndex = 30
        '
        'tt_nimp08m
        '
        Me.tt_nimp08m.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp08m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp08m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp08m.Caption = "08 m"
        Me.tt_nimp08m.Enabled = True
        Me.tt_nimp08m.FieldName = "tt_nimp08m"
        Me.tt_nimp08m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp08m.Name = "tt_nimp08m"
        Me.tt_nimp08m.NTSRepositoryComboBox = Nothing
        Me.tt_nimp08m.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp08m.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp08m.NTSRepositoryItemText = Nothing
        Me.tt_nimp08m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp08m.OptionsFilter.AllowFilter = False
        Me.tt_nimp08m.Visible = True
        Me.tt_nimp08m.VisibleIndex = 31
        '
        'tt_tempo08p
        '
        Me.tt_tempo08p.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo08p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo08p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo08p.Caption = "T. g 8 PM"
        Me.tt_tempo08p.Enabled = True
        Me.tt_tempo08p.FieldName = "tt_tempo08p"
        Me.tt_tempo08p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo08p.Name = "tt_tempo08p"
        Me.tt_tempo08p.NTSRepositoryComboBox = Nothing
        Me.tt_tempo08p.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo08p.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo08p.NTSRepositoryItemText = Nothing
        Me.tt_tempo08p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo08p.OptionsFilter.AllowFilter = False
        Me.tt_tempo08p.Visible = True
        Me.tt_tempo08p.VisibleIndex = 32
        '
        'tt_nimp08p
        '
        Me.tt_nimp08p.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp08p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp08p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp08p.Caption = "08 p"
        Me.tt_nimp08p.Enabled = True
        Me.tt_nimp08p.FieldName = "tt_nimp08p"
        Me.tt_nimp08p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp08p.Name = "tt_nimp08p"
        Me.tt_nimp08p.NTSRepositoryComboBox = Nothing
        Me.tt_nimp08p.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp08p.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp08p.NTSRepositoryItemText = Nothing
        Me.tt_nimp08p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp08p.OptionsFilter.AllowFilter = False
        Me.tt_nimp08p.Visible = True
        Me.tt_nimp08p.VisibleIndex = 33
        '
        'tt_tempo09m
        '
        Me.tt_tempo09m.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo09m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo09m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo09m.Caption = "T. g 9 AM"
        Me.tt_tempo09m.Enabled = True
        Me.tt_tempo09m.FieldName = "tt_tempo09m"
        Me.tt_tempo09m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo09m.Name = "tt_tempo09m"
        Me.tt_tempo09m.NTSRepositoryComboBox = Nothing
        Me.tt_tempo09m.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo09m.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo09m.NTSRepositoryItemText = Nothing
        Me.tt_tempo09m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo09m.OptionsFilter.AllowFilter = False
        Me.tt_tempo09m.Visible = True
        Me.tt_tempo09m.VisibleIndex = 34
        '
        'tt_nimp09m
        '
        Me.tt_nimp09m.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp09m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp09m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp09m.Caption = "09 m"
        Me.tt_nimp09m.Enabled = True
        Me.tt_nimp09m.FieldName = "tt_nimp09m"
        Me.tt_nimp09m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp09m.Name = "tt_nimp09m"
        Me.tt_nimp09m.NTSRepositoryComboBox = Nothing
        Me.tt_nimp09m.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp09m.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp09m.NTSRepositoryItemText = Nothing
        Me.tt_nimp09m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp09m.OptionsFilter.AllowFilter = False
        Me.tt_nimp09m.Visible = True
        Me.tt_nimp09m.VisibleIndex = 35
        '
        'tt_tempo09p
        '
        Me.tt_tempo09p.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo09p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo09p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo09p.Caption = "T. g 9 PM"
        Me.tt_tempo09p.Enabled = True
        Me.tt_tempo09p.FieldName = "tt_tempo09p"
        Me.tt_tempo09p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo09p.Name = "tt_tempo09p"
        Me.tt_tempo09p.NTSRepositoryComboBox = Nothing
        Me.tt_tempo09p.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo09p.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo09p.NTSRepositoryItemText = Nothing
        Me.tt_tempo09p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo09p.OptionsFilter.AllowFilter = False
        Me.tt_tempo09p.Visible = True
        Me.tt_tempo09p.VisibleIndex = 36
        '
        'tt_nimp09p
        '
        Me.tt_nimp09p.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp09p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp09p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp09p.Caption = "09 p"
        Me.tt_nimp09p.Enabled = True
        Me.tt_nimp09p.FieldName = "tt_nimp09p"
        Me.tt_nimp09p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp09p.Name = "tt_nimp09p"
        Me.tt_nimp09p.NTSRepositoryComboBox = Nothing
        Me.tt_nimp09p.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp09p.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp09p.NTSRepositoryItemText = Nothing
        Me.tt_nimp09p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp09p.OptionsFilter.AllowFilter = False
        Me.tt_nimp09p.Visible = True
        Me.tt_nimp09p.VisibleIndex = 37
        '
        'tt_tempo10m
        '
        Me.tt_tempo10m.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo10m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo10m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo10m.Caption = "T. g 10 AM"
        Me.tt_tempo10m.Enabled = True
        Me.tt_tempo10m.FieldName = "tt_tempo10m"
        Me.tt_tempo10m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo10m.Name = "tt_tempo10m"
        Me.tt_tempo10m.NTSRepositoryComboBox = Nothing
        Me.tt_tempo10m.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo10m.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo10m.NTSRepositoryItemText = Nothing
        Me.tt_tempo10m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo10m.OptionsFilter.AllowFilter = False
        Me.tt_tempo10m.Visible = True
        Me.tt_tempo10m.VisibleIndex = 38
        '
        'tt_nimp10m
        '
        Me.tt_nimp10m.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp10m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp10m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp10m.Caption = "10 m"
        Me.tt_nimp10m.Enabled = True
        Me.tt_nimp10m.FieldName = "tt_nimp10m"
        Me.tt_nimp10m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp10m.Name = "tt_nimp10m"
        Me.tt_nimp10m.NTSRepositoryComboBox = Nothing
        Me.tt_nimp10m.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp10m.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp10m.NTSRepositoryItemText = Nothing
        Me.tt_nimp10m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp10m.OptionsFilter.AllowFilter = False
        Me.tt_nimp10m.Visible = True
        Me.tt_nimp10m.VisibleIndex = 39
        '
        'tt_tempo10p
        '
        Me.tt_tempo10p.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo10p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo10p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo10p.Caption = "T. g 10 PM"
        Me.tt_tempo10p.Enabled = True
        Me.tt_tempo10p.FieldName = "tt_tempo10p"
        Me.tt_tempo10p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo10p.Name = "tt_tempo10p"
        Me.tt_tempo10p.NTSRepositoryComboBox = Nothing
        Me.tt_tempo10p.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo10p.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo10p.NTSRepositoryItemText = Nothing
        Me.tt_tempo10p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo10p.OptionsFilter.AllowFilter = False
        Me.tt_tempo10p.Visible = True
        Me.tt_tempo10p.VisibleIndex = 40
        '
        'tt_nimp10p
        '
        Me.tt_nimp10p.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp10p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp10p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp10p.Caption = "10 p"
        Me.tt_nimp10p.Enabled = True
        Me.tt_nimp10p.FieldName = "tt_nimp10p"
        Me.tt_nimp10p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp10p.Name = "tt_nimp10p"
        Me.tt_nimp10p.NTSRepositoryComboBox = Nothing
        Me.tt_nimp10p.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp10p.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp10p.NTSRepositoryItemText = Nothing
        Me.tt_nimp10p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp10p.OptionsFilter.AllowFilter = False
        Me.tt_nimp10p.Visible = True
        Me.tt_nimp10p.VisibleIndex = 41
        '
        'tt_tempo11m
        '
        Me.tt_tempo11m.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo11m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo11m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo11m.Caption = "T. g 11 AM"
        Me.tt_tempo11m.Enabled = True
        Me.tt_tempo11m.FieldName = "tt_tempo11m"
        Me.tt_tempo11m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo11m.Name = "tt_tempo11m"
        Me.tt_tempo11m.NTSRepositoryComboBox = Nothing
        Me.tt_tempo11m.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo11m.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo11m.NTSRepositoryItemText = Nothing
        Me.tt_tempo11m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo11m.OptionsFilter.AllowFilter = False
        Me.tt_tempo11m.Visible = True
        Me.tt_tempo11m.VisibleIndex = 42
        '
        'tt_nimp11m
        '
        Me.tt_nimp11m.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp11m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp11m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp11m.Caption = "11 m"
        Me.tt_nimp11m.Enabled = True
        Me.tt_nimp11m.FieldName = "tt_nimp11m"
        Me.tt_nimp11m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp11m.Name = "tt_nimp11m"
        Me.tt_nimp11m.NTSRepositoryComboBox = Nothing
        Me.tt_nimp11m.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp11m.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp11m.NTSRepositoryItemText = Nothing
        Me.tt_nimp11m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp11m.OptionsFilter.AllowFilter = False
        Me.tt_nimp11m.Visible = True
        Me.tt_nimp11m.VisibleIndex = 43
        '
        'tt_tempo11p
        '
        Me.tt_tempo11p.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo11p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo11p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo11p.Caption = "T. g 11 PM"
        Me.tt_tempo11p.Enabled = True
        Me.tt_tempo11p.FieldName = "tt_tempo11p"
        Me.tt_tempo11p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo11p.Name = "tt_tempo11p"
        Me.tt_tempo11p.NTSRepositoryComboBox = Nothing
        Me.tt_tempo11p.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo11p.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo11p.NTSRepositoryItemText = Nothing
        Me.tt_tempo11p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo11p.OptionsFilter.AllowFilter = False
        Me.tt_tempo11p.Visible = True
        Me.tt_tempo11p.VisibleIndex = 44
        '
        'tt_nimp11p
        '
        Me.tt_nimp11p.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp11p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp11p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp11p.Caption = "11 p"
        Me.tt_nimp11p.Enabled = True
        Me.tt_nimp11p.FieldName = "tt_nimp11p"
        Me.tt_nimp11p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp11p.Name = "tt_nimp11p"
        Me.tt_nimp11p.NTSRepositoryComboBox = Nothing
        Me.tt_nimp11p.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp11p.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp11p.NTSRepositoryItemText = Nothing
        Me.tt_nimp11p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp11p.OptionsFilter.AllowFilter = False
        Me.tt_nimp11p.Visible = True
        Me.tt_nimp11p.VisibleIndex = 45
        '
        'tt_tempo12m
        '
        Me.tt_tempo12m.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo12m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo12m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo12m.Caption = "T. g 12 AM"
        Me.tt_tempo12m.Enabled = True
        Me.tt_tempo12m.FieldName = "tt_tempo12m"
        Me.tt_tempo12m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo12m.Name = "tt_tempo12m"
        Me.tt_tempo12m.NTSRepositoryComboBox = Nothing
        Me.tt_tempo12m.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo12m.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo12m.NTSRepositoryItemText = Nothing
        Me.tt_tempo12m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo12m.OptionsFilter.AllowFilter = False
        Me.tt_tempo12m.Visible = True
        Me.tt_tempo12m.VisibleIndex = 46
        '
        'tt_nimp12m
        '
        Me.tt_nimp12m.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp12m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp12m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp12m.Caption = "12 m"
        Me.tt_nimp12m.Enabled = True
        Me.tt_nimp12m.FieldName = "tt_nimp12m"
        Me.tt_nimp12m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp12m.Name = "tt_nimp12m"
        Me.tt_nimp12m.NTSRepositoryComboBox = Nothing
        Me.tt_nimp12m.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp12m.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp12m.NTSRepositoryItemText = Nothing
        Me.tt_nimp12m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp12m.OptionsFilter.AllowFilter = False
        Me.tt_nimp12m.Visible = True
        Me.tt_nimp12m.VisibleIndex = 47
        '
        'tt_tempo12p
        '
        Me.tt_tempo12p.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo12p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo12p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo12p.Caption = "T. g 12 PM"
        Me.tt_tempo12p.Enabled = True
        Me.tt_tempo12p.FieldName = "tt_tempo12p"
        Me.tt_tempo12p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo12p.Name = "tt_tempo12p"
        Me.tt_tempo12p.NTSRepositoryComboBox = Nothing
        Me.tt_tempo12p.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo12p.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo12p.NTSRepositoryItemText = Nothing
        Me.tt_tempo12p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo12p.OptionsFilter.AllowFilter = False
        Me.tt_tempo12p.Visible = True
        Me.tt_tempo12p.VisibleIndex = 48
        '
        'tt_nimp12p
        '
        Me.tt_nimp12p.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp12p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp12p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp12p.Caption = "12 p"
        Me.tt_nimp12p.Enabled = True
        Me.tt_nimp12p.FieldName = "tt_nimp12p"
        Me.tt_nimp12p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp12p.Name = "tt_nimp12p"
        Me.tt_nimp12p.NTSRepositoryComboBox = Nothing
        Me.tt_nimp12p.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp12p.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp12p.NTSRepositoryItemText = Nothing
        Me.tt_nimp12p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp12p.OptionsFilter.AllowFilter = False
        Me.tt_nimp12p.Visible = True
        Me.tt_nimp12p.VisibleIndex = 49
        '
        'tt_tempo13m
        '
        Me.tt_tempo13m.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo13m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo13m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo13m.Caption = "T. g 13 AM"
        Me.tt_tempo13m.Enabled = True
        Me.tt_tempo13m.FieldName = "tt_tempo13m"
        Me.tt_tempo13m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo13m.Name = "tt_tempo13m"
        Me.tt_tempo13m.NTSRepositoryComboBox = Nothing
        Me.tt_tempo13m.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo13m.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo13m.NTSRepositoryItemText = Nothing
        Me.tt_tempo13m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo13m.OptionsFilter.AllowFilter = False
        Me.tt_tempo13m.Visible = True
        Me.tt_tempo13m.VisibleIndex = 50
        '
        'tt_nimp13m
        '
        Me.tt_nimp13m.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp13m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp13m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp13m.Caption = "13 m"
        Me.tt_nimp13m.Enabled = True
        Me.tt_nimp13m.FieldName = "tt_nimp13m"
        Me.tt_nimp13m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp13m.Name = "tt_nimp13m"
        Me.tt_nimp13m.NTSRepositoryComboBox = Nothing
        Me.tt_nimp13m.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp13m.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp13m.NTSRepositoryItemText = Nothing
        Me.tt_nimp13m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp13m.OptionsFilter.AllowFilter = False
        Me.tt_nimp13m.Visible = True
        Me.tt_nimp13m.VisibleIndex = 51
        '
        'tt_tempo13p
        '
        Me.tt_tempo13p.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo13p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo13p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo13p.Caption = "T. g 13 PM"
        Me.tt_tempo13p.Enabled = True
        Me.tt_tempo13p.FieldName = "tt_tempo13p"
        Me.tt_tempo13p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo13p.Name = "tt_tempo13p"
        Me.tt_tempo13p.NTSRepositoryComboBox = Nothing
        Me.tt_tempo13p.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo13p.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo13p.NTSRepositoryItemText = Nothing
        Me.tt_tempo13p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo13p.OptionsFilter.AllowFilter = False
        Me.tt_tempo13p.Visible = True
        Me.tt_tempo13p.VisibleIndex = 52
        '
        'tt_nimp13p
        '
        Me.tt_nimp13p.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp13p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp13p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp13p.Caption = "13 p"
        Me.tt_nimp13p.Enabled = True
        Me.tt_nimp13p.FieldName = "tt_nimp13p"
        Me.tt_nimp13p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp13p.Name = "tt_nimp13p"
        Me.tt_nimp13p.NTSRepositoryComboBox = Nothing
        Me.tt_nimp13p.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp13p.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp13p.NTSRepositoryItemText = Nothing
        Me.tt_nimp13p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp13p.OptionsFilter.AllowFilter = False
        Me.tt_nimp13p.Visible = True
        Me.tt_nimp13p.VisibleIndex = 53
        '
        'tt_tempo14m
        '
        Me.tt_tempo14m.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo14m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo14m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo14m.Caption = "T. g 14 AM"
        Me.tt_tempo14m.Enabled = True
        Me.tt_tempo14m.FieldName = "tt_tempo14m"
        Me.tt_tempo14m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo14m.Name = "tt_tempo14m"
        Me.tt_tempo14m.NTSRepositoryComboBox = Nothing
        Me.tt_tempo14m.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo14m.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo14m.NTSRepositoryItemText = Nothing
        Me.tt_tempo14m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo14m.OptionsFilter.AllowFilter = False
        Me.tt_tempo14m.Visible = True
        Me.tt_tempo14m.VisibleIndex = 54
        '
        'tt_nimp14m
        '
        Me.tt_nimp14m.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp14m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp14m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp14m.Caption = "14 m"
        Me.tt_nimp14m.Enabled = True
        Me.tt_nimp14m.FieldName = "tt_nimp14m"
        Me.tt_nimp14m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp14m.Name = "tt_nimp14m"
        Me.tt_nimp14m.NTSRepositoryComboBox = Nothing
        Me.tt_nimp14m.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp14m.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp14m.NTSRepositoryItemText = Nothing
        Me.tt_nimp14m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp14m.OptionsFilter.AllowFilter = False
        Me.tt_nimp14m.Visible = True
        Me.tt_nimp14m.VisibleIndex = 55
        '
        'tt_tempo14p
        '
        Me.tt_tempo14p.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo14p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo14p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo14p.Caption = "T. g 14 PM"
        Me.tt_tempo14p.Enabled = True
        Me.tt_tempo14p.FieldName = "tt_tempo14p"
        Me.tt_tempo14p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo14p.Name = "tt_tempo14p"
        Me.tt_tempo14p.NTSRepositoryComboBox = Nothing
        Me.tt_tempo14p.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo14p.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo14p.NTSRepositoryItemText = Nothing
        Me.tt_tempo14p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo14p.OptionsFilter.AllowFilter = False
        Me.tt_tempo14p.Visible = True
        Me.tt_tempo14p.VisibleIndex = 56
        '
        'tt_nimp14p
        '
        Me.tt_nimp14p.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp14p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp14p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp14p.Caption = "14 p"
        Me.tt_nimp14p.Enabled = True
        Me.tt_nimp14p.FieldName = "tt_nimp14p"
        Me.tt_nimp14p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp14p.Name = "tt_nimp14p"
        Me.tt_nimp14p.NTSRepositoryComboBox = Nothing
        Me.tt_nimp14p.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp14p.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp14p.NTSRepositoryItemText = Nothing
        Me.tt_nimp14p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp14p.OptionsFilter.AllowFilter = False
        Me.tt_nimp14p.Visible = True
        Me.tt_nimp14p.VisibleIndex = 57
        '
        'tt_tempo15m
        '
        Me.tt_tempo15m.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo15m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo15m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo15m.Caption = "T. g 15 AM"
        Me.tt_tempo15m.Enabled = True
        Me.tt_tempo15m.FieldName = "tt_tempo15m"
        Me.tt_tempo15m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo15m.Name = "tt_tempo15m"
        Me.tt_tempo15m.NTSRepositoryComboBox = Nothing
        Me.tt_tempo15m.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo15m.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo15m.NTSRepositoryItemText = Nothing
        Me.tt_tempo15m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo15m.OptionsFilter.AllowFilter = False
        Me.tt_tempo15m.Visible = True
        Me.tt_tempo15m.VisibleIndex = 58
        '
        'tt_nimp15m
        '
        Me.tt_nimp15m.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp15m.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp15m.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp15m.Caption = "15 m"
        Me.tt_nimp15m.Enabled = True
        Me.tt_nimp15m.FieldName = "tt_nimp15m"
        Me.tt_nimp15m.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp15m.Name = "tt_nimp15m"
        Me.tt_nimp15m.NTSRepositoryComboBox = Nothing
        Me.tt_nimp15m.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp15m.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp15m.NTSRepositoryItemText = Nothing
        Me.tt_nimp15m.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp15m.OptionsFilter.AllowFilter = False
        Me.tt_nimp15m.Visible = True
        Me.tt_nimp15m.VisibleIndex = 59
        '
        'tt_tempo15p
        '
        Me.tt_tempo15p.AppearanceCell.Options.UseBackColor = True
        Me.tt_tempo15p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_tempo15p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_tempo15p.Caption = "T. g 15 PM"
        Me.tt_tempo15p.Enabled = True
        Me.tt_tempo15p.FieldName = "tt_tempo15p"
        Me.tt_tempo15p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_tempo15p.Name = "tt_tempo15p"
        Me.tt_tempo15p.NTSRepositoryComboBox = Nothing
        Me.tt_tempo15p.NTSRepositoryItemCheck = Nothing
        Me.tt_tempo15p.NTSRepositoryItemMemo = Nothing
        Me.tt_tempo15p.NTSRepositoryItemText = Nothing
        Me.tt_tempo15p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_tempo15p.OptionsFilter.AllowFilter = False
        Me.tt_tempo15p.Visible = True
        Me.tt_tempo15p.VisibleIndex = 60
        '
        'tt_nimp15p
        '
        Me.tt_nimp15p.AppearanceCell.Options.UseBackColor = True
        Me.tt_nimp15p.AppearanceCell.Options.UseTextOptions = True
        Me.tt_nimp15p.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tt_nimp15p.Caption = "15 p"
        Me.tt_nimp15p.Enabled = True
        Me.tt_nimp15p.FieldName = "tt_nimp15p"
        Me.tt_nimp15p.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tt_nimp15p.Name = "tt_nimp15p"
        Me.tt_nimp15p.NTSRepositoryComboBox = Nothing
        Me.tt_nimp15p.NTSRepositoryItemCheck = Nothing
        Me.tt_nimp15p.NTSRepositoryItemMemo = Nothing
        Me.tt_nimp15p.NTSRepositoryItemText = Nothing
        Me.tt_nimp15p.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tt_nimp15p.OptionsFilter.AllowFilter = False
        Me.tt_nimp15p.Visible = True
        Me.tt_nimp15p.VisibleIndex = 61
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.[Default]
        Me.pnTop.Controls.Add(Me.ckAncheNonConfermati)
        Me.pnTop.Controls.Add(Me.NtsGroupBox1)
        Me.pnTop.Controls.Add(Me.cmdConferma)
        Me.pnTop.Controls.Add(Me.NtsGroupBox3)
        Me.pnTop.Controls.Add(Me.cmdAnnulla)
        Me.pnTop.Controls.Add(Me.NtsGroupBox2)
        Me.pnTop.Controls.Add(Me.cmdElenco)
        Me.pnTop.Controls.Add(Me.cmdPianoGiornaliero)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 0)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.NTSActiveTrasparency = True
        Me.pnTop.Size = New System.Drawing.Size(678, 166)
        Me.pnTop.TabIndex = 24
        Me.pnTop.Text = "NtsPanel1"
        '
        'ckAncheNonConfermati
        '
        Me.ckAncheNonConfermati.Location = New System.Drawing.Point(544, 141)
        Me.ckAncheNonConfermati.Name = "ckAncheNonConfermati"
        Me.ckAncheNonConfermati.NTSCheckValue = "S"
        Me.ckAncheNonConfermati.NTSUnCheckValue = "N"
        Me.ckAncheNonConfermati.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAncheNonConfermati.Properties.Appearance.Options.UseBackColor = True
        Me.ckAncheNonConfermati.Properties.AutoHeight = False
        Me.ckAncheNonConfermati.Properties.Caption = "Anche non conferm."
        Me.ckAncheNonConfermati.Size = New System.Drawing.Size(122, 14)
        Me.ckAncheNonConfermati.TabIndex = 23
        '
        'NtsGroupBox1
        '
        Me.NtsGroupBox1.AllowDrop = True
        Me.NtsGroupBox1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsGroupBox1.Appearance.Options.UseBackColor = True
        Me.NtsGroupBox1.Controls.Add(Me.edMattinafin)
        Me.NtsGroupBox1.Controls.Add(Me.edMattinaini)
        Me.NtsGroupBox1.Controls.Add(Me.lbMattinafin)
        Me.NtsGroupBox1.Controls.Add(Me.lbMattinaini)
        Me.NtsGroupBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.NtsGroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.NtsGroupBox1.Name = "NtsGroupBox1"
        Me.NtsGroupBox1.Size = New System.Drawing.Size(154, 73)
        Me.NtsGroupBox1.TabIndex = 8
        Me.NtsGroupBox1.Text = " Mattinata:"
        '
        'edMattinafin
        '
        Me.edMattinafin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMattinafin.EditValue = "0"
        Me.edMattinafin.Location = New System.Drawing.Point(67, 47)
        Me.edMattinafin.Name = "edMattinafin"
        Me.edMattinafin.NTSDbField = ""
        Me.edMattinafin.NTSFormat = "0"
        Me.edMattinafin.NTSForzaVisZoom = False
        Me.edMattinafin.NTSOldValue = ""
        Me.edMattinafin.Properties.Appearance.Options.UseTextOptions = True
        Me.edMattinafin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edMattinafin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMattinafin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMattinafin.Properties.AutoHeight = False
        Me.edMattinafin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edMattinafin.Properties.MaxLength = 65536
        Me.edMattinafin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMattinafin.Size = New System.Drawing.Size(79, 20)
        Me.edMattinafin.TabIndex = 10
        Me.edMattinafin.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edMattinafin.TextInt = 0
        '
        'edMattinaini
        '
        Me.edMattinaini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMattinaini.EditValue = "0"
        Me.edMattinaini.Location = New System.Drawing.Point(67, 23)
        Me.edMattinaini.Name = "edMattinaini"
        Me.edMattinaini.NTSDbField = ""
        Me.edMattinaini.NTSFormat = "0"
        Me.edMattinaini.NTSForzaVisZoom = False
        Me.edMattinaini.NTSOldValue = ""
        Me.edMattinaini.Properties.Appearance.Options.UseTextOptions = True
        Me.edMattinaini.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edMattinaini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMattinaini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMattinaini.Properties.AutoHeight = False
        Me.edMattinaini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edMattinaini.Properties.MaxLength = 65536
        Me.edMattinaini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMattinaini.Size = New System.Drawing.Size(79, 20)
        Me.edMattinaini.TabIndex = 9
        Me.edMattinaini.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edMattinaini.TextInt = 0
        '
        'lbMattinafin
        '
        Me.lbMattinafin.AutoSize = True
        Me.lbMattinafin.BackColor = System.Drawing.Color.Transparent
        Me.lbMattinafin.Location = New System.Drawing.Point(5, 50)
        Me.lbMattinafin.Name = "lbMattinafin"
        Me.lbMattinafin.NTSDbField = ""
        Me.lbMattinafin.Size = New System.Drawing.Size(42, 13)
        Me.lbMattinafin.TabIndex = 11
        Me.lbMattinafin.Text = "alle ore"
        Me.lbMattinafin.Tooltip = ""
        Me.lbMattinafin.UseMnemonic = False
        '
        'lbMattinaini
        '
        Me.lbMattinaini.AutoSize = True
        Me.lbMattinaini.BackColor = System.Drawing.Color.Transparent
        Me.lbMattinaini.Location = New System.Drawing.Point(5, 26)
        Me.lbMattinaini.Name = "lbMattinaini"
        Me.lbMattinaini.NTSDbField = ""
        Me.lbMattinaini.Size = New System.Drawing.Size(49, 13)
        Me.lbMattinaini.TabIndex = 9
        Me.lbMattinaini.Text = "Dalle ore"
        Me.lbMattinaini.Tooltip = ""
        Me.lbMattinaini.UseMnemonic = False
        '
        'cmdConferma
        '
        Me.cmdConferma.ImageText = ""
        Me.cmdConferma.Location = New System.Drawing.Point(544, 5)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.NTSContextMenu = Nothing
        Me.cmdConferma.Size = New System.Drawing.Size(122, 26)
        Me.cmdConferma.TabIndex = 4
        Me.cmdConferma.Text = "&Conferma"
        '
        'NtsGroupBox3
        '
        Me.NtsGroupBox3.AllowDrop = True
        Me.NtsGroupBox3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsGroupBox3.Appearance.Options.UseBackColor = True
        Me.NtsGroupBox3.Controls.Add(Me.lbLegenda6)
        Me.NtsGroupBox3.Controls.Add(Me.lbLegenda5)
        Me.NtsGroupBox3.Controls.Add(Me.lbLegenda4)
        Me.NtsGroupBox3.Controls.Add(Me.lbLegenda3)
        Me.NtsGroupBox3.Controls.Add(Me.lbLegenda2)
        Me.NtsGroupBox3.Controls.Add(Me.lbLegenda1)
        Me.NtsGroupBox3.Controls.Add(Me.lbLegenda6x)
        Me.NtsGroupBox3.Controls.Add(Me.lbLegenda5x)
        Me.NtsGroupBox3.Controls.Add(Me.lbLegenda4x)
        Me.NtsGroupBox3.Controls.Add(Me.lbLegenda1x)
        Me.NtsGroupBox3.Controls.Add(Me.lbLegenda3x)
        Me.NtsGroupBox3.Controls.Add(Me.lbLegenda2x)
        Me.NtsGroupBox3.Cursor = System.Windows.Forms.Cursors.Default
        Me.NtsGroupBox3.Location = New System.Drawing.Point(163, 5)
        Me.NtsGroupBox3.Name = "NtsGroupBox3"
        Me.NtsGroupBox3.Size = New System.Drawing.Size(366, 152)
        Me.NtsGroupBox3.TabIndex = 22
        Me.NtsGroupBox3.Text = " Legenda:"
        '
        'lbLegenda6
        '
        Me.lbLegenda6.AutoSize = True
        Me.lbLegenda6.BackColor = System.Drawing.Color.Transparent
        Me.lbLegenda6.Location = New System.Drawing.Point(62, 127)
        Me.lbLegenda6.Name = "lbLegenda6"
        Me.lbLegenda6.NTSDbField = ""
        Me.lbLegenda6.Size = New System.Drawing.Size(215, 13)
        Me.lbLegenda6.TabIndex = 30
        Me.lbLegenda6.Text = "<-- impegni oltre il normale turno lavorativo"
        Me.lbLegenda6.Tooltip = ""
        Me.lbLegenda6.UseMnemonic = False
        '
        'lbLegenda5
        '
        Me.lbLegenda5.AutoSize = True
        Me.lbLegenda5.BackColor = System.Drawing.Color.Transparent
        Me.lbLegenda5.Location = New System.Drawing.Point(62, 107)
        Me.lbLegenda5.Name = "lbLegenda5"
        Me.lbLegenda5.NTSDbField = ""
        Me.lbLegenda5.Size = New System.Drawing.Size(291, 13)
        Me.lbLegenda5.TabIndex = 29
        Me.lbLegenda5.Text = "<-- frazione d'ora impegnata compresa nel turno lavorativo"
        Me.lbLegenda5.Tooltip = ""
        Me.lbLegenda5.UseMnemonic = False
        '
        'lbLegenda4
        '
        Me.lbLegenda4.AutoSize = True
        Me.lbLegenda4.BackColor = System.Drawing.Color.Transparent
        Me.lbLegenda4.Location = New System.Drawing.Point(62, 86)
        Me.lbLegenda4.Name = "lbLegenda4"
        Me.lbLegenda4.NTSDbField = ""
        Me.lbLegenda4.Size = New System.Drawing.Size(166, 13)
        Me.lbLegenda4.TabIndex = 28
        Me.lbLegenda4.Text = "<-- frazione d'ora non impegnata"
        Me.lbLegenda4.Tooltip = ""
        Me.lbLegenda4.UseMnemonic = False
        '
        'lbLegenda3
        '
        Me.lbLegenda3.AutoSize = True
        Me.lbLegenda3.BackColor = System.Drawing.Color.Transparent
        Me.lbLegenda3.Location = New System.Drawing.Point(62, 66)
        Me.lbLegenda3.Name = "lbLegenda3"
        Me.lbLegenda3.NTSDbField = ""
        Me.lbLegenda3.Size = New System.Drawing.Size(166, 13)
        Me.lbLegenda3.TabIndex = 27
        Me.lbLegenda3.Text = "<-- turno interamente impegnato"
        Me.lbLegenda3.Tooltip = ""
        Me.lbLegenda3.UseMnemonic = False
        '
        'lbLegenda2
        '
        Me.lbLegenda2.AutoSize = True
        Me.lbLegenda2.BackColor = System.Drawing.Color.Transparent
        Me.lbLegenda2.Location = New System.Drawing.Point(62, 48)
        Me.lbLegenda2.Name = "lbLegenda2"
        Me.lbLegenda2.NTSDbField = ""
        Me.lbLegenda2.Size = New System.Drawing.Size(169, 13)
        Me.lbLegenda2.TabIndex = 26
        Me.lbLegenda2.Text = "<-- turno parzialmente impegnato"
        Me.lbLegenda2.Tooltip = ""
        Me.lbLegenda2.UseMnemonic = False
        '
        'lbLegenda1
        '
        Me.lbLegenda1.AutoSize = True
        Me.lbLegenda1.BackColor = System.Drawing.Color.Transparent
        Me.lbLegenda1.Location = New System.Drawing.Point(62, 28)
        Me.lbLegenda1.Name = "lbLegenda1"
        Me.lbLegenda1.NTSDbField = ""
        Me.lbLegenda1.Size = New System.Drawing.Size(81, 13)
        Me.lbLegenda1.TabIndex = 25
        Me.lbLegenda1.Text = "<-- turno libero"
        Me.lbLegenda1.Tooltip = ""
        Me.lbLegenda1.UseMnemonic = False
        '
        'lbLegenda6x
        '
        Me.lbLegenda6x.BackColor = System.Drawing.Color.Transparent
        Me.lbLegenda6x.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbLegenda6x.Location = New System.Drawing.Point(14, 125)
        Me.lbLegenda6x.Name = "lbLegenda6x"
        Me.lbLegenda6x.NTSDbField = ""
        Me.lbLegenda6x.Size = New System.Drawing.Size(42, 20)
        Me.lbLegenda6x.TabIndex = 24
        Me.lbLegenda6x.Text = "0"
        Me.lbLegenda6x.Tooltip = ""
        Me.lbLegenda6x.UseMnemonic = False
        '
        'lbLegenda5x
        '
        Me.lbLegenda5x.BackColor = System.Drawing.Color.Transparent
        Me.lbLegenda5x.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbLegenda5x.Location = New System.Drawing.Point(14, 105)
        Me.lbLegenda5x.Name = "lbLegenda5x"
        Me.lbLegenda5x.NTSDbField = ""
        Me.lbLegenda5x.Size = New System.Drawing.Size(42, 20)
        Me.lbLegenda5x.TabIndex = 23
        Me.lbLegenda5x.Text = "x"
        Me.lbLegenda5x.Tooltip = ""
        Me.lbLegenda5x.UseMnemonic = False
        '
        'lbLegenda4x
        '
        Me.lbLegenda4x.BackColor = System.Drawing.Color.Transparent
        Me.lbLegenda4x.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbLegenda4x.Location = New System.Drawing.Point(14, 85)
        Me.lbLegenda4x.Name = "lbLegenda4x"
        Me.lbLegenda4x.NTSDbField = ""
        Me.lbLegenda4x.Size = New System.Drawing.Size(42, 20)
        Me.lbLegenda4x.TabIndex = 22
        Me.lbLegenda4x.Text = "-"
        Me.lbLegenda4x.Tooltip = ""
        Me.lbLegenda4x.UseMnemonic = False
        '
        'lbLegenda1x
        '
        Me.lbLegenda1x.BackColor = System.Drawing.Color.Lime
        Me.lbLegenda1x.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbLegenda1x.Location = New System.Drawing.Point(14, 23)
        Me.lbLegenda1x.Name = "lbLegenda1x"
        Me.lbLegenda1x.NTSDbField = ""
        Me.lbLegenda1x.Size = New System.Drawing.Size(42, 20)
        Me.lbLegenda1x.TabIndex = 19
        Me.lbLegenda1x.Tooltip = ""
        Me.lbLegenda1x.UseMnemonic = False
        '
        'lbLegenda3x
        '
        Me.lbLegenda3x.BackColor = System.Drawing.Color.Red
        Me.lbLegenda3x.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbLegenda3x.Location = New System.Drawing.Point(14, 65)
        Me.lbLegenda3x.Name = "lbLegenda3x"
        Me.lbLegenda3x.NTSDbField = ""
        Me.lbLegenda3x.Size = New System.Drawing.Size(42, 20)
        Me.lbLegenda3x.TabIndex = 21
        Me.lbLegenda3x.Tooltip = ""
        Me.lbLegenda3x.UseMnemonic = False
        '
        'lbLegenda2x
        '
        Me.lbLegenda2x.BackColor = System.Drawing.Color.Yellow
        Me.lbLegenda2x.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbLegenda2x.Location = New System.Drawing.Point(14, 44)
        Me.lbLegenda2x.Name = "lbLegenda2x"
        Me.lbLegenda2x.NTSDbField = ""
        Me.lbLegenda2x.Size = New System.Drawing.Size(42, 20)
        Me.lbLegenda2x.TabIndex = 20
        Me.lbLegenda2x.Tooltip = ""
        Me.lbLegenda2x.UseMnemonic = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(544, 93)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.NTSContextMenu = Nothing
        Me.cmdAnnulla.Size = New System.Drawing.Size(122, 26)
        Me.cmdAnnulla.TabIndex = 5
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'NtsGroupBox2
        '
        Me.NtsGroupBox2.AllowDrop = True
        Me.NtsGroupBox2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsGroupBox2.Appearance.Options.UseBackColor = True
        Me.NtsGroupBox2.Controls.Add(Me.edPomeriggiofin)
        Me.NtsGroupBox2.Controls.Add(Me.edPomeriggioini)
        Me.NtsGroupBox2.Controls.Add(Me.lbPomeriggiofin)
        Me.NtsGroupBox2.Controls.Add(Me.lbPomeriggioini)
        Me.NtsGroupBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.NtsGroupBox2.Location = New System.Drawing.Point(3, 82)
        Me.NtsGroupBox2.Name = "NtsGroupBox2"
        Me.NtsGroupBox2.Size = New System.Drawing.Size(154, 74)
        Me.NtsGroupBox2.TabIndex = 9
        Me.NtsGroupBox2.Text = " Pomeriggio:"
        '
        'edPomeriggiofin
        '
        Me.edPomeriggiofin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPomeriggiofin.EditValue = "0"
        Me.edPomeriggiofin.Location = New System.Drawing.Point(67, 47)
        Me.edPomeriggiofin.Name = "edPomeriggiofin"
        Me.edPomeriggiofin.NTSDbField = ""
        Me.edPomeriggiofin.NTSFormat = "0"
        Me.edPomeriggiofin.NTSForzaVisZoom = False
        Me.edPomeriggiofin.NTSOldValue = ""
        Me.edPomeriggiofin.Properties.Appearance.Options.UseTextOptions = True
        Me.edPomeriggiofin.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edPomeriggiofin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPomeriggiofin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPomeriggiofin.Properties.AutoHeight = False
        Me.edPomeriggiofin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPomeriggiofin.Properties.MaxLength = 65536
        Me.edPomeriggiofin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPomeriggiofin.Size = New System.Drawing.Size(79, 20)
        Me.edPomeriggiofin.TabIndex = 10
        Me.edPomeriggiofin.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edPomeriggiofin.TextInt = 0
        '
        'edPomeriggioini
        '
        Me.edPomeriggioini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPomeriggioini.EditValue = "0"
        Me.edPomeriggioini.Location = New System.Drawing.Point(67, 23)
        Me.edPomeriggioini.Name = "edPomeriggioini"
        Me.edPomeriggioini.NTSDbField = ""
        Me.edPomeriggioini.NTSFormat = "0"
        Me.edPomeriggioini.NTSForzaVisZoom = False
        Me.edPomeriggioini.NTSOldValue = ""
        Me.edPomeriggioini.Properties.Appearance.Options.UseTextOptions = True
        Me.edPomeriggioini.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edPomeriggioini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPomeriggioini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPomeriggioini.Properties.AutoHeight = False
        Me.edPomeriggioini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPomeriggioini.Properties.MaxLength = 65536
        Me.edPomeriggioini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPomeriggioini.Size = New System.Drawing.Size(79, 20)
        Me.edPomeriggioini.TabIndex = 9
        Me.edPomeriggioini.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edPomeriggioini.TextInt = 0
        '
        'lbPomeriggiofin
        '
        Me.lbPomeriggiofin.AutoSize = True
        Me.lbPomeriggiofin.BackColor = System.Drawing.Color.Transparent
        Me.lbPomeriggiofin.Location = New System.Drawing.Point(5, 50)
        Me.lbPomeriggiofin.Name = "lbPomeriggiofin"
        Me.lbPomeriggiofin.NTSDbField = ""
        Me.lbPomeriggiofin.Size = New System.Drawing.Size(42, 13)
        Me.lbPomeriggiofin.TabIndex = 11
        Me.lbPomeriggiofin.Text = "alle ore"
        Me.lbPomeriggiofin.Tooltip = ""
        Me.lbPomeriggiofin.UseMnemonic = False
        '
        'lbPomeriggioini
        '
        Me.lbPomeriggioini.AutoSize = True
        Me.lbPomeriggioini.BackColor = System.Drawing.Color.Transparent
        Me.lbPomeriggioini.Location = New System.Drawing.Point(5, 26)
        Me.lbPomeriggioini.Name = "lbPomeriggioini"
        Me.lbPomeriggioini.NTSDbField = ""
        Me.lbPomeriggioini.Size = New System.Drawing.Size(49, 13)
        Me.lbPomeriggioini.TabIndex = 9
        Me.lbPomeriggioini.Text = "Dalle ore"
        Me.lbPomeriggioini.Tooltip = ""
        Me.lbPomeriggioini.UseMnemonic = False
        '
        'cmdElenco
        '
        Me.cmdElenco.ImageText = ""
        Me.cmdElenco.Location = New System.Drawing.Point(544, 34)
        Me.cmdElenco.Name = "cmdElenco"
        Me.cmdElenco.NTSContextMenu = Nothing
        Me.cmdElenco.Size = New System.Drawing.Size(122, 26)
        Me.cmdElenco.TabIndex = 6
        Me.cmdElenco.Text = "&Elenco per tecnico"
        '
        'cmdPianoGiornaliero
        '
        Me.cmdPianoGiornaliero.ImageText = ""
        Me.cmdPianoGiornaliero.Location = New System.Drawing.Point(544, 64)
        Me.cmdPianoGiornaliero.Name = "cmdPianoGiornaliero"
        Me.cmdPianoGiornaliero.NTSContextMenu = Nothing
        Me.cmdPianoGiornaliero.Size = New System.Drawing.Size(122, 26)
        Me.cmdPianoGiornaliero.TabIndex = 7
        Me.cmdPianoGiornaliero.Text = "&Piano giornaliero"
        '
        'FRMCSCAOP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(678, 399)
        Me.Controls.Add(Me.pnCaop)
        Me.Name = "FRMCSCAOP"
        Me.Text = "DISPONIBILITÀ OPERATORI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCaop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCaop.ResumeLayout(False)
        CType(Me.grCaop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvCaop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        CType(Me.ckAncheNonConfermati.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsGroupBox1.ResumeLayout(False)
        Me.NtsGroupBox1.PerformLayout()
        CType(Me.edMattinafin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edMattinaini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsGroupBox3.ResumeLayout(False)
        Me.NtsGroupBox3.PerformLayout()
        CType(Me.NtsGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsGroupBox2.ResumeLayout(False)
        Me.NtsGroupBox2.PerformLayout()
        CType(Me.edPomeriggiofin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPomeriggioini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
