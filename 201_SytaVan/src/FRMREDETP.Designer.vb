Partial Class FRMREDETP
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
    Private components As System.ComponentModel.IContainer

    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMREDETP))
        Me.pnAll = New SytaVan.NTSPanel
        Me.pnBottomNoEdit = New SytaVan.NTSPanel
        Me.pnGiacenza = New SytaVan.NTSPanel
        Me.fmPromo = New SytaVan.NTSGroupBox
        Me.grProm = New SytaVan.NTSGrid
        Me.grvProm = New SytaVan.NTSGridView
        Me.tb_codrepr = New SytaVan.NTSGridColumn
        Me.tb_desrepr = New SytaVan.NTSGridColumn
        Me.tb_tipopr = New SytaVan.NTSGridColumn
        Me.tb_datfin = New SytaVan.NTSGridColumn
        Me.tb_orini = New SytaVan.NTSGridColumn
        Me.tb_orfin = New SytaVan.NTSGridColumn
        Me.tb_valmin = New SytaVan.NTSGridColumn
        Me.tb_fllun = New SytaVan.NTSGridColumn
        Me.tb_flmar = New SytaVan.NTSGridColumn
        Me.tb_flmer = New SytaVan.NTSGridColumn
        Me.tb_flgio = New SytaVan.NTSGridColumn
        Me.tb_flven = New SytaVan.NTSGridColumn
        Me.tb_flsab = New SytaVan.NTSGridColumn
        Me.tb_fldom = New SytaVan.NTSGridColumn
        Me.pnBottom = New SytaVan.NTSPanel
        Me.fmOmaggi = New SytaVan.NTSGroupBox
        Me.grOmaggi = New SytaVan.NTSGrid
        Me.grvOmaggi = New SytaVan.NTSGridView
        Me.ec_codart = New SytaVan.NTSGridColumn
        Me.ec_descr = New SytaVan.NTSGridColumn
        Me.ec_ump = New SytaVan.NTSGridColumn
        Me.ec_quant = New SytaVan.NTSGridColumn
        Me.fmSconti = New SytaVan.NTSGroupBox
        Me.grSconti = New SytaVan.NTSGrid
        Me.grvSconti = New SytaVan.NTSGridView
        Me.ec_descr1 = New SytaVan.NTSGridColumn
        Me.ec_valore = New SytaVan.NTSGridColumn
        Me.xxo_valoreiva = New SytaVan.NTSGridColumn
        Me.fmGift = New SytaVan.NTSGroupBox
        Me.grGift = New SytaVan.NTSGrid
        Me.grvGift = New SytaVan.NTSGridView
        Me.gf_descr = New SytaVan.NTSGridColumn
        Me.gf_matric = New SytaVan.NTSGridColumn
        Me.gf_disponibile = New SytaVan.NTSGridColumn
        Me.gf_inuso = New SytaVan.NTSGridColumn
        Me.gf_residuo = New SytaVan.NTSGridColumn
        Me.pnBottoni = New SytaVan.NTSPanel
        Me.cmdCancGiftCard = New SytaVan.NTSButton
        Me.cmdRicalcolaPromo = New SytaVan.NTSButton
        Me.cmdConferma = New SytaVan.NTSButton
        Me.cmdDx = New SytaVan.NTSButton
        Me.cmdGiu = New SytaVan.NTSButton
        Me.cmdSu = New SytaVan.NTSButton
        Me.cmdSx = New SytaVan.NTSButton
        Me.cmdEsci = New SytaVan.NTSButton
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAll.SuspendLayout()
        CType(Me.pnBottomNoEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottomNoEdit.SuspendLayout()
        CType(Me.pnGiacenza, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGiacenza.SuspendLayout()
        CType(Me.fmPromo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmPromo.SuspendLayout()
        CType(Me.grProm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvProm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
        CType(Me.fmOmaggi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmOmaggi.SuspendLayout()
        CType(Me.grOmaggi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvOmaggi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmSconti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmSconti.SuspendLayout()
        CType(Me.grSconti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvSconti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmGift, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmGift.SuspendLayout()
        CType(Me.grGift, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvGift, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBottoni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottoni.SuspendLayout()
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
        Me.pnAll.Controls.Add(Me.pnBottoni)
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
        Me.pnBottomNoEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottomNoEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnBottomNoEdit.Location = New System.Drawing.Point(0, 0)
        Me.pnBottomNoEdit.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnBottomNoEdit.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnBottomNoEdit.Name = "pnBottomNoEdit"
        Me.pnBottomNoEdit.NTSActiveTrasparency = True
        Me.pnBottomNoEdit.Size = New System.Drawing.Size(792, 494)
        Me.pnBottomNoEdit.TabIndex = 24
        Me.pnBottomNoEdit.Text = "NtsPanel1"
        '
        'pnGiacenza
        '
        Me.pnGiacenza.AllowDrop = True
        Me.pnGiacenza.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGiacenza.Appearance.Options.UseBackColor = True
        Me.pnGiacenza.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGiacenza.Controls.Add(Me.fmPromo)
        Me.pnGiacenza.Controls.Add(Me.pnBottom)
        Me.pnGiacenza.Controls.Add(Me.fmGift)
        Me.pnGiacenza.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGiacenza.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGiacenza.Location = New System.Drawing.Point(0, 0)
        Me.pnGiacenza.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnGiacenza.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnGiacenza.Name = "pnGiacenza"
        Me.pnGiacenza.NTSActiveTrasparency = True
        Me.pnGiacenza.Size = New System.Drawing.Size(792, 494)
        Me.pnGiacenza.TabIndex = 22
        Me.pnGiacenza.Text = "NtsPanel1"
        '
        'fmPromo
        '
        Me.fmPromo.AllowDrop = True
        Me.fmPromo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmPromo.Appearance.Options.UseBackColor = True
        Me.fmPromo.Controls.Add(Me.grProm)
        Me.fmPromo.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmPromo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmPromo.Location = New System.Drawing.Point(0, 0)
        Me.fmPromo.Name = "fmPromo"
        Me.fmPromo.Size = New System.Drawing.Size(792, 191)
        Me.fmPromo.TabIndex = 2
        Me.fmPromo.Text = "Promozioni attive"
        '
        'grProm
        '
        Me.grProm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grProm.EmbeddedNavigator.Name = ""
        Me.grProm.Location = New System.Drawing.Point(2, 20)
        Me.grProm.MainView = Me.grvProm
        Me.grProm.Name = "grProm"
        Me.grProm.Size = New System.Drawing.Size(788, 169)
        Me.grProm.TabIndex = 1
        Me.grProm.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvProm})
        '
        'grvProm
        '
        Me.grvProm.ActiveFilterEnabled = False
        Me.grvProm.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tb_codrepr, Me.tb_desrepr, Me.tb_tipopr, Me.tb_datfin, Me.tb_orini, Me.tb_orfin, Me.tb_valmin, Me.tb_fllun, Me.tb_flmar, Me.tb_flmer, Me.tb_flgio, Me.tb_flven, Me.tb_flsab, Me.tb_fldom})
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
        Me.grvProm.RowHeight = 30
        '
        'tb_codrepr
        '
        Me.tb_codrepr.AppearanceCell.Options.UseBackColor = True
        Me.tb_codrepr.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codrepr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_codrepr.Caption = "Codice"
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
        Me.tb_desrepr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_desrepr.Caption = "Descr."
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
        Me.tb_tipopr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        'tb_datfin
        '
        Me.tb_datfin.AppearanceCell.Options.UseBackColor = True
        Me.tb_datfin.AppearanceCell.Options.UseTextOptions = True
        Me.tb_datfin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_datfin.Caption = "Valida fino al"
        Me.tb_datfin.Enabled = True
        Me.tb_datfin.FieldName = "tb_datfin"
        Me.tb_datfin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_datfin.Name = "tb_datfin"
        Me.tb_datfin.NTSRepositoryComboBox = Nothing
        Me.tb_datfin.NTSRepositoryItemCheck = Nothing
        Me.tb_datfin.NTSRepositoryItemMemo = Nothing
        Me.tb_datfin.NTSRepositoryItemText = Nothing
        Me.tb_datfin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_datfin.OptionsFilter.AllowFilter = False
        Me.tb_datfin.Visible = True
        Me.tb_datfin.VisibleIndex = 3
        '
        'tb_orini
        '
        Me.tb_orini.AppearanceCell.Options.UseBackColor = True
        Me.tb_orini.AppearanceCell.Options.UseTextOptions = True
        Me.tb_orini.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_orini.Caption = "Dalle"
        Me.tb_orini.Enabled = True
        Me.tb_orini.FieldName = "tb_orini"
        Me.tb_orini.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_orini.Name = "tb_orini"
        Me.tb_orini.NTSRepositoryComboBox = Nothing
        Me.tb_orini.NTSRepositoryItemCheck = Nothing
        Me.tb_orini.NTSRepositoryItemMemo = Nothing
        Me.tb_orini.NTSRepositoryItemText = Nothing
        Me.tb_orini.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_orini.OptionsFilter.AllowFilter = False
        Me.tb_orini.Visible = True
        Me.tb_orini.VisibleIndex = 4
        '
        'tb_orfin
        '
        Me.tb_orfin.AppearanceCell.Options.UseBackColor = True
        Me.tb_orfin.AppearanceCell.Options.UseTextOptions = True
        Me.tb_orfin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_orfin.Caption = "Alle"
        Me.tb_orfin.Enabled = True
        Me.tb_orfin.FieldName = "tb_orfin"
        Me.tb_orfin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_orfin.Name = "tb_orfin"
        Me.tb_orfin.NTSRepositoryComboBox = Nothing
        Me.tb_orfin.NTSRepositoryItemCheck = Nothing
        Me.tb_orfin.NTSRepositoryItemMemo = Nothing
        Me.tb_orfin.NTSRepositoryItemText = Nothing
        Me.tb_orfin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_orfin.OptionsFilter.AllowFilter = False
        Me.tb_orfin.Visible = True
        Me.tb_orfin.VisibleIndex = 5
        '
        'tb_valmin
        '
        Me.tb_valmin.AppearanceCell.Options.UseBackColor = True
        Me.tb_valmin.AppearanceCell.Options.UseTextOptions = True
        Me.tb_valmin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_valmin.Caption = "Valore min. spesa"
        Me.tb_valmin.Enabled = True
        Me.tb_valmin.FieldName = "tb_valmin"
        Me.tb_valmin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_valmin.Name = "tb_valmin"
        Me.tb_valmin.NTSRepositoryComboBox = Nothing
        Me.tb_valmin.NTSRepositoryItemCheck = Nothing
        Me.tb_valmin.NTSRepositoryItemMemo = Nothing
        Me.tb_valmin.NTSRepositoryItemText = Nothing
        Me.tb_valmin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_valmin.OptionsFilter.AllowFilter = False
        Me.tb_valmin.Visible = True
        Me.tb_valmin.VisibleIndex = 6
        '
        'tb_fllun
        '
        Me.tb_fllun.AppearanceCell.Options.UseBackColor = True
        Me.tb_fllun.AppearanceCell.Options.UseTextOptions = True
        Me.tb_fllun.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_fllun.Caption = "Lunedì"
        Me.tb_fllun.Enabled = True
        Me.tb_fllun.FieldName = "tb_fllun"
        Me.tb_fllun.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_fllun.Name = "tb_fllun"
        Me.tb_fllun.NTSRepositoryComboBox = Nothing
        Me.tb_fllun.NTSRepositoryItemCheck = Nothing
        Me.tb_fllun.NTSRepositoryItemMemo = Nothing
        Me.tb_fllun.NTSRepositoryItemText = Nothing
        Me.tb_fllun.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_fllun.OptionsFilter.AllowFilter = False
        Me.tb_fllun.Visible = True
        Me.tb_fllun.VisibleIndex = 7
        '
        'tb_flmar
        '
        Me.tb_flmar.AppearanceCell.Options.UseBackColor = True
        Me.tb_flmar.AppearanceCell.Options.UseTextOptions = True
        Me.tb_flmar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_flmar.Caption = "Martedì"
        Me.tb_flmar.Enabled = True
        Me.tb_flmar.FieldName = "tb_flmar"
        Me.tb_flmar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_flmar.Name = "tb_flmar"
        Me.tb_flmar.NTSRepositoryComboBox = Nothing
        Me.tb_flmar.NTSRepositoryItemCheck = Nothing
        Me.tb_flmar.NTSRepositoryItemMemo = Nothing
        Me.tb_flmar.NTSRepositoryItemText = Nothing
        Me.tb_flmar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_flmar.OptionsFilter.AllowFilter = False
        Me.tb_flmar.Visible = True
        Me.tb_flmar.VisibleIndex = 8
        '
        'tb_flmer
        '
        Me.tb_flmer.AppearanceCell.Options.UseBackColor = True
        Me.tb_flmer.AppearanceCell.Options.UseTextOptions = True
        Me.tb_flmer.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_flmer.Caption = "Mercoledì"
        Me.tb_flmer.Enabled = True
        Me.tb_flmer.FieldName = "tb_flmer"
        Me.tb_flmer.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_flmer.Name = "tb_flmer"
        Me.tb_flmer.NTSRepositoryComboBox = Nothing
        Me.tb_flmer.NTSRepositoryItemCheck = Nothing
        Me.tb_flmer.NTSRepositoryItemMemo = Nothing
        Me.tb_flmer.NTSRepositoryItemText = Nothing
        Me.tb_flmer.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_flmer.OptionsFilter.AllowFilter = False
        Me.tb_flmer.Visible = True
        Me.tb_flmer.VisibleIndex = 9
        '
        'tb_flgio
        '
        Me.tb_flgio.AppearanceCell.Options.UseBackColor = True
        Me.tb_flgio.AppearanceCell.Options.UseTextOptions = True
        Me.tb_flgio.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_flgio.Caption = "Giovedì"
        Me.tb_flgio.Enabled = True
        Me.tb_flgio.FieldName = "tb_flgio"
        Me.tb_flgio.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_flgio.Name = "tb_flgio"
        Me.tb_flgio.NTSRepositoryComboBox = Nothing
        Me.tb_flgio.NTSRepositoryItemCheck = Nothing
        Me.tb_flgio.NTSRepositoryItemMemo = Nothing
        Me.tb_flgio.NTSRepositoryItemText = Nothing
        Me.tb_flgio.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_flgio.OptionsFilter.AllowFilter = False
        Me.tb_flgio.Visible = True
        Me.tb_flgio.VisibleIndex = 10
        '
        'tb_flven
        '
        Me.tb_flven.AppearanceCell.Options.UseBackColor = True
        Me.tb_flven.AppearanceCell.Options.UseTextOptions = True
        Me.tb_flven.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_flven.Caption = "Venerdì"
        Me.tb_flven.Enabled = True
        Me.tb_flven.FieldName = "tb_flven"
        Me.tb_flven.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_flven.Name = "tb_flven"
        Me.tb_flven.NTSRepositoryComboBox = Nothing
        Me.tb_flven.NTSRepositoryItemCheck = Nothing
        Me.tb_flven.NTSRepositoryItemMemo = Nothing
        Me.tb_flven.NTSRepositoryItemText = Nothing
        Me.tb_flven.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_flven.OptionsFilter.AllowFilter = False
        Me.tb_flven.Visible = True
        Me.tb_flven.VisibleIndex = 11
        '
        'tb_flsab
        '
        Me.tb_flsab.AppearanceCell.Options.UseBackColor = True
        Me.tb_flsab.AppearanceCell.Options.UseTextOptions = True
        Me.tb_flsab.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_flsab.Caption = "Sabato"
        Me.tb_flsab.Enabled = True
        Me.tb_flsab.FieldName = "tb_flsab"
        Me.tb_flsab.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_flsab.Name = "tb_flsab"
        Me.tb_flsab.NTSRepositoryComboBox = Nothing
        Me.tb_flsab.NTSRepositoryItemCheck = Nothing
        Me.tb_flsab.NTSRepositoryItemMemo = Nothing
        Me.tb_flsab.NTSRepositoryItemText = Nothing
        Me.tb_flsab.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_flsab.OptionsFilter.AllowFilter = False
        Me.tb_flsab.Visible = True
        Me.tb_flsab.VisibleIndex = 12
        '
        'tb_fldom
        '
        Me.tb_fldom.AppearanceCell.Options.UseBackColor = True
        Me.tb_fldom.AppearanceCell.Options.UseTextOptions = True
        Me.tb_fldom.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_fldom.Caption = "Domenica"
        Me.tb_fldom.Enabled = True
        Me.tb_fldom.FieldName = "tb_fldom"
        Me.tb_fldom.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_fldom.Name = "tb_fldom"
        Me.tb_fldom.NTSRepositoryComboBox = Nothing
        Me.tb_fldom.NTSRepositoryItemCheck = Nothing
        Me.tb_fldom.NTSRepositoryItemMemo = Nothing
        Me.tb_fldom.NTSRepositoryItemText = Nothing
        Me.tb_fldom.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_fldom.OptionsFilter.AllowFilter = False
        Me.tb_fldom.Visible = True
        Me.tb_fldom.VisibleIndex = 13
        '
        'pnBottom
        '
        Me.pnBottom.AllowDrop = True
        Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottom.Appearance.Options.UseBackColor = True
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.fmOmaggi)
        Me.pnBottom.Controls.Add(Me.fmSconti)
        Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(0, 191)
        Me.pnBottom.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnBottom.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.NTSActiveTrasparency = True
        Me.pnBottom.Size = New System.Drawing.Size(792, 161)
        Me.pnBottom.TabIndex = 5
        Me.pnBottom.Text = "NtsPanel1"
        '
        'fmOmaggi
        '
        Me.fmOmaggi.AllowDrop = True
        Me.fmOmaggi.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmOmaggi.Appearance.Options.UseBackColor = True
        Me.fmOmaggi.Controls.Add(Me.grOmaggi)
        Me.fmOmaggi.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmOmaggi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmOmaggi.Location = New System.Drawing.Point(292, 0)
        Me.fmOmaggi.Name = "fmOmaggi"
        Me.fmOmaggi.Size = New System.Drawing.Size(500, 161)
        Me.fmOmaggi.TabIndex = 3
        Me.fmOmaggi.Text = "Omaggi"
        '
        'grOmaggi
        '
        Me.grOmaggi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grOmaggi.EmbeddedNavigator.Name = ""
        Me.grOmaggi.Location = New System.Drawing.Point(2, 20)
        Me.grOmaggi.MainView = Me.grvOmaggi
        Me.grOmaggi.Name = "grOmaggi"
        Me.grOmaggi.Size = New System.Drawing.Size(496, 139)
        Me.grOmaggi.TabIndex = 1
        Me.grOmaggi.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvOmaggi})
        '
        'grvOmaggi
        '
        Me.grvOmaggi.ActiveFilterEnabled = False
        Me.grvOmaggi.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ec_codart, Me.ec_descr, Me.ec_ump, Me.ec_quant})
        Me.grvOmaggi.Enabled = True
        Me.grvOmaggi.GridControl = Me.grOmaggi
        Me.grvOmaggi.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvOmaggi.MinRowHeight = 14
        Me.grvOmaggi.Name = "grvOmaggi"
        Me.grvOmaggi.NTSAllowDelete = True
        Me.grvOmaggi.NTSAllowInsert = True
        Me.grvOmaggi.NTSAllowUpdate = True
        Me.grvOmaggi.NTSMenuContext = Nothing
        Me.grvOmaggi.OptionsCustomization.AllowRowSizing = True
        Me.grvOmaggi.OptionsFilter.AllowFilterEditor = False
        Me.grvOmaggi.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvOmaggi.OptionsNavigation.UseTabKey = False
        Me.grvOmaggi.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvOmaggi.OptionsView.ColumnAutoWidth = False
        Me.grvOmaggi.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvOmaggi.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvOmaggi.OptionsView.ShowGroupPanel = False
        Me.grvOmaggi.OptionsView.ShowIndicator = False
        Me.grvOmaggi.RowHeight = 30
        '
        'ec_codart
        '
        Me.ec_codart.AppearanceCell.Options.UseBackColor = True
        Me.ec_codart.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_codart.Caption = "Articolo"
        Me.ec_codart.Enabled = False
        Me.ec_codart.FieldName = "ec_codart"
        Me.ec_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codart.Name = "ec_codart"
        Me.ec_codart.NTSRepositoryComboBox = Nothing
        Me.ec_codart.NTSRepositoryItemCheck = Nothing
        Me.ec_codart.NTSRepositoryItemMemo = Nothing
        Me.ec_codart.NTSRepositoryItemText = Nothing
        Me.ec_codart.OptionsColumn.AllowEdit = False
        Me.ec_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codart.OptionsColumn.ReadOnly = True
        Me.ec_codart.OptionsFilter.AllowFilter = False
        Me.ec_codart.Visible = True
        Me.ec_codart.VisibleIndex = 0
        '
        'ec_descr
        '
        Me.ec_descr.AppearanceCell.Options.UseBackColor = True
        Me.ec_descr.AppearanceCell.Options.UseTextOptions = True
        Me.ec_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_descr.Caption = "Descrizione"
        Me.ec_descr.Enabled = False
        Me.ec_descr.FieldName = "ec_descr"
        Me.ec_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_descr.Name = "ec_descr"
        Me.ec_descr.NTSRepositoryComboBox = Nothing
        Me.ec_descr.NTSRepositoryItemCheck = Nothing
        Me.ec_descr.NTSRepositoryItemMemo = Nothing
        Me.ec_descr.NTSRepositoryItemText = Nothing
        Me.ec_descr.OptionsColumn.AllowEdit = False
        Me.ec_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_descr.OptionsColumn.ReadOnly = True
        Me.ec_descr.OptionsFilter.AllowFilter = False
        Me.ec_descr.Visible = True
        Me.ec_descr.VisibleIndex = 2
        '
        'ec_ump
        '
        Me.ec_ump.AppearanceCell.Options.UseBackColor = True
        Me.ec_ump.AppearanceCell.Options.UseTextOptions = True
        Me.ec_ump.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_ump.Caption = "Un.mis."
        Me.ec_ump.Enabled = False
        Me.ec_ump.FieldName = "ec_ump"
        Me.ec_ump.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_ump.Name = "ec_ump"
        Me.ec_ump.NTSRepositoryComboBox = Nothing
        Me.ec_ump.NTSRepositoryItemCheck = Nothing
        Me.ec_ump.NTSRepositoryItemMemo = Nothing
        Me.ec_ump.NTSRepositoryItemText = Nothing
        Me.ec_ump.OptionsColumn.AllowEdit = False
        Me.ec_ump.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_ump.OptionsColumn.ReadOnly = True
        Me.ec_ump.OptionsFilter.AllowFilter = False
        Me.ec_ump.Visible = True
        Me.ec_ump.VisibleIndex = 1
        '
        'ec_quant
        '
        Me.ec_quant.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant.Caption = "Quantità"
        Me.ec_quant.Enabled = False
        Me.ec_quant.FieldName = "ec_quant"
        Me.ec_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant.Name = "ec_quant"
        Me.ec_quant.NTSRepositoryComboBox = Nothing
        Me.ec_quant.NTSRepositoryItemCheck = Nothing
        Me.ec_quant.NTSRepositoryItemMemo = Nothing
        Me.ec_quant.NTSRepositoryItemText = Nothing
        Me.ec_quant.OptionsColumn.AllowEdit = False
        Me.ec_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant.OptionsColumn.ReadOnly = True
        Me.ec_quant.OptionsFilter.AllowFilter = False
        Me.ec_quant.Visible = True
        Me.ec_quant.VisibleIndex = 3
        '
        'fmSconti
        '
        Me.fmSconti.AllowDrop = True
        Me.fmSconti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmSconti.Appearance.Options.UseBackColor = True
        Me.fmSconti.Controls.Add(Me.grSconti)
        Me.fmSconti.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmSconti.Dock = System.Windows.Forms.DockStyle.Left
        Me.fmSconti.Location = New System.Drawing.Point(0, 0)
        Me.fmSconti.Name = "fmSconti"
        Me.fmSconti.Size = New System.Drawing.Size(292, 161)
        Me.fmSconti.TabIndex = 4
        Me.fmSconti.Text = "Sconti di piede"
        '
        'grSconti
        '
        Me.grSconti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grSconti.EmbeddedNavigator.Name = ""
        Me.grSconti.Location = New System.Drawing.Point(2, 20)
        Me.grSconti.MainView = Me.grvSconti
        Me.grSconti.Name = "grSconti"
        Me.grSconti.Size = New System.Drawing.Size(288, 139)
        Me.grSconti.TabIndex = 1
        Me.grSconti.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvSconti})
        '
        'grvSconti
        '
        Me.grvSconti.ActiveFilterEnabled = False
        Me.grvSconti.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ec_descr1, Me.ec_valore, Me.xxo_valoreiva})
        Me.grvSconti.Enabled = False
        Me.grvSconti.GridControl = Me.grSconti
        Me.grvSconti.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvSconti.MinRowHeight = 14
        Me.grvSconti.Name = "grvSconti"
        Me.grvSconti.NTSAllowDelete = True
        Me.grvSconti.NTSAllowInsert = True
        Me.grvSconti.NTSAllowUpdate = True
        Me.grvSconti.NTSMenuContext = Nothing
        Me.grvSconti.OptionsBehavior.Editable = False
        Me.grvSconti.OptionsCustomization.AllowRowSizing = True
        Me.grvSconti.OptionsFilter.AllowFilterEditor = False
        Me.grvSconti.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvSconti.OptionsNavigation.UseTabKey = False
        Me.grvSconti.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvSconti.OptionsView.ColumnAutoWidth = False
        Me.grvSconti.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvSconti.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvSconti.OptionsView.ShowGroupPanel = False
        Me.grvSconti.OptionsView.ShowIndicator = False
        Me.grvSconti.RowHeight = 30
        '
        'ec_descr1
        '
        Me.ec_descr1.AppearanceCell.Options.UseBackColor = True
        Me.ec_descr1.AppearanceCell.Options.UseTextOptions = True
        Me.ec_descr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_descr1.Caption = "Descrizione"
        Me.ec_descr1.Enabled = True
        Me.ec_descr1.FieldName = "ec_descr1"
        Me.ec_descr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_descr1.Name = "ec_descr1"
        Me.ec_descr1.NTSRepositoryComboBox = Nothing
        Me.ec_descr1.NTSRepositoryItemCheck = Nothing
        Me.ec_descr1.NTSRepositoryItemMemo = Nothing
        Me.ec_descr1.NTSRepositoryItemText = Nothing
        Me.ec_descr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_descr1.OptionsFilter.AllowFilter = False
        Me.ec_descr1.Visible = True
        Me.ec_descr1.VisibleIndex = 0
        '
        'ec_valore
        '
        Me.ec_valore.AppearanceCell.Options.UseBackColor = True
        Me.ec_valore.AppearanceCell.Options.UseTextOptions = True
        Me.ec_valore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_valore.Caption = "Valore"
        Me.ec_valore.Enabled = True
        Me.ec_valore.FieldName = "ec_valore"
        Me.ec_valore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_valore.Name = "ec_valore"
        Me.ec_valore.NTSRepositoryComboBox = Nothing
        Me.ec_valore.NTSRepositoryItemCheck = Nothing
        Me.ec_valore.NTSRepositoryItemMemo = Nothing
        Me.ec_valore.NTSRepositoryItemText = Nothing
        Me.ec_valore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_valore.OptionsFilter.AllowFilter = False
        Me.ec_valore.Visible = True
        Me.ec_valore.VisibleIndex = 1
        '
        'xxo_valoreiva
        '
        Me.xxo_valoreiva.AppearanceCell.Options.UseBackColor = True
        Me.xxo_valoreiva.AppearanceCell.Options.UseTextOptions = True
        Me.xxo_valoreiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xxo_valoreiva.Caption = "Valore con iva"
        Me.xxo_valoreiva.Enabled = True
        Me.xxo_valoreiva.FieldName = "xxo_valoreiva"
        Me.xxo_valoreiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xxo_valoreiva.Name = "xxo_valoreiva"
        Me.xxo_valoreiva.NTSRepositoryComboBox = Nothing
        Me.xxo_valoreiva.NTSRepositoryItemCheck = Nothing
        Me.xxo_valoreiva.NTSRepositoryItemMemo = Nothing
        Me.xxo_valoreiva.NTSRepositoryItemText = Nothing
        Me.xxo_valoreiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xxo_valoreiva.OptionsFilter.AllowFilter = False
        Me.xxo_valoreiva.Visible = True
        Me.xxo_valoreiva.VisibleIndex = 2
        '
        'fmGift
        '
        Me.fmGift.AllowDrop = True
        Me.fmGift.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmGift.Appearance.Options.UseBackColor = True
        Me.fmGift.Controls.Add(Me.grGift)
        Me.fmGift.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmGift.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.fmGift.Location = New System.Drawing.Point(0, 352)
        Me.fmGift.Name = "fmGift"
        Me.fmGift.Size = New System.Drawing.Size(792, 142)
        Me.fmGift.TabIndex = 6
        Me.fmGift.Text = "Gift Card"
        '
        'grGift
        '
        Me.grGift.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grGift.EmbeddedNavigator.Name = ""
        Me.grGift.Location = New System.Drawing.Point(2, 20)
        Me.grGift.MainView = Me.grvGift
        Me.grGift.Name = "grGift"
        Me.grGift.Size = New System.Drawing.Size(788, 120)
        Me.grGift.TabIndex = 2
        Me.grGift.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvGift})
        '
        'grvGift
        '
        Me.grvGift.ActiveFilterEnabled = False
        Me.grvGift.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gf_descr, Me.gf_matric, Me.gf_disponibile, Me.gf_inuso, Me.gf_residuo})
        Me.grvGift.Enabled = True
        Me.grvGift.GridControl = Me.grGift
        Me.grvGift.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvGift.MinRowHeight = 14
        Me.grvGift.Name = "grvGift"
        Me.grvGift.NTSAllowDelete = True
        Me.grvGift.NTSAllowInsert = True
        Me.grvGift.NTSAllowUpdate = True
        Me.grvGift.NTSMenuContext = Nothing
        Me.grvGift.OptionsCustomization.AllowRowSizing = True
        Me.grvGift.OptionsFilter.AllowFilterEditor = False
        Me.grvGift.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvGift.OptionsNavigation.UseTabKey = False
        Me.grvGift.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvGift.OptionsView.ColumnAutoWidth = False
        Me.grvGift.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvGift.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvGift.OptionsView.ShowGroupPanel = False
        Me.grvGift.OptionsView.ShowIndicator = False
        Me.grvGift.RowHeight = 30
        '
        'gf_descr
        '
        Me.gf_descr.AppearanceCell.Options.UseBackColor = True
        Me.gf_descr.AppearanceCell.Options.UseTextOptions = True
        Me.gf_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gf_descr.Caption = "Descrizione"
        Me.gf_descr.Enabled = True
        Me.gf_descr.FieldName = "gf_descr"
        Me.gf_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.gf_descr.Name = "gf_descr"
        Me.gf_descr.NTSRepositoryComboBox = Nothing
        Me.gf_descr.NTSRepositoryItemCheck = Nothing
        Me.gf_descr.NTSRepositoryItemMemo = Nothing
        Me.gf_descr.NTSRepositoryItemText = Nothing
        Me.gf_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.gf_descr.OptionsFilter.AllowFilter = False
        Me.gf_descr.Visible = True
        Me.gf_descr.VisibleIndex = 1
        '
        'gf_matric
        '
        Me.gf_matric.AppearanceCell.Options.UseBackColor = True
        Me.gf_matric.AppearanceCell.Options.UseTextOptions = True
        Me.gf_matric.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gf_matric.Caption = "Barcode"
        Me.gf_matric.Enabled = True
        Me.gf_matric.FieldName = "gf_matric"
        Me.gf_matric.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.gf_matric.Name = "gf_matric"
        Me.gf_matric.NTSRepositoryComboBox = Nothing
        Me.gf_matric.NTSRepositoryItemCheck = Nothing
        Me.gf_matric.NTSRepositoryItemMemo = Nothing
        Me.gf_matric.NTSRepositoryItemText = Nothing
        Me.gf_matric.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.gf_matric.OptionsFilter.AllowFilter = False
        Me.gf_matric.Visible = True
        Me.gf_matric.VisibleIndex = 0
        '
        'gf_disponibile
        '
        Me.gf_disponibile.AppearanceCell.Options.UseBackColor = True
        Me.gf_disponibile.AppearanceCell.Options.UseTextOptions = True
        Me.gf_disponibile.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gf_disponibile.Caption = "Disponibile"
        Me.gf_disponibile.Enabled = True
        Me.gf_disponibile.FieldName = "gf_disponibile"
        Me.gf_disponibile.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.gf_disponibile.Name = "gf_disponibile"
        Me.gf_disponibile.NTSRepositoryComboBox = Nothing
        Me.gf_disponibile.NTSRepositoryItemCheck = Nothing
        Me.gf_disponibile.NTSRepositoryItemMemo = Nothing
        Me.gf_disponibile.NTSRepositoryItemText = Nothing
        Me.gf_disponibile.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.gf_disponibile.OptionsFilter.AllowFilter = False
        Me.gf_disponibile.Visible = True
        Me.gf_disponibile.VisibleIndex = 2
        '
        'gf_inuso
        '
        Me.gf_inuso.AppearanceCell.Options.UseBackColor = True
        Me.gf_inuso.AppearanceCell.Options.UseTextOptions = True
        Me.gf_inuso.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gf_inuso.Caption = "In uso"
        Me.gf_inuso.Enabled = True
        Me.gf_inuso.FieldName = "gf_inuso"
        Me.gf_inuso.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.gf_inuso.Name = "gf_inuso"
        Me.gf_inuso.NTSRepositoryComboBox = Nothing
        Me.gf_inuso.NTSRepositoryItemCheck = Nothing
        Me.gf_inuso.NTSRepositoryItemMemo = Nothing
        Me.gf_inuso.NTSRepositoryItemText = Nothing
        Me.gf_inuso.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.gf_inuso.OptionsFilter.AllowFilter = False
        Me.gf_inuso.Visible = True
        Me.gf_inuso.VisibleIndex = 3
        '
        'gf_residuo
        '
        Me.gf_residuo.AppearanceCell.Options.UseBackColor = True
        Me.gf_residuo.AppearanceCell.Options.UseTextOptions = True
        Me.gf_residuo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gf_residuo.Caption = "Residuo"
        Me.gf_residuo.Enabled = True
        Me.gf_residuo.FieldName = "gf_residuo"
        Me.gf_residuo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.gf_residuo.Name = "gf_residuo"
        Me.gf_residuo.NTSRepositoryComboBox = Nothing
        Me.gf_residuo.NTSRepositoryItemCheck = Nothing
        Me.gf_residuo.NTSRepositoryItemMemo = Nothing
        Me.gf_residuo.NTSRepositoryItemText = Nothing
        Me.gf_residuo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.gf_residuo.OptionsFilter.AllowFilter = False
        Me.gf_residuo.Visible = True
        Me.gf_residuo.VisibleIndex = 4
        '
        'pnBottoni
        '
        Me.pnBottoni.AllowDrop = True
        Me.pnBottoni.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottoni.Appearance.Options.UseBackColor = True
        Me.pnBottoni.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottoni.Controls.Add(Me.cmdCancGiftCard)
        Me.pnBottoni.Controls.Add(Me.cmdRicalcolaPromo)
        Me.pnBottoni.Controls.Add(Me.cmdConferma)
        Me.pnBottoni.Controls.Add(Me.cmdDx)
        Me.pnBottoni.Controls.Add(Me.cmdGiu)
        Me.pnBottoni.Controls.Add(Me.cmdSu)
        Me.pnBottoni.Controls.Add(Me.cmdSx)
        Me.pnBottoni.Controls.Add(Me.cmdEsci)
        Me.pnBottoni.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottoni.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottoni.Location = New System.Drawing.Point(0, 494)
        Me.pnBottoni.Name = "pnBottoni"
        Me.pnBottoni.NTSActiveTrasparency = True
        Me.pnBottoni.Size = New System.Drawing.Size(792, 72)
        Me.pnBottoni.TabIndex = 21
        Me.pnBottoni.Text = "NtsPanel1"
        '
        'cmdCancGiftCard
        '
        Me.cmdCancGiftCard.Appearance.Options.UseTextOptions = True
        Me.cmdCancGiftCard.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCancGiftCard.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdCancGiftCard.Image = CType(resources.GetObject("cmdCancGiftCard.Image"), System.Drawing.Image)
        Me.cmdCancGiftCard.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCancGiftCard.ImageText = "Cancella Gift Card"
        Me.cmdCancGiftCard.Location = New System.Drawing.Point(125, 3)
        Me.cmdCancGiftCard.Name = "cmdCancGiftCard"
        Me.cmdCancGiftCard.Size = New System.Drawing.Size(100, 66)
        Me.cmdCancGiftCard.TabIndex = 123
        Me.cmdCancGiftCard.Text = "Cancella Gift Card"
        '
        'cmdRicalcolaPromo
        '
        Me.cmdRicalcolaPromo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRicalcolaPromo.Appearance.Options.UseTextOptions = True
        Me.cmdRicalcolaPromo.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdRicalcolaPromo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdRicalcolaPromo.Image = CType(resources.GetObject("cmdRicalcolaPromo.Image"), System.Drawing.Image)
        Me.cmdRicalcolaPromo.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdRicalcolaPromo.ImageText = "Ricalcola promoz."
        Me.cmdRicalcolaPromo.Location = New System.Drawing.Point(567, 3)
        Me.cmdRicalcolaPromo.Name = "cmdRicalcolaPromo"
        Me.cmdRicalcolaPromo.Size = New System.Drawing.Size(100, 66)
        Me.cmdRicalcolaPromo.TabIndex = 123
        Me.cmdRicalcolaPromo.Text = "Ricalcola promoz."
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
        Me.cmdConferma.TabIndex = 122
        Me.cmdConferma.Text = "Conferma"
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
        Me.cmdSu.Location = New System.Drawing.Point(247, 3)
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
        Me.cmdSx.Location = New System.Drawing.Point(323, 3)
        Me.cmdSx.Name = "cmdSx"
        Me.cmdSx.Size = New System.Drawing.Size(70, 66)
        Me.cmdSx.TabIndex = 118
        Me.cmdSx.TabStop = False
        '
        'cmdEsci
        '
        Me.cmdEsci.Appearance.Options.UseTextOptions = True
        Me.cmdEsci.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdEsci.Image = CType(resources.GetObject("cmdEsci.Image"), System.Drawing.Image)
        Me.cmdEsci.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.ImageText = "Indietro"
        Me.cmdEsci.Location = New System.Drawing.Point(3, 3)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.Size = New System.Drawing.Size(100, 66)
        Me.cmdEsci.TabIndex = 116
        Me.cmdEsci.Text = "Indietro"
        '
        'FRMREDETP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.pnAll)
        Me.Name = "FRMREDETP"
        Me.Text = "DETTAGLIO PROMOZIONI"
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        CType(Me.pnBottomNoEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottomNoEdit.ResumeLayout(False)
        CType(Me.pnGiacenza, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGiacenza.ResumeLayout(False)
        CType(Me.fmPromo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmPromo.ResumeLayout(False)
        CType(Me.grProm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvProm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        CType(Me.fmOmaggi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmOmaggi.ResumeLayout(False)
        CType(Me.grOmaggi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvOmaggi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmSconti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmSconti.ResumeLayout(False)
        CType(Me.grSconti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvSconti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmGift, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmGift.ResumeLayout(False)
        CType(Me.grGift, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvGift, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBottoni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottoni.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents pnBottoni As SytaVan.NTSPanel
    Public WithEvents cmdEsci As SytaVan.NTSButton
    Public WithEvents pnGiacenza As SytaVan.NTSPanel
    Public WithEvents grProm As SytaVan.NTSGrid
    Public WithEvents grvProm As SytaVan.NTSGridView
    Public WithEvents tb_codrepr As SytaVan.NTSGridColumn
    Public WithEvents tb_desrepr As SytaVan.NTSGridColumn
    Public WithEvents tb_datfin As SytaVan.NTSGridColumn
    Public WithEvents tb_orini As SytaVan.NTSGridColumn
    Public WithEvents tb_orfin As SytaVan.NTSGridColumn
    Public WithEvents tb_valmin As SytaVan.NTSGridColumn
    Public WithEvents tb_fllun As SytaVan.NTSGridColumn
    Public WithEvents pnBottomNoEdit As SytaVan.NTSPanel
    Public WithEvents cmdDx As SytaVan.NTSButton
    Public WithEvents cmdGiu As SytaVan.NTSButton
    Public WithEvents cmdSu As SytaVan.NTSButton
    Public WithEvents cmdSx As SytaVan.NTSButton
    Public WithEvents fmPromo As SytaVan.NTSGroupBox
    Public WithEvents fmSconti As SytaVan.NTSGroupBox
    Public WithEvents grSconti As SytaVan.NTSGrid
    Public WithEvents grvSconti As SytaVan.NTSGridView
    Public WithEvents ec_descr1 As SytaVan.NTSGridColumn
    Public WithEvents ec_valore As SytaVan.NTSGridColumn
    Public WithEvents fmOmaggi As SytaVan.NTSGroupBox
    Public WithEvents grOmaggi As SytaVan.NTSGrid
    Public WithEvents grvOmaggi As SytaVan.NTSGridView
    Public WithEvents ec_codart As SytaVan.NTSGridColumn
    Public WithEvents ec_descr As SytaVan.NTSGridColumn
    Public WithEvents ec_quant As SytaVan.NTSGridColumn
    Public WithEvents ec_ump As SytaVan.NTSGridColumn
    Public WithEvents pnBottom As SytaVan.NTSPanel
    Public WithEvents tb_flmar As SytaVan.NTSGridColumn
    Public WithEvents tb_flmer As SytaVan.NTSGridColumn
    Public WithEvents tb_flgio As SytaVan.NTSGridColumn
    Public WithEvents tb_flven As SytaVan.NTSGridColumn
    Public WithEvents tb_flsab As SytaVan.NTSGridColumn
    Public WithEvents tb_fldom As SytaVan.NTSGridColumn
    Public WithEvents xxo_valoreiva As SytaVan.NTSGridColumn
    Public WithEvents tb_tipopr As SytaVan.NTSGridColumn
    Public WithEvents cmdConferma As SytaVan.NTSButton
    Public WithEvents cmdRicalcolaPromo As SytaVan.NTSButton
    Public WithEvents fmGift As SytaVan.NTSGroupBox
    Public WithEvents grGift As SytaVan.NTSGrid
    Public WithEvents grvGift As SytaVan.NTSGridView
    Public WithEvents gf_descr As SytaVan.NTSGridColumn
    Public WithEvents gf_matric As SytaVan.NTSGridColumn
    Public WithEvents gf_disponibile As SytaVan.NTSGridColumn
    Public WithEvents gf_inuso As SytaVan.NTSGridColumn
    Public WithEvents gf_residuo As SytaVan.NTSGridColumn
    Public WithEvents cmdCancGiftCard As SytaVan.NTSButton
    Public WithEvents pnAll As SytaVan.NTSPanel
End Class
