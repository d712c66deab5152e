Partial Class FRMRECIVA
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Private components As System.ComponentModel.IContainer
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents pnAll As SytaVan.NTSPanel
    Public WithEvents pnBottom As SytaVan.NTSPanel
    Public WithEvents grCiva As SytaVan.NTSGrid
    Public WithEvents grvCiva As SytaVan.NTSGridView
    Public WithEvents ci_codiva As SytaVan.NTSGridColumn
    Public WithEvents xx_desiva As SytaVan.NTSGridColumn
    Public WithEvents ci_impdoc As SytaVan.NTSGridColumn
    Public WithEvents ci_ivadoc As SytaVan.NTSGridColumn
    Public WithEvents ci_totsco As SytaVan.NTSGridColumn
    Public WithEvents ci_ivasco As SytaVan.NTSGridColumn
    Public WithEvents ci_impsco As SytaVan.NTSGridColumn
    Public WithEvents cmdEsci As SytaVan.NTSButton
    Public WithEvents ci_totdoc As SytaVan.NTSGridColumn

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRECIVA))
        Me.pnAll = New SytaVan.NTSPanel
        Me.grCiva = New SytaVan.NTSGrid
        Me.grvCiva = New SytaVan.NTSGridView
        Me.ci_codiva = New SytaVan.NTSGridColumn
        Me.xx_desiva = New SytaVan.NTSGridColumn
        Me.ci_impdoc = New SytaVan.NTSGridColumn
        Me.ci_ivadoc = New SytaVan.NTSGridColumn
        Me.ci_totdoc = New SytaVan.NTSGridColumn
        Me.ci_impsco = New SytaVan.NTSGridColumn
        Me.ci_ivasco = New SytaVan.NTSGridColumn
        Me.ci_totsco = New SytaVan.NTSGridColumn
        Me.pnBottom = New SytaVan.NTSPanel
        Me.cmdEsci = New SytaVan.NTSButton
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAll.SuspendLayout()
        CType(Me.grCiva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvCiva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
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
        'pnAll
        '
        Me.pnAll.AllowDrop = True
        Me.pnAll.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAll.Appearance.Options.UseBackColor = True
        Me.pnAll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAll.Controls.Add(Me.grCiva)
        Me.pnAll.Controls.Add(Me.pnBottom)
        Me.pnAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAll.Location = New System.Drawing.Point(0, 0)
        Me.pnAll.Name = "pnAll"
        Me.pnAll.NTSActiveTrasparency = True
        Me.pnAll.Size = New System.Drawing.Size(750, 267)
        Me.pnAll.TabIndex = 0
        Me.pnAll.Text = "SolnonexPanel1"
        '
        'grCiva
        '
        Me.grCiva.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grCiva.EmbeddedNavigator.Name = ""
        Me.grCiva.Location = New System.Drawing.Point(0, 0)
        Me.grCiva.MainView = Me.grvCiva
        Me.grCiva.Name = "grCiva"
        Me.grCiva.Size = New System.Drawing.Size(750, 211)
        Me.grCiva.TabIndex = 11
        Me.grCiva.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvCiva})
        '
        'grvCiva
        '
        Me.grvCiva.ActiveFilterEnabled = False
        Me.grvCiva.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ci_codiva, Me.xx_desiva, Me.ci_impdoc, Me.ci_ivadoc, Me.ci_totdoc, Me.ci_impsco, Me.ci_ivasco, Me.ci_totsco})
        Me.grvCiva.Enabled = False
        Me.grvCiva.GridControl = Me.grCiva
        Me.grvCiva.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvCiva.MinRowHeight = 14
        Me.grvCiva.Name = "grvCiva"
        Me.grvCiva.NTSAllowDelete = True
        Me.grvCiva.NTSAllowInsert = True
        Me.grvCiva.NTSAllowUpdate = True
        Me.grvCiva.NTSMenuContext = Nothing
        Me.grvCiva.OptionsBehavior.Editable = False
        Me.grvCiva.OptionsCustomization.AllowRowSizing = True
        Me.grvCiva.OptionsFilter.AllowFilterEditor = False
        Me.grvCiva.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvCiva.OptionsNavigation.UseTabKey = False
        Me.grvCiva.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvCiva.OptionsView.ColumnAutoWidth = False
        Me.grvCiva.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvCiva.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvCiva.OptionsView.ShowGroupPanel = False
        Me.grvCiva.RowHeight = 30
        '
        'ci_codiva
        '
        Me.ci_codiva.AppearanceCell.Options.UseBackColor = True
        Me.ci_codiva.AppearanceCell.Options.UseTextOptions = True
        Me.ci_codiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ci_codiva.Caption = "Codice Iva"
        Me.ci_codiva.Enabled = True
        Me.ci_codiva.FieldName = "ci_codiva"
        Me.ci_codiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ci_codiva.Name = "ci_codiva"
        Me.ci_codiva.NTSRepositoryComboBox = Nothing
        Me.ci_codiva.NTSRepositoryItemCheck = Nothing
        Me.ci_codiva.NTSRepositoryItemMemo = Nothing
        Me.ci_codiva.NTSRepositoryItemText = Nothing
        Me.ci_codiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ci_codiva.OptionsFilter.AllowFilter = False
        Me.ci_codiva.Visible = True
        Me.ci_codiva.VisibleIndex = 0
        '
        'xx_desiva
        '
        Me.xx_desiva.AppearanceCell.Options.UseBackColor = True
        Me.xx_desiva.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_desiva.Caption = "Descr. Iva"
        Me.xx_desiva.Enabled = True
        Me.xx_desiva.FieldName = "xx_desiva"
        Me.xx_desiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desiva.Name = "xx_desiva"
        Me.xx_desiva.NTSRepositoryComboBox = Nothing
        Me.xx_desiva.NTSRepositoryItemCheck = Nothing
        Me.xx_desiva.NTSRepositoryItemMemo = Nothing
        Me.xx_desiva.NTSRepositoryItemText = Nothing
        Me.xx_desiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_desiva.OptionsFilter.AllowFilter = False
        Me.xx_desiva.Visible = True
        Me.xx_desiva.VisibleIndex = 1
        '
        'ci_impdoc
        '
        Me.ci_impdoc.AppearanceCell.Options.UseBackColor = True
        Me.ci_impdoc.AppearanceCell.Options.UseTextOptions = True
        Me.ci_impdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ci_impdoc.Caption = "Imponibile documenti"
        Me.ci_impdoc.Enabled = True
        Me.ci_impdoc.FieldName = "ci_impdoc"
        Me.ci_impdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ci_impdoc.Name = "ci_impdoc"
        Me.ci_impdoc.NTSRepositoryComboBox = Nothing
        Me.ci_impdoc.NTSRepositoryItemCheck = Nothing
        Me.ci_impdoc.NTSRepositoryItemMemo = Nothing
        Me.ci_impdoc.NTSRepositoryItemText = Nothing
        Me.ci_impdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ci_impdoc.OptionsFilter.AllowFilter = False
        Me.ci_impdoc.Visible = True
        Me.ci_impdoc.VisibleIndex = 2
        '
        'ci_ivadoc
        '
        Me.ci_ivadoc.AppearanceCell.Options.UseBackColor = True
        Me.ci_ivadoc.AppearanceCell.Options.UseTextOptions = True
        Me.ci_ivadoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ci_ivadoc.Caption = "Iva documenti"
        Me.ci_ivadoc.Enabled = True
        Me.ci_ivadoc.FieldName = "ci_ivadoc"
        Me.ci_ivadoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ci_ivadoc.Name = "ci_ivadoc"
        Me.ci_ivadoc.NTSRepositoryComboBox = Nothing
        Me.ci_ivadoc.NTSRepositoryItemCheck = Nothing
        Me.ci_ivadoc.NTSRepositoryItemMemo = Nothing
        Me.ci_ivadoc.NTSRepositoryItemText = Nothing
        Me.ci_ivadoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ci_ivadoc.OptionsFilter.AllowFilter = False
        Me.ci_ivadoc.Visible = True
        Me.ci_ivadoc.VisibleIndex = 3
        '
        'ci_totdoc
        '
        Me.ci_totdoc.AppearanceCell.Options.UseBackColor = True
        Me.ci_totdoc.AppearanceCell.Options.UseTextOptions = True
        Me.ci_totdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ci_totdoc.Caption = "Totale documenti"
        Me.ci_totdoc.Enabled = True
        Me.ci_totdoc.FieldName = "ci_totdoc"
        Me.ci_totdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ci_totdoc.Name = "ci_totdoc"
        Me.ci_totdoc.NTSRepositoryComboBox = Nothing
        Me.ci_totdoc.NTSRepositoryItemCheck = Nothing
        Me.ci_totdoc.NTSRepositoryItemMemo = Nothing
        Me.ci_totdoc.NTSRepositoryItemText = Nothing
        Me.ci_totdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ci_totdoc.OptionsFilter.AllowFilter = False
        Me.ci_totdoc.Visible = True
        Me.ci_totdoc.VisibleIndex = 4
        '
        'ci_impsco
        '
        Me.ci_impsco.AppearanceCell.Options.UseBackColor = True
        Me.ci_impsco.AppearanceCell.Options.UseTextOptions = True
        Me.ci_impsco.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ci_impsco.Caption = "Imponibile scontrini"
        Me.ci_impsco.Enabled = True
        Me.ci_impsco.FieldName = "ci_impsco"
        Me.ci_impsco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ci_impsco.Name = "ci_impsco"
        Me.ci_impsco.NTSRepositoryComboBox = Nothing
        Me.ci_impsco.NTSRepositoryItemCheck = Nothing
        Me.ci_impsco.NTSRepositoryItemMemo = Nothing
        Me.ci_impsco.NTSRepositoryItemText = Nothing
        Me.ci_impsco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ci_impsco.OptionsFilter.AllowFilter = False
        Me.ci_impsco.Visible = True
        Me.ci_impsco.VisibleIndex = 5
        '
        'ci_ivasco
        '
        Me.ci_ivasco.AppearanceCell.Options.UseBackColor = True
        Me.ci_ivasco.AppearanceCell.Options.UseTextOptions = True
        Me.ci_ivasco.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ci_ivasco.Caption = "Iva scontrini"
        Me.ci_ivasco.Enabled = True
        Me.ci_ivasco.FieldName = "ci_ivasco"
        Me.ci_ivasco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ci_ivasco.Name = "ci_ivasco"
        Me.ci_ivasco.NTSRepositoryComboBox = Nothing
        Me.ci_ivasco.NTSRepositoryItemCheck = Nothing
        Me.ci_ivasco.NTSRepositoryItemMemo = Nothing
        Me.ci_ivasco.NTSRepositoryItemText = Nothing
        Me.ci_ivasco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ci_ivasco.OptionsFilter.AllowFilter = False
        Me.ci_ivasco.Visible = True
        Me.ci_ivasco.VisibleIndex = 6
        '
        'ci_totsco
        '
        Me.ci_totsco.AppearanceCell.Options.UseBackColor = True
        Me.ci_totsco.AppearanceCell.Options.UseTextOptions = True
        Me.ci_totsco.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ci_totsco.Caption = "Totale scontrini"
        Me.ci_totsco.Enabled = True
        Me.ci_totsco.FieldName = "ci_totsco"
        Me.ci_totsco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ci_totsco.Name = "ci_totsco"
        Me.ci_totsco.NTSRepositoryComboBox = Nothing
        Me.ci_totsco.NTSRepositoryItemCheck = Nothing
        Me.ci_totsco.NTSRepositoryItemMemo = Nothing
        Me.ci_totsco.NTSRepositoryItemText = Nothing
        Me.ci_totsco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ci_totsco.OptionsFilter.AllowFilter = False
        Me.ci_totsco.Visible = True
        Me.ci_totsco.VisibleIndex = 7
        '
        'pnBottom
        '
        Me.pnBottom.AllowDrop = True
        Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottom.Appearance.Options.UseBackColor = True
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.cmdEsci)
        Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(0, 211)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.NTSActiveTrasparency = True
        Me.pnBottom.Size = New System.Drawing.Size(750, 56)
        Me.pnBottom.TabIndex = 9
        Me.pnBottom.Text = "SolnonexPanel1"
        '
        'cmdEsci
        '
        Me.cmdEsci.AllowFocus = False
        Me.cmdEsci.Appearance.Options.UseTextOptions = True
        Me.cmdEsci.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdEsci.Image = CType(resources.GetObject("cmdEsci.Image"), System.Drawing.Image)
        Me.cmdEsci.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.ImageText = "Esci"
        Me.cmdEsci.Location = New System.Drawing.Point(3, 3)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.Size = New System.Drawing.Size(75, 50)
        Me.cmdEsci.TabIndex = 9
        Me.cmdEsci.TabStop = False
        Me.cmdEsci.Text = "Esci"
        '
        'FRMRECIVA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(750, 267)
        Me.Controls.Add(Me.pnAll)
        Me.Name = "FRMRECIVA"
        Me.Text = "CASTELLETTI IVA"
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        CType(Me.grCiva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvCiva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
