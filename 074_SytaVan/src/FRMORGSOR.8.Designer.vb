Partial Class FRMORGSOR
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart10()

        Me.xxo_marginevalore.OptionsFilter.AllowFilter = False
        '
        'pnTCO
        '
        Me.pnTCO.AllowDrop = True
        Me.pnTCO.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTCO.Appearance.Options.UseBackColor = True
        Me.pnTCO.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTCO.Controls.Add(Me.grTco)
        Me.pnTCO.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTCO.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnTCO.Location = New System.Drawing.Point(0, 292)
        Me.pnTCO.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTCO.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTCO.Name = "pnTCO"
        Me.pnTCO.NTSActiveTrasparency = True
        Me.pnTCO.Size = New System.Drawing.Size(738, 75)
        Me.pnTCO.TabIndex = 3
        Me.pnTCO.Text = "pnTCO"
        '
        'grTco
        '
        Me.grTco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grTco.EmbeddedNavigator.Name = ""
        Me.grTco.Location = New System.Drawing.Point(0, 0)
        Me.grTco.MainView = Me.grvTco
        Me.grTco.Name = "grTco"
        Me.grTco.Size = New System.Drawing.Size(738, 75)
        Me.grTco.TabIndex = 0
        Me.grTco.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvTco})
        '
        'grvTco
        '
        Me.grvTco.ActiveFilterEnabled = False
        Me.grvTco.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ec_quant01, Me.ec_quant02, Me.ec_quant03, Me.ec_quant04, Me.ec_quant05, Me.ec_quant06, Me.ec_quant07, Me.ec_quant08, Me.ec_quant09, Me.ec_quant10, Me.ec_quant11, Me.ec_quant12, Me.ec_quant13, Me.ec_quant14, Me.ec_quant15, Me.ec_quant16, Me.ec_quant17, Me.ec_quant18, Me.ec_quant19, Me.ec_quant20, Me.ec_quant21, Me.ec_quant22, Me.ec_quant23, Me.ec_quant24})
        Me.grvTco.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvTco.Enabled = True
        Me.grvTco.GridControl = Me.grTco
        Me.grvTco.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvTco.MinRowHeight = 14
        Me.grvTco.Name = "grvTco"
        Me.grvTco.NTSAllowDelete = True
        Me.grvTco.NTSAllowInsert = True
        Me.grvTco.NTSAllowUpdate = True
        Me.grvTco.NTSMenuContext = Nothing
        Me.grvTco.OptionsCustomization.AllowRowSizing = True
        Me.grvTco.OptionsFilter.AllowFilterEditor = False
        Me.grvTco.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvTco.OptionsNavigation.UseTabKey = False
        Me.grvTco.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvTco.OptionsView.ColumnAutoWidth = False
        Me.grvTco.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvTco.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvTco.OptionsView.ShowGroupPanel = False
        Me.grvTco.RowHeight = 14
        '
        'ec_quant01
        '
        Me.ec_quant01.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant01.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant01.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant01.Caption = "QTA1"
        Me.ec_quant01.Enabled = True
        Me.ec_quant01.FieldName = "ec_quant01"
        Me.ec_quant01.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant01.Name = "ec_quant01"
        Me.ec_quant01.NTSRepositoryComboBox = Nothing
        Me.ec_quant01.NTSRepositoryItemCheck = Nothing
        Me.ec_quant01.NTSRepositoryItemMemo = Nothing
        Me.ec_quant01.NTSRepositoryItemText = Nothing
        Me.ec_quant01.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant01.OptionsFilter.AllowFilter = False
        Me.ec_quant01.Visible = True
        Me.ec_quant01.VisibleIndex = 0
        '
        'ec_quant02
        '
        Me.ec_quant02.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant02.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant02.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant02.Caption = "QTA2"
        Me.ec_quant02.Enabled = True
        Me.ec_quant02.FieldName = "ec_quant02"
        Me.ec_quant02.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant02.Name = "ec_quant02"
        Me.ec_quant02.NTSRepositoryComboBox = Nothing
        Me.ec_quant02.NTSRepositoryItemCheck = Nothing
        Me.ec_quant02.NTSRepositoryItemMemo = Nothing
        Me.ec_quant02.NTSRepositoryItemText = Nothing
        Me.ec_quant02.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant02.OptionsFilter.AllowFilter = False
        Me.ec_quant02.Visible = True
        Me.ec_quant02.VisibleIndex = 1
        '
        'ec_quant03
        '
        Me.ec_quant03.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant03.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant03.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant03.Caption = "QTA3"
        Me.ec_quant03.Enabled = True
        Me.ec_quant03.FieldName = "ec_quant03"
        Me.ec_quant03.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant03.Name = "ec_quant03"
        Me.ec_quant03.NTSRepositoryComboBox = Nothing
        Me.ec_quant03.NTSRepositoryItemCheck = Nothing
        Me.ec_quant03.NTSRepositoryItemMemo = Nothing
        Me.ec_quant03.NTSRepositoryItemText = Nothing
        Me.ec_quant03.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant03.OptionsFilter.AllowFilter = False
        Me.ec_quant03.Visible = True
        Me.ec_quant03.VisibleIndex = 2
        '
        'ec_quant04
        '
        Me.ec_quant04.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant04.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant04.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant04.Caption = "QTA4"
        Me.ec_quant04.Enabled = True
        Me.ec_quant04.FieldName = "ec_quant04"
        Me.ec_quant04.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant04.Name = "ec_quant04"
        Me.ec_quant04.NTSRepositoryComboBox = Nothing
        Me.ec_quant04.NTSRepositoryItemCheck = Nothing
        Me.ec_quant04.NTSRepositoryItemMemo = Nothing
        Me.ec_quant04.NTSRepositoryItemText = Nothing
        Me.ec_quant04.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant04.OptionsFilter.AllowFilter = False
        Me.ec_quant04.Visible = True
        Me.ec_quant04.VisibleIndex = 3
        '
        'ec_quant05
        '
        Me.ec_quant05.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant05.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant05.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant05.Caption = "QTA5"
        Me.ec_quant05.Enabled = True
        Me.ec_quant05.FieldName = "ec_quant05"
        Me.ec_quant05.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant05.Name = "ec_quant05"
        Me.ec_quant05.NTSRepositoryComboBox = Nothing
        Me.ec_quant05.NTSRepositoryItemCheck = Nothing
        Me.ec_quant05.NTSRepositoryItemMemo = Nothing
        Me.ec_quant05.NTSRepositoryItemText = Nothing
        Me.ec_quant05.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant05.OptionsFilter.AllowFilter = False
        Me.ec_quant05.Visible = True
        Me.ec_quant05.VisibleIndex = 4
        '
        'ec_quant06
        '
        Me.ec_quant06.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant06.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant06.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant06.Caption = "QTA6"
        Me.ec_quant06.Enabled = True
        Me.ec_quant06.FieldName = "ec_quant06"
        Me.ec_quant06.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant06.Name = "ec_quant06"
        Me.ec_quant06.NTSRepositoryComboBox = Nothing
        Me.ec_quant06.NTSRepositoryItemCheck = Nothing
        Me.ec_quant06.NTSRepositoryItemMemo = Nothing
        Me.ec_quant06.NTSRepositoryItemText = Nothing
        Me.ec_quant06.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant06.OptionsFilter.AllowFilter = False
        Me.ec_quant06.Visible = True
        Me.ec_quant06.VisibleIndex = 5
        '
        'ec_quant07
        '
        Me.ec_quant07.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant07.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant07.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant07.Caption = "QTA7"
        Me.ec_quant07.Enabled = True
        Me.ec_quant07.FieldName = "ec_quant07"
        Me.ec_quant07.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant07.Name = "ec_quant07"
        Me.ec_quant07.NTSRepositoryComboBox = Nothing
        Me.ec_quant07.NTSRepositoryItemCheck = Nothing
        Me.ec_quant07.NTSRepositoryItemMemo = Nothing
        Me.ec_quant07.NTSRepositoryItemText = Nothing
        Me.ec_quant07.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant07.OptionsFilter.AllowFilter = False
        Me.ec_quant07.Visible = True
        Me.ec_quant07.VisibleIndex = 6
        '
        'ec_quant08
        '
        Me.ec_quant08.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant08.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant08.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant08.Caption = "QTA8"
        Me.ec_quant08.Enabled = True
        Me.ec_quant08.FieldName = "ec_quant08"
        Me.ec_quant08.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant08.Name = "ec_quant08"
        Me.ec_quant08.NTSRepositoryComboBox = Nothing
        Me.ec_quant08.NTSRepositoryItemCheck = Nothing
        Me.ec_quant08.NTSRepositoryItemMemo = Nothing
        Me.ec_quant08.NTSRepositoryItemText = Nothing
        Me.ec_quant08.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant08.OptionsFilter.AllowFilter = False
        Me.ec_quant08.Visible = True
        Me.ec_quant08.VisibleIndex = 7
        '
        'ec_quant09
        '
        Me.ec_quant09.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant09.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant09.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant09.Caption = "QTA9"
        Me.ec_quant09.Enabled = True
        Me.ec_quant09.FieldName = "ec_quant09"
        Me.ec_quant09.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant09.Name = "ec_quant09"
        Me.ec_quant09.NTSRepositoryComboBox = Nothing
        Me.ec_quant09.NTSRepositoryItemCheck = Nothing
        Me.ec_quant09.NTSRepositoryItemMemo = Nothing
        Me.ec_quant09.NTSRepositoryItemText = Nothing
        Me.ec_quant09.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant09.OptionsFilter.AllowFilter = False
        Me.ec_quant09.Visible = True
        Me.ec_quant09.VisibleIndex = 8
        '
        'ec_quant10
        '
        Me.ec_quant10.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant10.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant10.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant10.Caption = "QTA10"
        Me.ec_quant10.Enabled = True
        Me.ec_quant10.FieldName = "ec_quant10"
        Me.ec_quant10.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant10.Name = "ec_quant10"
        Me.ec_quant10.NTSRepositoryComboBox = Nothing
        Me.ec_quant10.NTSRepositoryItemCheck = Nothing
        Me.ec_quant10.NTSRepositoryItemMemo = Nothing
        Me.ec_quant10.NTSRepositoryItemText = Nothing
        Me.ec_quant10.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant10.OptionsFilter.AllowFilter = False
        Me.ec_quant10.Visible = True
        Me.ec_quant10.VisibleIndex = 9
        '
        'ec_quant11
        '
        Me.ec_quant11.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant11.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant11.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant11.Caption = "QTA11"
        Me.ec_quant11.Enabled = True
        Me.ec_quant11.FieldName = "ec_quant11"
        Me.ec_quant11.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant11.Name = "ec_quant11"
        Me.ec_quant11.NTSRepositoryComboBox = Nothing
        Me.ec_quant11.NTSRepositoryItemCheck = Nothing
        Me.ec_quant11.NTSRepositoryItemMemo = Nothing
        Me.ec_quant11.NTSRepositoryItemText = Nothing
        Me.ec_quant11.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant11.OptionsFilter.AllowFilter = False
        Me.ec_quant11.Visible = True
        Me.ec_quant11.VisibleIndex = 10
        '
        'ec_quant12
        '
        Me.ec_quant12.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant12.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant12.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant12.Caption = "QTA12"
        Me.ec_quant12.Enabled = True
        Me.ec_quant12.FieldName = "ec_quant12"
        Me.ec_quant12.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant12.Name = "ec_quant12"
        Me.ec_quant12.NTSRepositoryComboBox = Nothing
        Me.ec_quant12.NTSRepositoryItemCheck = Nothing
        Me.ec_quant12.NTSRepositoryItemMemo = Nothing
        Me.ec_quant12.NTSRepositoryItemText = Nothing
        Me.ec_quant12.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant12.OptionsFilter.AllowFilter = False
        Me.ec_quant12.Visible = True
        Me.ec_quant12.VisibleIndex = 11
        '
        'ec_quant13
        '
        Me.ec_quant13.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant13.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant13.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant13.Caption = "QTA13"
        Me.ec_quant13.Enabled = True
        Me.ec_quant13.FieldName = "ec_quant13"
        Me.ec_quant13.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant13.Name = "ec_quant13"
        Me.ec_quant13.NTSRepositoryComboBox = Nothing
        Me.ec_quant13.NTSRepositoryItemCheck = Nothing
        Me.ec_quant13.NTSRepositoryItemMemo = Nothing
        Me.ec_quant13.NTSRepositoryItemText = Nothing
        Me.ec_quant13.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant13.OptionsFilter.AllowFilter = False
        Me.ec_quant13.Visible = True
        Me.ec_quant13.VisibleIndex = 12
        '
        'ec_quant14
        '
        Me.ec_quant14.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant14.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant14.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant14.Caption = "QTA14"
        Me.ec_quant14.Enabled = True
        Me.ec_quant14.FieldName = "ec_quant14"
        Me.ec_quant14.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant14.Name = "ec_quant14"
        Me.ec_quant14.NTSRepositoryComboBox = Nothing
        Me.ec_quant14.NTSRepositoryItemCheck = Nothing
        Me.ec_quant14.NTSRepositoryItemMemo = Nothing
        Me.ec_quant14.NTSRepositoryItemText = Nothing
        Me.ec_quant14.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant14.OptionsFilter.AllowFilter = False
        Me.ec_quant14.Visible = True
        Me.ec_quant14.VisibleIndex = 13
        '
        'ec_quant15
        '
        Me.ec_quant15.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant15.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant15.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant15.Caption = "QTA15"
        Me.ec_quant15.Enabled = True
        Me.ec_quant15.FieldName = "ec_quant15"
        Me.ec_quant15.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant15.Name = "ec_quant15"
        Me.ec_quant15.NTSRepositoryComboBox = Nothing
        Me.ec_quant15.NTSRepositoryItemCheck = Nothing
        Me.ec_quant15.NTSRepositoryItemMemo = Nothing
        Me.ec_quant15.NTSRepositoryItemText = Nothing
        Me.ec_quant15.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant15.OptionsFilter.AllowFilter = False
        Me.ec_quant15.Visible = True
        Me.ec_quant15.VisibleIndex = 14
        '
        'ec_quant16
        '
        Me.ec_quant16.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant16.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant16.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant16.Caption = "QTA16"
        Me.ec_quant16.Enabled = True
        Me.ec_quant16.FieldName = "ec_quant16"
        Me.ec_quant16.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant16.Name = "ec_quant16"
        Me.ec_quant16.NTSRepositoryComboBox = Nothing
        Me.ec_quant16.NTSRepositoryItemCheck = Nothing
        Me.ec_quant16.NTSRepositoryItemMemo = Nothing
        Me.ec_quant16.NTSRepositoryItemText = Nothing
        Me.ec_quant16.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant16.OptionsFilter.AllowFilter = False
        Me.ec_quant16.Visible = True
        Me.ec_quant16.VisibleIndex = 15
        '
        'ec_quant17
        '
        Me.ec_quant17.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant17.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant17.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant17.Caption = "QTA17"
        Me.ec_quant17.Enabled = True
        Me.ec_quant17.FieldName = "ec_quant17"
        Me.ec_quant17.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant17.Name = "ec_quant17"
        Me.ec_quant17.NTSRepositoryComboBox = Nothing
        Me.ec_quant17.NTSRepositoryItemCheck = Nothing
        Me.ec_quant17.NTSRepositoryItemMemo = Nothing
        Me.ec_quant17.NTSRepositoryItemText = Nothing
        Me.ec_quant17.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant17.OptionsFilter.AllowFilter = False
        Me.ec_quant17.Visible = True
        Me.ec_quant17.VisibleIndex = 16
        '
        'ec_quant18
        '
        Me.ec_quant18.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant18.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant18.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant18.Caption = "QTA18"
        Me.ec_quant18.Enabled = True
        Me.ec_quant18.FieldName = "ec_quant18"
        Me.ec_quant18.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant18.Name = "ec_quant18"
        Me.ec_quant18.NTSRepositoryComboBox = Nothing
        Me.ec_quant18.NTSRepositoryItemCheck = Nothing
        Me.ec_quant18.NTSRepositoryItemMemo = Nothing
        Me.ec_quant18.NTSRepositoryItemText = Nothing
        Me.ec_quant18.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant18.OptionsFilter.AllowFilter = False
        Me.ec_quant18.Visible = True
        Me.ec_quant18.VisibleIndex = 17
        '
        'ec_quant19
        '
        Me.ec_quant19.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant19.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant19.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant19.Caption = "QTA19"
        Me.ec_quant19.Enabled = True
        Me.ec_quant19.FieldName = "ec_quant19"
        Me.ec_quant19.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant19.Name = "ec_quant19"
        Me.ec_quant19.NTSRepositoryComboBox = Nothing
        Me.ec_quant19.NTSRepositoryItemCheck = Nothing
        Me.ec_quant19.NTSRepositoryItemMemo = Nothing
        Me.ec_quant19.NTSRepositoryItemText = Nothing
        Me.ec_quant19.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant19.OptionsFilter.AllowFilter = False
        Me.ec_quant19.Visible = True
        Me.ec_quant19.VisibleIndex = 18
        '
        'ec_quant20
        '
        Me.ec_quant20.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant20.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant20.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant20.Caption = "QTA20"
        Me.ec_quant20.Enabled = True
        Me.ec_quant20.FieldName = "ec_quant20"
        Me.ec_quant20.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant20.Name = "ec_quant20"
        Me.ec_quant20.NTSRepositoryComboBox = Nothing
        Me.ec_quant20.NTSRepositoryItemCheck = Nothing
        Me.ec_quant20.NTSRepositoryItemMemo = Nothing
        Me.ec_quant20.NTSRepositoryItemText = Nothing
        Me.ec_quant20.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant20.OptionsFilter.AllowFilter = False
        Me.ec_quant20.Visible = True
        Me.ec_quant20.VisibleIndex = 19
        '
        'ec_quant21
        '
        Me.ec_quant21.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant21.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant21.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant21.Caption = "QTA21"
        Me.ec_quant21.Enabled = True
        Me.ec_quant21.FieldName = "ec_quant21"
        Me.ec_quant21.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant21.Name = "ec_quant21"
        Me.ec_quant21.NTSRepositoryComboBox = Nothing
        Me.ec_quant21.NTSRepositoryItemCheck = Nothing
        Me.ec_quant21.NTSRepositoryItemMemo = Nothing
        Me.ec_quant21.NTSRepositoryItemText = Nothing
        Me.ec_quant21.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant21.OptionsFilter.AllowFilter = False
        Me.ec_quant21.Visible = True
        Me.ec_quant21.VisibleIndex = 20
        '
        'ec_quant22
        '
        Me.ec_quant22.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant22.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant22.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant22.Caption = "QTA22"
        Me.ec_quant22.Enabled = True
        Me.ec_quant22.FieldName = "ec_quant22"
        Me.ec_quant22.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant22.Name = "ec_quant22"
        Me.ec_quant22.NTSRepositoryComboBox = Nothing
        Me.ec_quant22.NTSRepositoryItemCheck = Nothing
        Me.ec_quant22.NTSRepositoryItemMemo = Nothing
        Me.ec_quant22.NTSRepositoryItemText = Nothing
        Me.ec_quant22.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant22.OptionsFilter.AllowFilter = False
        Me.ec_quant22.Visible = True
        Me.ec_quant22.VisibleIndex = 21
        '
        'ec_quant23
        '
        Me.ec_quant23.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant23.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant23.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant23.Caption = "QTA23"
        Me.ec_quant23.Enabled = True
        Me.ec_quant23.FieldName = "ec_quant23"
        Me.ec_quant23.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant23.Name = "ec_quant23"
        Me.ec_quant23.NTSRepositoryComboBox = Nothing
        Me.ec_quant23.NTSRepositoryItemCheck = Nothing
        Me.ec_quant23.NTSRepositoryItemMemo = Nothing
        Me.ec_quant23.NTSRepositoryItemText = Nothing
        Me.ec_quant23.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant23.OptionsFilter.AllowFilter = False
        Me.ec_quant23.Visible = True
        Me.ec_quant23.VisibleIndex = 22
        '
        'ec_quant24
        '
        Me.ec_quant24.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant24.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant24.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant24.Caption = "QTA24"
        Me.ec_quant24.Enabled = True
        Me.ec_quant24.FieldName = "ec_quant24"
        Me.ec_quant24.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant24.Name = "ec_quant24"
        Me.ec_quant24.NTSRepositoryComboBox = Nothing
        Me.ec_quant24.NTSRepositoryItemCheck = Nothing
        Me.ec_quant24.NTSRepositoryItemMemo = Nothing
        Me.ec_quant24.NTSRepositoryItemText = Nothing
        Me.ec_quant24.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant24.OptionsFilter.AllowFilter = False
        Me.ec_quant24.Visible = True
        Me.ec_quant24.VisibleIndex = 23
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
        Me.pnCorpo.Size = New System.Drawing.Size(738, 41)
        Me.pnCorpo.TabIndex = 1
        '
        'lbSconto
        '
        Me.lbSconto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSconto.AutoSize = True
        Me.lbSconto.BackColor = System.Drawing.Color.Transparent
        Me.lbSconto.Location = New System.Drawing.Point(279, 14)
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
        Me.edSconto.Location = New System.Drawing.Point(344, 11)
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
        Me.edUltCost.Location = New System.Drawing.Point(193, 11)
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
        Me.edPreList.Location = New System.Drawing.Point(107, 11)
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
        Me.edOrdinato.Location = New System.Drawing.Point(633, 20)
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
        Me.edDispNetta.Location = New System.Drawing.Point(633, 0)
        Me.edDispNetta.Name = "edDispNetta"
        Me.edDispNetta.NTSDbField = ""
    End Sub

End Class
