Partial Class FRMCXCOLL
	Inherits FRM__CHIL

#Region "Form destroy"
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso Not components Is Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub
#End Region

	'richiesto da Progettazione Windows Form
	Private components As System.ComponentModel.IContainer

    Public WithEvents grRiba As SytaVan.NTSGrid
    Public WithEvents grvRiba As SytaVan.NTSGridView
    Public WithEvents tb_coddriv As SytaVan.NTSGridColumn
    Public WithEvents tb_desdriv As SytaVan.NTSGridColumn
    Public WithEvents pnColl As SytaVan.NTSPanel
    Public WithEvents grColl As SytaVan.NTSGrid
    Public WithEvents grvColl As SytaVan.NTSGridView
    Public WithEvents ac_conto As SytaVan.NTSGridColumn
    Public WithEvents ac_descr1 As SytaVan.NTSGridColumn

	'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
	'Può essere modificata in Progettazione Windows Form.  
	'Non modificarla nell'editor del codice.
	'
    Public Overridable Sub InitializeComponent()
        Me.pnColl = New SytaVan.NTSPanel
        Me.grColl = New SytaVan.NTSGrid
        Me.grvColl = New SytaVan.NTSGridView
        Me.ac_conto = New SytaVan.NTSGridColumn
        Me.ac_descr1 = New SytaVan.NTSGridColumn
        Me.grRiba = New SytaVan.NTSGrid
        Me.grvRiba = New SytaVan.NTSGridView
        Me.tb_coddriv = New SytaVan.NTSGridColumn
        Me.tb_desdriv = New SytaVan.NTSGridColumn
        CType(Me.pnColl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnColl.SuspendLayout()
        CType(Me.grColl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvColl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grRiba, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvRiba, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.Red
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        '
        'pnColl
        '
        Me.pnColl.AllowDrop = True
        Me.pnColl.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnColl.Appearance.Options.UseBackColor = True
        Me.pnColl.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnColl.Controls.Add(Me.grColl)
        Me.pnColl.Controls.Add(Me.grRiba)
        Me.pnColl.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnColl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnColl.Location = New System.Drawing.Point(0, 0)
        Me.pnColl.Name = "pnColl"
        Me.pnColl.Size = New System.Drawing.Size(603, 312)
        Me.pnColl.TabIndex = 0
        Me.pnColl.Text = "pnColl"
        '
        'grColl
        '
        Me.grColl.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grColl.EmbeddedNavigator
        '
        Me.grColl.EmbeddedNavigator.Name = ""
        Me.grColl.Location = New System.Drawing.Point(0, 0)
        '
        'grColl.Main
        '
        Me.grColl.MainView = Me.grvColl
        Me.grColl.Name = "grColl"
        Me.grColl.Size = New System.Drawing.Size(297, 312)
        Me.grColl.TabIndex = 1
        Me.grColl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvColl})
        '
        'grvColl
        '
        Me.grvColl.ActiveFilterEnabled = False
        Me.grvColl.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ac_conto, Me.ac_descr1})
        Me.grvColl.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvColl.Enabled = False
        Me.grvColl.GridControl = Me.grColl
        Me.grvColl.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvColl.Name = "grvColl"
        Me.grvColl.NTSAllowDelete = True
        Me.grvColl.NTSAllowInsert = True
        Me.grvColl.NTSAllowUpdate = True
        Me.grvColl.NTSMenuContext = Nothing
        Me.grvColl.OptionsBehavior.Editable = False
        Me.grvColl.OptionsCustomization.AllowRowSizing = True
        Me.grvColl.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvColl.OptionsNavigation.UseTabKey = False
        Me.grvColl.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvColl.OptionsView.ColumnAutoWidth = False
        Me.grvColl.OptionsView.EnableAppearanceEvenRow = True
        Me.grvColl.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvColl.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvColl.OptionsView.ShowGroupPanel = False
        Me.grvColl.RowHeight = 16
        '
        'ac_conto
        '
        Me.ac_conto.AppearanceCell.Options.UseBackColor = True
        Me.ac_conto.AppearanceCell.Options.UseTextOptions = True
        Me.ac_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ac_conto.AppearanceHeader.Options.UseTextOptions = True
        Me.ac_conto.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.ac_conto.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.ac_conto.Caption = "Conto"
        Me.ac_conto.Enabled = True
        Me.ac_conto.FieldName = "ac_conto"
        Me.ac_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ac_conto.Name = "ac_conto"
        Me.ac_conto.NTSRepositoryComboBox = Nothing
        Me.ac_conto.NTSRepositoryItemCheck = Nothing
        Me.ac_conto.NTSRepositoryItemMemo = Nothing
        Me.ac_conto.NTSRepositoryItemText = Nothing
        Me.ac_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ac_conto.OptionsFilter.AllowFilter = False
        Me.ac_conto.Visible = True
        Me.ac_conto.VisibleIndex = 0
        '
        'ac_descr1
        '
        Me.ac_descr1.AppearanceCell.Options.UseBackColor = True
        Me.ac_descr1.AppearanceCell.Options.UseTextOptions = True
        Me.ac_descr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ac_descr1.AppearanceHeader.Options.UseTextOptions = True
        Me.ac_descr1.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.ac_descr1.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.ac_descr1.Caption = "Descr."
        Me.ac_descr1.Enabled = True
        Me.ac_descr1.FieldName = "ac_descr1"
        Me.ac_descr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ac_descr1.Name = "ac_descr1"
        Me.ac_descr1.NTSRepositoryComboBox = Nothing
        Me.ac_descr1.NTSRepositoryItemCheck = Nothing
        Me.ac_descr1.NTSRepositoryItemMemo = Nothing
        Me.ac_descr1.NTSRepositoryItemText = Nothing
        Me.ac_descr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ac_descr1.OptionsFilter.AllowFilter = False
        Me.ac_descr1.Visible = True
        Me.ac_descr1.VisibleIndex = 1
        '
        'grRiba
        '
        Me.grRiba.Dock = System.Windows.Forms.DockStyle.Right
        '
        'grRiba.EmbeddedNavigator
        '
        Me.grRiba.EmbeddedNavigator.Name = ""
        Me.grRiba.Location = New System.Drawing.Point(297, 0)
        '
        'grRiba.Main
        '
        Me.grRiba.MainView = Me.grvRiba
        Me.grRiba.Name = "grRiba"
        Me.grRiba.Size = New System.Drawing.Size(306, 312)
        Me.grRiba.TabIndex = 2
        Me.grRiba.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRiba})
        '
        'grvRiba
        '
        Me.grvRiba.ActiveFilterEnabled = False
        '
        'tb_coddriv
        '
        Me.tb_coddriv.AppearanceCell.Options.UseBackColor = True
        Me.tb_coddriv.AppearanceCell.Options.UseTextOptions = True
        Me.tb_coddriv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_coddriv.Caption = "Ribaltamento"
        Me.tb_coddriv.Enabled = True
        Me.tb_coddriv.FieldName = "tb_coddriv"
        Me.tb_coddriv.Name = "tb_coddriv"
        Me.tb_coddriv.NTSRepositoryComboBox = Nothing
        Me.tb_coddriv.NTSRepositoryItemCheck = Nothing
        Me.tb_coddriv.NTSRepositoryItemMemo = Nothing
        Me.tb_coddriv.NTSRepositoryItemText = Nothing
        Me.tb_coddriv.Visible = True
        Me.tb_coddriv.VisibleIndex = 0
        '
        'tb_desdriv
        '
        Me.tb_desdriv.AppearanceCell.Options.UseBackColor = True
        Me.tb_desdriv.AppearanceCell.Options.UseTextOptions = True
        Me.tb_desdriv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_desdriv.Caption = "Descr."
        Me.tb_desdriv.Enabled = True
        Me.tb_desdriv.FieldName = "tb_desdriv"
        Me.tb_desdriv.Name = "tb_desdriv"
        Me.tb_desdriv.NTSRepositoryComboBox = Nothing
        Me.tb_desdriv.NTSRepositoryItemCheck = Nothing
        Me.tb_desdriv.NTSRepositoryItemMemo = Nothing
        Me.tb_desdriv.NTSRepositoryItemText = Nothing
        Me.tb_desdriv.Visible = True
        Me.tb_desdriv.VisibleIndex = 1
        '
        'grvRiba
        '
        Me.grvRiba.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tb_coddriv, Me.tb_desdriv})
        Me.grvRiba.Enabled = True
        Me.grvRiba.GridControl = Me.grRiba
        Me.grvRiba.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvRiba.Name = "grvRiba"
        Me.grvRiba.NTSAllowDelete = True
        Me.grvRiba.NTSAllowInsert = True
        Me.grvRiba.NTSAllowUpdate = True
        Me.grvRiba.NTSMenuContext = Nothing
        Me.grvRiba.OptionsCustomization.AllowRowSizing = True
        Me.grvRiba.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvRiba.OptionsNavigation.UseTabKey = False
        Me.grvRiba.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvRiba.OptionsView.ColumnAutoWidth = False
        Me.grvRiba.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvRiba.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvRiba.OptionsView.ShowGroupPanel = False
        Me.grvRiba.RowHeight = 14
        '
        'FRMCXCOLL
        '
        Me.ClientSize = New System.Drawing.Size(603, 312)
        Me.Controls.Add(Me.pnColl)
        Me.HelpButton = True
        Me.Name = "FRMCXCOLL"
        Me.NTSLastControlFocussed = Me.grColl
        Me.Text = "CONTI E RIBALTAMENTI COLLEGATI"
        CType(Me.pnColl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnColl.ResumeLayout(False)
        CType(Me.grColl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvColl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grRiba, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvRiba, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
