Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart11()
        '
        'xxo_valoreiva
        '
        xxo_valoreiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        xxo_valoreiva.Caption = "Valore Ivato"
        xxo_valoreiva.Enabled = False
        xxo_valoreiva.FieldName = "xxo_valoreiva"
        xxo_valoreiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        xxo_valoreiva.Name = "xxo_valoreiva"
        xxo_valoreiva.NTSRepositoryComboBox = Nothing
        xxo_valoreiva.NTSRepositoryItemCheck = Nothing
        xxo_valoreiva.NTSRepositoryItemMemo = Nothing
        xxo_valoreiva.NTSRepositoryItemText = Nothing
        xxo_valoreiva.OptionsColumn.AllowEdit = False
        xxo_valoreiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        xxo_valoreiva.OptionsColumn.ReadOnly = True
        xxo_valoreiva.OptionsFilter.AllowFilter = False
        '
        'xxo_percricarico
        '
        xxo_percricarico.AppearanceCell.Options.UseBackColor = True
        xxo_percricarico.AppearanceCell.Options.UseTextOptions = True
        xxo_percricarico.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        xxo_percricarico.Caption = "% Ricarico"
        xxo_percricarico.Enabled = False
        xxo_percricarico.FieldName = "xxo_percricarico"
        xxo_percricarico.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        xxo_percricarico.Name = "xxo_percricarico"
        xxo_percricarico.NTSRepositoryComboBox = Nothing
        xxo_percricarico.NTSRepositoryItemCheck = Nothing
        xxo_percricarico.NTSRepositoryItemMemo = Nothing
        xxo_percricarico.NTSRepositoryItemText = Nothing
        xxo_percricarico.OptionsColumn.AllowEdit = False
        xxo_percricarico.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        xxo_percricarico.OptionsColumn.ReadOnly = True
        xxo_percricarico.OptionsFilter.AllowFilter = False
        '
        'xxo_percmargine
        '
        xxo_percmargine.AppearanceCell.Options.UseBackColor = True
        xxo_percmargine.AppearanceCell.Options.UseTextOptions = True
        xxo_percmargine.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        xxo_percmargine.Caption = "% Margine"
        xxo_percmargine.Enabled = False
        xxo_percmargine.FieldName = "xxo_percmargine"
        xxo_percmargine.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        xxo_percmargine.Name = "xxo_percmargine"
        xxo_percmargine.NTSRepositoryComboBox = Nothing
        xxo_percmargine.NTSRepositoryItemCheck = Nothing
        xxo_percmargine.NTSRepositoryItemMemo = Nothing
        xxo_percmargine.NTSRepositoryItemText = Nothing
        xxo_percmargine.OptionsColumn.AllowEdit = False
        xxo_percmargine.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        xxo_percmargine.OptionsColumn.ReadOnly = True
        xxo_percmargine.OptionsFilter.AllowFilter = False
        '
        'xxo_marginevalore
        '
        xxo_marginevalore.AppearanceCell.Options.UseBackColor = True
        xxo_marginevalore.AppearanceCell.Options.UseTextOptions = True
        xxo_marginevalore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        xxo_marginevalore.Caption = "Margine valore"
        xxo_marginevalore.Enabled = False
        xxo_marginevalore.FieldName = "xxo_marginevalore"
        xxo_marginevalore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        xxo_marginevalore.Name = "xxo_marginevalore"
        xxo_marginevalore.NTSRepositoryComboBox = Nothing
        xxo_marginevalore.NTSRepositoryItemCheck = Nothing
        xxo_marginevalore.NTSRepositoryItemMemo = Nothing
        xxo_marginevalore.NTSRepositoryItemText = Nothing
        xxo_marginevalore.OptionsColumn.AllowEdit = False
        xxo_marginevalore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        xxo_marginevalore.OptionsColumn.ReadOnly = True
        xxo_marginevalore.OptionsFilter.AllowFilter = False
        '
        'pnTCO
        '
        pnTCO.AllowDrop = True
        pnTCO.Appearance.BackColor = System.Drawing.Color.Transparent
        pnTCO.Appearance.Options.UseBackColor = True
        pnTCO.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        pnTCO.Controls.Add(grTco)
        pnTCO.Cursor = System.Windows.Forms.Cursors.Default
        pnTCO.Dock = System.Windows.Forms.DockStyle.Bottom
        pnTCO.Location = New System.Drawing.Point(0, 537)
        pnTCO.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        pnTCO.LookAndFeel.UseDefaultLookAndFeel = False
        pnTCO.Name = "pnTCO"
        pnTCO.NTSActiveTrasparency = True
        pnTCO.Size = New System.Drawing.Size(722, 63)
        pnTCO.TabIndex = 3
        pnTCO.Text = "pnTCO"
        '
        'grTco
        '
        grTco.Dock = System.Windows.Forms.DockStyle.Fill
        grTco.EmbeddedNavigator.Name = ""
        grTco.Location = New System.Drawing.Point(0, 0)
        grTco.MainView = grvTco
        grTco.Name = "grTco"
        grTco.Size = New System.Drawing.Size(722, 63)
        grTco.TabIndex = 0
        grTco.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvTco})
        '
        'grvTco
        '
        grvTco.ActiveFilterEnabled = False
        grvTco.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ec_quant01, Me.ec_quant02, Me.ec_quant03, Me.ec_quant04, Me.ec_quant05, Me.ec_quant06, Me.ec_quant07, Me.ec_quant08, Me.ec_quant09, Me.ec_quant10, Me.ec_quant11, Me.ec_quant12, Me.ec_quant13, Me.ec_quant14, Me.ec_quant15, Me.ec_quant16, Me.ec_quant17, Me.ec_quant18, Me.ec_quant19, Me.ec_quant20, Me.ec_quant21, Me.ec_quant22, Me.ec_quant23, Me.ec_quant24})
        grvTco.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        grvTco.Enabled = True
        grvTco.GridControl = grTco
        grvTco.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        grvTco.MinRowHeight = 14
        grvTco.Name = "grvTco"
        grvTco.NTSAllowDelete = True
        grvTco.NTSAllowInsert = True
        grvTco.NTSAllowUpdate = True
        grvTco.NTSMenuContext = Nothing
        grvTco.OptionsCustomization.AllowRowSizing = True
        grvTco.OptionsFilter.AllowFilterEditor = False
        grvTco.OptionsNavigation.EnterMoveNextColumn = True
        grvTco.OptionsNavigation.UseTabKey = False
        grvTco.OptionsSelection.EnableAppearanceFocusedRow = False
        grvTco.OptionsView.ColumnAutoWidth = False
        grvTco.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        grvTco.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        grvTco.OptionsView.ShowGroupPanel = False
        grvTco.RowHeight = 14
        '
        'ec_quant01
        '
        ec_quant01.AppearanceCell.Options.UseBackColor = True
        ec_quant01.AppearanceCell.Options.UseTextOptions = True
        ec_quant01.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant01.Caption = "QTA1"
        ec_quant01.Enabled = True
        ec_quant01.FieldName = "ec_quant01"
        ec_quant01.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant01.Name = "ec_quant01"
        ec_quant01.NTSRepositoryComboBox = Nothing
        ec_quant01.NTSRepositoryItemCheck = Nothing
        ec_quant01.NTSRepositoryItemMemo = Nothing
        ec_quant01.NTSRepositoryItemText = Nothing
        ec_quant01.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant01.OptionsFilter.AllowFilter = False
        ec_quant01.Visible = True
        ec_quant01.VisibleIndex = 0
        '
        'ec_quant02
        '
        ec_quant02.AppearanceCell.Options.UseBackColor = True
        ec_quant02.AppearanceCell.Options.UseTextOptions = True
        ec_quant02.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant02.Caption = "QTA2"
        ec_quant02.Enabled = True
        ec_quant02.FieldName = "ec_quant02"
        ec_quant02.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant02.Name = "ec_quant02"
        ec_quant02.NTSRepositoryComboBox = Nothing
        ec_quant02.NTSRepositoryItemCheck = Nothing
        ec_quant02.NTSRepositoryItemMemo = Nothing
        ec_quant02.NTSRepositoryItemText = Nothing
        ec_quant02.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant02.OptionsFilter.AllowFilter = False
        ec_quant02.Visible = True
        ec_quant02.VisibleIndex = 1
        '
        'ec_quant03
        '
        ec_quant03.AppearanceCell.Options.UseBackColor = True
        ec_quant03.AppearanceCell.Options.UseTextOptions = True
        ec_quant03.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant03.Caption = "QTA3"
        ec_quant03.Enabled = True
        ec_quant03.FieldName = "ec_quant03"
        ec_quant03.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant03.Name = "ec_quant03"
        ec_quant03.NTSRepositoryComboBox = Nothing
        ec_quant03.NTSRepositoryItemCheck = Nothing
        ec_quant03.NTSRepositoryItemMemo = Nothing
        ec_quant03.NTSRepositoryItemText = Nothing
        ec_quant03.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant03.OptionsFilter.AllowFilter = False
        ec_quant03.Visible = True
        ec_quant03.VisibleIndex = 2
        '
        'ec_quant04
        '
        ec_quant04.AppearanceCell.Options.UseBackColor = True
        ec_quant04.AppearanceCell.Options.UseTextOptions = True
        ec_quant04.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant04.Caption = "QTA4"
        ec_quant04.Enabled = True
        ec_quant04.FieldName = "ec_quant04"
        ec_quant04.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant04.Name = "ec_quant04"
        ec_quant04.NTSRepositoryComboBox = Nothing
        ec_quant04.NTSRepositoryItemCheck = Nothing
        ec_quant04.NTSRepositoryItemMemo = Nothing
        ec_quant04.NTSRepositoryItemText = Nothing
        ec_quant04.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant04.OptionsFilter.AllowFilter = False
        ec_quant04.Visible = True
        ec_quant04.VisibleIndex = 3
        '
        'ec_quant05
        '
        ec_quant05.AppearanceCell.Options.UseBackColor = True
        ec_quant05.AppearanceCell.Options.UseTextOptions = True
        ec_quant05.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant05.Caption = "QTA5"
        ec_quant05.Enabled = True
        ec_quant05.FieldName = "ec_quant05"
        ec_quant05.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant05.Name = "ec_quant05"
        ec_quant05.NTSRepositoryComboBox = Nothing
        ec_quant05.NTSRepositoryItemCheck = Nothing
        ec_quant05.NTSRepositoryItemMemo = Nothing
        ec_quant05.NTSRepositoryItemText = Nothing
        ec_quant05.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant05.OptionsFilter.AllowFilter = False
        ec_quant05.Visible = True
        ec_quant05.VisibleIndex = 4
        '
        'ec_quant06
        '
        ec_quant06.AppearanceCell.Options.UseBackColor = True
        ec_quant06.AppearanceCell.Options.UseTextOptions = True
        ec_quant06.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant06.Caption = "QTA6"
        ec_quant06.Enabled = True
        ec_quant06.FieldName = "ec_quant06"
        ec_quant06.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant06.Name = "ec_quant06"
        ec_quant06.NTSRepositoryComboBox = Nothing
        ec_quant06.NTSRepositoryItemCheck = Nothing
        ec_quant06.NTSRepositoryItemMemo = Nothing
        ec_quant06.NTSRepositoryItemText = Nothing
        ec_quant06.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant06.OptionsFilter.AllowFilter = False
        ec_quant06.Visible = True
        ec_quant06.VisibleIndex = 5
        '
        'ec_quant07
        '
        ec_quant07.AppearanceCell.Options.UseBackColor = True
        ec_quant07.AppearanceCell.Options.UseTextOptions = True
        ec_quant07.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant07.Caption = "QTA7"
        ec_quant07.Enabled = True
        ec_quant07.FieldName = "ec_quant07"
        ec_quant07.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant07.Name = "ec_quant07"
        ec_quant07.NTSRepositoryComboBox = Nothing
        ec_quant07.NTSRepositoryItemCheck = Nothing
        ec_quant07.NTSRepositoryItemMemo = Nothing
        ec_quant07.NTSRepositoryItemText = Nothing
        ec_quant07.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant07.OptionsFilter.AllowFilter = False
        ec_quant07.Visible = True
        ec_quant07.VisibleIndex = 6
        '
        'ec_quant08
        '
        ec_quant08.AppearanceCell.Options.UseBackColor = True
        ec_quant08.AppearanceCell.Options.UseTextOptions = True
        ec_quant08.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant08.Caption = "QTA8"
        ec_quant08.Enabled = True
        ec_quant08.FieldName = "ec_quant08"
        ec_quant08.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant08.Name = "ec_quant08"
        ec_quant08.NTSRepositoryComboBox = Nothing
        ec_quant08.NTSRepositoryItemCheck = Nothing
        ec_quant08.NTSRepositoryItemMemo = Nothing
        ec_quant08.NTSRepositoryItemText = Nothing
        ec_quant08.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant08.OptionsFilter.AllowFilter = False
        ec_quant08.Visible = True
        ec_quant08.VisibleIndex = 7
        '
        'ec_quant09
        '
        ec_quant09.AppearanceCell.Options.UseBackColor = True
        ec_quant09.AppearanceCell.Options.UseTextOptions = True
        ec_quant09.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant09.Caption = "QTA9"
        ec_quant09.Enabled = True
        ec_quant09.FieldName = "ec_quant09"
        ec_quant09.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant09.Name = "ec_quant09"
        ec_quant09.NTSRepositoryComboBox = Nothing
        ec_quant09.NTSRepositoryItemCheck = Nothing
        ec_quant09.NTSRepositoryItemMemo = Nothing
        ec_quant09.NTSRepositoryItemText = Nothing
        ec_quant09.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant09.OptionsFilter.AllowFilter = False
        ec_quant09.Visible = True
        ec_quant09.VisibleIndex = 8
        '
        'ec_quant10
        '
        ec_quant10.AppearanceCell.Options.UseBackColor = True
        ec_quant10.AppearanceCell.Options.UseTextOptions = True
        ec_quant10.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant10.Caption = "QTA10"
        ec_quant10.Enabled = True
        ec_quant10.FieldName = "ec_quant10"
        ec_quant10.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant10.Name = "ec_quant10"
        ec_quant10.NTSRepositoryComboBox = Nothing
        ec_quant10.NTSRepositoryItemCheck = Nothing
        ec_quant10.NTSRepositoryItemMemo = Nothing
        ec_quant10.NTSRepositoryItemText = Nothing
        ec_quant10.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant10.OptionsFilter.AllowFilter = False
        ec_quant10.Visible = True
        ec_quant10.VisibleIndex = 9
        '
        'ec_quant11
        '
        ec_quant11.AppearanceCell.Options.UseBackColor = True
        ec_quant11.AppearanceCell.Options.UseTextOptions = True
        ec_quant11.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant11.Caption = "QTA11"
        ec_quant11.Enabled = True
        ec_quant11.FieldName = "ec_quant11"
        ec_quant11.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant11.Name = "ec_quant11"
        ec_quant11.NTSRepositoryComboBox = Nothing
        ec_quant11.NTSRepositoryItemCheck = Nothing
        ec_quant11.NTSRepositoryItemMemo = Nothing
        ec_quant11.NTSRepositoryItemText = Nothing
        ec_quant11.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant11.OptionsFilter.AllowFilter = False
        ec_quant11.Visible = True
        ec_quant11.VisibleIndex = 10
        '
        'ec_quant12
        '
        ec_quant12.AppearanceCell.Options.UseBackColor = True
        ec_quant12.AppearanceCell.Options.UseTextOptions = True
        ec_quant12.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant12.Caption = "QTA12"
        ec_quant12.Enabled = True
        ec_quant12.FieldName = "ec_quant12"
        ec_quant12.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant12.Name = "ec_quant12"
        ec_quant12.NTSRepositoryComboBox = Nothing
        ec_quant12.NTSRepositoryItemCheck = Nothing
        ec_quant12.NTSRepositoryItemMemo = Nothing
        ec_quant12.NTSRepositoryItemText = Nothing
        ec_quant12.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant12.OptionsFilter.AllowFilter = False
        ec_quant12.Visible = True
        ec_quant12.VisibleIndex = 11
        '
        'ec_quant13
        '
        ec_quant13.AppearanceCell.Options.UseBackColor = True
        ec_quant13.AppearanceCell.Options.UseTextOptions = True
        ec_quant13.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant13.Caption = "QTA13"
        ec_quant13.Enabled = True
        ec_quant13.FieldName = "ec_quant13"
        ec_quant13.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant13.Name = "ec_quant13"
        ec_quant13.NTSRepositoryComboBox = Nothing
        ec_quant13.NTSRepositoryItemCheck = Nothing
        ec_quant13.NTSRepositoryItemMemo = Nothing
        ec_quant13.NTSRepositoryItemText = Nothing
        ec_quant13.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant13.OptionsFilter.AllowFilter = False
        ec_quant13.Visible = True
        ec_quant13.VisibleIndex = 12
        '
        'ec_quant14
        '
        ec_quant14.AppearanceCell.Options.UseBackColor = True
        ec_quant14.AppearanceCell.Options.UseTextOptions = True
        ec_quant14.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant14.Caption = "QTA14"
        ec_quant14.Enabled = True
        ec_quant14.FieldName = "ec_quant14"
        ec_quant14.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant14.Name = "ec_quant14"
        ec_quant14.NTSRepositoryComboBox = Nothing
        ec_quant14.NTSRepositoryItemCheck = Nothing
        ec_quant14.NTSRepositoryItemMemo = Nothing
        ec_quant14.NTSRepositoryItemText = Nothing
        ec_quant14.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant14.OptionsFilter.AllowFilter = False
        ec_quant14.Visible = True
        ec_quant14.VisibleIndex = 13
        '
        'ec_quant15
        '
        ec_quant15.AppearanceCell.Options.UseBackColor = True
        ec_quant15.AppearanceCell.Options.UseTextOptions = True
        ec_quant15.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant15.Caption = "QTA15"
        ec_quant15.Enabled = True
        ec_quant15.FieldName = "ec_quant15"
        ec_quant15.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant15.Name = "ec_quant15"
        ec_quant15.NTSRepositoryComboBox = Nothing
        ec_quant15.NTSRepositoryItemCheck = Nothing
        ec_quant15.NTSRepositoryItemMemo = Nothing
        ec_quant15.NTSRepositoryItemText = Nothing
        ec_quant15.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant15.OptionsFilter.AllowFilter = False
        ec_quant15.Visible = True
        ec_quant15.VisibleIndex = 14
        '
        'ec_quant16
        '
        ec_quant16.AppearanceCell.Options.UseBackColor = True
        ec_quant16.AppearanceCell.Options.UseTextOptions = True
        ec_quant16.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant16.Caption = "QTA16"
        ec_quant16.Enabled = True
        ec_quant16.FieldName = "ec_quant16"
        ec_quant16.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant16.Name = "ec_quant16"
        ec_quant16.NTSRepositoryComboBox = Nothing
        ec_quant16.NTSRepositoryItemCheck = Nothing
        ec_quant16.NTSRepositoryItemMemo = Nothing
        ec_quant16.NTSRepositoryItemText = Nothing
        ec_quant16.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant16.OptionsFilter.AllowFilter = False
        ec_quant16.Visible = True
        ec_quant16.VisibleIndex = 15
        '
        'ec_quant17
        '
        ec_quant17.AppearanceCell.Options.UseBackColor = True
        ec_quant17.AppearanceCell.Options.UseTextOptions = True
        ec_quant17.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant17.Caption = "QTA17"
        ec_quant17.Enabled = True
        ec_quant17.FieldName = "ec_quant17"
        ec_quant17.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant17.Name = "ec_quant17"
        ec_quant17.NTSRepositoryComboBox = Nothing
        ec_quant17.NTSRepositoryItemCheck = Nothing
        ec_quant17.NTSRepositoryItemMemo = Nothing
        ec_quant17.NTSRepositoryItemText = Nothing
        ec_quant17.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant17.OptionsFilter.AllowFilter = False
        ec_quant17.Visible = True
        ec_quant17.VisibleIndex = 16
        '
        'ec_quant18
        '
        ec_quant18.AppearanceCell.Options.UseBackColor = True
        ec_quant18.AppearanceCell.Options.UseTextOptions = True
        ec_quant18.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant18.Caption = "QTA18"
        ec_quant18.Enabled = True
        ec_quant18.FieldName = "ec_quant18"
        ec_quant18.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant18.Name = "ec_quant18"
        ec_quant18.NTSRepositoryComboBox = Nothing
        ec_quant18.NTSRepositoryItemCheck = Nothing
        ec_quant18.NTSRepositoryItemMemo = Nothing
        ec_quant18.NTSRepositoryItemText = Nothing
        ec_quant18.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant18.OptionsFilter.AllowFilter = False
        ec_quant18.Visible = True
        ec_quant18.VisibleIndex = 17
        '
        'ec_quant19
        '
        ec_quant19.AppearanceCell.Options.UseBackColor = True
        ec_quant19.AppearanceCell.Options.UseTextOptions = True
        ec_quant19.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant19.Caption = "QTA19"
        ec_quant19.Enabled = True
        ec_quant19.FieldName = "ec_quant19"
        ec_quant19.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant19.Name = "ec_quant19"
        ec_quant19.NTSRepositoryComboBox = Nothing
        ec_quant19.NTSRepositoryItemCheck = Nothing
        ec_quant19.NTSRepositoryItemMemo = Nothing
        ec_quant19.NTSRepositoryItemText = Nothing
        ec_quant19.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant19.OptionsFilter.AllowFilter = False
        ec_quant19.Visible = True
        ec_quant19.VisibleIndex = 18
        '
        'ec_quant20
        '
        ec_quant20.AppearanceCell.Options.UseBackColor = True
        ec_quant20.AppearanceCell.Options.UseTextOptions = True
        ec_quant20.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant20.Caption = "QTA20"
        ec_quant20.Enabled = True
        ec_quant20.FieldName = "ec_quant20"
        ec_quant20.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant20.Name = "ec_quant20"
        ec_quant20.NTSRepositoryComboBox = Nothing
        ec_quant20.NTSRepositoryItemCheck = Nothing
        ec_quant20.NTSRepositoryItemMemo = Nothing
        ec_quant20.NTSRepositoryItemText = Nothing
        ec_quant20.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant20.OptionsFilter.AllowFilter = False
        ec_quant20.Visible = True
        ec_quant20.VisibleIndex = 19
        '
        'ec_quant21
        '
        ec_quant21.AppearanceCell.Options.UseBackColor = True
        ec_quant21.AppearanceCell.Options.UseTextOptions = True
        ec_quant21.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant21.Caption = "QTA21"
        ec_quant21.Enabled = True
        ec_quant21.FieldName = "ec_quant21"
        ec_quant21.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant21.Name = "ec_quant21"
        ec_quant21.NTSRepositoryComboBox = Nothing
        ec_quant21.NTSRepositoryItemCheck = Nothing
        ec_quant21.NTSRepositoryItemMemo = Nothing
        ec_quant21.NTSRepositoryItemText = Nothing
        ec_quant21.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant21.OptionsFilter.AllowFilter = False
        ec_quant21.Visible = True
        ec_quant21.VisibleIndex = 20
        '
        'ec_quant22
        '
        ec_quant22.AppearanceCell.Options.UseBackColor = True
        ec_quant22.AppearanceCell.Options.UseTextOptions = True
        ec_quant22.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant22.Caption = "QTA22"
        ec_quant22.Enabled = True
        ec_quant22.FieldName = "ec_quant22"
        ec_quant22.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant22.Name = "ec_quant22"
        ec_quant22.NTSRepositoryComboBox = Nothing
        ec_quant22.NTSRepositoryItemCheck = Nothing
        ec_quant22.NTSRepositoryItemMemo = Nothing
        ec_quant22.NTSRepositoryItemText = Nothing
        ec_quant22.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant22.OptionsFilter.AllowFilter = False
        ec_quant22.Visible = True
        ec_quant22.VisibleIndex = 21
        '
        'ec_quant23
        '
        ec_quant23.AppearanceCell.Options.UseBackColor = True
        ec_quant23.AppearanceCell.Options.UseTextOptions = True
        ec_quant23.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant23.Caption = "QTA23"
        ec_quant23.Enabled = True
        ec_quant23.FieldName = "ec_quant23"
        ec_quant23.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant23.Name = "ec_quant23"
        ec_quant23.NTSRepositoryComboBox = Nothing
        ec_quant23.NTSRepositoryItemCheck = Nothing
        ec_quant23.NTSRepositoryItemMemo = Nothing
        ec_quant23.NTSRepositoryItemText = Nothing
        ec_quant23.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant23.OptionsFilter.AllowFilter = False
        ec_quant23.Visible = True
        ec_quant23.VisibleIndex = 22
        '
        'ec_quant24
        '
        ec_quant24.AppearanceCell.Options.UseBackColor = True
        ec_quant24.AppearanceCell.Options.UseTextOptions = True
        ec_quant24.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ec_quant24.Caption = "QTA24"
        ec_quant24.Enabled = True
        ec_quant24.FieldName = "ec_quant24"
        ec_quant24.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        ec_quant24.Name = "ec_quant24"
        ec_quant24.NTSRepositoryComboBox = Nothing
        ec_quant24.NTSRepositoryItemCheck = Nothing
        ec_quant24.NTSRepositoryItemMemo = Nothing
        ec_quant24.NTSRepositoryItemText = Nothing
        ec_quant24.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        ec_quant24.OptionsFilter.AllowFilter = False
        ec_quant24.Visible = True
        ec_quant24.VisibleIndex = 23
        '
        'pnCorpo
        '
        pnCorpo.AllowDrop = True
        pnCorpo.Appearance.BackColor = System.Drawing.Color.Transparent
        pnCorpo.Appearance.Options.UseBackColor = True
        pnCorpo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        pnCorpo.Controls.Add(lbOrdinImpegn)
        pnCorpo.Controls.Add(edOrdinato)
        pnCorpo.Controls.Add(edImpegnato)
        pnCorpo.Controls.Add(lbSconto)
        pnCorpo.Controls.Add(edSconto)
        pnCorpo.Controls.Add(edUltCost)
        pnCorpo.Controls.Add(edPreList)
        pnCorpo.Controls.Add(edDispNetta)
        pnCorpo.Controls.Add(edDispon)
        pnCorpo.Controls.Add(lbDispon)
        pnCorpo.Controls.Add(lbPreList)
        pnCorpo.Cursor = System.Windows.Forms.Cursors.Default
        pnCorpo.Dock = System.Windows.Forms.DockStyle.Top
        pnCorpo.Location = New System.Drawing.Point(0, 0)
        pnCorpo.Name = "pnCorpo"
        pnCorpo.NTSActiveTrasparency = True
        pnCorpo.Size = New System.Drawing.Size(722, 43)
        pnCorpo.TabIndex = 1
        '
        'lbOrdinImpegn
        '
        lbOrdinImpegn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        lbOrdinImpegn.AutoSize = True
        lbOrdinImpegn.BackColor = System.Drawing.Color.Transparent
        lbOrdinImpegn.Location = New System.Drawing.Point(391, 24)
        lbOrdinImpegn.Name = "lbOrdinImpegn"
        lbOrdinImpegn.NTSDbField = ""
        lbOrdinImpegn.Size = New System.Drawing.Size(109, 13)
        lbOrdinImpegn.TabIndex = 53
        lbOrdinImpegn.Text = "Impegnato / ordinato"
        lbOrdinImpegn.Tooltip = ""
        lbOrdinImpegn.UseMnemonic = False
        '
        'edOrdinato
        '
        edOrdinato.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        edOrdinato.Cursor = System.Windows.Forms.Cursors.Hand
        edOrdinato.EditValue = "0"
        edOrdinato.Enabled = False
        edOrdinato.Location = New System.Drawing.Point(617, 21)
        edOrdinato.Name = "edOrdinato"
        edOrdinato.NTSDbField = ""
        edOrdinato.NTSFormat = "0"
        edOrdinato.NTSForzaVisZoom = False
        edOrdinato.NTSOldValue = ""
        edOrdinato.Properties.Appearance.BackColor = System.Drawing.Color.White
        edOrdinato.Properties.Appearance.Options.UseBackColor = True
        edOrdinato.Properties.Appearance.Options.UseTextOptions = True
        edOrdinato.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edOrdinato.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edOrdinato.Properties.AppearanceDisabled.Options.UseForeColor = True
        edOrdinato.Properties.AutoHeight = False
        edOrdinato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        edOrdinato.Properties.MaxLength = 65536
        edOrdinato.RightToLeft = System.Windows.Forms.RightToLeft.No
        edOrdinato.Size = New System.Drawing.Size(99, 20)
        edOrdinato.TabIndex = 52
        '
        'edImpegnato
        '
        edImpegnato.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        edImpegnato.Cursor = System.Windows.Forms.Cursors.Default
        edImpegnato.EditValue = "0"
        edImpegnato.Enabled = False
        edImpegnato.Location = New System.Drawing.Point(507, 21)
        edImpegnato.Name = "edImpegnato"
        edImpegnato.NTSDbField = ""
        edImpegnato.NTSFormat = "0"
        edImpegnato.NTSForzaVisZoom = False
        edImpegnato.NTSOldValue = ""
        edImpegnato.Properties.Appearance.BackColor = System.Drawing.Color.White
        edImpegnato.Properties.Appearance.Options.UseBackColor = True
        edImpegnato.Properties.Appearance.Options.UseTextOptions = True
        edImpegnato.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        edImpegnato.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        edImpegnato.Properties.AppearanceDisabled.Options.UseForeColor = True
        edImpegnato.Properties.AutoHeight = False
        edImpegnato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
    End Sub

End Class
