Partial Class FRMDBSECO
    Inherits SytaVan.FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Public components As System.ComponentModel.IContainer

    ' Funzione impostazione grafica maschera
    '----------------------------------------------------------------------------------------
    Private Sub InitializeComponent()
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        Me.pnSeco = New SytaVan.NTSPanel
        Me.grSeco = New SytaVan.NTSGrid
        Me.grvSeco = New SytaVan.NTSGridView
        Me.an_conto = New SytaVan.NTSGridColumn
        Me.an_descr1 = New SytaVan.NTSGridColumn
        Me.pnCommandbutton = New SytaVan.NTSPanel
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnSeco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnSeco.SuspendLayout()
        CType(Me.grSeco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvSeco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCommandbutton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCommandbutton.SuspendLayout()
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
        Me.frmAuto.Appearance.BackColor = System.Drawing.Color.Black
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(3, 36)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.NTSContextMenu = Nothing
        Me.cmdAnnulla.Size = New System.Drawing.Size(118, 27)
        Me.cmdAnnulla.TabIndex = 6
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(3, 3)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.NTSContextMenu = Nothing
        Me.cmdOk.Size = New System.Drawing.Size(118, 27)
        Me.cmdOk.TabIndex = 5
        Me.cmdOk.Text = "Seleziona"
        '
        'pnSeco
        '
        Me.pnSeco.AllowDrop = True
        Me.pnSeco.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnSeco.Appearance.Options.UseBackColor = True
        Me.pnSeco.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnSeco.Controls.Add(Me.grSeco)
        Me.pnSeco.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnSeco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnSeco.Location = New System.Drawing.Point(0, 0)
        Me.pnSeco.Name = "pnSeco"
        Me.pnSeco.NTSActiveTrasparency = True
        Me.pnSeco.Size = New System.Drawing.Size(344, 273)
        Me.pnSeco.TabIndex = 4
        Me.pnSeco.Text = "pnSece"
        '
        'grSeco
        '
        Me.grSeco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grSeco.EmbeddedNavigator.Name = ""
        Me.grSeco.Location = New System.Drawing.Point(0, 0)
        Me.grSeco.MainView = Me.grvSeco
        Me.grSeco.Name = "grSeco"
        Me.grSeco.Size = New System.Drawing.Size(344, 273)
        Me.grSeco.TabIndex = 1
        Me.grSeco.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvSeco})
        '
        'grvSeco
        '
        Me.grvSeco.ActiveFilterEnabled = False
        Me.grvSeco.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.an_conto, Me.an_descr1})
        Me.grvSeco.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvSeco.Enabled = True
        Me.grvSeco.GridControl = Me.grSeco
        Me.grvSeco.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways
        Me.grvSeco.MinRowHeight = 14
        Me.grvSeco.Name = "grvSeco"
        Me.grvSeco.NTSAllowDelete = True
        Me.grvSeco.NTSAllowInsert = True
        Me.grvSeco.NTSAllowUpdate = True
        Me.grvSeco.NTSMenuContext = Nothing
        Me.grvSeco.OptionsCustomization.AllowRowSizing = True
        Me.grvSeco.OptionsFilter.AllowFilterEditor = False
        Me.grvSeco.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvSeco.OptionsNavigation.UseTabKey = False
        Me.grvSeco.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvSeco.OptionsView.ColumnAutoWidth = False
        Me.grvSeco.OptionsView.EnableAppearanceEvenRow = True
        Me.grvSeco.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvSeco.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvSeco.OptionsView.ShowGroupPanel = False
        Me.grvSeco.RowHeight = 16
        '
        'an_conto
        '
        Me.an_conto.AppearanceCell.Options.UseBackColor = True
        Me.an_conto.AppearanceCell.Options.UseTextOptions = True
        Me.an_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.an_conto.Caption = "Conto"
        Me.an_conto.Enabled = True
        Me.an_conto.FieldName = "an_conto"
        Me.an_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_conto.Name = "an_conto"
        Me.an_conto.NTSRepositoryComboBox = Nothing
        Me.an_conto.NTSRepositoryItemCheck = Nothing
        Me.an_conto.NTSRepositoryItemMemo = Nothing
        Me.an_conto.NTSRepositoryItemText = Nothing
        Me.an_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.an_conto.OptionsFilter.AllowFilter = False
        Me.an_conto.Visible = True
        Me.an_conto.VisibleIndex = 0
        '
        'an_descr1
        '
        Me.an_descr1.AppearanceCell.Options.UseBackColor = True
        Me.an_descr1.AppearanceCell.Options.UseTextOptions = True
        Me.an_descr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.an_descr1.Caption = "Descrizione"
        Me.an_descr1.Enabled = True
        Me.an_descr1.FieldName = "an_descr1"
        Me.an_descr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_descr1.Name = "an_descr1"
        Me.an_descr1.NTSRepositoryComboBox = Nothing
        Me.an_descr1.NTSRepositoryItemCheck = Nothing
        Me.an_descr1.NTSRepositoryItemMemo = Nothing
        Me.an_descr1.NTSRepositoryItemText = Nothing
        Me.an_descr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.an_descr1.OptionsFilter.AllowFilter = False
        Me.an_descr1.Visible = True
        Me.an_descr1.VisibleIndex = 1
        '
        'pnCommandbutton
        '
        Me.pnCommandbutton.AllowDrop = True
        Me.pnCommandbutton.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCommandbutton.Appearance.Options.UseBackColor = True
        Me.pnCommandbutton.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCommandbutton.Controls.Add(Me.cmdOk)
        Me.pnCommandbutton.Controls.Add(Me.cmdAnnulla)
        Me.pnCommandbutton.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCommandbutton.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnCommandbutton.Location = New System.Drawing.Point(344, 0)
        Me.pnCommandbutton.Name = "pnCommandbutton"
        Me.pnCommandbutton.NTSActiveTrasparency = True
        Me.pnCommandbutton.Size = New System.Drawing.Size(123, 273)
        Me.pnCommandbutton.TabIndex = 50
        '
        'FRMDBSECO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(467, 273)
        Me.Controls.Add(Me.pnSeco)
        Me.Controls.Add(Me.pnCommandbutton)
        Me.MinimizeBox = False
        Me.Name = "FRMDBSECO"
        Me.Text = "SELEZIONE CONTO DA VERSARE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnSeco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnSeco.ResumeLayout(False)
        CType(Me.grSeco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvSeco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCommandbutton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCommandbutton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents pnSeco As SytaVan.NTSPanel
    Public WithEvents grSeco As SytaVan.NTSGrid
    Public WithEvents grvSeco As SytaVan.NTSGridView
    Public WithEvents an_conto As SytaVan.NTSGridColumn
    Public WithEvents an_descr1 As SytaVan.NTSGridColumn
    Public WithEvents pnCommandbutton As SytaVan.NTSPanel
End Class
