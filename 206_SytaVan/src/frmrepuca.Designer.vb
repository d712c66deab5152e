Partial Class FRMREPUCA
    Inherits FRM__CHIL

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents tb_codreec As SytaVan.NTSGridColumn
    Public WithEvents xx_codreec As SytaVan.NTSGridColumn
    Public WithEvents pnBottom As SytaVan.NTSPanel
    Public WithEvents cmdAggiungi As SytaVan.NTSButton
    Public WithEvents lbInfo As SytaVan.NTSLabel
    Public WithEvents tlbConf As SytaVan.NTSBarButtonItem
    Public WithEvents tb_nomepc As SytaVan.NTSGridColumn
    Public WithEvents tb_note As SytaVan.NTSGridColumn
    Public WithEvents tb_numregi As SytaVan.NTSGridColumn
    Public WithEvents tlbFormePagamento As SytaVan.NTSBarButtonItem
    Public WithEvents tb_fittizio As SytaVan.NTSGridColumn
    Public WithEvents tb_codcpos As SytaVan.NTSGridColumn
    Public WithEvents xx_codcpos As SytaVan.NTSGridColumn

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbImpostaStampante As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampa As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaVideo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents pnPuca As SytaVan.NTSPanel
    Public WithEvents grPuca As SytaVan.NTSGrid
    Public WithEvents grvPuca As SytaVan.NTSGridView
    Public WithEvents tb_desrepc As SytaVan.NTSGridColumn
    Public WithEvents tb_codrepc As SytaVan.NTSGridColumn
    Public WithEvents tb_stampd As SytaVan.NTSGridColumn
    Public WithEvents tb_codrere As SytaVan.NTSGridColumn
    Public WithEvents xx_codrere As SytaVan.NTSGridColumn

#Region " InitializeComponent "
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'inizializzazione controlli
    Public Overridable Sub InitializeComponent()
        'resources andranno aggiunte nel form per ogni controllo x gestire l'internazionalizzazione

        components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMREPUCA))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbCancella = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbConf = New SytaVan.NTSBarButtonItem
        Me.tlbFormePagamento = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem
        Me.tlbStampa = New SytaVan.NTSBarButtonItem
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.pnPuca = New SytaVan.NTSPanel
        Me.grPuca = New SytaVan.NTSGrid
        Me.grvPuca = New SytaVan.NTSGridView
        Me.tb_codcpos = New SytaVan.NTSGridColumn
        Me.xx_codcpos = New SytaVan.NTSGridColumn
        Me.tb_codrepc = New SytaVan.NTSGridColumn
        Me.tb_desrepc = New SytaVan.NTSGridColumn
        Me.tb_nomepc = New SytaVan.NTSGridColumn
        Me.tb_stampd = New SytaVan.NTSGridColumn
        Me.tb_codrere = New SytaVan.NTSGridColumn
        Me.xx_codrere = New SytaVan.NTSGridColumn
        Me.tb_fittizio = New SytaVan.NTSGridColumn
        Me.tb_codreec = New SytaVan.NTSGridColumn
        Me.xx_codreec = New SytaVan.NTSGridColumn
        Me.tb_note = New SytaVan.NTSGridColumn
        Me.tb_numregi = New SytaVan.NTSGridColumn
        Me.pnBottom = New SytaVan.NTSPanel
        Me.cmdAggiungi = New SytaVan.NTSButton
        Me.lbInfo = New SytaVan.NTSLabel
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnPuca, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPuca.SuspendLayout()
        CType(Me.grPuca, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvPuca, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.Red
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
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbZoom, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbGuida, Me.tlbEsci, Me.tlbConf, Me.tlbFormePagamento})
        Me.NtsBarManager1.MaxItemId = 17
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbConf, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbFormePagamento), New DevExpress.XtraBars.LinkPersistInfo(CType(0, DevExpress.XtraBars.BarLinkUserDefines), False, Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(CType(0, DevExpress.XtraBars.BarLinkUserDefines), False, Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(CType(0, DevExpress.XtraBars.BarLinkUserDefines), False, Me.tlbStampaVideo, False), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbNuovo
        '
        Me.tlbNuovo.Caption = "Nuovo"
        Me.tlbNuovo.Glyph = CType(resources.GetObject("tlbNuovo.Glyph"), System.Drawing.Image)
        Me.tlbNuovo.GlyphPath = ""
        Me.tlbNuovo.Id = 0
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.GlyphPath = ""
        Me.tlbSalva.Id = 1
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.GlyphPath = ""
        Me.tlbRipristina.Id = 3
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.GlyphPath = ""
        Me.tlbCancella.Id = 2
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 4
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbConf
        '
        Me.tlbConf.Caption = "Configurazione punto cassa"
        Me.tlbConf.Glyph = CType(resources.GetObject("tlbConf.Glyph"), System.Drawing.Image)
        Me.tlbConf.GlyphPath = ""
        Me.tlbConf.Id = 15
        Me.tlbConf.Name = "tlbConf"
        Me.tlbConf.Visible = True
        '
        'tlbFormePagamento
        '
        Me.tlbFormePagamento.Caption = "Contropartite per forme di pagamento"
        Me.tlbFormePagamento.Glyph = CType(resources.GetObject("tlbFormePagamento.Glyph"), System.Drawing.Image)
        Me.tlbFormePagamento.GlyphPath = ""
        Me.tlbFormePagamento.Id = 16
        Me.tlbFormePagamento.Name = "tlbFormePagamento"
        Me.tlbFormePagamento.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 9
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = False
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta stampante"
        Me.tlbImpostaStampante.GlyphPath = ""
        Me.tlbImpostaStampante.Id = 10
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.GlyphPath = ""
        Me.tlbStampa.Id = 11
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = False
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "Stampa a video"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.GlyphPath = ""
        Me.tlbStampaVideo.Id = 12
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = False
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 13
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 14
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'pnPuca
        '
        Me.pnPuca.AllowDrop = True
        Me.pnPuca.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPuca.Appearance.Options.UseBackColor = True
        Me.pnPuca.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPuca.Controls.Add(Me.grPuca)
        Me.pnPuca.Controls.Add(Me.pnBottom)
        Me.pnPuca.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPuca.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPuca.Location = New System.Drawing.Point(0, 30)
        Me.pnPuca.Name = "pnPuca"
        Me.pnPuca.NTSActiveTrasparency = True
        Me.pnPuca.Size = New System.Drawing.Size(688, 374)
        Me.pnPuca.TabIndex = 0
        Me.pnPuca.Text = "pnPuca"
        '
        'grPuca
        '
        Me.grPuca.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grPuca.EmbeddedNavigator
        '
        Me.grPuca.EmbeddedNavigator.Name = ""
        Me.grPuca.Location = New System.Drawing.Point(0, 0)
        Me.grPuca.MainView = Me.grvPuca
        Me.grPuca.Name = "grPuca"
        Me.grPuca.Size = New System.Drawing.Size(688, 339)
        Me.grPuca.TabIndex = 1
        Me.grPuca.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvPuca})
        '
        'grvPuca
        '
        Me.grvPuca.ActiveFilterEnabled = False
        Me.tb_codcpos.AppearanceCell.Options.UseBackColor = True
        Me.tb_codcpos.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codcpos.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_codcpos.Caption = "POS"
        Me.tb_codcpos.Enabled = True
        Me.tb_codcpos.FieldName = "tb_codcpos"
        Me.tb_codcpos.Name = "tb_codcpos"
        Me.tb_codcpos.NTSRepositoryComboBox = Nothing
        Me.tb_codcpos.NTSRepositoryItemCheck = Nothing
        Me.tb_codcpos.NTSRepositoryItemMemo = Nothing
        Me.tb_codcpos.NTSRepositoryItemText = Nothing
        Me.tb_codcpos.Visible = True
        Me.tb_codcpos.VisibleIndex = 11
        Me.xx_codcpos.AppearanceCell.Options.UseBackColor = True
        Me.xx_codcpos.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codcpos.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codcpos.Caption = "Descr. POS"
        Me.xx_codcpos.Enabled = False
        Me.xx_codcpos.FieldName = "xx_codcpos"
        Me.xx_codcpos.Name = "xx_codcpos"
        Me.xx_codcpos.NTSRepositoryComboBox = Nothing
        Me.xx_codcpos.NTSRepositoryItemCheck = Nothing
        Me.xx_codcpos.NTSRepositoryItemMemo = Nothing
        Me.xx_codcpos.NTSRepositoryItemText = Nothing
        Me.xx_codcpos.OptionsColumn.AllowEdit = False
        Me.xx_codcpos.OptionsColumn.ReadOnly = True
        Me.xx_codcpos.Visible = True
        Me.xx_codcpos.VisibleIndex = 12
        Me.grvPuca.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tb_codrepc, Me.tb_desrepc, Me.tb_nomepc, Me.tb_stampd, Me.tb_codrere, Me.xx_codrere, Me.tb_fittizio, Me.tb_codreec, Me.xx_codreec, Me.tb_note, Me.tb_numregi, Me.tb_codcpos, Me.xx_codcpos})
        Me.grvPuca.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvPuca.Enabled = True
        Me.grvPuca.GridControl = Me.grPuca
        Me.grvPuca.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvPuca.MinRowHeight = 14
        Me.grvPuca.Name = "grvPuca"
        Me.grvPuca.NTSAllowDelete = True
        Me.grvPuca.NTSAllowInsert = True
        Me.grvPuca.NTSAllowUpdate = True
        Me.grvPuca.NTSMenuContext = Nothing
        Me.grvPuca.OptionsCustomization.AllowRowSizing = True
        Me.grvPuca.OptionsFilter.AllowFilterEditor = False
        Me.grvPuca.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvPuca.OptionsNavigation.UseTabKey = False
        Me.grvPuca.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvPuca.OptionsView.ColumnAutoWidth = False
        Me.grvPuca.OptionsView.EnableAppearanceEvenRow = True
        Me.grvPuca.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvPuca.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvPuca.OptionsView.ShowGroupPanel = False
        Me.grvPuca.RowHeight = 16
        Me.tb_codrepc.AppearanceCell.Options.UseBackColor = True
        Me.tb_codrepc.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codrepc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_codrepc.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_codrepc.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_codrepc.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_codrepc.Caption = "Punto cassa"
        Me.tb_codrepc.Enabled = True
        Me.tb_codrepc.FieldName = "tb_codrepc"
        Me.tb_codrepc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codrepc.Name = "tb_codrepc"
        Me.tb_codrepc.NTSRepositoryComboBox = Nothing
        Me.tb_codrepc.NTSRepositoryItemCheck = Nothing
        Me.tb_codrepc.NTSRepositoryItemMemo = Nothing
        Me.tb_codrepc.NTSRepositoryItemText = Nothing
        Me.tb_codrepc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_codrepc.OptionsFilter.AllowFilter = False
        Me.tb_codrepc.Visible = True
        Me.tb_codrepc.VisibleIndex = 0
        Me.tb_desrepc.AppearanceCell.Options.UseBackColor = True
        Me.tb_desrepc.AppearanceCell.Options.UseTextOptions = True
        Me.tb_desrepc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_desrepc.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_desrepc.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_desrepc.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_desrepc.Caption = "Descr. punto cassa"
        Me.tb_desrepc.Enabled = True
        Me.tb_desrepc.FieldName = "tb_desrepc"
        Me.tb_desrepc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_desrepc.Name = "tb_desrepc"
        Me.tb_desrepc.NTSRepositoryComboBox = Nothing
        Me.tb_desrepc.NTSRepositoryItemCheck = Nothing
        Me.tb_desrepc.NTSRepositoryItemMemo = Nothing
        Me.tb_desrepc.NTSRepositoryItemText = Nothing
        Me.tb_desrepc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_desrepc.OptionsFilter.AllowFilter = False
        Me.tb_desrepc.Visible = True
        Me.tb_desrepc.VisibleIndex = 1
        Me.tb_nomepc.AppearanceCell.Options.UseBackColor = True
        Me.tb_nomepc.AppearanceCell.Options.UseTextOptions = True
        Me.tb_nomepc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_nomepc.Caption = "Nome PC/sessione terminal"
        Me.tb_nomepc.Enabled = True
        Me.tb_nomepc.FieldName = "tb_nomepc"
        Me.tb_nomepc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_nomepc.Name = "tb_nomepc"
        Me.tb_nomepc.NTSRepositoryComboBox = Nothing
        Me.tb_nomepc.NTSRepositoryItemCheck = Nothing
        Me.tb_nomepc.NTSRepositoryItemMemo = Nothing
        Me.tb_nomepc.NTSRepositoryItemText = Nothing
        Me.tb_nomepc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_nomepc.OptionsFilter.AllowFilter = False
        Me.tb_nomepc.Visible = True
        Me.tb_nomepc.VisibleIndex = 2
        Me.tb_stampd.AppearanceCell.Options.UseBackColor = True
        Me.tb_stampd.AppearanceCell.Options.UseTextOptions = True
        Me.tb_stampd.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_stampd.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_stampd.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_stampd.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_stampd.Caption = "Stampante predefinita"
        Me.tb_stampd.Enabled = True
        Me.tb_stampd.FieldName = "tb_stampd"
        Me.tb_stampd.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_stampd.Name = "tb_stampd"
        Me.tb_stampd.NTSRepositoryComboBox = Nothing
        Me.tb_stampd.NTSRepositoryItemCheck = Nothing
        Me.tb_stampd.NTSRepositoryItemMemo = Nothing
        Me.tb_stampd.NTSRepositoryItemText = Nothing
        Me.tb_stampd.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_stampd.OptionsFilter.AllowFilter = False
        Me.tb_stampd.Visible = True
        Me.tb_stampd.VisibleIndex = 3
        Me.tb_codrere.AppearanceCell.Options.UseBackColor = True
        Me.tb_codrere.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codrere.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_codrere.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_codrere.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_codrere.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_codrere.Caption = "Reparto"
        Me.tb_codrere.Enabled = True
        Me.tb_codrere.FieldName = "tb_codrere"
        Me.tb_codrere.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codrere.Name = "tb_codrere"
        Me.tb_codrere.NTSRepositoryComboBox = Nothing
        Me.tb_codrere.NTSRepositoryItemCheck = Nothing
        Me.tb_codrere.NTSRepositoryItemMemo = Nothing
        Me.tb_codrere.NTSRepositoryItemText = Nothing
        Me.tb_codrere.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_codrere.OptionsFilter.AllowFilter = False
        Me.tb_codrere.Visible = True
        Me.tb_codrere.VisibleIndex = 4
        Me.xx_codrere.AppearanceCell.Options.UseBackColor = True
        Me.xx_codrere.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codrere.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codrere.AppearanceHeader.Options.UseTextOptions = True
        Me.xx_codrere.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.xx_codrere.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.xx_codrere.Caption = "Descr. reparto"
        Me.xx_codrere.Enabled = False
        Me.xx_codrere.FieldName = "xx_codrere"
        Me.xx_codrere.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codrere.Name = "xx_codrere"
        Me.xx_codrere.NTSRepositoryComboBox = Nothing
        Me.xx_codrere.NTSRepositoryItemCheck = Nothing
        Me.xx_codrere.NTSRepositoryItemMemo = Nothing
        Me.xx_codrere.NTSRepositoryItemText = Nothing
        Me.xx_codrere.OptionsColumn.AllowEdit = False
        Me.xx_codrere.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_codrere.OptionsColumn.ReadOnly = True
        Me.xx_codrere.OptionsFilter.AllowFilter = False
        Me.xx_codrere.Visible = True
        Me.xx_codrere.VisibleIndex = 5
        Me.tb_fittizio.AppearanceCell.Options.UseBackColor = True
        Me.tb_fittizio.AppearanceCell.Options.UseTextOptions = True
        Me.tb_fittizio.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_fittizio.Caption = "Fittizio"
        Me.tb_fittizio.Enabled = True
        Me.tb_fittizio.FieldName = "tb_fittizio"
        Me.tb_fittizio.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_fittizio.Name = "tb_fittizio"
        Me.tb_fittizio.NTSRepositoryComboBox = Nothing
        Me.tb_fittizio.NTSRepositoryItemCheck = Nothing
        Me.tb_fittizio.NTSRepositoryItemMemo = Nothing
        Me.tb_fittizio.NTSRepositoryItemText = Nothing
        Me.tb_fittizio.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_fittizio.OptionsFilter.AllowFilter = False
        Me.tb_fittizio.Visible = True
        Me.tb_fittizio.VisibleIndex = 10
        Me.tb_codreec.AppearanceCell.Options.UseBackColor = True
        Me.tb_codreec.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codreec.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_codreec.Caption = "Reg. di cassa"
        Me.tb_codreec.Enabled = True
        Me.tb_codreec.FieldName = "tb_codreec"
        Me.tb_codreec.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codreec.Name = "tb_codreec"
        Me.tb_codreec.NTSRepositoryComboBox = Nothing
        Me.tb_codreec.NTSRepositoryItemCheck = Nothing
        Me.tb_codreec.NTSRepositoryItemMemo = Nothing
        Me.tb_codreec.NTSRepositoryItemText = Nothing
        Me.tb_codreec.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_codreec.OptionsFilter.AllowFilter = False
        Me.tb_codreec.Visible = True
        Me.tb_codreec.VisibleIndex = 6
        Me.xx_codreec.AppearanceCell.Options.UseBackColor = True
        Me.xx_codreec.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codreec.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codreec.Caption = "Descr. reg. di cassa"
        Me.xx_codreec.Enabled = False
        Me.xx_codreec.FieldName = "xx_codreec"
        Me.xx_codreec.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codreec.Name = "xx_codreec"
        Me.xx_codreec.NTSRepositoryComboBox = Nothing
        Me.xx_codreec.NTSRepositoryItemCheck = Nothing
        Me.xx_codreec.NTSRepositoryItemMemo = Nothing
        Me.xx_codreec.NTSRepositoryItemText = Nothing
        Me.xx_codreec.OptionsColumn.AllowEdit = False
        Me.xx_codreec.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_codreec.OptionsColumn.ReadOnly = True
        Me.xx_codreec.OptionsFilter.AllowFilter = False
        Me.xx_codreec.Visible = True
        Me.xx_codreec.VisibleIndex = 7
        Me.tb_note.AppearanceCell.Options.UseBackColor = True
        Me.tb_note.AppearanceCell.Options.UseTextOptions = True
        Me.tb_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_note.Caption = "Note"
        Me.tb_note.Enabled = True
        Me.tb_note.FieldName = "tb_note"
        Me.tb_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_note.Name = "tb_note"
        Me.tb_note.NTSRepositoryComboBox = Nothing
        Me.tb_note.NTSRepositoryItemCheck = Nothing
        Me.tb_note.NTSRepositoryItemMemo = Nothing
        Me.tb_note.NTSRepositoryItemText = Nothing
        Me.tb_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_note.OptionsFilter.AllowFilter = False
        Me.tb_note.Visible = True
        Me.tb_note.VisibleIndex = 8
        Me.tb_numregi.AppearanceCell.Options.UseBackColor = True
        Me.tb_numregi.AppearanceCell.Options.UseTextOptions = True
        Me.tb_numregi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_numregi.Caption = "N. Reg. IVA"
        Me.tb_numregi.Enabled = True
        Me.tb_numregi.FieldName = "tb_numregi"
        Me.tb_numregi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_numregi.Name = "tb_numregi"
        Me.tb_numregi.NTSRepositoryComboBox = Nothing
        Me.tb_numregi.NTSRepositoryItemCheck = Nothing
        Me.tb_numregi.NTSRepositoryItemMemo = Nothing
        Me.tb_numregi.NTSRepositoryItemText = Nothing
        Me.tb_numregi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_numregi.OptionsFilter.AllowFilter = False
        Me.tb_numregi.Visible = True
        Me.tb_numregi.VisibleIndex = 9
        '
        'pnBottom
        '
        Me.pnBottom.AllowDrop = True
        Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottom.Appearance.Options.UseBackColor = True
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.cmdAggiungi)
        Me.pnBottom.Controls.Add(Me.lbInfo)
        Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(0, 339)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.NTSActiveTrasparency = True
        Me.pnBottom.Size = New System.Drawing.Size(688, 35)
        Me.pnBottom.TabIndex = 2
        Me.pnBottom.Text = "NtsPanel1"
        '
        'cmdAggiungi
        '
        Me.cmdAggiungi.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAggiungi.ImagePath = ""
        Me.cmdAggiungi.ImageText = ""
        Me.cmdAggiungi.Location = New System.Drawing.Point(540, 6)
        Me.cmdAggiungi.Name = "cmdAggiungi"
        Me.cmdAggiungi.NTSContextMenu = Nothing
        Me.cmdAggiungi.Size = New System.Drawing.Size(145, 23)
        Me.cmdAggiungi.TabIndex = 1
        Me.cmdAggiungi.Text = "Aggiungi questo computer"
        '
        'lbInfo
        '
        Me.lbInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbInfo.AutoSize = True
        Me.lbInfo.BackColor = System.Drawing.Color.Transparent
        Me.lbInfo.Location = New System.Drawing.Point(283, 11)
        Me.lbInfo.Name = "lbInfo"
        Me.lbInfo.NTSDbField = ""
        Me.lbInfo.Size = New System.Drawing.Size(251, 13)
        Me.lbInfo.TabIndex = 0
        Me.lbInfo.Text = "Il computer in uso non è presente tra i punti cassa."
        Me.lbInfo.Tooltip = ""
        Me.lbInfo.UseMnemonic = False
        '
        'FRMREPUCA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(688, 404)
        Me.Controls.Add(Me.pnPuca)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpButton = True
        Me.Name = "FRMREPUCA"
        Me.NTSLastControlFocussed = Me.grPuca
        Me.Text = "PUNTI CASSA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnPuca, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPuca.ResumeLayout(False)
        CType(Me.grPuca, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvPuca, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        Me.pnBottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
