<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRMCSHLEA
#Region "Windows Form Designer generated code "
	Public WithEvents pnHlea As SytaVan.NTSPanel
	Public WithEvents cmdAnnulla As SytaVan.NTSButton
	Public WithEvents cmdConferma As SytaVan.NTSButton
	Public WithEvents cmdDettaglio As SytaVan.NTSButton
	Public WithEvents lbDescr As SytaVan.NTSLabel
	Public Sub New()
		MyBase.New()
	End Sub
	'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents grHlea As SytaVan.NTSGrid
    Public WithEvents grvHlea As SytaVan.NTSGridView
    Public WithEvents codditt As SytaVan.NTSGridColumn
    Public WithEvents instid As SytaVan.NTSGridColumn
    Public WithEvents tt_riga As SytaVan.NTSGridColumn
    Public WithEvents xx_ora As SytaVan.NTSGridColumn
    Public WithEvents tt_ora As SytaVan.NTSGridColumn
    Public WithEvents tt_testo01 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol01 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo02 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol02 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo03 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol03 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo04 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol04 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo05 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol05 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo06 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol06 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo07 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol07 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo08 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol08 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo09 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol09 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo10 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol10 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo11 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol11 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo12 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol12 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo13 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol13 As SytaVan.NTSGridColumn
    Public WithEvents tt_testo14 As SytaVan.NTSGridColumn
    Public WithEvents tt_ncol14 As SytaVan.NTSGridColumn
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents ckAncheNonConfermati As SytaVan.NTSCheckBox
    '
    Public dcHlea As New BindingSource
#End Region


    Private Sub InitializeComponent()
        Me.pnHlea = New SytaVan.NTSPanel
        Me.grHlea = New SytaVan.NTSGrid
        Me.grvHlea = New SytaVan.NTSGridView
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
        Me.pnTop = New SytaVan.NTSPanel
        Me.ckAncheNonConfermati = New SytaVan.NTSCheckBox
        Me.lbDescr = New SytaVan.NTSLabel
        Me.cmdConferma = New SytaVan.NTSButton
        Me.cmdDettaglio = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnHlea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnHlea.SuspendLayout()
        CType(Me.grHlea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvHlea, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'pnHlea
        '
        Me.pnHlea.AllowDrop = True
        Me.pnHlea.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnHlea.Appearance.Options.UseBackColor = True
        Me.pnHlea.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnHlea.Controls.Add(Me.grHlea)
        Me.pnHlea.Controls.Add(Me.pnTop)
        Me.pnHlea.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnHlea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnHlea.Location = New System.Drawing.Point(0, 0)
        Me.pnHlea.Name = "pnHlea"
        Me.pnHlea.NTSActiveTrasparency = True
        Me.pnHlea.Size = New System.Drawing.Size(615, 387)
        Me.pnHlea.TabIndex = 0
        Me.pnHlea.Text = "NtsPanel1"
        '
        'grHlea
        '
        Me.grHlea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grHlea.EmbeddedNavigator.Name = ""
        Me.grHlea.Location = New System.Drawing.Point(0, 87)
        Me.grHlea.MainView = Me.grvHlea
        Me.grHlea.Name = "grHlea"
        Me.grHlea.Size = New System.Drawing.Size(615, 300)
        Me.grHlea.TabIndex = 21
        Me.grHlea.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvHlea})
        '
        'grvHlea
        '
        Me.grvHlea.ActiveFilterEnabled = False
        Me.grvHlea.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codditt, Me.instid, Me.tt_riga, Me.xx_ora, Me.tt_ora, Me.tt_testo01, Me.tt_ncol01, Me.tt_testo02, Me.tt_ncol02, Me.tt_testo03, Me.tt_ncol03, Me.tt_testo04, Me.tt_ncol04, Me.tt_testo05, Me.tt_ncol05, Me.tt_testo06, Me.tt_ncol06, Me.tt_testo07, Me.tt_ncol07, Me.tt_testo08, Me.tt_ncol08, Me.tt_testo09, Me.tt_ncol09, Me.tt_testo10, Me.tt_ncol10, Me.tt_testo11, Me.tt_ncol11, Me.tt_testo12, Me.tt_ncol12, Me.tt_testo13, Me.tt_ncol13, Me.tt_testo14, Me.tt_ncol14})
        Me.grvHlea.Enabled = True
        Me.grvHlea.GridControl = Me.grHlea
        Me.grvHlea.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvHlea.MinRowHeight = 14
        Me.grvHlea.Name = "grvHlea"
        Me.grvHlea.NTSAllowDelete = True
        Me.grvHlea.NTSAllowInsert = True
        Me.grvHlea.NTSAllowUpdate = True
        Me.grvHlea.NTSMenuContext = Nothing
        Me.grvHlea.OptionsCustomization.AllowRowSizing = True
        Me.grvHlea.OptionsFilter.AllowFilterEditor = False
        Me.grvHlea.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvHlea.OptionsNavigation.UseTabKey = False
        Me.grvHlea.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvHlea.OptionsView.ColumnAutoWidth = False
        Me.grvHlea.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvHlea.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvHlea.OptionsView.ShowGroupPanel = False
        Me.grvHlea.RowHeight = 14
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
        Me.codditt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.instid.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.xx_ora.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_ora.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_testo01.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_ncol01.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_testo02.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_ncol02.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_testo03.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_ncol03.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_testo04.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_ncol04.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_testo05.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_ncol05.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_testo06.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_ncol06.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_testo07.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_ncol07.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_testo08.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_ncol08.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_testo09.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_ncol09.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_testo10.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_ncol10.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_testo11.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_ncol11.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_testo12.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_ncol12.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_testo13.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_ncol13.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_testo14.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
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
        Me.tt_ncol14.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tt_ncol14.OptionsFilter.AllowFilter = False
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.ckAncheNonConfermati)
        Me.pnTop.Controls.Add(Me.lbDescr)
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
        Me.ckAncheNonConfermati.Location = New System.Drawing.Point(12, 67)
        Me.ckAncheNonConfermati.Name = "ckAncheNonConfermati"
        Me.ckAncheNonConfermati.NTSCheckValue = "S"
        Me.ckAncheNonConfermati.NTSUnCheckValue = "N"
        Me.ckAncheNonConfermati.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAncheNonConfermati.Properties.Appearance.Options.UseBackColor = True
        Me.ckAncheNonConfermati.Properties.AutoHeight = False
        Me.ckAncheNonConfermati.Properties.Caption = "Anche non confermati customer service"
        Me.ckAncheNonConfermati.Size = New System.Drawing.Size(223, 14)
        Me.ckAncheNonConfermati.TabIndex = 24
        '
        'lbDescr
        '
        Me.lbDescr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDescr.BackColor = System.Drawing.Color.Transparent
        Me.lbDescr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDescr.Location = New System.Drawing.Point(12, 9)
        Me.lbDescr.Name = "lbDescr"
        Me.lbDescr.NTSDbField = ""
        Me.lbDescr.Size = New System.Drawing.Size(497, 20)
        Me.lbDescr.TabIndex = 19
        Me.lbDescr.Tooltip = ""
        Me.lbDescr.UseMnemonic = False
        '
        'cmdConferma
        '
        Me.cmdConferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConferma.ImageText = ""
        Me.cmdConferma.Location = New System.Drawing.Point(515, 6)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.NTSContextMenu = Nothing
        Me.cmdConferma.Size = New System.Drawing.Size(88, 26)
        Me.cmdConferma.TabIndex = 4
        Me.cmdConferma.Text = "&Conferma"
        '
        'cmdDettaglio
        '
        Me.cmdDettaglio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDettaglio.ImageText = ""
        Me.cmdDettaglio.Location = New System.Drawing.Point(515, 32)
        Me.cmdDettaglio.Name = "cmdDettaglio"
        Me.cmdDettaglio.NTSContextMenu = Nothing
        Me.cmdDettaglio.Size = New System.Drawing.Size(88, 26)
        Me.cmdDettaglio.TabIndex = 7
        Me.cmdDettaglio.Text = "&Dettaglio..."
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(515, 58)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.NTSContextMenu = Nothing
        Me.cmdAnnulla.Size = New System.Drawing.Size(88, 26)
        Me.cmdAnnulla.TabIndex = 5
        Me.cmdAnnulla.Text = "Annulla"
        '
        'FRMCSHLEA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(615, 387)
        Me.Controls.Add(Me.pnHlea)
        Me.Name = "FRMCSHLEA"
        Me.Text = "CALENDARIO"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnHlea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnHlea.ResumeLayout(False)
        CType(Me.grHlea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvHlea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        CType(Me.ckAncheNonConfermati.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
