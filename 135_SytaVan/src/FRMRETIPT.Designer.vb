Partial Class FRMRETIPT
    Inherits SytaVan.FRM__CHIL

    Public WithEvents grLink As SytaVan.NTSGrid
    Public WithEvents grvLink As SytaVan.NTSGridView
    Public WithEvents GridColumn10 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn11 As SytaVan.NTSGridColumn
    Public WithEvents rel_codrepr As SytaVan.NTSGridColumn
    Public WithEvents xx_codrepr As SytaVan.NTSGridColumn
    Public WithEvents pnRight As SytaVan.NTSPanel
    Public WithEvents pnTopRight As SytaVan.NTSPanel
    Public WithEvents pnAll As SytaVan.NTSPanel
    Public WithEvents pnTopAll As SytaVan.NTSPanel
    Public WithEvents lbTipoCard As SytaVan.NTSLabel
    Public WithEvents lbPromo As SytaVan.NTSLabel
    Public WithEvents GridColumn12 As SytaVan.NTSGridColumn
    Public WithEvents rel_abilitato As SytaVan.NTSGridColumn
    Public WithEvents pnBottom As SytaVan.NTSPanel
    Public WithEvents lbCatal As SytaVan.NTSLabel
    Public WithEvents lbCatalogo As SytaVan.NTSLabel
    Public WithEvents rel_prior As SytaVan.NTSGridColumn
    Public WithEvents tb_prepagata As SytaVan.NTSGridColumn
    Public WithEvents tb_sologpv As SytaVan.NTSGridColumn
#Region " Windows Form Designer generated code "

    '     Dichiarate 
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
    Public WithEvents pnTipt As SytaVan.NTSPanel
    Public WithEvents grTipt As SytaVan.NTSGrid
    Public WithEvents grvTipt As SytaVan.NTSGridView
    Public WithEvents tb_codrett As SytaVan.NTSGridColumn
    Public WithEvents tb_desrett As SytaVan.NTSGridColumn
    Public WithEvents tb_dtscad As SytaVan.NTSGridColumn
    Public WithEvents tb_tipo As SytaVan.NTSGridColumn

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'ATTENZIONE: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificare nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRETIPT))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbCancella = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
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
        Me.pnTipt = New SytaVan.NTSPanel
        Me.pnAll = New SytaVan.NTSPanel
        Me.grTipt = New SytaVan.NTSGrid
        Me.grvTipt = New SytaVan.NTSGridView
        Me.tb_codrett = New SytaVan.NTSGridColumn
        Me.tb_desrett = New SytaVan.NTSGridColumn
        Me.tb_dtscad = New SytaVan.NTSGridColumn
        Me.tb_tipo = New SytaVan.NTSGridColumn
        Me.tb_prepagata = New SytaVan.NTSGridColumn
        Me.tb_sologpv = New SytaVan.NTSGridColumn
        Me.pnTopAll = New SytaVan.NTSPanel
        Me.lbTipoCard = New SytaVan.NTSLabel
        Me.pnRight = New SytaVan.NTSPanel
        Me.grLink = New SytaVan.NTSGrid
        Me.grvLink = New SytaVan.NTSGridView
        Me.rel_codrepr = New SytaVan.NTSGridColumn
        Me.xx_codrepr = New SytaVan.NTSGridColumn
        Me.rel_abilitato = New SytaVan.NTSGridColumn
        Me.rel_prior = New SytaVan.NTSGridColumn
        Me.pnTopRight = New SytaVan.NTSPanel
        Me.lbPromo = New SytaVan.NTSLabel
        Me.pnBottom = New SytaVan.NTSPanel
        Me.lbCatal = New SytaVan.NTSLabel
        Me.lbCatalogo = New SytaVan.NTSLabel
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTipt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTipt.SuspendLayout()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAll.SuspendLayout()
        CType(Me.grTipt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvTipt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTopAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTopAll.SuspendLayout()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRight.SuspendLayout()
        CType(Me.grLink, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvLink, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTopRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTopRight.SuspendLayout()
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
        Me.frmAuto.Appearance.BackColor = System.Drawing.SystemColors.GradientActiveCaption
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbZoom, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbGuida, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 15
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbStampaVideo, False), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbNuovo.Id = 0
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.Id = 1
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 3
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.Id = 2
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 4
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 9
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = False
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta stampante"
        Me.tlbImpostaStampante.Id = 10
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.Id = 11
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = False
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "Stampa a video"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.Id = 12
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = False
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 13
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 14
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'pnTipt
        '
        Me.pnTipt.AllowDrop = True
        Me.pnTipt.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTipt.Appearance.Options.UseBackColor = True
        Me.pnTipt.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTipt.Controls.Add(Me.pnAll)
        Me.pnTipt.Controls.Add(Me.pnRight)
        Me.pnTipt.Controls.Add(Me.pnBottom)
        Me.pnTipt.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTipt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTipt.Location = New System.Drawing.Point(0, 30)
        Me.pnTipt.Name = "pnTipt"
        Me.pnTipt.NTSActiveTrasparency = True
        Me.pnTipt.Size = New System.Drawing.Size(688, 374)
        Me.pnTipt.TabIndex = 0
        Me.pnTipt.Text = "pnTipt"
        '
        'pnAll
        '
        Me.pnAll.AllowDrop = True
        Me.pnAll.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAll.Appearance.Options.UseBackColor = True
        Me.pnAll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAll.Controls.Add(Me.grTipt)
        Me.pnAll.Controls.Add(Me.pnTopAll)
        Me.pnAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAll.Location = New System.Drawing.Point(0, 0)
        Me.pnAll.Name = "pnAll"
        Me.pnAll.NTSActiveTrasparency = True
        Me.pnAll.Size = New System.Drawing.Size(361, 348)
        Me.pnAll.TabIndex = 4
        Me.pnAll.Text = "NtsPanel1"
        '
        'grTipt
        '
        Me.grTipt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grTipt.EmbeddedNavigator.Name = ""
        Me.grTipt.Location = New System.Drawing.Point(0, 21)
        Me.grTipt.MainView = Me.grvTipt
        Me.grTipt.Name = "grTipt"
        Me.grTipt.Size = New System.Drawing.Size(361, 327)
        Me.grTipt.TabIndex = 1
        Me.grTipt.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvTipt})
        '
        'grvTipt
        '
        Me.grvTipt.ActiveFilterEnabled = False
        Me.grvTipt.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tb_codrett, Me.tb_desrett, Me.tb_dtscad, Me.tb_tipo, Me.tb_prepagata, Me.tb_sologpv})
        Me.grvTipt.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvTipt.Enabled = True
        Me.grvTipt.GridControl = Me.grTipt
        Me.grvTipt.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvTipt.MinRowHeight = 14
        Me.grvTipt.Name = "grvTipt"
        Me.grvTipt.NTSAllowDelete = True
        Me.grvTipt.NTSAllowInsert = True
        Me.grvTipt.NTSAllowUpdate = True
        Me.grvTipt.NTSMenuContext = Nothing
        Me.grvTipt.OptionsCustomization.AllowRowSizing = True
        Me.grvTipt.OptionsFilter.AllowFilterEditor = False
        Me.grvTipt.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvTipt.OptionsNavigation.UseTabKey = False
        Me.grvTipt.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvTipt.OptionsView.ColumnAutoWidth = False
        Me.grvTipt.OptionsView.EnableAppearanceEvenRow = True
        Me.grvTipt.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvTipt.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvTipt.OptionsView.ShowGroupPanel = False
        Me.grvTipt.RowHeight = 16
        '
        'tb_codrett
        '
        Me.tb_codrett.AppearanceCell.Options.UseBackColor = True
        Me.tb_codrett.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codrett.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codrett.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_codrett.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_codrett.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_codrett.Caption = "Codice"
        Me.tb_codrett.Enabled = True
        Me.tb_codrett.FieldName = "tb_codrett"
        Me.tb_codrett.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codrett.Name = "tb_codrett"
        Me.tb_codrett.NTSRepositoryComboBox = Nothing
        Me.tb_codrett.NTSRepositoryItemCheck = Nothing
        Me.tb_codrett.NTSRepositoryItemMemo = Nothing
        Me.tb_codrett.NTSRepositoryItemText = Nothing
        Me.tb_codrett.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_codrett.OptionsFilter.AllowFilter = False
        Me.tb_codrett.Visible = True
        Me.tb_codrett.VisibleIndex = 0
        '
        'tb_desrett
        '
        Me.tb_desrett.AppearanceCell.Options.UseBackColor = True
        Me.tb_desrett.AppearanceCell.Options.UseTextOptions = True
        Me.tb_desrett.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_desrett.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_desrett.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_desrett.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_desrett.Caption = "Descrizione"
        Me.tb_desrett.Enabled = True
        Me.tb_desrett.FieldName = "tb_desrett"
        Me.tb_desrett.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_desrett.Name = "tb_desrett"
        Me.tb_desrett.NTSRepositoryComboBox = Nothing
        Me.tb_desrett.NTSRepositoryItemCheck = Nothing
        Me.tb_desrett.NTSRepositoryItemMemo = Nothing
        Me.tb_desrett.NTSRepositoryItemText = Nothing
        Me.tb_desrett.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_desrett.OptionsFilter.AllowFilter = False
        Me.tb_desrett.Visible = True
        Me.tb_desrett.VisibleIndex = 1
        '
        'tb_dtscad
        '
        Me.tb_dtscad.AppearanceCell.Options.UseBackColor = True
        Me.tb_dtscad.AppearanceCell.Options.UseTextOptions = True
        Me.tb_dtscad.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_dtscad.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_dtscad.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_dtscad.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_dtscad.Caption = "Data scadenza"
        Me.tb_dtscad.Enabled = True
        Me.tb_dtscad.FieldName = "tb_dtscad"
        Me.tb_dtscad.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_dtscad.Name = "tb_dtscad"
        Me.tb_dtscad.NTSRepositoryComboBox = Nothing
        Me.tb_dtscad.NTSRepositoryItemCheck = Nothing
        Me.tb_dtscad.NTSRepositoryItemMemo = Nothing
        Me.tb_dtscad.NTSRepositoryItemText = Nothing
        Me.tb_dtscad.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_dtscad.OptionsFilter.AllowFilter = False
        Me.tb_dtscad.Visible = True
        Me.tb_dtscad.VisibleIndex = 2
        '
        'tb_tipo
        '
        Me.tb_tipo.AppearanceCell.Options.UseBackColor = True
        Me.tb_tipo.AppearanceCell.Options.UseTextOptions = True
        Me.tb_tipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_tipo.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_tipo.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_tipo.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_tipo.Caption = "Tipologia"
        Me.tb_tipo.Enabled = True
        Me.tb_tipo.FieldName = "tb_tipo"
        Me.tb_tipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_tipo.Name = "tb_tipo"
        Me.tb_tipo.NTSRepositoryComboBox = Nothing
        Me.tb_tipo.NTSRepositoryItemCheck = Nothing
        Me.tb_tipo.NTSRepositoryItemMemo = Nothing
        Me.tb_tipo.NTSRepositoryItemText = Nothing
        Me.tb_tipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_tipo.OptionsFilter.AllowFilter = False
        Me.tb_tipo.Visible = True
        Me.tb_tipo.VisibleIndex = 3
        '
        'tb_prepagata
        '
        Me.tb_prepagata.AppearanceCell.Options.UseBackColor = True
        Me.tb_prepagata.AppearanceCell.Options.UseTextOptions = True
        Me.tb_prepagata.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_prepagata.Caption = "Prepagata"
        Me.tb_prepagata.Enabled = True
        Me.tb_prepagata.FieldName = "tb_prepagata"
        Me.tb_prepagata.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_prepagata.Name = "tb_prepagata"
        Me.tb_prepagata.NTSRepositoryComboBox = Nothing
        Me.tb_prepagata.NTSRepositoryItemCheck = Nothing
        Me.tb_prepagata.NTSRepositoryItemMemo = Nothing
        Me.tb_prepagata.NTSRepositoryItemText = Nothing
        Me.tb_prepagata.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_prepagata.OptionsFilter.AllowFilter = False
        Me.tb_prepagata.Visible = True
        Me.tb_prepagata.VisibleIndex = 4
        '
        'tb_sologpv
        '
        Me.tb_sologpv.AppearanceCell.Options.UseBackColor = True
        Me.tb_sologpv.AppearanceCell.Options.UseTextOptions = True
        Me.tb_sologpv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_sologpv.Caption = "Considera come"
        Me.tb_sologpv.Enabled = False
        Me.tb_sologpv.FieldName = "tb_sologpv"
        Me.tb_sologpv.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_sologpv.Name = "tb_sologpv"
        Me.tb_sologpv.NTSRepositoryComboBox = Nothing
        Me.tb_sologpv.NTSRepositoryItemCheck = Nothing
        Me.tb_sologpv.NTSRepositoryItemMemo = Nothing
        Me.tb_sologpv.NTSRepositoryItemText = Nothing
        Me.tb_sologpv.OptionsColumn.AllowEdit = False
        Me.tb_sologpv.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tb_sologpv.OptionsColumn.ReadOnly = True
        Me.tb_sologpv.OptionsFilter.AllowFilter = False
        '
        'pnTopAll
        '
        Me.pnTopAll.AllowDrop = True
        Me.pnTopAll.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTopAll.Appearance.Options.UseBackColor = True
        Me.pnTopAll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTopAll.Controls.Add(Me.lbTipoCard)
        Me.pnTopAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTopAll.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTopAll.Location = New System.Drawing.Point(0, 0)
        Me.pnTopAll.Name = "pnTopAll"
        Me.pnTopAll.NTSActiveTrasparency = True
        Me.pnTopAll.Size = New System.Drawing.Size(361, 21)
        Me.pnTopAll.TabIndex = 4
        Me.pnTopAll.Text = "NtsPanel1"
        '
        'lbTipoCard
        '
        Me.lbTipoCard.AutoSize = True
        Me.lbTipoCard.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoCard.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbTipoCard.Location = New System.Drawing.Point(3, 3)
        Me.lbTipoCard.Name = "lbTipoCard"
        Me.lbTipoCard.NTSDbField = ""
        Me.lbTipoCard.Size = New System.Drawing.Size(73, 13)
        Me.lbTipoCard.TabIndex = 1
        Me.lbTipoCard.Text = "Tipi tessera"
        Me.lbTipoCard.Tooltip = ""
        Me.lbTipoCard.UseMnemonic = False
        '
        'pnRight
        '
        Me.pnRight.AllowDrop = True
        Me.pnRight.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnRight.Appearance.Options.UseBackColor = True
        Me.pnRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnRight.Controls.Add(Me.grLink)
        Me.pnRight.Controls.Add(Me.pnTopRight)
        Me.pnRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnRight.Location = New System.Drawing.Point(361, 0)
        Me.pnRight.Name = "pnRight"
        Me.pnRight.NTSActiveTrasparency = True
        Me.pnRight.Size = New System.Drawing.Size(327, 348)
        Me.pnRight.TabIndex = 3
        Me.pnRight.Text = "NtsPanel1"
        '
        'grLink
        '
        Me.grLink.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grLink.EmbeddedNavigator.Name = ""
        Me.grLink.Location = New System.Drawing.Point(0, 21)
        Me.grLink.MainView = Me.grvLink
        Me.grLink.Name = "grLink"
        Me.grLink.Size = New System.Drawing.Size(327, 327)
        Me.grLink.TabIndex = 2
        Me.grLink.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvLink})
        '
        'grvLink
        '
        Me.grvLink.ActiveFilterEnabled = False
        Me.grvLink.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.rel_codrepr, Me.xx_codrepr, Me.rel_abilitato, Me.rel_prior})
        Me.grvLink.Enabled = True
        Me.grvLink.GridControl = Me.grLink
        Me.grvLink.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvLink.MinRowHeight = 14
        Me.grvLink.Name = "grvLink"
        Me.grvLink.NTSAllowDelete = True
        Me.grvLink.NTSAllowInsert = True
        Me.grvLink.NTSAllowUpdate = True
        Me.grvLink.NTSMenuContext = Nothing
        Me.grvLink.OptionsCustomization.AllowRowSizing = True
        Me.grvLink.OptionsFilter.AllowFilterEditor = False
        Me.grvLink.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvLink.OptionsNavigation.UseTabKey = False
        Me.grvLink.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvLink.OptionsView.ColumnAutoWidth = False
        Me.grvLink.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvLink.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvLink.OptionsView.ShowGroupPanel = False
        Me.grvLink.RowHeight = 14
        '
        'rel_codrepr
        '
        Me.rel_codrepr.AppearanceCell.Options.UseBackColor = True
        Me.rel_codrepr.AppearanceCell.Options.UseTextOptions = True
        Me.rel_codrepr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rel_codrepr.Caption = "Promozione"
        Me.rel_codrepr.Enabled = True
        Me.rel_codrepr.FieldName = "rel_codrepr"
        Me.rel_codrepr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rel_codrepr.Name = "rel_codrepr"
        Me.rel_codrepr.NTSRepositoryComboBox = Nothing
        Me.rel_codrepr.NTSRepositoryItemCheck = Nothing
        Me.rel_codrepr.NTSRepositoryItemMemo = Nothing
        Me.rel_codrepr.NTSRepositoryItemText = Nothing
        Me.rel_codrepr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.rel_codrepr.OptionsFilter.AllowFilter = False
        Me.rel_codrepr.Visible = True
        Me.rel_codrepr.VisibleIndex = 0
        '
        'xx_codrepr
        '
        Me.xx_codrepr.AppearanceCell.Options.UseBackColor = True
        Me.xx_codrepr.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codrepr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codrepr.Caption = "Descr."
        Me.xx_codrepr.Enabled = False
        Me.xx_codrepr.FieldName = "xx_codrepr"
        Me.xx_codrepr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codrepr.Name = "xx_codrepr"
        Me.xx_codrepr.NTSRepositoryComboBox = Nothing
        Me.xx_codrepr.NTSRepositoryItemCheck = Nothing
        Me.xx_codrepr.NTSRepositoryItemMemo = Nothing
        Me.xx_codrepr.NTSRepositoryItemText = Nothing
        Me.xx_codrepr.OptionsColumn.AllowEdit = False
        Me.xx_codrepr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_codrepr.OptionsColumn.ReadOnly = True
        Me.xx_codrepr.OptionsFilter.AllowFilter = False
        Me.xx_codrepr.Visible = True
        Me.xx_codrepr.VisibleIndex = 1
        '
        'rel_abilitato
        '
        Me.rel_abilitato.AppearanceCell.Options.UseBackColor = True
        Me.rel_abilitato.AppearanceCell.Options.UseTextOptions = True
        Me.rel_abilitato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rel_abilitato.Caption = "Abilitato"
        Me.rel_abilitato.Enabled = True
        Me.rel_abilitato.FieldName = "rel_abilitato"
        Me.rel_abilitato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rel_abilitato.Name = "rel_abilitato"
        Me.rel_abilitato.NTSRepositoryComboBox = Nothing
        Me.rel_abilitato.NTSRepositoryItemCheck = Nothing
        Me.rel_abilitato.NTSRepositoryItemMemo = Nothing
        Me.rel_abilitato.NTSRepositoryItemText = Nothing
        Me.rel_abilitato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.rel_abilitato.OptionsFilter.AllowFilter = False
        Me.rel_abilitato.Visible = True
        Me.rel_abilitato.VisibleIndex = 2
        '
        'rel_prior
        '
        Me.rel_prior.AppearanceCell.Options.UseBackColor = True
        Me.rel_prior.AppearanceCell.Options.UseTextOptions = True
        Me.rel_prior.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rel_prior.Caption = "Prior."
        Me.rel_prior.Enabled = True
        Me.rel_prior.FieldName = "rel_prior"
        Me.rel_prior.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.rel_prior.Name = "rel_prior"
        Me.rel_prior.NTSRepositoryComboBox = Nothing
        Me.rel_prior.NTSRepositoryItemCheck = Nothing
        Me.rel_prior.NTSRepositoryItemMemo = Nothing
        Me.rel_prior.NTSRepositoryItemText = Nothing
        Me.rel_prior.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.rel_prior.OptionsFilter.AllowFilter = False
        Me.rel_prior.Visible = True
        Me.rel_prior.VisibleIndex = 3
        '
        'pnTopRight
        '
        Me.pnTopRight.AllowDrop = True
        Me.pnTopRight.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTopRight.Appearance.Options.UseBackColor = True
        Me.pnTopRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTopRight.Controls.Add(Me.lbPromo)
        Me.pnTopRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTopRight.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTopRight.Location = New System.Drawing.Point(0, 0)
        Me.pnTopRight.Name = "pnTopRight"
        Me.pnTopRight.NTSActiveTrasparency = True
        Me.pnTopRight.Size = New System.Drawing.Size(327, 21)
        Me.pnTopRight.TabIndex = 3
        Me.pnTopRight.Text = "NtsPanel1"
        '
        'lbPromo
        '
        Me.lbPromo.AutoSize = True
        Me.lbPromo.BackColor = System.Drawing.Color.Transparent
        Me.lbPromo.Location = New System.Drawing.Point(3, 3)
        Me.lbPromo.Name = "lbPromo"
        Me.lbPromo.NTSDbField = ""
        Me.lbPromo.Size = New System.Drawing.Size(89, 13)
        Me.lbPromo.TabIndex = 0
        Me.lbPromo.Text = "Promozioni attive"
        Me.lbPromo.Tooltip = ""
        Me.lbPromo.UseMnemonic = False
        '
        'pnBottom
        '
        Me.pnBottom.AllowDrop = True
        Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottom.Appearance.Options.UseBackColor = True
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.lbCatal)
        Me.pnBottom.Controls.Add(Me.lbCatalogo)
        Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(0, 348)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.NTSActiveTrasparency = True
        Me.pnBottom.Size = New System.Drawing.Size(688, 26)
        Me.pnBottom.TabIndex = 5
        Me.pnBottom.Text = "NtsPanel1"
        '
        'lbCatal
        '
        Me.lbCatal.AutoSize = True
        Me.lbCatal.BackColor = System.Drawing.Color.Transparent
        Me.lbCatal.Location = New System.Drawing.Point(123, 6)
        Me.lbCatal.Name = "lbCatal"
        Me.lbCatal.NTSDbField = ""
        Me.lbCatal.Size = New System.Drawing.Size(47, 13)
        Me.lbCatal.TabIndex = 1
        Me.lbCatal.Text = "nessuno"
        Me.lbCatal.Tooltip = ""
        Me.lbCatal.UseMnemonic = False
        '
        'lbCatalogo
        '
        Me.lbCatalogo.AutoSize = True
        Me.lbCatalogo.BackColor = System.Drawing.Color.Transparent
        Me.lbCatalogo.Location = New System.Drawing.Point(3, 6)
        Me.lbCatalogo.Name = "lbCatalogo"
        Me.lbCatalogo.NTSDbField = ""
        Me.lbCatalogo.Size = New System.Drawing.Size(114, 13)
        Me.lbCatalogo.TabIndex = 0
        Me.lbCatalogo.Text = "Catalogo premi attivo:"
        Me.lbCatalogo.Tooltip = ""
        Me.lbCatalogo.UseMnemonic = False
        '
        'FRMRETIPT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(688, 404)
        Me.Controls.Add(Me.pnTipt)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpButton = True
        Me.Name = "FRMRETIPT"
        Me.NTSLastControlFocussed = Me.grTipt
        Me.Text = "TIPI TESSERA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTipt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTipt.ResumeLayout(False)
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAll.ResumeLayout(False)
        CType(Me.grTipt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvTipt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTopAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTopAll.ResumeLayout(False)
        Me.pnTopAll.PerformLayout()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRight.ResumeLayout(False)
        CType(Me.grLink, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvLink, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTopRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTopRight.ResumeLayout(False)
        Me.pnTopRight.PerformLayout()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        Me.pnBottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
