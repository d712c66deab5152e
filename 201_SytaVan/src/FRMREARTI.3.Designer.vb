Partial Class FRMREARTI
    Inherits SytaVan.FRM__CHIL

    'Required by the Windows Form Designer
    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMREARTI))
        Me.pnAll = New SytaVan.NTSPanel
        Me.pnBottomNoEdit = New SytaVan.NTSPanel
        Me.pnGiacenza = New SytaVan.NTSPanel
        Me.grGiac = New SytaVan.NTSGrid
        Me.grvGiac = New SytaVan.NTSGridView
        Me.tb_codstab = New SytaVan.NTSGridColumn
        Me.xx_desstab = New SytaVan.NTSGridColumn
        Me.ap_magaz = New SytaVan.NTSGridColumn
        Me.xx_magaz = New SytaVan.NTSGridColumn
        Me.ap_esist = New SytaVan.NTSGridColumn
        Me.xx_disp = New SytaVan.NTSGridColumn
        Me.xx_dispnetta = New SytaVan.NTSGridColumn
        Me.ap_prenot = New SytaVan.NTSGridColumn
        Me.ap_ordin = New SytaVan.NTSGridColumn
        Me.ap_impeg = New SytaVan.NTSGridColumn
        Me.xx_proprio = New SytaVan.NTSGridColumn
        Me.spBottom = New SytaVan.NTSSplitter
        Me.pnSuccAcce = New SytaVan.NTSPanel
        Me.grColl = New SytaVan.NTSGrid
        Me.grvColl = New SytaVan.NTSGridView
        Me.xx_sel = New SytaVan.NTSGridColumn
        Me.apa_codartas = New SytaVan.NTSGridColumn
        Me.xx_codartas = New SytaVan.NTSGridColumn
        Me.apa_tipo = New SytaVan.NTSGridColumn
        Me.apa_note = New SytaVan.NTSGridColumn
        Me.xx_esist = New SytaVan.NTSGridColumn
        Me.xx_dispo = New SytaVan.NTSGridColumn
        Me.xx_disponetta = New SytaVan.NTSGridColumn
        Me.xx_prenot = New SytaVan.NTSGridColumn
        Me.xx_ordin = New SytaVan.NTSGridColumn
        Me.xx_impeg = New SytaVan.NTSGridColumn
        Me.spMiddle = New SytaVan.NTSSplitter
        Me.pnTopNoEdit = New SytaVan.NTSPanel
        Me.pnTopGrid = New SytaVan.NTSPanel
        Me.pnSconto = New SytaVan.NTSPanel
        Me.grList = New SytaVan.NTSGrid
        Me.grvList = New SytaVan.NTSGridView
        Me.lc_tipo = New SytaVan.NTSGridColumn
        Me.lc_listino = New SytaVan.NTSGridColumn
        Me.xx_descr = New SytaVan.NTSGridColumn
        Me.lc_codtpro = New SytaVan.NTSGridColumn
        Me.xx_codtpro = New SytaVan.NTSGridColumn
        Me.lc_prezzo = New SytaVan.NTSGridColumn
        Me.lc_unmis = New SytaVan.NTSGridColumn
        Me.lc_daquant = New SytaVan.NTSGridColumn
        Me.lc_aquant = New SytaVan.NTSGridColumn
        Me.lc_datscad = New SytaVan.NTSGridColumn
        Me.xx_colorl = New SytaVan.NTSGridColumn
        Me.spTopper = New SytaVan.NTSSplitter
        Me.grScon = New SytaVan.NTSGrid
        Me.grvScon = New SytaVan.NTSGridView
        Me.xx_tipo = New SytaVan.NTSGridColumn
        Me.so_unmis = New SytaVan.NTSGridColumn
        Me.so_daquant = New SytaVan.NTSGridColumn
        Me.so_aquant = New SytaVan.NTSGridColumn
        Me.so_scont1 = New SytaVan.NTSGridColumn
        Me.so_scont2 = New SytaVan.NTSGridColumn
        Me.so_scont3 = New SytaVan.NTSGridColumn
        Me.so_scont4 = New SytaVan.NTSGridColumn
        Me.so_scont5 = New SytaVan.NTSGridColumn
        Me.so_scont6 = New SytaVan.NTSGridColumn
        Me.xx_colors = New SytaVan.NTSGridColumn
        Me.spTop = New SytaVan.NTSSplitter
        Me.pnPromo = New SytaVan.NTSPanel
        Me.grProm = New SytaVan.NTSGrid
        Me.grvProm = New SytaVan.NTSGridView
        Me.tb_codrepr = New SytaVan.NTSGridColumn
        Me.tb_desrepr = New SytaVan.NTSGridColumn
        Me.tb_tipopr = New SytaVan.NTSGridColumn
        Me.tb_note = New SytaVan.NTSGridColumn
        Me.pnRight = New SytaVan.NTSPanel
        Me.pnImage = New SytaVan.NTSPanel
        Me.pbArti = New SytaVan.NTSPictureBox
        Me.pnTastierino = New SytaVan.NTSPanel
        Me.cmd1 = New SytaVan.NTSButton
        Me.cmdC = New SytaVan.NTSButton
        Me.cmd2 = New SytaVan.NTSButton
        Me.cmdScn = New SytaVan.NTSButton
        Me.cmd3 = New SytaVan.NTSButton
        Me.cmdX = New SytaVan.NTSButton
        Me.cmd4 = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        Me.cmd5 = New SytaVan.NTSButton
        Me.cmd00 = New SytaVan.NTSButton
        Me.cmd6 = New SytaVan.NTSButton
        Me.cmd0 = New SytaVan.NTSButton
        Me.cmd7 = New SytaVan.NTSButton
        Me.cmdPunto = New SytaVan.NTSButton
        Me.cmd8 = New SytaVan.NTSButton
        Me.cmd9 = New SytaVan.NTSButton
        Me.pnBottoni = New SytaVan.NTSPanel
        Me.cmdDx = New SytaVan.NTSButton
        Me.cmdGiu = New SytaVan.NTSButton
        Me.cmdSu = New SytaVan.NTSButton
        Me.cmdSx = New SytaVan.NTSButton
        Me.cmdTastiera = New SytaVan.NTSButton
        Me.cmdEsci = New SytaVan.NTSButton
        Me.cmdConferma = New SytaVan.NTSButton
        Me.pnTopEdit = New SytaVan.NTSPanel
        Me.lbEc_tctaglia = New SytaVan.NTSLabel
        Me.lbArticolo = New SytaVan.NTSLabel
        Me.edEc_codart = New SytaVan.NTSTextBoxStr
        Me.edEc_valore = New SytaVan.NTSTextBoxNum
        Me.lbEc_descr = New SytaVan.NTSLabel
        Me.lbPrezzo = New SytaVan.NTSLabel
        Me.lbValore = New SytaVan.NTSLabel
        Me.edEc_prezzo = New SytaVan.NTSTextBoxNum
        Me.edEc_quant = New SytaVan.NTSTextBoxNum
        Me.lbScont1 = New SytaVan.NTSLabel
        Me.lbQta = New SytaVan.NTSLabel
        Me.edEc_scont1 = New SytaVan.NTSTextBoxNum
        Me.edEc_scontv = New SytaVan.NTSTextBoxNum
        Me.lbScont2 = New SytaVan.NTSLabel
        Me.lbScontoVal = New SytaVan.NTSLabel
        Me.edEc_scont2 = New SytaVan.NTSTextBoxNum
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAll.SuspendLayout()
        CType(Me.pnBottomNoEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottomNoEdit.SuspendLayout()
        CType(Me.pnGiacenza, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGiacenza.SuspendLayout()
        CType(Me.grGiac, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvGiac, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnSuccAcce, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnSuccAcce.SuspendLayout()
        CType(Me.grColl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvColl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTopNoEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTopNoEdit.SuspendLayout()
        CType(Me.pnTopGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTopGrid.SuspendLayout()
        CType(Me.pnSconto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnSconto.SuspendLayout()
        CType(Me.grList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grScon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvScon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnPromo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPromo.SuspendLayout()
        CType(Me.grProm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvProm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRight.SuspendLayout()
        CType(Me.pnImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnImage.SuspendLayout()
        CType(Me.pbArti.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTastierino, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTastierino.SuspendLayout()
        CType(Me.pnBottoni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottoni.SuspendLayout()
        CType(Me.pnTopEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTopEdit.SuspendLayout()
        CType(Me.edEc_codart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEc_valore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEc_prezzo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEc_quant.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEc_scont1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEc_scontv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEc_scont2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pnAll.Controls.Add(Me.pnBottomNoEdit)
        Me.pnAll.Controls.Add(Me.spMiddle)
        Me.pnAll.Controls.Add(Me.pnTopNoEdit)
        Me.pnAll.Controls.Add(Me.pnRight)
        Me.pnAll.Controls.Add(Me.pnBottoni)
        Me.pnAll.Controls.Add(Me.pnTopEdit)
        Me.pnAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAll.Location = New System.Drawing.Point(0, 0)
        Me.pnAll.Name = "pnAll"
        Me.pnAll.NTSActiveTrasparency = True
        Me.pnAll.Size = New System.Drawing.Size(792, 566)
        Me.pnAll.TabIndex = 9
        Me.pnAll.Text = "NtsPanel1"
        '
        'pnBottomNoEdit
        '
        Me.pnBottomNoEdit.AllowDrop = True
        Me.pnBottomNoEdit.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottomNoEdit.Appearance.Options.UseBackColor = True
        Me.pnBottomNoEdit.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottomNoEdit.Controls.Add(Me.pnGiacenza)
        Me.pnBottomNoEdit.Controls.Add(Me.spBottom)
        Me.pnBottomNoEdit.Controls.Add(Me.pnSuccAcce)
        Me.pnBottomNoEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottomNoEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnBottomNoEdit.Location = New System.Drawing.Point(0, 284)
        Me.pnBottomNoEdit.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnBottomNoEdit.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnBottomNoEdit.Name = "pnBottomNoEdit"
        Me.pnBottomNoEdit.NTSActiveTrasparency = True
        Me.pnBottomNoEdit.Size = New System.Drawing.Size(535, 210)
        Me.pnBottomNoEdit.TabIndex = 24
        Me.pnBottomNoEdit.Text = "NtsPanel1"
        '
        'pnGiacenza
        '
        Me.pnGiacenza.AllowDrop = True
        Me.pnGiacenza.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGiacenza.Appearance.Options.UseBackColor = True
        Me.pnGiacenza.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGiacenza.Controls.Add(Me.grGiac)
        Me.pnGiacenza.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGiacenza.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGiacenza.Location = New System.Drawing.Point(0, 0)
        Me.pnGiacenza.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnGiacenza.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnGiacenza.Name = "pnGiacenza"
        Me.pnGiacenza.NTSActiveTrasparency = True
        Me.pnGiacenza.Size = New System.Drawing.Size(535, 102)
        Me.pnGiacenza.TabIndex = 22
        Me.pnGiacenza.Text = "NtsPanel1"
        '
        'grGiac
        '
        Me.grGiac.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grGiac.EmbeddedNavigator.Name = ""
        Me.grGiac.Location = New System.Drawing.Point(0, 0)
        Me.grGiac.MainView = Me.grvGiac
        Me.grGiac.Name = "grGiac"
        Me.grGiac.Size = New System.Drawing.Size(535, 102)
        Me.grGiac.TabIndex = 1
        Me.grGiac.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvGiac})
        '
        'grvGiac
        '
        Me.grvGiac.ActiveFilterEnabled = False
        Me.grvGiac.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tb_codstab, Me.xx_desstab, Me.ap_magaz, Me.xx_magaz, Me.ap_esist, Me.xx_disp, Me.xx_dispnetta, Me.ap_prenot, Me.ap_ordin, Me.ap_impeg, Me.xx_proprio})
        Me.grvGiac.Enabled = False
        Me.grvGiac.GridControl = Me.grGiac
        Me.grvGiac.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvGiac.MinRowHeight = 14
        Me.grvGiac.Name = "grvGiac"
        Me.grvGiac.NTSAllowDelete = True
        Me.grvGiac.NTSAllowInsert = True
        Me.grvGiac.NTSAllowUpdate = True
        Me.grvGiac.NTSMenuContext = Nothing
        Me.grvGiac.OptionsBehavior.Editable = False
        Me.grvGiac.OptionsCustomization.AllowRowSizing = True
        Me.grvGiac.OptionsFilter.AllowFilterEditor = False
        Me.grvGiac.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvGiac.OptionsNavigation.UseTabKey = False
        Me.grvGiac.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvGiac.OptionsView.ColumnAutoWidth = False
        Me.grvGiac.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvGiac.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvGiac.OptionsView.ShowGroupPanel = False
        Me.grvGiac.OptionsView.ShowIndicator = False
        Me.grvGiac.RowHeight = 14
        '
        'tb_codstab
        '
        Me.tb_codstab.AppearanceCell.Options.UseBackColor = True
        Me.tb_codstab.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codstab.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codstab.Caption = "Negozio"
        Me.tb_codstab.Enabled = True
        Me.tb_codstab.FieldName = "tb_codstab"
        Me.tb_codstab.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codstab.Name = "tb_codstab"
        Me.tb_codstab.NTSRepositoryComboBox = Nothing
        Me.tb_codstab.NTSRepositoryItemCheck = Nothing
        Me.tb_codstab.NTSRepositoryItemMemo = Nothing
        Me.tb_codstab.NTSRepositoryItemText = Nothing
        Me.tb_codstab.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codstab.OptionsFilter.AllowFilter = False
        Me.tb_codstab.Visible = True
        Me.tb_codstab.VisibleIndex = 0
        '
        'xx_desstab
        '
        Me.xx_desstab.AppearanceCell.Options.UseBackColor = True
        Me.xx_desstab.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desstab.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desstab.Caption = "Descr. neg."
        Me.xx_desstab.Enabled = True
        Me.xx_desstab.FieldName = "xx_desstab"
        Me.xx_desstab.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desstab.Name = "xx_desstab"
        Me.xx_desstab.NTSRepositoryComboBox = Nothing
        Me.xx_desstab.NTSRepositoryItemCheck = Nothing
        Me.xx_desstab.NTSRepositoryItemMemo = Nothing
        Me.xx_desstab.NTSRepositoryItemText = Nothing
        Me.xx_desstab.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desstab.OptionsFilter.AllowFilter = False
        Me.xx_desstab.Visible = True
        Me.xx_desstab.VisibleIndex = 1
        '
        'ap_magaz
        '
        Me.ap_magaz.AppearanceCell.Options.UseBackColor = True
        Me.ap_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.ap_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ap_magaz.Caption = "Magazzino"
        Me.ap_magaz.Enabled = True
        Me.ap_magaz.FieldName = "ap_magaz"
        Me.ap_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ap_magaz.Name = "ap_magaz"
        Me.ap_magaz.NTSRepositoryComboBox = Nothing
        Me.ap_magaz.NTSRepositoryItemCheck = Nothing
        Me.ap_magaz.NTSRepositoryItemMemo = Nothing
        Me.ap_magaz.NTSRepositoryItemText = Nothing
        Me.ap_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ap_magaz.OptionsFilter.AllowFilter = False
        Me.ap_magaz.Visible = True
        Me.ap_magaz.VisibleIndex = 2
        '
        'xx_magaz
        '
        Me.xx_magaz.AppearanceCell.Options.UseBackColor = True
        Me.xx_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.xx_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_magaz.Caption = "Descr. mag."
        Me.xx_magaz.Enabled = True
        Me.xx_magaz.FieldName = "xx_magaz"
        Me.xx_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_magaz.Name = "xx_magaz"
        Me.xx_magaz.NTSRepositoryComboBox = Nothing
        Me.xx_magaz.NTSRepositoryItemCheck = Nothing
        Me.xx_magaz.NTSRepositoryItemMemo = Nothing
        Me.xx_magaz.NTSRepositoryItemText = Nothing
        Me.xx_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_magaz.OptionsFilter.AllowFilter = False
        Me.xx_magaz.Visible = True
        Me.xx_magaz.VisibleIndex = 3
        '
        'ap_esist
        '
        Me.ap_esist.AppearanceCell.Options.UseBackColor = True
        Me.ap_esist.AppearanceCell.Options.UseTextOptions = True
        Me.ap_esist.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ap_esist.Caption = "Esistenza"
        Me.ap_esist.Enabled = True
        Me.ap_esist.FieldName = "ap_esist"
        Me.ap_esist.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ap_esist.Name = "ap_esist"
        Me.ap_esist.NTSRepositoryComboBox = Nothing
        Me.ap_esist.NTSRepositoryItemCheck = Nothing
        Me.ap_esist.NTSRepositoryItemMemo = Nothing
        Me.ap_esist.NTSRepositoryItemText = Nothing
        Me.ap_esist.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ap_esist.OptionsFilter.AllowFilter = False
        Me.ap_esist.Visible = True
        Me.ap_esist.VisibleIndex = 4
        '
        'xx_disp
        '
        Me.xx_disp.AppearanceCell.Options.UseBackColor = True
        Me.xx_disp.AppearanceCell.Options.UseTextOptions = True
        Me.xx_disp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_disp.Caption = "Disponibilità"
        Me.xx_disp.Enabled = True
        Me.xx_disp.FieldName = "xx_disp"
        Me.xx_disp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_disp.Name = "xx_disp"
        Me.xx_disp.NTSRepositoryComboBox = Nothing
        Me.xx_disp.NTSRepositoryItemCheck = Nothing
        Me.xx_disp.NTSRepositoryItemMemo = Nothing
        Me.xx_disp.NTSRepositoryItemText = Nothing
        Me.xx_disp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_disp.OptionsFilter.AllowFilter = False
        Me.xx_disp.Visible = True
        Me.xx_disp.VisibleIndex = 5
        '
        'xx_dispnetta
        '
        Me.xx_dispnetta.AppearanceCell.Options.UseBackColor = True
        Me.xx_dispnetta.AppearanceCell.Options.UseTextOptions = True
        Me.xx_dispnetta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_dispnetta.Caption = "Disp. netta"
        Me.xx_dispnetta.Enabled = True
        Me.xx_dispnetta.FieldName = "xx_dispnetta"
        Me.xx_dispnetta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_dispnetta.Name = "xx_dispnetta"
        Me.xx_dispnetta.NTSRepositoryComboBox = Nothing
        Me.xx_dispnetta.NTSRepositoryItemCheck = Nothing
        Me.xx_dispnetta.NTSRepositoryItemMemo = Nothing
        Me.xx_dispnetta.NTSRepositoryItemText = Nothing
        Me.xx_dispnetta.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_dispnetta.OptionsFilter.AllowFilter = False
        Me.xx_dispnetta.Visible = True
        Me.xx_dispnetta.VisibleIndex = 6
        '
        'ap_prenot
        '
        Me.ap_prenot.AppearanceCell.Options.UseBackColor = True
        Me.ap_prenot.AppearanceCell.Options.UseTextOptions = True
        Me.ap_prenot.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ap_prenot.Caption = "Prenotato"
        Me.ap_prenot.Enabled = True
        Me.ap_prenot.FieldName = "ap_prenot"
        Me.ap_prenot.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ap_prenot.Name = "ap_prenot"
        Me.ap_prenot.NTSRepositoryComboBox = Nothing
        Me.ap_prenot.NTSRepositoryItemCheck = Nothing
        Me.ap_prenot.NTSRepositoryItemMemo = Nothing
        Me.ap_prenot.NTSRepositoryItemText = Nothing
        Me.ap_prenot.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ap_prenot.OptionsFilter.AllowFilter = False
        Me.ap_prenot.Visible = True
        Me.ap_prenot.VisibleIndex = 7
        '
        'ap_ordin
        '
        Me.ap_ordin.AppearanceCell.Options.UseBackColor = True
        Me.ap_ordin.AppearanceCell.Options.UseTextOptions = True
        Me.ap_ordin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ap_ordin.Caption = "Ordinato"
        Me.ap_ordin.Enabled = True
        Me.ap_ordin.FieldName = "ap_ordin"
        Me.ap_ordin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ap_ordin.Name = "ap_ordin"
        Me.ap_ordin.NTSRepositoryComboBox = Nothing
        Me.ap_ordin.NTSRepositoryItemCheck = Nothing
        Me.ap_ordin.NTSRepositoryItemMemo = Nothing
        Me.ap_ordin.NTSRepositoryItemText = Nothing
        Me.ap_ordin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ap_ordin.OptionsFilter.AllowFilter = False
        Me.ap_ordin.Visible = True
        Me.ap_ordin.VisibleIndex = 8
        '
        'ap_impeg
        '
        Me.ap_impeg.AppearanceCell.Options.UseBackColor = True
        Me.ap_impeg.AppearanceCell.Options.UseTextOptions = True
        Me.ap_impeg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ap_impeg.Caption = "Impegnato"
        Me.ap_impeg.Enabled = True
        Me.ap_impeg.FieldName = "ap_impeg"
        Me.ap_impeg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ap_impeg.Name = "ap_impeg"
        Me.ap_impeg.NTSRepositoryComboBox = Nothing
        Me.ap_impeg.NTSRepositoryItemCheck = Nothing
        Me.ap_impeg.NTSRepositoryItemMemo = Nothing
        Me.ap_impeg.NTSRepositoryItemText = Nothing
        Me.ap_impeg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ap_impeg.OptionsFilter.AllowFilter = False
        Me.ap_impeg.Visible = True
        Me.ap_impeg.VisibleIndex = 9
        '
        'xx_proprio
        '
        Me.xx_proprio.AppearanceCell.Options.UseBackColor = True
        Me.xx_proprio.AppearanceCell.Options.UseTextOptions = True
        Me.xx_proprio.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_proprio.Caption = "xx_proprio"
        Me.xx_proprio.Enabled = False
        Me.xx_proprio.FieldName = "xx_proprio"
        Me.xx_proprio.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_proprio.Name = "xx_proprio"
        Me.xx_proprio.NTSRepositoryComboBox = Nothing
        Me.xx_proprio.NTSRepositoryItemCheck = Nothing
        Me.xx_proprio.NTSRepositoryItemMemo = Nothing
        Me.xx_proprio.NTSRepositoryItemText = Nothing
        Me.xx_proprio.OptionsColumn.AllowEdit = False
        Me.xx_proprio.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_proprio.OptionsColumn.ReadOnly = True
        Me.xx_proprio.OptionsFilter.AllowFilter = False
        '
        'spBottom
        '
        Me.spBottom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.spBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.spBottom.Location = New System.Drawing.Point(0, 102)
        Me.spBottom.Name = "spBottom"
        Me.spBottom.Size = New System.Drawing.Size(535, 2)
        Me.spBottom.TabIndex = 24
        Me.spBottom.TabStop = False
        '
        'pnSuccAcce
        '
        Me.pnSuccAcce.AllowDrop = True
        Me.pnSuccAcce.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnSuccAcce.Appearance.Options.UseBackColor = True
        Me.pnSuccAcce.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnSuccAcce.Controls.Add(Me.grColl)
        Me.pnSuccAcce.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnSuccAcce.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnSuccAcce.Location = New System.Drawing.Point(0, 104)
        Me.pnSuccAcce.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnSuccAcce.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnSuccAcce.Name = "pnSuccAcce"
        Me.pnSuccAcce.NTSActiveTrasparency = True
        Me.pnSuccAcce.Size = New System.Drawing.Size(535, 106)
        Me.pnSuccAcce.TabIndex = 23
        Me.pnSuccAcce.Text = "NtsPanel1"
        '
        'grColl
        '
        Me.grColl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grColl.EmbeddedNavigator.Name = ""
        Me.grColl.Location = New System.Drawing.Point(0, 0)
        Me.grColl.MainView = Me.grvColl
        Me.grColl.Name = "grColl"
        Me.grColl.Size = New System.Drawing.Size(535, 106)
        Me.grColl.TabIndex = 1
        Me.grColl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvColl})
        '
        'grvColl
        '
        Me.grvColl.ActiveFilterEnabled = False
        Me.grvColl.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_sel, Me.apa_codartas, Me.xx_codartas, Me.apa_tipo, Me.apa_note, Me.xx_esist, Me.xx_dispo, Me.xx_disponetta, Me.xx_prenot, Me.xx_ordin, Me.xx_impeg})
        Me.grvColl.Enabled = False
        Me.grvColl.GridControl = Me.grColl
        Me.grvColl.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvColl.MinRowHeight = 14
        Me.grvColl.Name = "grvColl"
        Me.grvColl.NTSAllowDelete = True
        Me.grvColl.NTSAllowInsert = True
        Me.grvColl.NTSAllowUpdate = True
        Me.grvColl.NTSMenuContext = Nothing
        Me.grvColl.OptionsBehavior.Editable = False
        Me.grvColl.OptionsCustomization.AllowRowSizing = True
        Me.grvColl.OptionsFilter.AllowFilterEditor = False
        Me.grvColl.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvColl.OptionsNavigation.UseTabKey = False
        Me.grvColl.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvColl.OptionsView.ColumnAutoWidth = False
        Me.grvColl.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvColl.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvColl.OptionsView.ShowGroupPanel = False
        Me.grvColl.OptionsView.ShowIndicator = False
        Me.grvColl.RowHeight = 14
        '
        'xx_sel
        '
        Me.xx_sel.AppearanceCell.Options.UseBackColor = True
        Me.xx_sel.AppearanceCell.Options.UseTextOptions = True
        Me.xx_sel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_sel.Caption = "Sel."
        Me.xx_sel.Enabled = True
        Me.xx_sel.FieldName = "xx_sel"
        Me.xx_sel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_sel.Name = "xx_sel"
        Me.xx_sel.NTSRepositoryComboBox = Nothing
        Me.xx_sel.NTSRepositoryItemCheck = Nothing
        Me.xx_sel.NTSRepositoryItemMemo = Nothing
        Me.xx_sel.NTSRepositoryItemText = Nothing
        Me.xx_sel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_sel.OptionsFilter.AllowFilter = False
        Me.xx_sel.Visible = True
        Me.xx_sel.VisibleIndex = 0
        '
        'apa_codartas
        '
        Me.apa_codartas.AppearanceCell.Options.UseBackColor = True
        Me.apa_codartas.AppearanceCell.Options.UseTextOptions = True
        Me.apa_codartas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.apa_codartas.Caption = "Articolo"
        Me.apa_codartas.Enabled = True
        Me.apa_codartas.FieldName = "apa_codartas"
        Me.apa_codartas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apa_codartas.Name = "apa_codartas"
        Me.apa_codartas.NTSRepositoryComboBox = Nothing
        Me.apa_codartas.NTSRepositoryItemCheck = Nothing
        Me.apa_codartas.NTSRepositoryItemMemo = Nothing
        Me.apa_codartas.NTSRepositoryItemText = Nothing
        Me.apa_codartas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apa_codartas.OptionsFilter.AllowFilter = False
        Me.apa_codartas.Visible = True
        Me.apa_codartas.VisibleIndex = 1
        '
        'xx_codartas
        '
        Me.xx_codartas.AppearanceCell.Options.UseBackColor = True
        Me.xx_codartas.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codartas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codartas.Caption = "Descr. articolo"
        Me.xx_codartas.Enabled = True
        Me.xx_codartas.FieldName = "xx_codartas"
        Me.xx_codartas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codartas.Name = "xx_codartas"
        Me.xx_codartas.NTSRepositoryComboBox = Nothing
        Me.xx_codartas.NTSRepositoryItemCheck = Nothing
        Me.xx_codartas.NTSRepositoryItemMemo = Nothing
        Me.xx_codartas.NTSRepositoryItemText = Nothing
        Me.xx_codartas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codartas.OptionsFilter.AllowFilter = False
        Me.xx_codartas.Visible = True
        Me.xx_codartas.VisibleIndex = 2
        '
        'apa_tipo
        '
        Me.apa_tipo.AppearanceCell.Options.UseBackColor = True
        Me.apa_tipo.AppearanceCell.Options.UseTextOptions = True
        Me.apa_tipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.apa_tipo.Caption = "Tipo"
        Me.apa_tipo.Enabled = True
        Me.apa_tipo.FieldName = "apa_tipo"
        Me.apa_tipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apa_tipo.Name = "apa_tipo"
        Me.apa_tipo.NTSRepositoryComboBox = Nothing
        Me.apa_tipo.NTSRepositoryItemCheck = Nothing
        Me.apa_tipo.NTSRepositoryItemMemo = Nothing
        Me.apa_tipo.NTSRepositoryItemText = Nothing
        Me.apa_tipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apa_tipo.OptionsFilter.AllowFilter = False
        Me.apa_tipo.Visible = True
        Me.apa_tipo.VisibleIndex = 3
        '
        'apa_note
        '
        Me.apa_note.AppearanceCell.Options.UseBackColor = True
        Me.apa_note.AppearanceCell.Options.UseTextOptions = True
        Me.apa_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.apa_note.Caption = "Note"
        Me.apa_note.Enabled = True
        Me.apa_note.FieldName = "apa_note"
        Me.apa_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apa_note.Name = "apa_note"
        Me.apa_note.NTSRepositoryComboBox = Nothing
        Me.apa_note.NTSRepositoryItemCheck = Nothing
        Me.apa_note.NTSRepositoryItemMemo = Nothing
        Me.apa_note.NTSRepositoryItemText = Nothing
        Me.apa_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apa_note.OptionsFilter.AllowFilter = False
        Me.apa_note.Visible = True
        Me.apa_note.VisibleIndex = 4
        '
        'xx_esist
        '
        Me.xx_esist.AppearanceCell.Options.UseBackColor = True
        Me.xx_esist.AppearanceCell.Options.UseTextOptions = True
        Me.xx_esist.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_esist.Caption = "Esistenza"
        Me.xx_esist.Enabled = True
        Me.xx_esist.FieldName = "xx_esist"
        Me.xx_esist.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_esist.Name = "xx_esist"
        Me.xx_esist.NTSRepositoryComboBox = Nothing
        Me.xx_esist.NTSRepositoryItemCheck = Nothing
        Me.xx_esist.NTSRepositoryItemMemo = Nothing
        Me.xx_esist.NTSRepositoryItemText = Nothing
        Me.xx_esist.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_esist.OptionsFilter.AllowFilter = False
        Me.xx_esist.Visible = True
        Me.xx_esist.VisibleIndex = 5
        '
        'xx_dispo
        '
        Me.xx_dispo.AppearanceCell.Options.UseBackColor = True
        Me.xx_dispo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_dispo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_dispo.Caption = "Disponibilità"
        Me.xx_dispo.Enabled = True
        Me.xx_dispo.FieldName = "xx_dispo"
        Me.xx_dispo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_dispo.Name = "xx_dispo"
        Me.xx_dispo.NTSRepositoryComboBox = Nothing
        Me.xx_dispo.NTSRepositoryItemCheck = Nothing
        Me.xx_dispo.NTSRepositoryItemMemo = Nothing
        Me.xx_dispo.NTSRepositoryItemText = Nothing
        Me.xx_dispo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_dispo.OptionsFilter.AllowFilter = False
        Me.xx_dispo.Visible = True
        Me.xx_dispo.VisibleIndex = 6
        '
        'xx_disponetta
        '
        Me.xx_disponetta.AppearanceCell.Options.UseBackColor = True
        Me.xx_disponetta.AppearanceCell.Options.UseTextOptions = True
        Me.xx_disponetta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_disponetta.Caption = "Dispo. netta"
        Me.xx_disponetta.Enabled = True
        Me.xx_disponetta.FieldName = "xx_disponetta"
        Me.xx_disponetta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_disponetta.Name = "xx_disponetta"
        Me.xx_disponetta.NTSRepositoryComboBox = Nothing
        Me.xx_disponetta.NTSRepositoryItemCheck = Nothing
        Me.xx_disponetta.NTSRepositoryItemMemo = Nothing
        Me.xx_disponetta.NTSRepositoryItemText = Nothing
        Me.xx_disponetta.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_disponetta.OptionsFilter.AllowFilter = False
        Me.xx_disponetta.Visible = True
        Me.xx_disponetta.VisibleIndex = 7
        '
        'xx_prenot
        '
        Me.xx_prenot.AppearanceCell.Options.UseBackColor = True
        Me.xx_prenot.AppearanceCell.Options.UseTextOptions = True
        Me.xx_prenot.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_prenot.Caption = "Prenotato"
        Me.xx_prenot.Enabled = True
        Me.xx_prenot.FieldName = "xx_prenot"
        Me.xx_prenot.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_prenot.Name = "xx_prenot"
        Me.xx_prenot.NTSRepositoryComboBox = Nothing
        Me.xx_prenot.NTSRepositoryItemCheck = Nothing
        Me.xx_prenot.NTSRepositoryItemMemo = Nothing
        Me.xx_prenot.NTSRepositoryItemText = Nothing
        Me.xx_prenot.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_prenot.OptionsFilter.AllowFilter = False
        Me.xx_prenot.Visible = True
        Me.xx_prenot.VisibleIndex = 8
        '
        'xx_ordin
        '
        Me.xx_ordin.AppearanceCell.Options.UseBackColor = True
        Me.xx_ordin.AppearanceCell.Options.UseTextOptions = True
        Me.xx_ordin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_ordin.Caption = "Ordinato"
        Me.xx_ordin.Enabled = True
        Me.xx_ordin.FieldName = "xx_ordin"
        Me.xx_ordin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_ordin.Name = "xx_ordin"
        Me.xx_ordin.NTSRepositoryComboBox = Nothing
        Me.xx_ordin.NTSRepositoryItemCheck = Nothing
        Me.xx_ordin.NTSRepositoryItemMemo = Nothing
        Me.xx_ordin.NTSRepositoryItemText = Nothing
        Me.xx_ordin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_ordin.OptionsFilter.AllowFilter = False
        Me.xx_ordin.Visible = True
        Me.xx_ordin.VisibleIndex = 9
        '
        'xx_impeg
        '
        Me.xx_impeg.AppearanceCell.Options.UseBackColor = True
        Me.xx_impeg.AppearanceCell.Options.UseTextOptions = True
        Me.xx_impeg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_impeg.Caption = "Impegnato"
        Me.xx_impeg.Enabled = True
        Me.xx_impeg.FieldName = "xx_impeg"
        Me.xx_impeg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_impeg.Name = "xx_impeg"
        Me.xx_impeg.NTSRepositoryComboBox = Nothing
        Me.xx_impeg.NTSRepositoryItemCheck = Nothing
        Me.xx_impeg.NTSRepositoryItemMemo = Nothing
        Me.xx_impeg.NTSRepositoryItemText = Nothing
        Me.xx_impeg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_impeg.OptionsFilter.AllowFilter = False
        Me.xx_impeg.Visible = True
        Me.xx_impeg.VisibleIndex = 10
        '
        'spMiddle
        '
        Me.spMiddle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.spMiddle.Dock = System.Windows.Forms.DockStyle.Top
        Me.spMiddle.Location = New System.Drawing.Point(0, 282)
        Me.spMiddle.Name = "spMiddle"
        Me.spMiddle.Size = New System.Drawing.Size(535, 2)
        Me.spMiddle.TabIndex = 25
        Me.spMiddle.TabStop = False
        '
        'pnTopNoEdit
        '
        Me.pnTopNoEdit.AllowDrop = True
        Me.pnTopNoEdit.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTopNoEdit.Appearance.Options.UseBackColor = True
        Me.pnTopNoEdit.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTopNoEdit.Controls.Add(Me.pnTopGrid)
        Me.pnTopNoEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTopNoEdit.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTopNoEdit.Location = New System.Drawing.Point(0, 80)
        Me.pnTopNoEdit.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTopNoEdit.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTopNoEdit.MinimumSize = New System.Drawing.Size(0, 50)
        Me.pnTopNoEdit.Name = "pnTopNoEdit"
        Me.pnTopNoEdit.NTSActiveTrasparency = True
        Me.pnTopNoEdit.Size = New System.Drawing.Size(535, 202)
        Me.pnTopNoEdit.TabIndex = 20
        Me.pnTopNoEdit.Text = "NtsPanel1"
        '
        'pnTopGrid
        '
        Me.pnTopGrid.AllowDrop = True
        Me.pnTopGrid.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTopGrid.Appearance.Options.UseBackColor = True
        Me.pnTopGrid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTopGrid.Controls.Add(Me.pnSconto)
        Me.pnTopGrid.Controls.Add(Me.spTop)
        Me.pnTopGrid.Controls.Add(Me.pnPromo)
        Me.pnTopGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTopGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTopGrid.Location = New System.Drawing.Point(0, 0)
        Me.pnTopGrid.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTopGrid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTopGrid.Name = "pnTopGrid"
        Me.pnTopGrid.NTSActiveTrasparency = True
        Me.pnTopGrid.Size = New System.Drawing.Size(535, 202)
        Me.pnTopGrid.TabIndex = 3
        Me.pnTopGrid.Text = "NtsPanel1"
        '
        'pnSconto
        '
        Me.pnSconto.AllowDrop = True
        Me.pnSconto.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnSconto.Appearance.Options.UseBackColor = True
        Me.pnSconto.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnSconto.Controls.Add(Me.grList)
        Me.pnSconto.Controls.Add(Me.spTopper)
        Me.pnSconto.Controls.Add(Me.grScon)
        Me.pnSconto.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnSconto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnSconto.Location = New System.Drawing.Point(0, 0)
        Me.pnSconto.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnSconto.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnSconto.MinimumSize = New System.Drawing.Size(0, 25)
        Me.pnSconto.Name = "pnSconto"
        Me.pnSconto.NTSActiveTrasparency = True
        Me.pnSconto.Size = New System.Drawing.Size(535, 118)
        Me.pnSconto.TabIndex = 1
        Me.pnSconto.Text = "NtsPanel1"
        '
        'grList
        '
        Me.grList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grList.EmbeddedNavigator.Name = ""
        Me.grList.Location = New System.Drawing.Point(0, 0)
        Me.grList.MainView = Me.grvList
        Me.grList.Name = "grList"
        Me.grList.Size = New System.Drawing.Size(228, 118)
        Me.grList.TabIndex = 2
        Me.grList.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvList})
        '
        'grvList
        '
        Me.grvList.ActiveFilterEnabled = False
        Me.grvList.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.lc_tipo, Me.lc_listino, Me.xx_descr, Me.lc_codtpro, Me.xx_codtpro, Me.lc_prezzo, Me.lc_unmis, Me.lc_daquant, Me.lc_aquant, Me.lc_datscad, Me.xx_colorl})
        Me.grvList.Enabled = False
        Me.grvList.GridControl = Me.grList
        Me.grvList.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvList.MinRowHeight = 14
        Me.grvList.Name = "grvList"
        Me.grvList.NTSAllowDelete = True
        Me.grvList.NTSAllowInsert = True
        Me.grvList.NTSAllowUpdate = True
        Me.grvList.NTSMenuContext = Nothing
        Me.grvList.OptionsBehavior.Editable = False
        Me.grvList.OptionsCustomization.AllowRowSizing = True
        Me.grvList.OptionsFilter.AllowFilterEditor = False
        Me.grvList.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvList.OptionsNavigation.UseTabKey = False
        Me.grvList.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvList.OptionsView.ColumnAutoWidth = False
        Me.grvList.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvList.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvList.OptionsView.ShowGroupPanel = False
        Me.grvList.OptionsView.ShowIndicator = False
        Me.grvList.RowHeight = 14
        '
        'lc_tipo
        '
        Me.lc_tipo.AppearanceCell.Options.UseBackColor = True
        Me.lc_tipo.AppearanceCell.Options.UseTextOptions = True
        Me.lc_tipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lc_tipo.Caption = "Tipo Listino"
        Me.lc_tipo.Enabled = True
        Me.lc_tipo.FieldName = "lc_tipo"
        Me.lc_tipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lc_tipo.Name = "lc_tipo"
        Me.lc_tipo.NTSRepositoryComboBox = Nothing
        Me.lc_tipo.NTSRepositoryItemCheck = Nothing
        Me.lc_tipo.NTSRepositoryItemMemo = Nothing
        Me.lc_tipo.NTSRepositoryItemText = Nothing
        Me.lc_tipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lc_tipo.OptionsFilter.AllowFilter = False
        Me.lc_tipo.Visible = True
        Me.lc_tipo.VisibleIndex = 0
        '
        'lc_listino
        '
        Me.lc_listino.AppearanceCell.Options.UseBackColor = True
        Me.lc_listino.AppearanceCell.Options.UseTextOptions = True
        Me.lc_listino.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lc_listino.Caption = "Listino"
        Me.lc_listino.Enabled = True
        Me.lc_listino.FieldName = "lc_listino"
        Me.lc_listino.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lc_listino.Name = "lc_listino"
        Me.lc_listino.NTSRepositoryComboBox = Nothing
        Me.lc_listino.NTSRepositoryItemCheck = Nothing
        Me.lc_listino.NTSRepositoryItemMemo = Nothing
        Me.lc_listino.NTSRepositoryItemText = Nothing
        Me.lc_listino.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lc_listino.OptionsFilter.AllowFilter = False
        Me.lc_listino.Visible = True
        Me.lc_listino.VisibleIndex = 1
        '
        'xx_descr
        '
        Me.xx_descr.AppearanceCell.Options.UseBackColor = True
        Me.xx_descr.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        '
        'lc_codtpro
        '
        Me.lc_codtpro.AppearanceCell.Options.UseBackColor = True
        Me.lc_codtpro.AppearanceCell.Options.UseTextOptions = True
        Me.lc_codtpro.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lc_codtpro.Caption = "Promozione"
        Me.lc_codtpro.Enabled = True
        Me.lc_codtpro.FieldName = "lc_codtpro"
        Me.lc_codtpro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lc_codtpro.Name = "lc_codtpro"
        Me.lc_codtpro.NTSRepositoryComboBox = Nothing
        Me.lc_codtpro.NTSRepositoryItemCheck = Nothing
        Me.lc_codtpro.NTSRepositoryItemMemo = Nothing
        Me.lc_codtpro.NTSRepositoryItemText = Nothing
        Me.lc_codtpro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lc_codtpro.OptionsFilter.AllowFilter = False
        '
        'xx_codtpro
        '
        Me.xx_codtpro.AppearanceCell.Options.UseBackColor = True
        Me.xx_codtpro.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codtpro.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codtpro.Caption = "Descr. Promozione"
        Me.xx_codtpro.Enabled = True
        Me.xx_codtpro.FieldName = "xx_codtpro"
        Me.xx_codtpro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codtpro.Name = "xx_codtpro"
        Me.xx_codtpro.NTSRepositoryComboBox = Nothing
        Me.xx_codtpro.NTSRepositoryItemCheck = Nothing
        Me.xx_codtpro.NTSRepositoryItemMemo = Nothing
        Me.xx_codtpro.NTSRepositoryItemText = Nothing
        Me.xx_codtpro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codtpro.OptionsFilter.AllowFilter = False
        '
        'lc_prezzo
        '
        Me.lc_prezzo.AppearanceCell.Options.UseBackColor = True
        Me.lc_prezzo.AppearanceCell.Options.UseTextOptions = True
        Me.lc_prezzo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lc_prezzo.Caption = "Prezzo"
        Me.lc_prezzo.Enabled = True
        Me.lc_prezzo.FieldName = "lc_prezzo"
        Me.lc_prezzo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lc_prezzo.Name = "lc_prezzo"
        Me.lc_prezzo.NTSRepositoryComboBox = Nothing
        Me.lc_prezzo.NTSRepositoryItemCheck = Nothing
        Me.lc_prezzo.NTSRepositoryItemMemo = Nothing
        Me.lc_prezzo.NTSRepositoryItemText = Nothing
        Me.lc_prezzo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lc_prezzo.OptionsFilter.AllowFilter = False
        Me.lc_prezzo.Visible = True
        Me.lc_prezzo.VisibleIndex = 2
        '
        'lc_unmis
        '
        Me.lc_unmis.AppearanceCell.Options.UseBackColor = True
        Me.lc_unmis.AppearanceCell.Options.UseTextOptions = True
        Me.lc_unmis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lc_unmis.Caption = "Un. mis."
        Me.lc_unmis.Enabled = True
        Me.lc_unmis.FieldName = "lc_unmis"
        Me.lc_unmis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lc_unmis.Name = "lc_unmis"
        Me.lc_unmis.NTSRepositoryComboBox = Nothing
        Me.lc_unmis.NTSRepositoryItemCheck = Nothing
        Me.lc_unmis.NTSRepositoryItemMemo = Nothing
        Me.lc_unmis.NTSRepositoryItemText = Nothing
        Me.lc_unmis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lc_unmis.OptionsFilter.AllowFilter = False
        Me.lc_unmis.Visible = True
        Me.lc_unmis.VisibleIndex = 3
        '
        'lc_daquant
        '
        Me.lc_daquant.AppearanceCell.Options.UseBackColor = True
        Me.lc_daquant.AppearanceCell.Options.UseTextOptions = True
        Me.lc_daquant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lc_daquant.Caption = "Da quant."
        Me.lc_daquant.Enabled = True
        Me.lc_daquant.FieldName = "lc_daquant"
        Me.lc_daquant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lc_daquant.Name = "lc_daquant"
        Me.lc_daquant.NTSRepositoryComboBox = Nothing
        Me.lc_daquant.NTSRepositoryItemCheck = Nothing
        Me.lc_daquant.NTSRepositoryItemMemo = Nothing
        Me.lc_daquant.NTSRepositoryItemText = Nothing
        Me.lc_daquant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lc_daquant.OptionsFilter.AllowFilter = False
        Me.lc_daquant.Visible = True
        Me.lc_daquant.VisibleIndex = 4
        '
        'lc_aquant
        '
        Me.lc_aquant.AppearanceCell.Options.UseBackColor = True
        Me.lc_aquant.AppearanceCell.Options.UseTextOptions = True
        Me.lc_aquant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lc_aquant.Caption = "A quant."
        Me.lc_aquant.Enabled = True
        Me.lc_aquant.FieldName = "lc_aquant"
        Me.lc_aquant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lc_aquant.Name = "lc_aquant"
        Me.lc_aquant.NTSRepositoryComboBox = Nothing
        Me.lc_aquant.NTSRepositoryItemCheck = Nothing
        Me.lc_aquant.NTSRepositoryItemMemo = Nothing
        Me.lc_aquant.NTSRepositoryItemText = Nothing
        Me.lc_aquant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lc_aquant.OptionsFilter.AllowFilter = False
        Me.lc_aquant.Visible = True
        Me.lc_aquant.VisibleIndex = 5
        '
        'lc_datscad
        '
        Me.lc_datscad.AppearanceCell.Options.UseBackColor = True
        Me.lc_datscad.AppearanceCell.Options.UseTextOptions = True
        Me.lc_datscad.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lc_datscad.Caption = "Scadenza"
        Me.lc_datscad.Enabled = True
        Me.lc_datscad.FieldName = "lc_datscad"
        Me.lc_datscad.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lc_datscad.Name = "lc_datscad"
        Me.lc_datscad.NTSRepositoryComboBox = Nothing
        Me.lc_datscad.NTSRepositoryItemCheck = Nothing
        Me.lc_datscad.NTSRepositoryItemMemo = Nothing
        Me.lc_datscad.NTSRepositoryItemText = Nothing
        Me.lc_datscad.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.lc_datscad.OptionsFilter.AllowFilter = False
        '
        'xx_colorl
        '
        Me.xx_colorl.AppearanceCell.Options.UseBackColor = True
        Me.xx_colorl.AppearanceCell.Options.UseTextOptions = True
        Me.xx_colorl.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_colorl.Caption = "xx_colorl"
        Me.xx_colorl.Enabled = False
        Me.xx_colorl.FieldName = "xx_colorl"
        Me.xx_colorl.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_colorl.Name = "xx_colorl"
        Me.xx_colorl.NTSRepositoryComboBox = Nothing
        Me.xx_colorl.NTSRepositoryItemCheck = Nothing
        Me.xx_colorl.NTSRepositoryItemMemo = Nothing
        Me.xx_colorl.NTSRepositoryItemText = Nothing
        Me.xx_colorl.OptionsColumn.AllowEdit = False
        Me.xx_colorl.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_colorl.OptionsColumn.ReadOnly = True
        Me.xx_colorl.OptionsFilter.AllowFilter = False
        '
        'spTopper
        '
        Me.spTopper.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.spTopper.Dock = System.Windows.Forms.DockStyle.Right
        Me.spTopper.Location = New System.Drawing.Point(228, 0)
        Me.spTopper.Name = "spTopper"
        Me.spTopper.Size = New System.Drawing.Size(3, 118)
        Me.spTopper.TabIndex = 1
        Me.spTopper.TabStop = False
        '
        'grScon
        '
        Me.grScon.Dock = System.Windows.Forms.DockStyle.Right
        Me.grScon.EmbeddedNavigator.Name = ""
        Me.grScon.Location = New System.Drawing.Point(231, 0)
        Me.grScon.MainView = Me.grvScon
        Me.grScon.Name = "grScon"
        Me.grScon.Size = New System.Drawing.Size(304, 118)
        Me.grScon.TabIndex = 0
        Me.grScon.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvScon})
        '
        'grvScon
        '
        Me.grvScon.ActiveFilterEnabled = False
        Me.grvScon.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_tipo, Me.so_unmis, Me.so_daquant, Me.so_aquant, Me.so_scont1, Me.so_scont2, Me.so_scont3, Me.so_scont4, Me.so_scont5, Me.so_scont6, Me.xx_colors})
        Me.grvScon.Enabled = False
        Me.grvScon.GridControl = Me.grScon
        Me.grvScon.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvScon.MinRowHeight = 14
        Me.grvScon.Name = "grvScon"
        Me.grvScon.NTSAllowDelete = True
        Me.grvScon.NTSAllowInsert = True
        Me.grvScon.NTSAllowUpdate = True
        Me.grvScon.NTSMenuContext = Nothing
        Me.grvScon.OptionsBehavior.Editable = False
        Me.grvScon.OptionsCustomization.AllowRowSizing = True
        Me.grvScon.OptionsFilter.AllowFilterEditor = False
        Me.grvScon.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvScon.OptionsNavigation.UseTabKey = False
        Me.grvScon.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvScon.OptionsView.ColumnAutoWidth = False
        Me.grvScon.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvScon.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvScon.OptionsView.ShowGroupPanel = False
        Me.grvScon.OptionsView.ShowIndicator = False
        Me.grvScon.RowHeight = 14
        '
        'xx_tipo
        '
        Me.xx_tipo.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_tipo.Caption = "Tipo sconto"
        Me.xx_tipo.Enabled = True
        Me.xx_tipo.FieldName = "xx_tipo"
        Me.xx_tipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipo.Name = "xx_tipo"
        Me.xx_tipo.NTSRepositoryComboBox = Nothing
        Me.xx_tipo.NTSRepositoryItemCheck = Nothing
        Me.xx_tipo.NTSRepositoryItemMemo = Nothing
        Me.xx_tipo.NTSRepositoryItemText = Nothing
        Me.xx_tipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tipo.OptionsFilter.AllowFilter = False
        Me.xx_tipo.Visible = True
        Me.xx_tipo.VisibleIndex = 0
        '
        'so_unmis
        '
        Me.so_unmis.AppearanceCell.Options.UseBackColor = True
        Me.so_unmis.AppearanceCell.Options.UseTextOptions = True
        Me.so_unmis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.so_unmis.Caption = "Un. mis."
        Me.so_unmis.Enabled = True
        Me.so_unmis.FieldName = "so_unmis"
        Me.so_unmis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.so_unmis.Name = "so_unmis"
        Me.so_unmis.NTSRepositoryComboBox = Nothing
        Me.so_unmis.NTSRepositoryItemCheck = Nothing
        Me.so_unmis.NTSRepositoryItemMemo = Nothing
        Me.so_unmis.NTSRepositoryItemText = Nothing
        Me.so_unmis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.so_unmis.OptionsFilter.AllowFilter = False
        Me.so_unmis.Visible = True
        Me.so_unmis.VisibleIndex = 1
        '
        'so_daquant
        '
        Me.so_daquant.AppearanceCell.Options.UseBackColor = True
        Me.so_daquant.AppearanceCell.Options.UseTextOptions = True
        Me.so_daquant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.so_daquant.Caption = "Da quant."
        Me.so_daquant.Enabled = True
        Me.so_daquant.FieldName = "so_daquant"
        Me.so_daquant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.so_daquant.Name = "so_daquant"
        Me.so_daquant.NTSRepositoryComboBox = Nothing
        Me.so_daquant.NTSRepositoryItemCheck = Nothing
        Me.so_daquant.NTSRepositoryItemMemo = Nothing
        Me.so_daquant.NTSRepositoryItemText = Nothing
        Me.so_daquant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.so_daquant.OptionsFilter.AllowFilter = False
        Me.so_daquant.Visible = True
        Me.so_daquant.VisibleIndex = 2
        '
        'so_aquant
        '
        Me.so_aquant.AppearanceCell.Options.UseBackColor = True
        Me.so_aquant.AppearanceCell.Options.UseTextOptions = True
        Me.so_aquant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.so_aquant.Caption = "A quant."
        Me.so_aquant.Enabled = True
        Me.so_aquant.FieldName = "so_aquant"
        Me.so_aquant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.so_aquant.Name = "so_aquant"
        Me.so_aquant.NTSRepositoryComboBox = Nothing
        Me.so_aquant.NTSRepositoryItemCheck = Nothing
        Me.so_aquant.NTSRepositoryItemMemo = Nothing
        Me.so_aquant.NTSRepositoryItemText = Nothing
        Me.so_aquant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.so_aquant.OptionsFilter.AllowFilter = False
        Me.so_aquant.Visible = True
        Me.so_aquant.VisibleIndex = 3
        '
        'so_scont1
        '
        Me.so_scont1.AppearanceCell.Options.UseBackColor = True
        Me.so_scont1.AppearanceCell.Options.UseTextOptions = True
        Me.so_scont1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.so_scont1.Caption = "Sconto 1"
        Me.so_scont1.Enabled = True
        Me.so_scont1.FieldName = "so_scont1"
        Me.so_scont1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.so_scont1.Name = "so_scont1"
        Me.so_scont1.NTSRepositoryComboBox = Nothing
        Me.so_scont1.NTSRepositoryItemCheck = Nothing
        Me.so_scont1.NTSRepositoryItemMemo = Nothing
        Me.so_scont1.NTSRepositoryItemText = Nothing
        Me.so_scont1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.so_scont1.OptionsFilter.AllowFilter = False
        Me.so_scont1.Visible = True
        Me.so_scont1.VisibleIndex = 4
        '
        'so_scont2
        '
        Me.so_scont2.AppearanceCell.Options.UseBackColor = True
        Me.so_scont2.AppearanceCell.Options.UseTextOptions = True
        Me.so_scont2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.so_scont2.Caption = "Sconto 2"
        Me.so_scont2.Enabled = True
        Me.so_scont2.FieldName = "so_scont2"
        Me.so_scont2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.so_scont2.Name = "so_scont2"
        Me.so_scont2.NTSRepositoryComboBox = Nothing
        Me.so_scont2.NTSRepositoryItemCheck = Nothing
        Me.so_scont2.NTSRepositoryItemMemo = Nothing
        Me.so_scont2.NTSRepositoryItemText = Nothing
        Me.so_scont2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.so_scont2.OptionsFilter.AllowFilter = False
        Me.so_scont2.Visible = True
        Me.so_scont2.VisibleIndex = 5
        '
        'so_scont3
        '
        Me.so_scont3.AppearanceCell.Options.UseBackColor = True
        Me.so_scont3.AppearanceCell.Options.UseTextOptions = True
        Me.so_scont3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.so_scont3.Caption = "Sconto 3"
        Me.so_scont3.Enabled = True
        Me.so_scont3.FieldName = "so_scont3"
        Me.so_scont3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.so_scont3.Name = "so_scont3"
        Me.so_scont3.NTSRepositoryComboBox = Nothing
        Me.so_scont3.NTSRepositoryItemCheck = Nothing
        Me.so_scont3.NTSRepositoryItemMemo = Nothing
        Me.so_scont3.NTSRepositoryItemText = Nothing
        Me.so_scont3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.so_scont3.OptionsFilter.AllowFilter = False
        '
        'so_scont4
        '
        Me.so_scont4.AppearanceCell.Options.UseBackColor = True
        Me.so_scont4.AppearanceCell.Options.UseTextOptions = True
        Me.so_scont4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.so_scont4.Caption = "Sconto 4"
        Me.so_scont4.Enabled = True
        Me.so_scont4.FieldName = "so_scont4"
        Me.so_scont4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.so_scont4.Name = "so_scont4"
        Me.so_scont4.NTSRepositoryComboBox = Nothing
        Me.so_scont4.NTSRepositoryItemCheck = Nothing
        Me.so_scont4.NTSRepositoryItemMemo = Nothing
        Me.so_scont4.NTSRepositoryItemText = Nothing
        Me.so_scont4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.so_scont4.OptionsFilter.AllowFilter = False
        '
        'so_scont5
        '
        Me.so_scont5.AppearanceCell.Options.UseBackColor = True
        Me.so_scont5.AppearanceCell.Options.UseTextOptions = True
        Me.so_scont5.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.so_scont5.Caption = "Sconto 5"
        Me.so_scont5.Enabled = True
        Me.so_scont5.FieldName = "so_scont5"
        Me.so_scont5.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.so_scont5.Name = "so_scont5"
        Me.so_scont5.NTSRepositoryComboBox = Nothing
        Me.so_scont5.NTSRepositoryItemCheck = Nothing
        Me.so_scont5.NTSRepositoryItemMemo = Nothing
        Me.so_scont5.NTSRepositoryItemText = Nothing
        Me.so_scont5.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.so_scont5.OptionsFilter.AllowFilter = False
        '
        'so_scont6
        '
        Me.so_scont6.AppearanceCell.Options.UseBackColor = True
        Me.so_scont6.AppearanceCell.Options.UseTextOptions = True
        Me.so_scont6.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.so_scont6.Caption = "Sconto 6"
        Me.so_scont6.Enabled = True
        Me.so_scont6.FieldName = "so_scont6"
        Me.so_scont6.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.so_scont6.Name = "so_scont6"
        Me.so_scont6.NTSRepositoryComboBox = Nothing
        Me.so_scont6.NTSRepositoryItemCheck = Nothing
        Me.so_scont6.NTSRepositoryItemMemo = Nothing
        Me.so_scont6.NTSRepositoryItemText = Nothing
        Me.so_scont6.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.so_scont6.OptionsFilter.AllowFilter = False
        '
        'xx_colors
        '
        Me.xx_colors.AppearanceCell.Options.UseBackColor = True
        Me.xx_colors.AppearanceCell.Options.UseTextOptions = True
        Me.xx_colors.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_colors.Caption = "xx_colors"
        Me.xx_colors.Enabled = False
        Me.xx_colors.FieldName = "xx_colors"
        Me.xx_colors.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_colors.Name = "xx_colors"
        Me.xx_colors.NTSRepositoryComboBox = Nothing
        Me.xx_colors.NTSRepositoryItemCheck = Nothing
        Me.xx_colors.NTSRepositoryItemMemo = Nothing
        Me.xx_colors.NTSRepositoryItemText = Nothing
        Me.xx_colors.OptionsColumn.AllowEdit = False
        Me.xx_colors.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_colors.OptionsColumn.ReadOnly = True
        Me.xx_colors.OptionsFilter.AllowFilter = False
        '
        'spTop
        '
        Me.spTop.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.spTop.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.spTop.Location = New System.Drawing.Point(0, 118)
        Me.spTop.Name = "spTop"
        Me.spTop.Size = New System.Drawing.Size(535, 2)
        Me.spTop.TabIndex = 3
        Me.spTop.TabStop = False
        '
        'pnPromo
        '
        Me.pnPromo.AllowDrop = True
        Me.pnPromo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPromo.Appearance.Options.UseBackColor = True
        Me.pnPromo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPromo.Controls.Add(Me.grProm)
        Me.pnPromo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPromo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnPromo.Location = New System.Drawing.Point(0, 120)
        Me.pnPromo.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnPromo.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnPromo.MinimumSize = New System.Drawing.Size(0, 25)
        Me.pnPromo.Name = "pnPromo"
        Me.pnPromo.NTSActiveTrasparency = True
        Me.pnPromo.Size = New System.Drawing.Size(535, 82)
        Me.pnPromo.TabIndex = 2
        Me.pnPromo.Text = "NtsPanel1"
        '
        'grProm
        '
        Me.grProm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grProm.EmbeddedNavigator.Name = ""
        Me.grProm.Location = New System.Drawing.Point(0, 0)
        Me.grProm.MainView = Me.grvProm
        Me.grProm.Name = "grProm"
        Me.grProm.Size = New System.Drawing.Size(535, 82)
        Me.grProm.TabIndex = 1
        Me.grProm.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvProm})
        '
        'grvProm
        '
        Me.grvProm.ActiveFilterEnabled = False
        Me.grvProm.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tb_codrepr, Me.tb_desrepr, Me.tb_tipopr, Me.tb_note})
        Me.grvProm.Enabled = False
        Me.grvProm.GridControl = Me.grProm
        Me.grvProm.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvProm.MinRowHeight = 14
        Me.grvProm.Name = "grvProm"
        Me.grvProm.NTSAllowDelete = True
        Me.grvProm.NTSAllowInsert = True
        Me.grvProm.NTSAllowUpdate = True
        Me.grvProm.NTSMenuContext = Nothing
        Me.grvProm.OptionsBehavior.Editable = False
        Me.grvProm.OptionsCustomization.AllowRowSizing = True
        Me.grvProm.OptionsFilter.AllowFilterEditor = False
        Me.grvProm.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvProm.OptionsNavigation.UseTabKey = False
        Me.grvProm.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvProm.OptionsView.ColumnAutoWidth = False
        Me.grvProm.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvProm.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvProm.OptionsView.ShowGroupPanel = False
        Me.grvProm.OptionsView.ShowIndicator = False
        Me.grvProm.RowHeight = 14
        '
        'tb_codrepr
        '
        Me.tb_codrepr.AppearanceCell.Options.UseBackColor = True
        Me.tb_codrepr.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codrepr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codrepr.Caption = "Promozione"
        Me.tb_codrepr.Enabled = True
        Me.tb_codrepr.FieldName = "tb_codrepr"
        Me.tb_codrepr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codrepr.Name = "tb_codrepr"
        Me.tb_codrepr.NTSRepositoryComboBox = Nothing
        Me.tb_codrepr.NTSRepositoryItemCheck = Nothing
        Me.tb_codrepr.NTSRepositoryItemMemo = Nothing
        Me.tb_codrepr.NTSRepositoryItemText = Nothing
        Me.tb_codrepr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codrepr.OptionsFilter.AllowFilter = False
        Me.tb_codrepr.Visible = True
        Me.tb_codrepr.VisibleIndex = 0
        '
        'tb_desrepr
        '
        Me.tb_desrepr.AppearanceCell.Options.UseBackColor = True
        Me.tb_desrepr.AppearanceCell.Options.UseTextOptions = True
        Me.tb_desrepr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_desrepr.Caption = "Descr. promozione"
        Me.tb_desrepr.Enabled = True
        Me.tb_desrepr.FieldName = "tb_desrepr"
        Me.tb_desrepr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_desrepr.Name = "tb_desrepr"
        Me.tb_desrepr.NTSRepositoryComboBox = Nothing
        Me.tb_desrepr.NTSRepositoryItemCheck = Nothing
        Me.tb_desrepr.NTSRepositoryItemMemo = Nothing
        Me.tb_desrepr.NTSRepositoryItemText = Nothing
        Me.tb_desrepr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_desrepr.OptionsFilter.AllowFilter = False
        Me.tb_desrepr.Visible = True
        Me.tb_desrepr.VisibleIndex = 1
        '
        'tb_tipopr
        '
        Me.tb_tipopr.AppearanceCell.Options.UseBackColor = True
        Me.tb_tipopr.AppearanceCell.Options.UseTextOptions = True
        Me.tb_tipopr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_tipopr.Caption = "Tipo"
        Me.tb_tipopr.Enabled = True
        Me.tb_tipopr.FieldName = "tb_tipopr"
        Me.tb_tipopr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_tipopr.Name = "tb_tipopr"
        Me.tb_tipopr.NTSRepositoryComboBox = Nothing
        Me.tb_tipopr.NTSRepositoryItemCheck = Nothing
        Me.tb_tipopr.NTSRepositoryItemMemo = Nothing
        Me.tb_tipopr.NTSRepositoryItemText = Nothing
        Me.tb_tipopr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_tipopr.OptionsFilter.AllowFilter = False
        Me.tb_tipopr.Visible = True
        Me.tb_tipopr.VisibleIndex = 2
        '
        'tb_note
        '
        Me.tb_note.AppearanceCell.Options.UseBackColor = True
        Me.tb_note.AppearanceCell.Options.UseTextOptions = True
        Me.tb_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_note.Caption = "Note"
        Me.tb_note.Enabled = True
        Me.tb_note.FieldName = "tb_note"
        Me.tb_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_note.Name = "tb_note"
        Me.tb_note.NTSRepositoryComboBox = Nothing
        Me.tb_note.NTSRepositoryItemCheck = Nothing
        Me.tb_note.NTSRepositoryItemMemo = Nothing
        Me.tb_note.NTSRepositoryItemText = Nothing
        Me.tb_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_note.OptionsFilter.AllowFilter = False
        Me.tb_note.Visible = True
        Me.tb_note.VisibleIndex = 3
        '
        'pnRight
        '
        Me.pnRight.AllowDrop = True
        Me.pnRight.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnRight.Appearance.Options.UseBackColor = True
        Me.pnRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnRight.Controls.Add(Me.pnImage)
        Me.pnRight.Controls.Add(Me.pnTastierino)
        Me.pnRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnRight.Location = New System.Drawing.Point(535, 80)
        Me.pnRight.Name = "pnRight"
        Me.pnRight.NTSActiveTrasparency = True
        Me.pnRight.Size = New System.Drawing.Size(257, 414)
        Me.pnRight.TabIndex = 24
        Me.pnRight.Text = "NtsPanel1"
        '
        'pnImage
        '
        Me.pnImage.AllowDrop = True
        Me.pnImage.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnImage.Appearance.Options.UseBackColor = True
        Me.pnImage.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnImage.Controls.Add(Me.pbArti)
        Me.pnImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnImage.Location = New System.Drawing.Point(0, 0)
        Me.pnImage.Name = "pnImage"
        Me.pnImage.NTSActiveTrasparency = True
        Me.pnImage.Size = New System.Drawing.Size(257, 198)
        Me.pnImage.TabIndex = 23
        Me.pnImage.Text = "NtsPanel1"
        '
        'pbArti
        '
        Me.pbArti.AllowDrop = True
        Me.pbArti.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbArti.Location = New System.Drawing.Point(1, 0)
        Me.pbArti.Name = "pbArti"
        Me.pbArti.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbArti.Properties.Appearance.Options.UseBackColor = True
        Me.pbArti.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pbArti.Properties.PictureAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.pbArti.Properties.ShowMenu = False
        Me.pbArti.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.pbArti.Size = New System.Drawing.Size(256, 198)
        Me.pbArti.TabIndex = 0
        '
        'pnTastierino
        '
        Me.pnTastierino.AllowDrop = True
        Me.pnTastierino.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTastierino.Appearance.Options.UseBackColor = True
        Me.pnTastierino.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTastierino.Controls.Add(Me.cmd1)
        Me.pnTastierino.Controls.Add(Me.cmdC)
        Me.pnTastierino.Controls.Add(Me.cmd2)
        Me.pnTastierino.Controls.Add(Me.cmdScn)
        Me.pnTastierino.Controls.Add(Me.cmd3)
        Me.pnTastierino.Controls.Add(Me.cmdX)
        Me.pnTastierino.Controls.Add(Me.cmd4)
        Me.pnTastierino.Controls.Add(Me.cmdOk)
        Me.pnTastierino.Controls.Add(Me.cmd5)
        Me.pnTastierino.Controls.Add(Me.cmd00)
        Me.pnTastierino.Controls.Add(Me.cmd6)
        Me.pnTastierino.Controls.Add(Me.cmd0)
        Me.pnTastierino.Controls.Add(Me.cmd7)
        Me.pnTastierino.Controls.Add(Me.cmdPunto)
        Me.pnTastierino.Controls.Add(Me.cmd8)
        Me.pnTastierino.Controls.Add(Me.cmd9)
        Me.pnTastierino.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTastierino.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnTastierino.Location = New System.Drawing.Point(0, 198)
        Me.pnTastierino.Name = "pnTastierino"
        Me.pnTastierino.NTSActiveTrasparency = True
        Me.pnTastierino.Size = New System.Drawing.Size(257, 216)
        Me.pnTastierino.TabIndex = 23
        Me.pnTastierino.Text = "NtsPanel2"
        '
        'cmd1
        '
        Me.cmd1.AllowFocus = False
        Me.cmd1.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd1.Appearance.Options.UseFont = True
        Me.cmd1.Appearance.Options.UseTextOptions = True
        Me.cmd1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd1.ImageText = ""
        Me.cmd1.Location = New System.Drawing.Point(3, 3)
        Me.cmd1.Name = "cmd1"
        Me.cmd1.Size = New System.Drawing.Size(60, 50)
        Me.cmd1.TabIndex = 7
        Me.cmd1.Text = "1"
        '
        'cmdC
        '
        Me.cmdC.AllowFocus = False
        Me.cmdC.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdC.Appearance.Options.UseFont = True
        Me.cmdC.Appearance.Options.UseTextOptions = True
        Me.cmdC.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdC.ImageText = ""
        Me.cmdC.Location = New System.Drawing.Point(192, 3)
        Me.cmdC.Name = "cmdC"
        Me.cmdC.Size = New System.Drawing.Size(60, 50)
        Me.cmdC.TabIndex = 17
        Me.cmdC.Text = "C"
        '
        'cmd2
        '
        Me.cmd2.AllowFocus = False
        Me.cmd2.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd2.Appearance.Options.UseFont = True
        Me.cmd2.Appearance.Options.UseTextOptions = True
        Me.cmd2.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd2.ImageText = ""
        Me.cmd2.Location = New System.Drawing.Point(66, 3)
        Me.cmd2.Name = "cmd2"
        Me.cmd2.Size = New System.Drawing.Size(60, 50)
        Me.cmd2.TabIndex = 8
        Me.cmd2.Text = "2"
        '
        'cmdScn
        '
        Me.cmdScn.AllowFocus = False
        Me.cmdScn.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdScn.Appearance.Options.UseFont = True
        Me.cmdScn.Appearance.Options.UseTextOptions = True
        Me.cmdScn.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdScn.ImageText = ""
        Me.cmdScn.Location = New System.Drawing.Point(192, 109)
        Me.cmdScn.Name = "cmdScn"
        Me.cmdScn.Size = New System.Drawing.Size(60, 50)
        Me.cmdScn.TabIndex = 22
        Me.cmdScn.Text = "%"
        '
        'cmd3
        '
        Me.cmd3.AllowFocus = False
        Me.cmd3.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd3.Appearance.Options.UseFont = True
        Me.cmd3.Appearance.Options.UseTextOptions = True
        Me.cmd3.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd3.ImageText = ""
        Me.cmd3.Location = New System.Drawing.Point(129, 3)
        Me.cmd3.Name = "cmd3"
        Me.cmd3.Size = New System.Drawing.Size(60, 50)
        Me.cmd3.TabIndex = 9
        Me.cmd3.Text = "3"
        '
        'cmdX
        '
        Me.cmdX.AllowFocus = False
        Me.cmdX.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdX.Appearance.Options.UseFont = True
        Me.cmdX.Appearance.Options.UseTextOptions = True
        Me.cmdX.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdX.ImageText = ""
        Me.cmdX.Location = New System.Drawing.Point(192, 56)
        Me.cmdX.Name = "cmdX"
        Me.cmdX.Size = New System.Drawing.Size(60, 50)
        Me.cmdX.TabIndex = 21
        Me.cmdX.Text = "X"
        '
        'cmd4
        '
        Me.cmd4.AllowFocus = False
        Me.cmd4.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd4.Appearance.Options.UseFont = True
        Me.cmd4.Appearance.Options.UseTextOptions = True
        Me.cmd4.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd4.ImageText = ""
        Me.cmd4.Location = New System.Drawing.Point(3, 56)
        Me.cmd4.Name = "cmd4"
        Me.cmd4.Size = New System.Drawing.Size(60, 50)
        Me.cmd4.TabIndex = 10
        Me.cmd4.Text = "4"
        '
        'cmdOk
        '
        Me.cmdOk.AllowFocus = False
        Me.cmdOk.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.Appearance.Options.UseFont = True
        Me.cmdOk.Appearance.Options.UseTextOptions = True
        Me.cmdOk.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(192, 162)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(60, 50)
        Me.cmdOk.TabIndex = 20
        Me.cmdOk.Text = "Ok"
        '
        'cmd5
        '
        Me.cmd5.AllowFocus = False
        Me.cmd5.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd5.Appearance.Options.UseFont = True
        Me.cmd5.Appearance.Options.UseTextOptions = True
        Me.cmd5.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd5.ImageText = ""
        Me.cmd5.Location = New System.Drawing.Point(66, 56)
        Me.cmd5.Name = "cmd5"
        Me.cmd5.Size = New System.Drawing.Size(60, 50)
        Me.cmd5.TabIndex = 11
        Me.cmd5.Text = "5"
        '
        'cmd00
        '
        Me.cmd00.AllowFocus = False
        Me.cmd00.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd00.Appearance.Options.UseFont = True
        Me.cmd00.Appearance.Options.UseTextOptions = True
        Me.cmd00.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd00.ImageText = ""
        Me.cmd00.Location = New System.Drawing.Point(129, 162)
        Me.cmd00.Name = "cmd00"
        Me.cmd00.Size = New System.Drawing.Size(60, 50)
        Me.cmd00.TabIndex = 19
        Me.cmd00.Text = "00"
        '
        'cmd6
        '
        Me.cmd6.AllowFocus = False
        Me.cmd6.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd6.Appearance.Options.UseFont = True
        Me.cmd6.Appearance.Options.UseTextOptions = True
        Me.cmd6.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd6.ImageText = ""
        Me.cmd6.Location = New System.Drawing.Point(129, 56)
        Me.cmd6.Name = "cmd6"
        Me.cmd6.Size = New System.Drawing.Size(60, 50)
        Me.cmd6.TabIndex = 12
        Me.cmd6.Text = "6"
        '
        'cmd0
        '
        Me.cmd0.AllowFocus = False
        Me.cmd0.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd0.Appearance.Options.UseFont = True
        Me.cmd0.Appearance.Options.UseTextOptions = True
        Me.cmd0.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd0.ImageText = ""
        Me.cmd0.Location = New System.Drawing.Point(66, 162)
        Me.cmd0.Name = "cmd0"
        Me.cmd0.Size = New System.Drawing.Size(60, 50)
        Me.cmd0.TabIndex = 18
        Me.cmd0.Text = "0"
        '
        'cmd7
        '
        Me.cmd7.AllowFocus = False
        Me.cmd7.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd7.Appearance.Options.UseFont = True
        Me.cmd7.Appearance.Options.UseTextOptions = True
        Me.cmd7.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd7.ImageText = ""
        Me.cmd7.Location = New System.Drawing.Point(3, 109)
        Me.cmd7.Name = "cmd7"
        Me.cmd7.Size = New System.Drawing.Size(60, 50)
        Me.cmd7.TabIndex = 13
        Me.cmd7.Text = "7"
        '
        'cmdPunto
        '
        Me.cmdPunto.AllowFocus = False
        Me.cmdPunto.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPunto.Appearance.Options.UseFont = True
        Me.cmdPunto.Appearance.Options.UseTextOptions = True
        Me.cmdPunto.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdPunto.ImageText = ""
        Me.cmdPunto.Location = New System.Drawing.Point(3, 162)
        Me.cmdPunto.Name = "cmdPunto"
        Me.cmdPunto.Size = New System.Drawing.Size(60, 50)
        Me.cmdPunto.TabIndex = 16
        Me.cmdPunto.Text = "."
        '
        'cmd8
        '
        Me.cmd8.AllowFocus = False
        Me.cmd8.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd8.Appearance.Options.UseFont = True
        Me.cmd8.Appearance.Options.UseTextOptions = True
        Me.cmd8.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd8.ImageText = ""
        Me.cmd8.Location = New System.Drawing.Point(66, 109)
        Me.cmd8.Name = "cmd8"
        Me.cmd8.Size = New System.Drawing.Size(60, 50)
        Me.cmd8.TabIndex = 14
        Me.cmd8.Text = "8"
        '
        'cmd9
        '
        Me.cmd9.AllowFocus = False
        Me.cmd9.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd9.Appearance.Options.UseFont = True
        Me.cmd9.Appearance.Options.UseTextOptions = True
        Me.cmd9.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmd9.ImageText = ""
        Me.cmd9.Location = New System.Drawing.Point(129, 109)
        Me.cmd9.Name = "cmd9"
        Me.cmd9.Size = New System.Drawing.Size(60, 50)
        Me.cmd9.TabIndex = 15
        Me.cmd9.Text = "9"
        '
        'pnBottoni
        '
        Me.pnBottoni.AllowDrop = True
        Me.pnBottoni.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottoni.Appearance.Options.UseBackColor = True
        Me.pnBottoni.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottoni.Controls.Add(Me.cmdDx)
        Me.pnBottoni.Controls.Add(Me.cmdGiu)
        Me.pnBottoni.Controls.Add(Me.cmdSu)
        Me.pnBottoni.Controls.Add(Me.cmdSx)
        Me.pnBottoni.Controls.Add(Me.cmdTastiera)
        Me.pnBottoni.Controls.Add(Me.cmdEsci)
        Me.pnBottoni.Controls.Add(Me.cmdConferma)
        Me.pnBottoni.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottoni.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottoni.Location = New System.Drawing.Point(0, 494)
        Me.pnBottoni.Name = "pnBottoni"
        Me.pnBottoni.NTSActiveTrasparency = True
        Me.pnBottoni.Size = New System.Drawing.Size(792, 72)
        Me.pnBottoni.TabIndex = 21
        Me.pnBottoni.Text = "NtsPanel1"
        '
        'cmdDx
        '
        Me.cmdDx.AllowFocus = False
        Me.cmdDx.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdDx.Image = CType(resources.GetObject("cmdDx.Image"), System.Drawing.Image)
        Me.cmdDx.ImageText = ""
        Me.cmdDx.Location = New System.Drawing.Point(475, 3)
        Me.cmdDx.Name = "cmdDx"
        Me.cmdDx.Size = New System.Drawing.Size(70, 66)
        Me.cmdDx.TabIndex = 121
        Me.cmdDx.TabStop = False
        '
        'cmdGiu
        '
        Me.cmdGiu.AllowFocus = False
        Me.cmdGiu.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdGiu.Image = CType(resources.GetObject("cmdGiu.Image"), System.Drawing.Image)
        Me.cmdGiu.ImageText = ""
        Me.cmdGiu.Location = New System.Drawing.Point(399, 3)
        Me.cmdGiu.Name = "cmdGiu"
        Me.cmdGiu.Size = New System.Drawing.Size(70, 66)
        Me.cmdGiu.TabIndex = 120
        Me.cmdGiu.TabStop = False
        '
        'cmdSu
        '
        Me.cmdSu.AllowFocus = False
        Me.cmdSu.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdSu.Image = CType(resources.GetObject("cmdSu.Image"), System.Drawing.Image)
        Me.cmdSu.ImageText = ""
        Me.cmdSu.Location = New System.Drawing.Point(323, 3)
        Me.cmdSu.Name = "cmdSu"
        Me.cmdSu.Size = New System.Drawing.Size(70, 66)
        Me.cmdSu.TabIndex = 119
        Me.cmdSu.TabStop = False
        '
        'cmdSx
        '
        Me.cmdSx.AllowFocus = False
        Me.cmdSx.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdSx.Image = CType(resources.GetObject("cmdSx.Image"), System.Drawing.Image)
        Me.cmdSx.ImageText = ""
        Me.cmdSx.Location = New System.Drawing.Point(247, 3)
        Me.cmdSx.Name = "cmdSx"
        Me.cmdSx.Size = New System.Drawing.Size(70, 66)
        Me.cmdSx.TabIndex = 118
        Me.cmdSx.TabStop = False
        '
        'cmdTastiera
        '
        Me.cmdTastiera.AllowFocus = False
        Me.cmdTastiera.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdTastiera.Appearance.Options.UseTextOptions = True
        Me.cmdTastiera.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdTastiera.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdTastiera.Image = CType(resources.GetObject("cmdTastiera.Image"), System.Drawing.Image)
        Me.cmdTastiera.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdTastiera.ImageText = "Tastiera"
        Me.cmdTastiera.Location = New System.Drawing.Point(583, 3)
        Me.cmdTastiera.Name = "cmdTastiera"
        Me.cmdTastiera.Size = New System.Drawing.Size(100, 66)
        Me.cmdTastiera.TabIndex = 117
        Me.cmdTastiera.TabStop = False
        Me.cmdTastiera.Text = "Tastiera"
        '
        'cmdEsci
        '
        Me.cmdEsci.Appearance.Options.UseTextOptions = True
        Me.cmdEsci.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdEsci.Image = CType(resources.GetObject("cmdEsci.Image"), System.Drawing.Image)
        Me.cmdEsci.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.ImageText = "Esci"
        Me.cmdEsci.Location = New System.Drawing.Point(3, 3)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.Size = New System.Drawing.Size(100, 66)
        Me.cmdEsci.TabIndex = 116
        Me.cmdEsci.Text = "Esci"
        '
        'cmdConferma
        '
        Me.cmdConferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConferma.Appearance.Options.UseTextOptions = True
        Me.cmdConferma.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdConferma.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdConferma.Image = CType(resources.GetObject("cmdConferma.Image"), System.Drawing.Image)
        Me.cmdConferma.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdConferma.ImageText = "Conferma"
        Me.cmdConferma.Location = New System.Drawing.Point(689, 3)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(100, 66)
        Me.cmdConferma.TabIndex = 115
        Me.cmdConferma.Text = "Conferma"
        '
        'pnTopEdit
        '
        Me.pnTopEdit.AllowDrop = True
        Me.pnTopEdit.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTopEdit.Appearance.Options.UseBackColor = True
        Me.pnTopEdit.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTopEdit.Controls.Add(Me.lbEc_tctaglia)
        Me.pnTopEdit.Controls.Add(Me.lbArticolo)
        Me.pnTopEdit.Controls.Add(Me.edEc_codart)
        Me.pnTopEdit.Controls.Add(Me.edEc_valore)
        Me.pnTopEdit.Controls.Add(Me.lbEc_descr)
        Me.pnTopEdit.Controls.Add(Me.lbPrezzo)
        Me.pnTopEdit.Controls.Add(Me.lbValore)
        Me.pnTopEdit.Controls.Add(Me.edEc_prezzo)
        Me.pnTopEdit.Controls.Add(Me.edEc_quant)
        Me.pnTopEdit.Controls.Add(Me.lbScont1)
        Me.pnTopEdit.Controls.Add(Me.lbQta)
        Me.pnTopEdit.Controls.Add(Me.edEc_scont1)
        Me.pnTopEdit.Controls.Add(Me.edEc_scontv)
        Me.pnTopEdit.Controls.Add(Me.lbScont2)
        Me.pnTopEdit.Controls.Add(Me.lbScontoVal)
        Me.pnTopEdit.Controls.Add(Me.edEc_scont2)
        Me.pnTopEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTopEdit.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTopEdit.Location = New System.Drawing.Point(0, 0)
        Me.pnTopEdit.Name = "pnTopEdit"
        Me.pnTopEdit.NTSActiveTrasparency = True
        Me.pnTopEdit.Size = New System.Drawing.Size(792, 80)
        Me.pnTopEdit.TabIndex = 19
        Me.pnTopEdit.Text = "NtsPanel1"
        '
        'lbEc_tctaglia
        '
        Me.lbEc_tctaglia.BackColor = System.Drawing.Color.Transparent
        Me.lbEc_tctaglia.Location = New System.Drawing.Point(424, 12)
        Me.lbEc_tctaglia.Name = "lbEc_tctaglia"
        Me.lbEc_tctaglia.NTSDbField = ""
        Me.lbEc_tctaglia.Size = New System.Drawing.Size(32, 13)
        Me.lbEc_tctaglia.TabIndex = 18
        Me.lbEc_tctaglia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbEc_tctaglia.Tooltip = ""
        Me.lbEc_tctaglia.UseMnemonic = False
        '
        'lbArticolo
        '
        Me.lbArticolo.AutoSize = True
        Me.lbArticolo.BackColor = System.Drawing.Color.Transparent
        Me.lbArticolo.Location = New System.Drawing.Point(3, 12)
        Me.lbArticolo.Name = "lbArticolo"
        Me.lbArticolo.NTSDbField = ""
        Me.lbArticolo.Size = New System.Drawing.Size(43, 13)
        Me.lbArticolo.TabIndex = 0
        Me.lbArticolo.Text = "Articolo"
        Me.lbArticolo.Tooltip = ""
        Me.lbArticolo.UseMnemonic = False
        '
        'edEc_codart
        '
        Me.edEc_codart.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEc_codart.Location = New System.Drawing.Point(53, 5)
        Me.edEc_codart.Name = "edEc_codart"
        Me.edEc_codart.NTSDbField = ""
        Me.edEc_codart.NTSForzaVisZoom = False
        Me.edEc_codart.NTSOldValue = ""
        Me.edEc_codart.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEc_codart.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEc_codart.Properties.AutoHeight = False
        Me.edEc_codart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEc_codart.Properties.MaxLength = 65536
        Me.edEc_codart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEc_codart.Size = New System.Drawing.Size(135, 26)
        Me.edEc_codart.TabIndex = 1
        '
        'edEc_valore
        '
        Me.edEc_valore.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEc_valore.Enabled = False
        Me.edEc_valore.Location = New System.Drawing.Point(379, 50)
        Me.edEc_valore.Name = "edEc_valore"
        Me.edEc_valore.NTSDbField = ""
        Me.edEc_valore.NTSFormat = "0"
        Me.edEc_valore.NTSForzaVisZoom = False
        Me.edEc_valore.NTSOldValue = ""
        Me.edEc_valore.Properties.Appearance.Options.UseTextOptions = True
        Me.edEc_valore.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEc_valore.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEc_valore.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEc_valore.Properties.AutoHeight = False
        Me.edEc_valore.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEc_valore.Properties.MaxLength = 65536
        Me.edEc_valore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEc_valore.Size = New System.Drawing.Size(77, 26)
        Me.edEc_valore.TabIndex = 17
        '
        'lbEc_descr
        '
        Me.lbEc_descr.AutoSize = True
        Me.lbEc_descr.BackColor = System.Drawing.Color.Transparent
        Me.lbEc_descr.Location = New System.Drawing.Point(192, 12)
        Me.lbEc_descr.Name = "lbEc_descr"
        Me.lbEc_descr.NTSDbField = ""
        Me.lbEc_descr.Size = New System.Drawing.Size(0, 13)
        Me.lbEc_descr.TabIndex = 2
        Me.lbEc_descr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbEc_descr.Tooltip = ""
        Me.lbEc_descr.UseMnemonic = False
        '
        'lbPrezzo
        '
        Me.lbPrezzo.AutoSize = True
        Me.lbPrezzo.BackColor = System.Drawing.Color.Transparent
        Me.lbPrezzo.Location = New System.Drawing.Point(86, 34)
        Me.lbPrezzo.Name = "lbPrezzo"
        Me.lbPrezzo.NTSDbField = ""
        Me.lbPrezzo.Size = New System.Drawing.Size(39, 13)
        Me.lbPrezzo.TabIndex = 3
        Me.lbPrezzo.Text = "Prezzo"
        Me.lbPrezzo.Tooltip = ""
        Me.lbPrezzo.UseMnemonic = False
        '
        'lbValore
        '
        Me.lbValore.AutoSize = True
        Me.lbValore.BackColor = System.Drawing.Color.Transparent
        Me.lbValore.Location = New System.Drawing.Point(376, 34)
        Me.lbValore.Name = "lbValore"
        Me.lbValore.NTSDbField = ""
        Me.lbValore.Size = New System.Drawing.Size(37, 13)
        Me.lbValore.TabIndex = 15
        Me.lbValore.Text = "Valore"
        Me.lbValore.Tooltip = ""
        Me.lbValore.UseMnemonic = False
        '
        'edEc_prezzo
        '
        Me.edEc_prezzo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEc_prezzo.Location = New System.Drawing.Point(89, 50)
        Me.edEc_prezzo.Name = "edEc_prezzo"
        Me.edEc_prezzo.NTSDbField = ""
        Me.edEc_prezzo.NTSFormat = "0"
        Me.edEc_prezzo.NTSForzaVisZoom = False
        Me.edEc_prezzo.NTSOldValue = ""
        Me.edEc_prezzo.Properties.Appearance.Options.UseTextOptions = True
        Me.edEc_prezzo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEc_prezzo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEc_prezzo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEc_prezzo.Properties.AutoHeight = False
        Me.edEc_prezzo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEc_prezzo.Properties.MaxLength = 65536
        Me.edEc_prezzo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEc_prezzo.Size = New System.Drawing.Size(77, 26)
        Me.edEc_prezzo.TabIndex = 4
        '
        'edEc_quant
        '
        Me.edEc_quant.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEc_quant.Location = New System.Drawing.Point(6, 50)
        Me.edEc_quant.Name = "edEc_quant"
        Me.edEc_quant.NTSDbField = ""
        Me.edEc_quant.NTSFormat = "0"
        Me.edEc_quant.NTSForzaVisZoom = False
        Me.edEc_quant.NTSOldValue = ""
        Me.edEc_quant.Properties.Appearance.Options.UseTextOptions = True
        Me.edEc_quant.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEc_quant.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEc_quant.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEc_quant.Properties.AutoHeight = False
        Me.edEc_quant.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEc_quant.Properties.MaxLength = 65536
        Me.edEc_quant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEc_quant.Size = New System.Drawing.Size(77, 26)
        Me.edEc_quant.TabIndex = 14
        '
        'lbScont1
        '
        Me.lbScont1.AutoSize = True
        Me.lbScont1.BackColor = System.Drawing.Color.Transparent
        Me.lbScont1.Location = New System.Drawing.Point(169, 34)
        Me.lbScont1.Name = "lbScont1"
        Me.lbScont1.NTSDbField = ""
        Me.lbScont1.Size = New System.Drawing.Size(49, 13)
        Me.lbScont1.TabIndex = 5
        Me.lbScont1.Text = "Sconto 1"
        Me.lbScont1.Tooltip = ""
        Me.lbScont1.UseMnemonic = False
        '
        'lbQta
        '
        Me.lbQta.AutoSize = True
        Me.lbQta.BackColor = System.Drawing.Color.Transparent
        Me.lbQta.Location = New System.Drawing.Point(3, 34)
        Me.lbQta.Name = "lbQta"
        Me.lbQta.NTSDbField = ""
        Me.lbQta.Size = New System.Drawing.Size(49, 13)
        Me.lbQta.TabIndex = 13
        Me.lbQta.Text = "Quantità"
        Me.lbQta.Tooltip = ""
        Me.lbQta.UseMnemonic = False
        '
        'edEc_scont1
        '
        Me.edEc_scont1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEc_scont1.Location = New System.Drawing.Point(172, 50)
        Me.edEc_scont1.Name = "edEc_scont1"
        Me.edEc_scont1.NTSDbField = ""
        Me.edEc_scont1.NTSFormat = "0"
        Me.edEc_scont1.NTSForzaVisZoom = False
        Me.edEc_scont1.NTSOldValue = ""
        Me.edEc_scont1.Properties.Appearance.Options.UseTextOptions = True
        Me.edEc_scont1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEc_scont1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEc_scont1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEc_scont1.Properties.AutoHeight = False
        Me.edEc_scont1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEc_scont1.Properties.MaxLength = 65536
        Me.edEc_scont1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEc_scont1.Size = New System.Drawing.Size(63, 26)
        Me.edEc_scont1.TabIndex = 6
        '
        'edEc_scontv
        '
        Me.edEc_scontv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEc_scontv.Location = New System.Drawing.Point(310, 50)
        Me.edEc_scontv.Name = "edEc_scontv"
        Me.edEc_scontv.NTSDbField = ""
        Me.edEc_scontv.NTSFormat = "0"
        Me.edEc_scontv.NTSForzaVisZoom = False
        Me.edEc_scontv.NTSOldValue = ""
        Me.edEc_scontv.Properties.Appearance.Options.UseTextOptions = True
        Me.edEc_scontv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEc_scontv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEc_scontv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEc_scontv.Properties.AutoHeight = False
        Me.edEc_scontv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEc_scontv.Properties.MaxLength = 65536
        Me.edEc_scontv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEc_scontv.Size = New System.Drawing.Size(63, 26)
        Me.edEc_scontv.TabIndex = 12
        '
        'lbScont2
        '
        Me.lbScont2.AutoSize = True
        Me.lbScont2.BackColor = System.Drawing.Color.Transparent
        Me.lbScont2.Location = New System.Drawing.Point(238, 34)
        Me.lbScont2.Name = "lbScont2"
        Me.lbScont2.NTSDbField = ""
        Me.lbScont2.Size = New System.Drawing.Size(49, 13)
        Me.lbScont2.TabIndex = 7
        Me.lbScont2.Text = "Sconto 2"
        Me.lbScont2.Tooltip = ""
        Me.lbScont2.UseMnemonic = False
        '
        'lbScontoVal
        '
        Me.lbScontoVal.AutoSize = True
        Me.lbScontoVal.BackColor = System.Drawing.Color.Transparent
        Me.lbScontoVal.Location = New System.Drawing.Point(307, 34)
        Me.lbScontoVal.Name = "lbScontoVal"
        Me.lbScontoVal.NTSDbField = ""
        Me.lbScontoVal.Size = New System.Drawing.Size(50, 13)
        Me.lbScontoVal.TabIndex = 11
        Me.lbScontoVal.Text = "Abbuono"
        Me.lbScontoVal.Tooltip = ""
        Me.lbScontoVal.UseMnemonic = False
        '
        'edEc_scont2
        '
        Me.edEc_scont2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEc_scont2.Location = New System.Drawing.Point(241, 50)
        Me.edEc_scont2.Name = "edEc_scont2"
        Me.edEc_scont2.NTSDbField = ""
        Me.edEc_scont2.NTSFormat = "0"
        Me.edEc_scont2.NTSForzaVisZoom = False
        Me.edEc_scont2.NTSOldValue = ""
        Me.edEc_scont2.Properties.Appearance.Options.UseTextOptions = True
        Me.edEc_scont2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEc_scont2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEc_scont2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEc_scont2.Properties.AutoHeight = False
        Me.edEc_scont2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEc_scont2.Properties.MaxLength = 65536
        Me.edEc_scont2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEc_scont2.Size = New System.Drawing.Size(63, 26)
        Me.edEc_scont2.TabIndex = 8
        '
        'FRMREARTI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.pnAll)
        Me.Name = "FRMREARTI"
        Me.Text = "DETTAGLIO ARTICOLO"
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        CType(Me.pnBottomNoEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottomNoEdit.ResumeLayout(False)
        CType(Me.pnGiacenza, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGiacenza.ResumeLayout(False)
        CType(Me.grGiac, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvGiac, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnSuccAcce, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnSuccAcce.ResumeLayout(False)
        CType(Me.grColl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvColl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTopNoEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTopNoEdit.ResumeLayout(False)
        CType(Me.pnTopGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTopGrid.ResumeLayout(False)
        CType(Me.pnSconto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnSconto.ResumeLayout(False)
        CType(Me.grList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grScon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvScon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnPromo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPromo.ResumeLayout(False)
        CType(Me.grProm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvProm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRight.ResumeLayout(False)
        CType(Me.pnImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnImage.ResumeLayout(False)
        CType(Me.pbArti.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTastierino, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTastierino.ResumeLayout(False)
        CType(Me.pnBottoni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottoni.ResumeLayout(False)
        CType(Me.pnTopEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTopEdit.ResumeLayout(False)
        Me.pnTopEdit.PerformLayout()
        CType(Me.edEc_codart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEc_valore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEc_prezzo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEc_quant.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEc_scont1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEc_scontv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEc_scont2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
