<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NTSXXFLDO
    Inherits SytaVan.NTSUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents VScrool As NTSVScrollBar
    Public WithEvents pnNodi As NTSPanel
    Public WithEvents HScrool As NTSHScrollBar
    Public WithEvents lbMemo As NTSLabel
    Public WithEvents pnFldo As NTSPanel
    Public WithEvents pnSBS As NTSPanel
    Public WithEvents pnSbsTop As NTSPanel
    Public WithEvents cmdSbsApriDoc As NTSButton
    Public WithEvents cmdSbsRiparti As NTSButton
    Public WithEvents grFldo As NTSGrid
    Public WithEvents grvFldo As NTSGridView
    Public WithEvents xx_id As NTSGridColumn
    Public WithEvents xx_descr As NTSGridColumn
    Public WithEvents xx_idsuc As NTSGridColumn
    Public WithEvents xx_idprec As NTSGridColumn
    Public WithEvents cmdSbsApriDocNoMod As NTSButton
    Public WithEvents cmdSbsStampa As NTSButton
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NTSXXFLDO))
        Me.pnFldo = New SytaVan.NTSPanel
        Me.pnSBS = New SytaVan.NTSPanel
        Me.grFldo = New SytaVan.NTSGrid
        Me.grvFldo = New SytaVan.NTSGridView
        Me.xx_id = New SytaVan.NTSGridColumn
        Me.xx_descr = New SytaVan.NTSGridColumn
        Me.xx_idprec = New SytaVan.NTSGridColumn
        Me.xx_idsuc = New SytaVan.NTSGridColumn
        Me.pnSbsTop = New SytaVan.NTSPanel
        Me.cmdSbsStampa = New SytaVan.NTSButton
        Me.cmdSbsApriDocNoMod = New SytaVan.NTSButton
        Me.cmdSbsApriDoc = New SytaVan.NTSButton
        Me.cmdSbsRiparti = New SytaVan.NTSButton
        Me.pnNodi = New SytaVan.NTSPanel
        Me.lbMemo = New SytaVan.NTSLabel
        Me.VScrool = New SytaVan.NTSVScrollBar
        Me.HScrool = New SytaVan.NTSHScrollBar
        CType(Me.pnFldo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFldo.SuspendLayout()
        CType(Me.pnSBS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnSBS.SuspendLayout()
        CType(Me.grFldo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvFldo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnSbsTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnSbsTop.SuspendLayout()
        CType(Me.pnNodi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnNodi.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnFldo
        '
        Me.pnFldo.AllowDrop = True
        Me.pnFldo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFldo.Appearance.Options.UseBackColor = True
        Me.pnFldo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFldo.Controls.Add(Me.pnSBS)
        Me.pnFldo.Controls.Add(Me.pnNodi)
        Me.pnFldo.Controls.Add(Me.VScrool)
        Me.pnFldo.Controls.Add(Me.HScrool)
        Me.pnFldo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFldo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFldo.Location = New System.Drawing.Point(0, 0)
        Me.pnFldo.Name = "pnFldo"
        Me.pnFldo.NTSActiveTrasparency = True
        Me.pnFldo.Size = New System.Drawing.Size(400, 400)
        Me.pnFldo.TabIndex = 9
        Me.pnFldo.Text = "NtsPanel1"
        '
        'pnSBS
        '
        Me.pnSBS.AllowDrop = True
        Me.pnSBS.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnSBS.Appearance.Options.UseBackColor = True
        Me.pnSBS.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnSBS.Controls.Add(Me.grFldo)
        Me.pnSBS.Controls.Add(Me.pnSbsTop)
        Me.pnSBS.Location = New System.Drawing.Point(5, 96)
        Me.pnSBS.Name = "pnSBS"
        Me.pnSBS.NTSActiveTrasparency = True
        Me.pnSBS.Size = New System.Drawing.Size(362, 263)
        Me.pnSBS.TabIndex = 2
        Me.pnSBS.Text = "NtsPanel1"
        '
        'grFldo
        '
        Me.grFldo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grFldo.EmbeddedNavigator.Name = ""
        Me.grFldo.Location = New System.Drawing.Point(0, 32)
        Me.grFldo.MainView = Me.grvFldo
        Me.grFldo.Name = "grFldo"
        Me.grFldo.Size = New System.Drawing.Size(362, 231)
        Me.grFldo.TabIndex = 6
        Me.grFldo.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvFldo})
        '
        'grvFldo
        '
        Me.grvFldo.ActiveFilterEnabled = False
        Me.grvFldo.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_id, Me.xx_descr, Me.xx_idprec, Me.xx_idsuc})
        Me.grvFldo.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvFldo.Enabled = True
        Me.grvFldo.GridControl = Me.grFldo
        Me.grvFldo.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvFldo.MinRowHeight = 14
        Me.grvFldo.Name = "grvFldo"
        Me.grvFldo.NTSAllowDelete = True
        Me.grvFldo.NTSAllowInsert = True
        Me.grvFldo.NTSAllowUpdate = True
        Me.grvFldo.NTSMenuContext = Nothing
        Me.grvFldo.OptionsCustomization.AllowRowSizing = True
        Me.grvFldo.OptionsFilter.AllowFilterEditor = False
        Me.grvFldo.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvFldo.OptionsNavigation.UseTabKey = False
        Me.grvFldo.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvFldo.OptionsView.ColumnAutoWidth = False
        Me.grvFldo.OptionsView.EnableAppearanceEvenRow = True
        Me.grvFldo.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvFldo.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvFldo.OptionsView.ShowGroupPanel = False
        Me.grvFldo.RowHeight = 16
        '
        'xx_id
        '
        Me.xx_id.AppearanceCell.Options.UseBackColor = True
        Me.xx_id.AppearanceCell.Options.UseTextOptions = True
        Me.xx_id.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_id.Caption = "ID"
        Me.xx_id.Enabled = True
        Me.xx_id.FieldName = "xx_id"
        Me.xx_id.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_id.Name = "xx_id"
        Me.xx_id.NTSRepositoryComboBox = Nothing
        Me.xx_id.NTSRepositoryItemCheck = Nothing
        Me.xx_id.NTSRepositoryItemMemo = Nothing
        Me.xx_id.NTSRepositoryItemText = Nothing
        Me.xx_id.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_id.OptionsFilter.AllowFilter = False
        Me.xx_id.Visible = True
        Me.xx_id.VisibleIndex = 0
        Me.xx_id.Width = 70
        '
        'xx_descr
        '
        Me.xx_descr.AppearanceCell.Options.UseBackColor = True
        Me.xx_descr.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_descr.Caption = "Descrizione"
        Me.xx_descr.Enabled = True
        Me.xx_descr.FieldName = "xx_descr"
        Me.xx_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descr.Name = "xx_descr"
        Me.xx_descr.NTSRepositoryComboBox = Nothing
        Me.xx_descr.NTSRepositoryItemCheck = Nothing
        Me.xx_descr.NTSRepositoryItemMemo = Nothing
        Me.xx_descr.NTSRepositoryItemText = Nothing
        Me.xx_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_descr.OptionsFilter.AllowFilter = False
        Me.xx_descr.Visible = True
        Me.xx_descr.VisibleIndex = 1
        Me.xx_descr.Width = 70
        '
        'xx_idprec
        '
        Me.xx_idprec.AppearanceCell.Options.UseBackColor = True
        Me.xx_idprec.AppearanceCell.Options.UseTextOptions = True
        Me.xx_idprec.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_idprec.Caption = "ID Precedente"
        Me.xx_idprec.Enabled = True
        Me.xx_idprec.FieldName = "xx_idprec"
        Me.xx_idprec.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_idprec.Name = "xx_idprec"
        Me.xx_idprec.NTSRepositoryComboBox = Nothing
        Me.xx_idprec.NTSRepositoryItemCheck = Nothing
        Me.xx_idprec.NTSRepositoryItemMemo = Nothing
        Me.xx_idprec.NTSRepositoryItemText = Nothing
        Me.xx_idprec.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_idprec.OptionsFilter.AllowFilter = False
        Me.xx_idprec.Visible = True
        Me.xx_idprec.VisibleIndex = 2
        '
        'xx_idsuc
        '
        Me.xx_idsuc.AppearanceCell.Options.UseBackColor = True
        Me.xx_idsuc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_idsuc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_idsuc.Caption = "ID Successivo"
        Me.xx_idsuc.Enabled = True
        Me.xx_idsuc.FieldName = "xx_idsuc"
        Me.xx_idsuc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_idsuc.Name = "xx_idsuc"
        Me.xx_idsuc.NTSRepositoryComboBox = Nothing
        Me.xx_idsuc.NTSRepositoryItemCheck = Nothing
        Me.xx_idsuc.NTSRepositoryItemMemo = Nothing
        Me.xx_idsuc.NTSRepositoryItemText = Nothing
        Me.xx_idsuc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_idsuc.OptionsFilter.AllowFilter = False
        Me.xx_idsuc.Visible = True
        Me.xx_idsuc.VisibleIndex = 3
        Me.xx_idsuc.Width = 70
        '
        'pnSbsTop
        '
        Me.pnSbsTop.AllowDrop = True
        Me.pnSbsTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnSbsTop.Appearance.Options.UseBackColor = True
        Me.pnSbsTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnSbsTop.Controls.Add(Me.cmdSbsStampa)
        Me.pnSbsTop.Controls.Add(Me.cmdSbsApriDocNoMod)
        Me.pnSbsTop.Controls.Add(Me.cmdSbsApriDoc)
        Me.pnSbsTop.Controls.Add(Me.cmdSbsRiparti)
        Me.pnSbsTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnSbsTop.Location = New System.Drawing.Point(0, 0)
        Me.pnSbsTop.Name = "pnSbsTop"
        Me.pnSbsTop.NTSActiveTrasparency = True
        Me.pnSbsTop.Size = New System.Drawing.Size(362, 32)
        Me.pnSbsTop.TabIndex = 3
        Me.pnSbsTop.Text = "NtsPanel1"
        '
        'cmdSbsStampa
        '
        Me.cmdSbsStampa.ImagePath = ""
        Me.cmdSbsStampa.ImageText = ""
        Me.cmdSbsStampa.Location = New System.Drawing.Point(138, 3)
        Me.cmdSbsStampa.Name = "cmdSbsStampa"
        Me.cmdSbsStampa.NTSContextMenu = Nothing
        Me.cmdSbsStampa.Size = New System.Drawing.Size(129, 26)
        Me.cmdSbsStampa.TabIndex = 3
        Me.cmdSbsStampa.Text = "Stampa documento"
        '
        'cmdSbsApriDocNoMod
        '
        Me.cmdSbsApriDocNoMod.ImagePath = ""
        Me.cmdSbsApriDocNoMod.ImageText = ""
        Me.cmdSbsApriDocNoMod.Location = New System.Drawing.Point(416, 3)
        Me.cmdSbsApriDocNoMod.Name = "cmdSbsApriDocNoMod"
        Me.cmdSbsApriDocNoMod.NTSContextMenu = Nothing
        Me.cmdSbsApriDocNoMod.Size = New System.Drawing.Size(129, 26)
        Me.cmdSbsApriDocNoMod.TabIndex = 2
        Me.cmdSbsApriDocNoMod.Text = "Apri docum. non modale"
        '
        'cmdSbsApriDoc
        '
        Me.cmdSbsApriDoc.ImagePath = ""
        Me.cmdSbsApriDoc.ImageText = ""
        Me.cmdSbsApriDoc.Location = New System.Drawing.Point(281, 3)
        Me.cmdSbsApriDoc.Name = "cmdSbsApriDoc"
        Me.cmdSbsApriDoc.NTSContextMenu = Nothing
        Me.cmdSbsApriDoc.Size = New System.Drawing.Size(129, 26)
        Me.cmdSbsApriDoc.TabIndex = 1
        Me.cmdSbsApriDoc.Text = "Apri documento"
        '
        'cmdSbsRiparti
        '
        Me.cmdSbsRiparti.ImagePath = ""
        Me.cmdSbsRiparti.ImageText = ""
        Me.cmdSbsRiparti.Location = New System.Drawing.Point(3, 3)
        Me.cmdSbsRiparti.Name = "cmdSbsRiparti"
        Me.cmdSbsRiparti.NTSContextMenu = Nothing
        Me.cmdSbsRiparti.Size = New System.Drawing.Size(129, 26)
        Me.cmdSbsRiparti.TabIndex = 0
        Me.cmdSbsRiparti.Text = "Riparti da nodo"
        '
        'pnNodi
        '
        Me.pnNodi.AllowDrop = True
        Me.pnNodi.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnNodi.Appearance.Options.UseBackColor = True
        Me.pnNodi.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pnNodi.Controls.Add(Me.lbMemo)
        Me.pnNodi.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnNodi.Location = New System.Drawing.Point(0, 0)
        Me.pnNodi.Name = "pnNodi"
        Me.pnNodi.NTSActiveTrasparency = True
        Me.pnNodi.Size = New System.Drawing.Size(367, 90)
        Me.pnNodi.TabIndex = 0
        Me.pnNodi.Text = "NtsPanel1"
        '
        'lbMemo
        '
        Me.lbMemo.AutoSize = True
        Me.lbMemo.BackColor = System.Drawing.Color.Transparent
        Me.lbMemo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbMemo.ForeColor = System.Drawing.Color.Gray
        Me.lbMemo.Location = New System.Drawing.Point(2, 2)
        Me.lbMemo.Name = "lbMemo"
        Me.lbMemo.NTSDbField = ""
        Me.lbMemo.Size = New System.Drawing.Size(507, 78)
        Me.lbMemo.TabIndex = 0
        Me.lbMemo.Text = resources.GetString("lbMemo.Text")
        Me.lbMemo.Tooltip = ""
        Me.lbMemo.UseMnemonic = False
        '
        'VScrool
        '
        Me.VScrool.Dock = System.Windows.Forms.DockStyle.Right
        Me.VScrool.LargeChange = 101
        Me.VScrool.Location = New System.Drawing.Point(383, 0)
        Me.VScrool.Name = "VScrool"
        Me.VScrool.Size = New System.Drawing.Size(17, 383)
        Me.VScrool.SmallChange = 50
        Me.VScrool.TabIndex = 0
        '
        'HScrool
        '
        Me.HScrool.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.HScrool.LargeChange = 101
        Me.HScrool.Location = New System.Drawing.Point(0, 383)
        Me.HScrool.Name = "HScrool"
        Me.HScrool.Size = New System.Drawing.Size(400, 17)
        Me.HScrool.SmallChange = 50
        Me.HScrool.TabIndex = 1
        '
        'NTSXXFLDO
        '
        Me.Controls.Add(Me.pnFldo)
        Me.Name = "NTSXXFLDO"
        Me.Size = New System.Drawing.Size(400, 400)
        CType(Me.pnFldo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFldo.ResumeLayout(False)
        CType(Me.pnSBS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnSBS.ResumeLayout(False)
        CType(Me.grFldo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvFldo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnSbsTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnSbsTop.ResumeLayout(False)
        CType(Me.pnNodi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnNodi.ResumeLayout(False)
        Me.pnNodi.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
