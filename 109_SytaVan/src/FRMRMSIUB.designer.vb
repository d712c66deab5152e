Partial Class FRMRMSIUB
    Inherits FRM__CHIL

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRMSIUB))
        Me.pnMovi = New SytaVan.NTSPanel
        Me.cmdEsci = New SytaVan.NTSButton
        Me.cmdDx = New SytaVan.NTSButton
        Me.cmdSx = New SytaVan.NTSButton
        Me.cmdGiu = New SytaVan.NTSButton
        Me.cmdSu = New SytaVan.NTSButton
        Me.grSiub = New SytaVan.NTSGrid
        Me.grvSiub = New SytaVan.NTSGridView
        Me.xx_nome = New SytaVan.NTSGridColumn
        Me.lbMaga = New SytaVan.NTSLabel
        Me.edMaga = New SytaVan.NTSTextBoxNum
        Me.lbDescMaga = New SytaVan.NTSLabel
        Me.cmdInfo = New SytaVan.NTSButton
        Me.cmdPrec = New SytaVan.NTSButton
        Me.lbUbic = New SytaVan.NTSLabel
        Me.edUbicaz = New SytaVan.NTSTextBoxStr
        Me.pnUbic = New SytaVan.NTSPanel
        Me.lbArtico = New SytaVan.NTSLabel
        Me.lbArt = New SytaVan.NTSLabel
        Me.edArtico = New SytaVan.NTSTextBoxStr
        Me.cmdCancArt = New SytaVan.NTSButton
        Me.cmdSucc = New SytaVan.NTSButton
        CType(Me.pnMovi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMovi.SuspendLayout()
        CType(Me.grSiub, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvSiub, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edMaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edUbicaz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnUbic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnUbic.SuspendLayout()
        CType(Me.edArtico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'pnMovi
        '
        Me.pnMovi.AllowDrop = True
        Me.pnMovi.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnMovi.Appearance.Options.UseBackColor = True
        Me.pnMovi.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMovi.Controls.Add(Me.cmdEsci)
        Me.pnMovi.Controls.Add(Me.cmdDx)
        Me.pnMovi.Controls.Add(Me.cmdSx)
        Me.pnMovi.Controls.Add(Me.cmdGiu)
        Me.pnMovi.Controls.Add(Me.cmdSu)
        Me.pnMovi.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnMovi.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnMovi.Location = New System.Drawing.Point(0, 226)
        Me.pnMovi.Name = "pnMovi"
        Me.pnMovi.NTSActiveTrasparency = True
        Me.pnMovi.Size = New System.Drawing.Size(240, 44)
        Me.pnMovi.TabIndex = 6
        Me.pnMovi.Text = "NtsPanel1"
        '
        'cmdEsci
        '
        Me.cmdEsci.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEsci.Image = CType(resources.GetObject("cmdEsci.Image"), System.Drawing.Image)
        Me.cmdEsci.ImageText = ""
        Me.cmdEsci.Location = New System.Drawing.Point(179, 2)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.Size = New System.Drawing.Size(58, 40)
        Me.cmdEsci.TabIndex = 4
        Me.cmdEsci.Text = "Esci"
        '
        'cmdDx
        '
        Me.cmdDx.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdDx.Image = CType(resources.GetObject("cmdDx.Image"), System.Drawing.Image)
        Me.cmdDx.ImageText = ""
        Me.cmdDx.Location = New System.Drawing.Point(133, 2)
        Me.cmdDx.Name = "cmdDx"
        Me.cmdDx.Size = New System.Drawing.Size(40, 40)
        Me.cmdDx.TabIndex = 3
        '
        'cmdSx
        '
        Me.cmdSx.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdSx.Image = CType(resources.GetObject("cmdSx.Image"), System.Drawing.Image)
        Me.cmdSx.ImageText = ""
        Me.cmdSx.Location = New System.Drawing.Point(91, 2)
        Me.cmdSx.Name = "cmdSx"
        Me.cmdSx.Size = New System.Drawing.Size(40, 40)
        Me.cmdSx.TabIndex = 2
        '
        'cmdGiu
        '
        Me.cmdGiu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdGiu.Image = CType(resources.GetObject("cmdGiu.Image"), System.Drawing.Image)
        Me.cmdGiu.ImageText = ""
        Me.cmdGiu.Location = New System.Drawing.Point(45, 2)
        Me.cmdGiu.Name = "cmdGiu"
        Me.cmdGiu.Size = New System.Drawing.Size(40, 40)
        Me.cmdGiu.TabIndex = 1
        '
        'cmdSu
        '
        Me.cmdSu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSu.Image = CType(resources.GetObject("cmdSu.Image"), System.Drawing.Image)
        Me.cmdSu.ImageText = ""
        Me.cmdSu.Location = New System.Drawing.Point(3, 2)
        Me.cmdSu.Name = "cmdSu"
        Me.cmdSu.Size = New System.Drawing.Size(40, 40)
        Me.cmdSu.TabIndex = 0
        '
        'grSiub
        '
        Me.grSiub.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grSiub.EmbeddedNavigator.Name = ""
        Me.grSiub.Location = New System.Drawing.Point(3, 89)
        Me.grSiub.MainView = Me.grvSiub
        Me.grSiub.Name = "grSiub"
        Me.grSiub.Size = New System.Drawing.Size(234, 135)
        Me.grSiub.TabIndex = 8
        Me.grSiub.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvSiub})
        '
        'grvSiub
        '
        Me.grvSiub.ActiveFilterEnabled = False
        Me.grvSiub.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_nome})
        Me.grvSiub.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvSiub.Enabled = False
        Me.grvSiub.GridControl = Me.grSiub
        Me.grvSiub.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvSiub.MinRowHeight = 14
        Me.grvSiub.Name = "grvSiub"
        Me.grvSiub.NTSAllowDelete = True
        Me.grvSiub.NTSAllowInsert = True
        Me.grvSiub.NTSAllowUpdate = True
        Me.grvSiub.NTSMenuContext = Nothing
        Me.grvSiub.OptionsBehavior.Editable = False
        Me.grvSiub.OptionsCustomization.AllowRowSizing = True
        Me.grvSiub.OptionsFilter.AllowFilterEditor = False
        Me.grvSiub.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvSiub.OptionsNavigation.UseTabKey = False
        Me.grvSiub.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvSiub.OptionsView.ColumnAutoWidth = False
        Me.grvSiub.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvSiub.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvSiub.OptionsView.ShowGroupPanel = False
        Me.grvSiub.RowHeight = 14
        Me.grvSiub.OptionsView.ShowIndicator = False
        '
        'xx_nome
        '
        Me.xx_nome.AppearanceCell.Options.UseBackColor = True
        Me.xx_nome.AppearanceCell.Options.UseTextOptions = True
        Me.xx_nome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_nome.Enabled = True
        Me.xx_nome.FieldName = "xx_nome"
        Me.xx_nome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_nome.Name = "xx_nome"
        Me.xx_nome.NTSRepositoryComboBox = Nothing
        Me.xx_nome.NTSRepositoryItemCheck = Nothing
        Me.xx_nome.NTSRepositoryItemMemo = Nothing
        Me.xx_nome.NTSRepositoryItemText = Nothing
        Me.xx_nome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_nome.OptionsFilter.AllowFilter = False
        Me.xx_nome.Visible = True
        Me.xx_nome.VisibleIndex = 0
        Me.xx_nome.Width = 20
        '
        'lbMaga
        '
        Me.lbMaga.AutoSize = True
        Me.lbMaga.BackColor = System.Drawing.Color.Transparent
        Me.lbMaga.Location = New System.Drawing.Point(3, 35)
        Me.lbMaga.Name = "lbMaga"
        Me.lbMaga.NTSDbField = ""
        Me.lbMaga.Size = New System.Drawing.Size(31, 13)
        Me.lbMaga.TabIndex = 9
        Me.lbMaga.Text = "Mag."
        Me.lbMaga.Tooltip = ""
        Me.lbMaga.UseMnemonic = False
        '
        'edMaga
        '
        Me.edMaga.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMaga.EditValue = "0"
        Me.edMaga.Location = New System.Drawing.Point(33, 32)
        Me.edMaga.Name = "edMaga"
        Me.edMaga.NTSDbField = ""
        Me.edMaga.NTSFormat = "0"
        Me.edMaga.NTSForzaVisZoom = False
        Me.edMaga.NTSOldValue = ""
        Me.edMaga.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edMaga.Properties.Appearance.Options.UseFont = True
        Me.edMaga.Properties.Appearance.Options.UseTextOptions = True
        Me.edMaga.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edMaga.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMaga.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMaga.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edMaga.Properties.MaxLength = 65536
        Me.edMaga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMaga.Size = New System.Drawing.Size(48, 22)
        Me.edMaga.TabIndex = 10
        '
        'lbDescMaga
        '
        Me.lbDescMaga.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDescMaga.BackColor = System.Drawing.Color.Transparent
        Me.lbDescMaga.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDescMaga.Location = New System.Drawing.Point(83, 32)
        Me.lbDescMaga.Name = "lbDescMaga"
        Me.lbDescMaga.NTSDbField = ""
        Me.lbDescMaga.Size = New System.Drawing.Size(99, 22)
        Me.lbDescMaga.TabIndex = 11
        Me.lbDescMaga.Tooltip = ""
        Me.lbDescMaga.UseMnemonic = False
        '
        'cmdInfo
        '
        Me.cmdInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdInfo.Appearance.Options.UseTextOptions = True
        Me.cmdInfo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdInfo.ImageText = ""
        Me.cmdInfo.Location = New System.Drawing.Point(185, 28)
        Me.cmdInfo.Name = "cmdInfo"
        Me.cmdInfo.Size = New System.Drawing.Size(52, 30)
        Me.cmdInfo.TabIndex = 5
        Me.cmdInfo.Text = "Giacen. ubicaz."
        '
        'cmdPrec
        '
        Me.cmdPrec.Appearance.Options.UseTextOptions = True
        Me.cmdPrec.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdPrec.ImageText = ""
        Me.cmdPrec.Location = New System.Drawing.Point(3, 58)
        Me.cmdPrec.Name = "cmdPrec"
        Me.cmdPrec.Size = New System.Drawing.Size(52, 30)
        Me.cmdPrec.TabIndex = 5
        Me.cmdPrec.Text = "Vai a prec."
        '
        'lbUbic
        '
        Me.lbUbic.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbUbic.BackColor = System.Drawing.Color.Transparent
        Me.lbUbic.Location = New System.Drawing.Point(-2, 0)
        Me.lbUbic.Name = "lbUbic"
        Me.lbUbic.NTSDbField = ""
        Me.lbUbic.Size = New System.Drawing.Size(127, 31)
        Me.lbUbic.TabIndex = 4
        Me.lbUbic.Text = "Ubic."
        Me.lbUbic.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbUbic.Tooltip = ""
        Me.lbUbic.UseMnemonic = False
        '
        'edUbicaz
        '
        Me.edUbicaz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edUbicaz.Cursor = System.Windows.Forms.Cursors.Default
        Me.edUbicaz.Location = New System.Drawing.Point(26, 5)
        Me.edUbicaz.Name = "edUbicaz"
        Me.edUbicaz.NTSDbField = ""
        Me.edUbicaz.NTSForzaVisZoom = False
        Me.edUbicaz.NTSOldValue = ""
        Me.edUbicaz.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edUbicaz.Properties.Appearance.Options.UseFont = True
        Me.edUbicaz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edUbicaz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edUbicaz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edUbicaz.Properties.MaxLength = 65536
        Me.edUbicaz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edUbicaz.Size = New System.Drawing.Size(97, 22)
        Me.edUbicaz.TabIndex = 5
        '
        'pnUbic
        '
        Me.pnUbic.AllowDrop = True
        Me.pnUbic.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnUbic.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnUbic.Appearance.Options.UseBackColor = True
        Me.pnUbic.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnUbic.Controls.Add(Me.edUbicaz)
        Me.pnUbic.Controls.Add(Me.lbUbic)
        Me.pnUbic.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnUbic.Location = New System.Drawing.Point(57, 57)
        Me.pnUbic.Name = "pnUbic"
        Me.pnUbic.NTSActiveTrasparency = True
        Me.pnUbic.Size = New System.Drawing.Size(125, 31)
        Me.pnUbic.TabIndex = 16
        Me.pnUbic.Text = "NtsPanel1"
        '
        'lbArtico
        '
        Me.lbArtico.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbArtico.BackColor = System.Drawing.Color.Transparent
        Me.lbArtico.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbArtico.Location = New System.Drawing.Point(105, 4)
        Me.lbArtico.Name = "lbArtico"
        Me.lbArtico.NTSDbField = ""
        Me.lbArtico.Size = New System.Drawing.Size(104, 22)
        Me.lbArtico.TabIndex = 21
        Me.lbArtico.Tooltip = ""
        Me.lbArtico.UseMnemonic = False
        '
        'lbArt
        '
        Me.lbArt.BackColor = System.Drawing.Color.Transparent
        Me.lbArt.Location = New System.Drawing.Point(3, 2)
        Me.lbArt.Name = "lbArt"
        Me.lbArt.NTSDbField = ""
        Me.lbArt.Size = New System.Drawing.Size(100, 26)
        Me.lbArt.TabIndex = 22
        Me.lbArt.Text = "Art."
        Me.lbArt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbArt.Tooltip = ""
        Me.lbArt.UseMnemonic = False
        '
        'edArtico
        '
        Me.edArtico.Cursor = System.Windows.Forms.Cursors.Default
        Me.edArtico.Location = New System.Drawing.Point(33, 4)
        Me.edArtico.Name = "edArtico"
        Me.edArtico.NTSDbField = ""
        Me.edArtico.NTSForzaVisZoom = False
        Me.edArtico.NTSOldValue = ""
        Me.edArtico.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edArtico.Properties.Appearance.Options.UseFont = True
        Me.edArtico.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edArtico.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edArtico.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edArtico.Properties.MaxLength = 65536
        Me.edArtico.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edArtico.Size = New System.Drawing.Size(70, 22)
        Me.edArtico.TabIndex = 23
        '
        'cmdCancArt
        '
        Me.cmdCancArt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancArt.Appearance.Options.UseTextOptions = True
        Me.cmdCancArt.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdCancArt.Image = CType(resources.GetObject("cmdCancArt.Image"), System.Drawing.Image)
        Me.cmdCancArt.ImageText = ""
        Me.cmdCancArt.Location = New System.Drawing.Point(211, 2)
        Me.cmdCancArt.Name = "cmdCancArt"
        Me.cmdCancArt.Size = New System.Drawing.Size(26, 26)
        Me.cmdCancArt.TabIndex = 28
        '
        'cmdSucc
        '
        Me.cmdSucc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSucc.Appearance.Options.UseTextOptions = True
        Me.cmdSucc.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cmdSucc.ImageText = ""
        Me.cmdSucc.Location = New System.Drawing.Point(185, 58)
        Me.cmdSucc.Name = "cmdSucc"
        Me.cmdSucc.Size = New System.Drawing.Size(52, 30)
        Me.cmdSucc.TabIndex = 33
        Me.cmdSucc.Text = "Vai a selez."
        '
        'FRMRMSIUB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(240, 270)
        Me.Controls.Add(Me.cmdSucc)
        Me.Controls.Add(Me.cmdCancArt)
        Me.Controls.Add(Me.edArtico)
        Me.Controls.Add(Me.lbArt)
        Me.Controls.Add(Me.lbArtico)
        Me.Controls.Add(Me.pnUbic)
        Me.Controls.Add(Me.cmdPrec)
        Me.Controls.Add(Me.cmdInfo)
        Me.Controls.Add(Me.lbDescMaga)
        Me.Controls.Add(Me.edMaga)
        Me.Controls.Add(Me.lbMaga)
        Me.Controls.Add(Me.grSiub)
        Me.Controls.Add(Me.pnMovi)
        Me.Name = "FRMRMSIUB"
        Me.Text = "SITUAZIONE DIPONIBILITÀ NELLE UBICAZIONI"
        CType(Me.pnMovi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMovi.ResumeLayout(False)
        CType(Me.grSiub, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvSiub, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edMaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edUbicaz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnUbic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnUbic.ResumeLayout(False)
        CType(Me.edArtico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents pnMovi As SytaVan.NTSPanel
    Public WithEvents cmdDx As SytaVan.NTSButton
    Public WithEvents cmdSx As SytaVan.NTSButton
    Public WithEvents cmdGiu As SytaVan.NTSButton
    Public WithEvents cmdSu As SytaVan.NTSButton
    Public WithEvents grSiub As SytaVan.NTSGrid
    Public WithEvents xx_nome As SytaVan.NTSGridColumn
    Public WithEvents xx_col As SytaVan.NTSGridColumn
    Public WithEvents cmdEsci As SytaVan.NTSButton
    Public WithEvents lbDescMaga As SytaVan.NTSLabel
    Public WithEvents edMaga As SytaVan.NTSTextBoxNum
    Public WithEvents lbMaga As SytaVan.NTSLabel
    Public WithEvents cmdInfo As SytaVan.NTSButton
    Public WithEvents cmdPrec As SytaVan.NTSButton
    Public WithEvents lbUbic As SytaVan.NTSLabel
    Public WithEvents edUbicaz As SytaVan.NTSTextBoxStr
    Public WithEvents pnUbic As SytaVan.NTSPanel
    Public WithEvents grvSiub As SytaVan.NTSGridView
    Public WithEvents lbArtico As SytaVan.NTSLabel
    Public WithEvents lbArt As SytaVan.NTSLabel
    Public WithEvents edArtico As SytaVan.NTSTextBoxStr
    Public WithEvents cmdCancArt As SytaVan.NTSButton
    Public WithEvents pnAll As SytaVan.NTSPanel
    Public WithEvents cmdSucc As SytaVan.NTSButton
End Class
