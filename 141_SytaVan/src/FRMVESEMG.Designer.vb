Partial Class FRMVESEMG
    Inherits SytaVan.FRM__CHIL

    'Requise par le Concepteur de composants
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents pnCommandbutton As SytaVan.NTSPanel
    Public WithEvents grSemg As SytaVan.NTSGrid
    Public WithEvents grvSemg As SytaVan.NTSGridView
    Public WithEvents tb_codmaga As SytaVan.NTSGridColumn
    Public WithEvents tb_desmaga As SytaVan.NTSGridColumn

    'NOTA: la procedura che segue è richiesta da Progettazione win form
    'Può essere modificata in Progettazione win form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponent()
        Me.cmdOk = New SytaVan.NTSButton()
        Me.cmdAnnulla = New SytaVan.NTSButton()
        Me.pnCommandbutton = New SytaVan.NTSPanel()
        Me.grSemg = New SytaVan.NTSGrid()
        Me.grvSemg = New SytaVan.NTSGridView()
        Me.tb_codmaga = New SytaVan.NTSGridColumn()
        Me.tb_desmaga = New SytaVan.NTSGridColumn()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCommandbutton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCommandbutton.SuspendLayout()
        CType(Me.grSemg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvSemg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(4, 4)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(124, 26)
        Me.cmdOk.Text = "Conferma"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnulla.Location = New System.Drawing.Point(4, 36)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(124, 26)
        Me.cmdAnnulla.Text = "Annulla"
        '
        'pnCommandbutton
        '
        Me.pnCommandbutton.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCommandbutton.Appearance.Options.UseBackColor = True
        Me.pnCommandbutton.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCommandbutton.Controls.Add(Me.cmdAnnulla)
        Me.pnCommandbutton.Controls.Add(Me.cmdOk)
        Me.pnCommandbutton.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnCommandbutton.Location = New System.Drawing.Point(458, 0)
        Me.pnCommandbutton.Name = "pnCommandbutton"
        Me.pnCommandbutton.Size = New System.Drawing.Size(132, 308)
        '
        'grSemg
        '
        Me.grSemg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grSemg.Location = New System.Drawing.Point(0, 0)
        Me.grSemg.MainView = Me.grvSemg
        Me.grSemg.Name = "grSemg"
        Me.grSemg.Size = New System.Drawing.Size(458, 308)
        Me.grSemg.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvSemg})
        '
        'grvSemg
        '
        Me.grvSemg.ActiveFilterEnabled = False
        Me.grvSemg.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tb_codmaga, Me.tb_desmaga})
        Me.grvSemg.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvSemg.Enabled = True
        Me.grvSemg.GridControl = Me.grSemg
        Me.grvSemg.GroupPanelText = "Per raggruppare: Tasto DX sulla colonna -> Group by this column *** Per totali pa" &
    "rziali/generali: sul piede di gruppo della colonna tasto DX -> SUM "
        Me.grvSemg.Name = "grvSemg"
        Me.grvSemg.OptionsCustomization.AllowRowSizing = True
        Me.grvSemg.OptionsFilter.AllowFilterEditor = False
        Me.grvSemg.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvSemg.OptionsNavigation.UseTabKey = False
        Me.grvSemg.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvSemg.OptionsView.ColumnAutoWidth = False
        Me.grvSemg.OptionsView.EnableAppearanceEvenRow = True
        Me.grvSemg.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvSemg.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvSemg.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvSemg.OptionsView.ShowGroupPanel = False
        '
        'tb_codmaga
        '
        Me.tb_codmaga.AppearanceCell.Options.UseBackColor = True
        Me.tb_codmaga.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codmaga.Caption = "Magazzino"
        Me.tb_codmaga.Enabled = False
        Me.tb_codmaga.FieldName = "tb_codmaga"
        Me.tb_codmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codmaga.Name = "tb_codmaga"
        Me.tb_codmaga.OptionsColumn.AllowEdit = False
        Me.tb_codmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codmaga.OptionsColumn.ReadOnly = True
        Me.tb_codmaga.OptionsFilter.AllowFilter = False
        Me.tb_codmaga.Visible = True
        Me.tb_codmaga.VisibleIndex = 0
        Me.tb_codmaga.Width = 58
        '
        'tb_desmaga
        '
        Me.tb_desmaga.AppearanceCell.Options.UseBackColor = True
        Me.tb_desmaga.AppearanceCell.Options.UseTextOptions = True
        Me.tb_desmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_desmaga.Caption = "Descrizione"
        Me.tb_desmaga.Enabled = False
        Me.tb_desmaga.FieldName = "tb_desmaga"
        Me.tb_desmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_desmaga.Name = "tb_desmaga"
        Me.tb_desmaga.OptionsColumn.AllowEdit = False
        Me.tb_desmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_desmaga.OptionsColumn.ReadOnly = True
        Me.tb_desmaga.OptionsFilter.AllowFilter = False
        Me.tb_desmaga.Visible = True
        Me.tb_desmaga.VisibleIndex = 1
        Me.tb_desmaga.Width = 46
        '
        'FRMVESEMG
        '
        Me.ClientSize = New System.Drawing.Size(590, 308)
        Me.Controls.Add(Me.grSemg)
        Me.Controls.Add(Me.pnCommandbutton)
        Me.MinimizeBox = False
        Me.Name = "FRMVESEMG"
        Me.Text = "SELEZIONE MAGAZZINI "
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCommandbutton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCommandbutton.ResumeLayout(False)
        CType(Me.grSemg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvSemg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
