Partial Class FRMMGLIAR
    Inherits SytaVan.FRM__CHIL

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbImpostaStampante As SytaVan.NTSBarMenuItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampa As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaVideo As SytaVan.NTSBarButtonItem
    Public WithEvents grLiar As SytaVan.NTSGrid
    Public WithEvents grvLiar As SytaVan.NTSGridView
    Public WithEvents ar_codart As SytaVan.NTSGridColumn
    Public WithEvents ar_descr As SytaVan.NTSGridColumn
    Public WithEvents ar_unmis As SytaVan.NTSGridColumn
    Public WithEvents ar_conver As SytaVan.NTSGridColumn
    Public WithEvents ar_qtacon2 As SytaVan.NTSGridColumn
    Public WithEvents ar_pesoca As SytaVan.NTSGridColumn
    Public WithEvents ar_scomin As SytaVan.NTSGridColumn
    Public WithEvents ar_rrfence As SytaVan.NTSGridColumn
    Public WithEvents ar_polriord As SytaVan.NTSGridColumn
    Public WithEvents ar_minord As SytaVan.NTSGridColumn
    Public WithEvents ar_sublotto As SytaVan.NTSGridColumn
    Public WithEvents ar_scomax As SytaVan.NTSGridColumn
    Public WithEvents ar_misura1 As SytaVan.NTSGridColumn
    Public WithEvents ar_misura2 As SytaVan.NTSGridColumn
    Public WithEvents ar_ricar1 As SytaVan.NTSGridColumn
    Public WithEvents ar_ricar2 As SytaVan.NTSGridColumn
    Public WithEvents ar_misura3 As SytaVan.NTSGridColumn
    Public WithEvents pnPanel1 As SytaVan.NTSPanel
    Public WithEvents pnPanel2 As SytaVan.NTSPanel
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents ar_pesonet As SytaVan.NTSGridColumn
    Public WithEvents ar_volume As SytaVan.NTSGridColumn
    Public WithEvents fmTrend As SytaVan.NTSGroupBox
    Public WithEvents lbSecondoPeriodoFin As SytaVan.NTSLabel
    Public WithEvents lbPrimoPeriodoFin As SytaVan.NTSLabel
    Public WithEvents lbSecondoPeriodoIni As SytaVan.NTSLabel
    Public WithEvents lbPrimoPeriodoIni As SytaVan.NTSLabel
    Public WithEvents edPrimoPeriodoFin As SytaVan.NTSLabel
    Public WithEvents edPrimoPeriodoIni As SytaVan.NTSLabel
    Public WithEvents edSecondoPeriodoFin As SytaVan.NTSLabel
    Public WithEvents edSecondoPeriodoIni As SytaVan.NTSLabel
    Public WithEvents pnPulsanti As SytaVan.NTSPanel
    Public WithEvents edAammggIni As SytaVan.NTSLabel
    Public WithEvents lbAammggFin As SytaVan.NTSLabel
    Public WithEvents lbAammggIni As SytaVan.NTSLabel
    Public WithEvents edAammggFin As SytaVan.NTSLabel
    Public WithEvents ar_magaz As SytaVan.NTSGridColumn
    Public WithEvents xx_magaz As SytaVan.NTSGridColumn
    Public WithEvents ar_fase As SytaVan.NTSGridColumn
    Public WithEvents xx_fase As SytaVan.NTSGridColumn

    'NOTE: the following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMMGLIAR))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbCancella = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbImpostaStampante = New SytaVan.NTSBarMenuItem
        Me.tlbStampa = New SytaVan.NTSBarButtonItem
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.grLiar = New SytaVan.NTSGrid
        Me.grvLiar = New SytaVan.NTSGridView
        Me.ar_magaz = New SytaVan.NTSGridColumn
        Me.xx_magaz = New SytaVan.NTSGridColumn
        Me.ar_fase = New SytaVan.NTSGridColumn
        Me.xx_fase = New SytaVan.NTSGridColumn
        Me.ar_codart = New SytaVan.NTSGridColumn
        Me.ar_descr = New SytaVan.NTSGridColumn
        Me.ar_unmis = New SytaVan.NTSGridColumn
        Me.ar_conver = New SytaVan.NTSGridColumn
        Me.ar_qtacon2 = New SytaVan.NTSGridColumn
        Me.ar_pesoca = New SytaVan.NTSGridColumn
        Me.ar_scomin = New SytaVan.NTSGridColumn
        Me.ar_rrfence = New SytaVan.NTSGridColumn
        Me.ar_polriord = New SytaVan.NTSGridColumn
        Me.ar_minord = New SytaVan.NTSGridColumn
        Me.ar_sublotto = New SytaVan.NTSGridColumn
        Me.ar_scomax = New SytaVan.NTSGridColumn
        Me.ar_misura1 = New SytaVan.NTSGridColumn
        Me.ar_misura2 = New SytaVan.NTSGridColumn
        Me.ar_ricar1 = New SytaVan.NTSGridColumn
        Me.ar_ricar2 = New SytaVan.NTSGridColumn
        Me.ar_misura3 = New SytaVan.NTSGridColumn
        Me.ar_pesonet = New SytaVan.NTSGridColumn
        Me.ar_volume = New SytaVan.NTSGridColumn
        Me.pnPanel1 = New SytaVan.NTSPanel
        Me.pnPanel2 = New SytaVan.NTSPanel
        Me.edAammggFin = New SytaVan.NTSLabel
        Me.edAammggIni = New SytaVan.NTSLabel
        Me.lbAammggFin = New SytaVan.NTSLabel
        Me.lbAammggIni = New SytaVan.NTSLabel
        Me.pnPulsanti = New SytaVan.NTSPanel
        Me.cmdOk = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.fmTrend = New SytaVan.NTSGroupBox
        Me.edSecondoPeriodoFin = New SytaVan.NTSLabel
        Me.edSecondoPeriodoIni = New SytaVan.NTSLabel
        Me.edPrimoPeriodoFin = New SytaVan.NTSLabel
        Me.edPrimoPeriodoIni = New SytaVan.NTSLabel
        Me.lbSecondoPeriodoFin = New SytaVan.NTSLabel
        Me.lbPrimoPeriodoFin = New SytaVan.NTSLabel
        Me.lbSecondoPeriodoIni = New SytaVan.NTSLabel
        Me.lbPrimoPeriodoIni = New SytaVan.NTSLabel
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grLiar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvLiar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPanel1.SuspendLayout()
        CType(Me.pnPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPanel2.SuspendLayout()
        CType(Me.pnPulsanti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPulsanti.SuspendLayout()
        CType(Me.fmTrend, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTrend.SuspendLayout()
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
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbSalva, Me.tlbRipristina, Me.tlbCancella, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbGuida, Me.tlbEsci, Me.tlbStampa, Me.tlbStampaVideo})
        Me.NtsBarManager1.MaxItemId = 13
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.Id = 0
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 1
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
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 7
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta Stampante"
        Me.tlbImpostaStampante.Id = 8
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.NTSIsCheckBox = False
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.Id = 11
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "Stampa a Video"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.Id = 12
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 9
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 10
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'grLiar
        '
        Me.grLiar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grLiar.EmbeddedNavigator.Name = ""
        Me.grLiar.Location = New System.Drawing.Point(0, 0)
        Me.grLiar.MainView = Me.grvLiar
        Me.grLiar.Name = "grLiar"
        Me.grLiar.Size = New System.Drawing.Size(724, 333)
        Me.grLiar.TabIndex = 4
        Me.grLiar.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvLiar})
        '
        'grvLiar
        '
        Me.grvLiar.ActiveFilterEnabled = False
        Me.ar_magaz.AppearanceCell.Options.UseBackColor = True
        Me.ar_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.ar_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_magaz.Caption = "Magazzino"
        Me.ar_magaz.Enabled = False
        Me.ar_magaz.FieldName = "ar_magaz"
        Me.ar_magaz.Name = "ar_magaz"
        Me.ar_magaz.NTSRepositoryComboBox = Nothing
        Me.ar_magaz.NTSRepositoryItemCheck = Nothing
        Me.ar_magaz.NTSRepositoryItemMemo = Nothing
        Me.ar_magaz.NTSRepositoryItemText = Nothing
        Me.ar_magaz.OptionsColumn.AllowEdit = False
        Me.ar_magaz.OptionsColumn.ReadOnly = True
        Me.ar_magaz.Visible = True
        Me.ar_magaz.VisibleIndex = 18
        Me.xx_magaz.AppearanceCell.Options.UseBackColor = True
        Me.xx_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.xx_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_magaz.Caption = "Descr. magazz."
        Me.xx_magaz.Enabled = False
        Me.xx_magaz.FieldName = "xx_magaz"
        Me.xx_magaz.Name = "xx_magaz"
        Me.xx_magaz.NTSRepositoryComboBox = Nothing
        Me.xx_magaz.NTSRepositoryItemCheck = Nothing
        Me.xx_magaz.NTSRepositoryItemMemo = Nothing
        Me.xx_magaz.NTSRepositoryItemText = Nothing
        Me.xx_magaz.OptionsColumn.AllowEdit = False
        Me.xx_magaz.OptionsColumn.ReadOnly = True
        Me.xx_magaz.Visible = True
        Me.xx_magaz.VisibleIndex = 19
        Me.ar_fase.AppearanceCell.Options.UseBackColor = True
        Me.ar_fase.AppearanceCell.Options.UseTextOptions = True
        Me.ar_fase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_fase.Caption = "Fase"
        Me.ar_fase.Enabled = False
        Me.ar_fase.FieldName = "ar_fase"
        Me.ar_fase.Name = "ar_fase"
        Me.ar_fase.NTSRepositoryComboBox = Nothing
        Me.ar_fase.NTSRepositoryItemCheck = Nothing
        Me.ar_fase.NTSRepositoryItemMemo = Nothing
        Me.ar_fase.NTSRepositoryItemText = Nothing
        Me.ar_fase.OptionsColumn.AllowEdit = False
        Me.ar_fase.OptionsColumn.ReadOnly = True
        Me.ar_fase.Visible = True
        Me.ar_fase.VisibleIndex = 20
        Me.xx_fase.AppearanceCell.Options.UseBackColor = True
        Me.xx_fase.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fase.Caption = "Descr. fase"
        Me.xx_fase.Enabled = False
        Me.xx_fase.FieldName = "xx_fase"
        Me.xx_fase.Name = "xx_fase"
        Me.xx_fase.NTSRepositoryComboBox = Nothing
        Me.xx_fase.NTSRepositoryItemCheck = Nothing
        Me.xx_fase.NTSRepositoryItemMemo = Nothing
        Me.xx_fase.NTSRepositoryItemText = Nothing
        Me.xx_fase.OptionsColumn.AllowEdit = False
        Me.xx_fase.OptionsColumn.ReadOnly = True
        Me.xx_fase.Visible = True
        Me.xx_fase.VisibleIndex = 21
        Me.grvLiar.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ar_codart, Me.ar_descr, Me.ar_unmis, Me.ar_conver, Me.ar_qtacon2, Me.ar_pesoca, Me.ar_scomin, Me.ar_rrfence, Me.ar_polriord, Me.ar_minord, Me.ar_sublotto, Me.ar_scomax, Me.ar_misura1, Me.ar_misura2, Me.ar_ricar1, Me.ar_ricar2, Me.ar_misura3, Me.ar_pesonet, Me.ar_volume, Me.ar_magaz, Me.xx_magaz, Me.ar_fase, Me.xx_fase})
        Me.grvLiar.CustomizationFormBounds = New System.Drawing.Rectangle(592, 326, 208, 170)
        Me.grvLiar.Enabled = True
        Me.grvLiar.GridControl = Me.grLiar
        Me.grvLiar.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvLiar.Name = "grvLiar"
        Me.grvLiar.NTSAllowDelete = True
        Me.grvLiar.NTSAllowInsert = True
        Me.grvLiar.NTSAllowUpdate = True
        Me.grvLiar.NTSMenuContext = Nothing
        Me.grvLiar.OptionsCustomization.AllowRowSizing = True
        Me.grvLiar.OptionsFilter.AllowFilterEditor = False
        Me.grvLiar.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvLiar.OptionsNavigation.UseTabKey = False
        Me.grvLiar.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvLiar.OptionsView.ColumnAutoWidth = False
        Me.grvLiar.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvLiar.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvLiar.OptionsView.ShowGroupPanel = False
        Me.grvLiar.RowHeight = 14
        '
        'ar_codart
        '
        Me.ar_codart.AppearanceCell.Options.UseBackColor = True
        Me.ar_codart.AppearanceCell.Options.UseTextOptions = True
        Me.ar_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_codart.Caption = "Articolo"
        Me.ar_codart.Enabled = False
        Me.ar_codart.FieldName = "ar_codart"
        Me.ar_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_codart.Name = "ar_codart"
        Me.ar_codart.NTSRepositoryComboBox = Nothing
        Me.ar_codart.NTSRepositoryItemCheck = Nothing
        Me.ar_codart.NTSRepositoryItemMemo = Nothing
        Me.ar_codart.NTSRepositoryItemText = Nothing
        Me.ar_codart.OptionsColumn.AllowEdit = False
        Me.ar_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_codart.OptionsColumn.ReadOnly = True
        Me.ar_codart.OptionsFilter.AllowFilter = False
        Me.ar_codart.Visible = True
        Me.ar_codart.VisibleIndex = 0
        '
        'ar_descr
        '
        Me.ar_descr.AppearanceCell.Options.UseBackColor = True
        Me.ar_descr.AppearanceCell.Options.UseTextOptions = True
        Me.ar_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_descr.Caption = "Descrizione"
        Me.ar_descr.Enabled = False
        Me.ar_descr.FieldName = "ar_descr"
        Me.ar_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_descr.Name = "ar_descr"
        Me.ar_descr.NTSRepositoryComboBox = Nothing
        Me.ar_descr.NTSRepositoryItemCheck = Nothing
        Me.ar_descr.NTSRepositoryItemMemo = Nothing
        Me.ar_descr.NTSRepositoryItemText = Nothing
        Me.ar_descr.OptionsColumn.AllowEdit = False
        Me.ar_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_descr.OptionsColumn.ReadOnly = True
        Me.ar_descr.OptionsFilter.AllowFilter = False
        Me.ar_descr.Visible = True
        Me.ar_descr.VisibleIndex = 1
        '
        'ar_unmis
        '
        Me.ar_unmis.AppearanceCell.Options.UseBackColor = True
        Me.ar_unmis.AppearanceCell.Options.UseTextOptions = True
        Me.ar_unmis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_unmis.Caption = "U.M."
        Me.ar_unmis.Enabled = False
        Me.ar_unmis.FieldName = "ar_unmis"
        Me.ar_unmis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_unmis.Name = "ar_unmis"
        Me.ar_unmis.NTSRepositoryComboBox = Nothing
        Me.ar_unmis.NTSRepositoryItemCheck = Nothing
        Me.ar_unmis.NTSRepositoryItemMemo = Nothing
        Me.ar_unmis.NTSRepositoryItemText = Nothing
        Me.ar_unmis.OptionsColumn.AllowEdit = False
        Me.ar_unmis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_unmis.OptionsColumn.ReadOnly = True
        Me.ar_unmis.OptionsFilter.AllowFilter = False
        '
        'ar_conver
        '
        Me.ar_conver.AppearanceCell.Options.UseBackColor = True
        Me.ar_conver.AppearanceCell.Options.UseTextOptions = True
        Me.ar_conver.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_conver.Caption = "Qtà scaricata"
        Me.ar_conver.Enabled = False
        Me.ar_conver.FieldName = "ar_conver"
        Me.ar_conver.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_conver.Name = "ar_conver"
        Me.ar_conver.NTSRepositoryComboBox = Nothing
        Me.ar_conver.NTSRepositoryItemCheck = Nothing
        Me.ar_conver.NTSRepositoryItemMemo = Nothing
        Me.ar_conver.NTSRepositoryItemText = Nothing
        Me.ar_conver.OptionsColumn.AllowEdit = False
        Me.ar_conver.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_conver.OptionsColumn.ReadOnly = True
        Me.ar_conver.OptionsFilter.AllowFilter = False
        Me.ar_conver.Visible = True
        Me.ar_conver.VisibleIndex = 2
        '
        'ar_qtacon2
        '
        Me.ar_qtacon2.AppearanceCell.Options.UseBackColor = True
        Me.ar_qtacon2.AppearanceCell.Options.UseTextOptions = True
        Me.ar_qtacon2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_qtacon2.Caption = "Qtà media giornaliera"
        Me.ar_qtacon2.Enabled = False
        Me.ar_qtacon2.FieldName = "ar_qtacon2"
        Me.ar_qtacon2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_qtacon2.Name = "ar_qtacon2"
        Me.ar_qtacon2.NTSRepositoryComboBox = Nothing
        Me.ar_qtacon2.NTSRepositoryItemCheck = Nothing
        Me.ar_qtacon2.NTSRepositoryItemMemo = Nothing
        Me.ar_qtacon2.NTSRepositoryItemText = Nothing
        Me.ar_qtacon2.OptionsColumn.AllowEdit = False
        Me.ar_qtacon2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_qtacon2.OptionsColumn.ReadOnly = True
        Me.ar_qtacon2.OptionsFilter.AllowFilter = False
        Me.ar_qtacon2.Visible = True
        Me.ar_qtacon2.VisibleIndex = 3
        '
        'ar_pesoca
        '
        Me.ar_pesoca.AppearanceCell.Options.UseBackColor = True
        Me.ar_pesoca.AppearanceCell.Options.UseTextOptions = True
        Me.ar_pesoca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_pesoca.Caption = "Nuova scorta minima"
        Me.ar_pesoca.Enabled = True
        Me.ar_pesoca.FieldName = "ar_pesoca"
        Me.ar_pesoca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_pesoca.Name = "ar_pesoca"
        Me.ar_pesoca.NTSRepositoryComboBox = Nothing
        Me.ar_pesoca.NTSRepositoryItemCheck = Nothing
        Me.ar_pesoca.NTSRepositoryItemMemo = Nothing
        Me.ar_pesoca.NTSRepositoryItemText = Nothing
        Me.ar_pesoca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_pesoca.OptionsFilter.AllowFilter = False
        Me.ar_pesoca.Visible = True
        Me.ar_pesoca.VisibleIndex = 4
        '
        'ar_scomin
        '
        Me.ar_scomin.AppearanceCell.Options.UseBackColor = True
        Me.ar_scomin.AppearanceCell.Options.UseTextOptions = True
        Me.ar_scomin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_scomin.Caption = "Scorta minima originaria"
        Me.ar_scomin.Enabled = False
        Me.ar_scomin.FieldName = "ar_scomin"
        Me.ar_scomin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_scomin.Name = "ar_scomin"
        Me.ar_scomin.NTSRepositoryComboBox = Nothing
        Me.ar_scomin.NTSRepositoryItemCheck = Nothing
        Me.ar_scomin.NTSRepositoryItemMemo = Nothing
        Me.ar_scomin.NTSRepositoryItemText = Nothing
        Me.ar_scomin.OptionsColumn.AllowEdit = False
        Me.ar_scomin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_scomin.OptionsColumn.ReadOnly = True
        Me.ar_scomin.OptionsFilter.AllowFilter = False
        Me.ar_scomin.Visible = True
        Me.ar_scomin.VisibleIndex = 5
        '
        'ar_rrfence
        '
        Me.ar_rrfence.AppearanceCell.Options.UseBackColor = True
        Me.ar_rrfence.AppearanceCell.Options.UseTextOptions = True
        Me.ar_rrfence.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_rrfence.Caption = "RR Fence"
        Me.ar_rrfence.Enabled = False
        Me.ar_rrfence.FieldName = "ar_rrfence"
        Me.ar_rrfence.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_rrfence.Name = "ar_rrfence"
        Me.ar_rrfence.NTSRepositoryComboBox = Nothing
        Me.ar_rrfence.NTSRepositoryItemCheck = Nothing
        Me.ar_rrfence.NTSRepositoryItemMemo = Nothing
        Me.ar_rrfence.NTSRepositoryItemText = Nothing
        Me.ar_rrfence.OptionsColumn.AllowEdit = False
        Me.ar_rrfence.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_rrfence.OptionsColumn.ReadOnly = True
        Me.ar_rrfence.OptionsFilter.AllowFilter = False
        Me.ar_rrfence.Visible = True
        Me.ar_rrfence.VisibleIndex = 6
        '
        'ar_polriord
        '
        Me.ar_polriord.AppearanceCell.Options.UseBackColor = True
        Me.ar_polriord.AppearanceCell.Options.UseTextOptions = True
        Me.ar_polriord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_polriord.Caption = "Politica di riordino"
        Me.ar_polriord.Enabled = False
        Me.ar_polriord.FieldName = "ar_polriord"
        Me.ar_polriord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_polriord.Name = "ar_polriord"
        Me.ar_polriord.NTSRepositoryComboBox = Nothing
        Me.ar_polriord.NTSRepositoryItemCheck = Nothing
        Me.ar_polriord.NTSRepositoryItemMemo = Nothing
        Me.ar_polriord.NTSRepositoryItemText = Nothing
        Me.ar_polriord.OptionsColumn.AllowEdit = False
        Me.ar_polriord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_polriord.OptionsColumn.ReadOnly = True
        Me.ar_polriord.OptionsFilter.AllowFilter = False
        Me.ar_polriord.Visible = True
        Me.ar_polriord.VisibleIndex = 7
        '
        'ar_minord
        '
        Me.ar_minord.AppearanceCell.Options.UseBackColor = True
        Me.ar_minord.AppearanceCell.Options.UseTextOptions = True
        Me.ar_minord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_minord.Caption = "Qtà lotto standard"
        Me.ar_minord.Enabled = False
        Me.ar_minord.FieldName = "ar_minord"
        Me.ar_minord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_minord.Name = "ar_minord"
        Me.ar_minord.NTSRepositoryComboBox = Nothing
        Me.ar_minord.NTSRepositoryItemCheck = Nothing
        Me.ar_minord.NTSRepositoryItemMemo = Nothing
        Me.ar_minord.NTSRepositoryItemText = Nothing
        Me.ar_minord.OptionsColumn.AllowEdit = False
        Me.ar_minord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_minord.OptionsColumn.ReadOnly = True
        Me.ar_minord.OptionsFilter.AllowFilter = False
        Me.ar_minord.Visible = True
        Me.ar_minord.VisibleIndex = 8
        '
        'ar_sublotto
        '
        Me.ar_sublotto.AppearanceCell.Options.UseBackColor = True
        Me.ar_sublotto.AppearanceCell.Options.UseTextOptions = True
        Me.ar_sublotto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_sublotto.Caption = "Sottolotto"
        Me.ar_sublotto.Enabled = False
        Me.ar_sublotto.FieldName = "ar_sublotto"
        Me.ar_sublotto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_sublotto.Name = "ar_sublotto"
        Me.ar_sublotto.NTSRepositoryComboBox = Nothing
        Me.ar_sublotto.NTSRepositoryItemCheck = Nothing
        Me.ar_sublotto.NTSRepositoryItemMemo = Nothing
        Me.ar_sublotto.NTSRepositoryItemText = Nothing
        Me.ar_sublotto.OptionsColumn.AllowEdit = False
        Me.ar_sublotto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_sublotto.OptionsColumn.ReadOnly = True
        Me.ar_sublotto.OptionsFilter.AllowFilter = False
        Me.ar_sublotto.Visible = True
        Me.ar_sublotto.VisibleIndex = 9
        '
        'ar_scomax
        '
        Me.ar_scomax.AppearanceCell.Options.UseBackColor = True
        Me.ar_scomax.AppearanceCell.Options.UseTextOptions = True
        Me.ar_scomax.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_scomax.Caption = "Scorta massima originaria"
        Me.ar_scomax.Enabled = False
        Me.ar_scomax.FieldName = "ar_scomax"
        Me.ar_scomax.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_scomax.Name = "ar_scomax"
        Me.ar_scomax.NTSRepositoryComboBox = Nothing
        Me.ar_scomax.NTSRepositoryItemCheck = Nothing
        Me.ar_scomax.NTSRepositoryItemMemo = Nothing
        Me.ar_scomax.NTSRepositoryItemText = Nothing
        Me.ar_scomax.OptionsColumn.AllowEdit = False
        Me.ar_scomax.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_scomax.OptionsColumn.ReadOnly = True
        Me.ar_scomax.OptionsFilter.AllowFilter = False
        Me.ar_scomax.Visible = True
        Me.ar_scomax.VisibleIndex = 10
        '
        'ar_misura1
        '
        Me.ar_misura1.AppearanceCell.Options.UseBackColor = True
        Me.ar_misura1.AppearanceCell.Options.UseTextOptions = True
        Me.ar_misura1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_misura1.Caption = "Qtà impegni residui"
        Me.ar_misura1.Enabled = False
        Me.ar_misura1.FieldName = "ar_misura1"
        Me.ar_misura1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_misura1.Name = "ar_misura1"
        Me.ar_misura1.NTSRepositoryComboBox = Nothing
        Me.ar_misura1.NTSRepositoryItemCheck = Nothing
        Me.ar_misura1.NTSRepositoryItemMemo = Nothing
        Me.ar_misura1.NTSRepositoryItemText = Nothing
        Me.ar_misura1.OptionsColumn.AllowEdit = False
        Me.ar_misura1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_misura1.OptionsColumn.ReadOnly = True
        Me.ar_misura1.OptionsFilter.AllowFilter = False
        Me.ar_misura1.Visible = True
        Me.ar_misura1.VisibleIndex = 11
        '
        'ar_misura2
        '
        Me.ar_misura2.AppearanceCell.Options.UseBackColor = True
        Me.ar_misura2.AppearanceCell.Options.UseTextOptions = True
        Me.ar_misura2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_misura2.Caption = "Qtà imp. tot. periodo"
        Me.ar_misura2.Enabled = False
        Me.ar_misura2.FieldName = "ar_misura2"
        Me.ar_misura2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_misura2.Name = "ar_misura2"
        Me.ar_misura2.NTSRepositoryComboBox = Nothing
        Me.ar_misura2.NTSRepositoryItemCheck = Nothing
        Me.ar_misura2.NTSRepositoryItemMemo = Nothing
        Me.ar_misura2.NTSRepositoryItemText = Nothing
        Me.ar_misura2.OptionsColumn.AllowEdit = False
        Me.ar_misura2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_misura2.OptionsColumn.ReadOnly = True
        Me.ar_misura2.OptionsFilter.AllowFilter = False
        Me.ar_misura2.Visible = True
        Me.ar_misura2.VisibleIndex = 12
        '
        'ar_ricar1
        '
        Me.ar_ricar1.AppearanceCell.Options.UseBackColor = True
        Me.ar_ricar1.AppearanceCell.Options.UseTextOptions = True
        Me.ar_ricar1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_ricar1.Caption = "Esistenza"
        Me.ar_ricar1.Enabled = False
        Me.ar_ricar1.FieldName = "ar_ricar1"
        Me.ar_ricar1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_ricar1.Name = "ar_ricar1"
        Me.ar_ricar1.NTSRepositoryComboBox = Nothing
        Me.ar_ricar1.NTSRepositoryItemCheck = Nothing
        Me.ar_ricar1.NTSRepositoryItemMemo = Nothing
        Me.ar_ricar1.NTSRepositoryItemText = Nothing
        Me.ar_ricar1.OptionsColumn.AllowEdit = False
        Me.ar_ricar1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_ricar1.OptionsColumn.ReadOnly = True
        Me.ar_ricar1.OptionsFilter.AllowFilter = False
        Me.ar_ricar1.Visible = True
        Me.ar_ricar1.VisibleIndex = 13
        '
        'ar_ricar2
        '
        Me.ar_ricar2.AppearanceCell.Options.UseBackColor = True
        Me.ar_ricar2.AppearanceCell.Options.UseTextOptions = True
        Me.ar_ricar2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_ricar2.Caption = "Disp. netta"
        Me.ar_ricar2.Enabled = False
        Me.ar_ricar2.FieldName = "ar_ricar2"
        Me.ar_ricar2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_ricar2.Name = "ar_ricar2"
        Me.ar_ricar2.NTSRepositoryComboBox = Nothing
        Me.ar_ricar2.NTSRepositoryItemCheck = Nothing
        Me.ar_ricar2.NTSRepositoryItemMemo = Nothing
        Me.ar_ricar2.NTSRepositoryItemText = Nothing
        Me.ar_ricar2.OptionsColumn.AllowEdit = False
        Me.ar_ricar2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_ricar2.OptionsColumn.ReadOnly = True
        Me.ar_ricar2.OptionsFilter.AllowFilter = False
        Me.ar_ricar2.Visible = True
        Me.ar_ricar2.VisibleIndex = 14
        '
        'ar_misura3
        '
        Me.ar_misura3.AppearanceCell.Options.UseBackColor = True
        Me.ar_misura3.AppearanceCell.Options.UseTextOptions = True
        Me.ar_misura3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_misura3.Caption = "Disponibilità"
        Me.ar_misura3.Enabled = False
        Me.ar_misura3.FieldName = "ar_misura3"
        Me.ar_misura3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_misura3.Name = "ar_misura3"
        Me.ar_misura3.NTSRepositoryComboBox = Nothing
        Me.ar_misura3.NTSRepositoryItemCheck = Nothing
        Me.ar_misura3.NTSRepositoryItemMemo = Nothing
        Me.ar_misura3.NTSRepositoryItemText = Nothing
        Me.ar_misura3.OptionsColumn.AllowEdit = False
        Me.ar_misura3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_misura3.OptionsColumn.ReadOnly = True
        Me.ar_misura3.OptionsFilter.AllowFilter = False
        Me.ar_misura3.Visible = True
        Me.ar_misura3.VisibleIndex = 15
        '
        'ar_pesonet
        '
        Me.ar_pesonet.AppearanceCell.Options.UseBackColor = True
        Me.ar_pesonet.AppearanceCell.Options.UseTextOptions = True
        Me.ar_pesonet.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_pesonet.Caption = "Scar. rettif. col trend"
        Me.ar_pesonet.Enabled = False
        Me.ar_pesonet.FieldName = "ar_pesonet"
        Me.ar_pesonet.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_pesonet.Name = "ar_pesonet"
        Me.ar_pesonet.NTSRepositoryComboBox = Nothing
        Me.ar_pesonet.NTSRepositoryItemCheck = Nothing
        Me.ar_pesonet.NTSRepositoryItemMemo = Nothing
        Me.ar_pesonet.NTSRepositoryItemText = Nothing
        Me.ar_pesonet.OptionsColumn.AllowEdit = False
        Me.ar_pesonet.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_pesonet.OptionsColumn.ReadOnly = True
        Me.ar_pesonet.OptionsFilter.AllowFilter = False
        Me.ar_pesonet.Visible = True
        Me.ar_pesonet.VisibleIndex = 16
        '
        'ar_volume
        '
        Me.ar_volume.AppearanceCell.Options.UseBackColor = True
        Me.ar_volume.AppearanceCell.Options.UseTextOptions = True
        Me.ar_volume.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ar_volume.Caption = "% incr./dec. trend"
        Me.ar_volume.Enabled = False
        Me.ar_volume.FieldName = "ar_volume"
        Me.ar_volume.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ar_volume.Name = "ar_volume"
        Me.ar_volume.NTSRepositoryComboBox = Nothing
        Me.ar_volume.NTSRepositoryItemCheck = Nothing
        Me.ar_volume.NTSRepositoryItemMemo = Nothing
        Me.ar_volume.NTSRepositoryItemText = Nothing
        Me.ar_volume.OptionsColumn.AllowEdit = False
        Me.ar_volume.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ar_volume.OptionsColumn.ReadOnly = True
        Me.ar_volume.OptionsFilter.AllowFilter = False
        Me.ar_volume.Visible = True
        Me.ar_volume.VisibleIndex = 17
        '
        'pnPanel1
        '
        Me.pnPanel1.AllowDrop = True
        Me.pnPanel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPanel1.Appearance.Options.UseBackColor = True
        Me.pnPanel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPanel1.Controls.Add(Me.grLiar)
        Me.pnPanel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPanel1.Location = New System.Drawing.Point(0, 30)
        Me.pnPanel1.Name = "pnPanel1"
        Me.pnPanel1.Size = New System.Drawing.Size(724, 333)
        Me.pnPanel1.TabIndex = 5
        Me.pnPanel1.Text = "NtsPanel1"
        '
        'pnPanel2
        '
        Me.pnPanel2.AllowDrop = True
        Me.pnPanel2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPanel2.Appearance.Options.UseBackColor = True
        Me.pnPanel2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPanel2.Controls.Add(Me.edAammggFin)
        Me.pnPanel2.Controls.Add(Me.edAammggIni)
        Me.pnPanel2.Controls.Add(Me.lbAammggFin)
        Me.pnPanel2.Controls.Add(Me.lbAammggIni)
        Me.pnPanel2.Controls.Add(Me.pnPulsanti)
        Me.pnPanel2.Controls.Add(Me.fmTrend)
        Me.pnPanel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnPanel2.Location = New System.Drawing.Point(0, 363)
        Me.pnPanel2.Name = "pnPanel2"
        Me.pnPanel2.Size = New System.Drawing.Size(724, 110)
        Me.pnPanel2.TabIndex = 6
        Me.pnPanel2.Text = "NtsPanel1"
        '
        'edAammggFin
        '
        Me.edAammggFin.BackColor = System.Drawing.Color.Transparent
        Me.edAammggFin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.edAammggFin.Location = New System.Drawing.Point(442, 9)
        Me.edAammggFin.Name = "edAammggFin"
        Me.edAammggFin.NTSDbField = ""
        Me.edAammggFin.Size = New System.Drawing.Size(82, 20)
        Me.edAammggFin.TabIndex = 34
        Me.edAammggFin.Tooltip = ""
        Me.edAammggFin.UseMnemonic = False
        '
        'edAammggIni
        '
        Me.edAammggIni.BackColor = System.Drawing.Color.Transparent
        Me.edAammggIni.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.edAammggIni.Location = New System.Drawing.Point(180, 9)
        Me.edAammggIni.Name = "edAammggIni"
        Me.edAammggIni.NTSDbField = ""
        Me.edAammggIni.Size = New System.Drawing.Size(82, 20)
        Me.edAammggIni.TabIndex = 33
        Me.edAammggIni.Tooltip = ""
        Me.edAammggIni.UseMnemonic = False
        '
        'lbAammggFin
        '
        Me.lbAammggFin.AutoSize = True
        Me.lbAammggFin.BackColor = System.Drawing.Color.Transparent
        Me.lbAammggFin.Location = New System.Drawing.Point(279, 10)
        Me.lbAammggFin.Name = "lbAammggFin"
        Me.lbAammggFin.NTSDbField = ""
        Me.lbAammggFin.Size = New System.Drawing.Size(153, 13)
        Me.lbAammggFin.TabIndex = 32
        Me.lbAammggFin.Text = "a data movimenti di magazzino"
        Me.lbAammggFin.Tooltip = ""
        Me.lbAammggFin.UseMnemonic = False
        '
        'lbAammggIni
        '
        Me.lbAammggIni.AutoSize = True
        Me.lbAammggIni.BackColor = System.Drawing.Color.Transparent
        Me.lbAammggIni.Location = New System.Drawing.Point(14, 10)
        Me.lbAammggIni.Name = "lbAammggIni"
        Me.lbAammggIni.NTSDbField = ""
        Me.lbAammggIni.Size = New System.Drawing.Size(160, 13)
        Me.lbAammggIni.TabIndex = 31
        Me.lbAammggIni.Text = "Da data movimenti di magazzino"
        Me.lbAammggIni.Tooltip = ""
        Me.lbAammggIni.UseMnemonic = False
        '
        'pnPulsanti
        '
        Me.pnPulsanti.AllowDrop = True
        Me.pnPulsanti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPulsanti.Appearance.Options.UseBackColor = True
        Me.pnPulsanti.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPulsanti.Controls.Add(Me.cmdOk)
        Me.pnPulsanti.Controls.Add(Me.cmdAnnulla)
        Me.pnPulsanti.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPulsanti.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnPulsanti.Location = New System.Drawing.Point(550, 0)
        Me.pnPulsanti.Name = "pnPulsanti"
        Me.pnPulsanti.Size = New System.Drawing.Size(174, 110)
        Me.pnPulsanti.TabIndex = 30
        Me.pnPulsanti.Text = "NtsPanel1"
        '
        'cmdOk
        '
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(13, 29)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(153, 23)
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "Procedi"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(13, 58)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(153, 23)
        Me.cmdAnnulla.TabIndex = 1
        Me.cmdAnnulla.Text = "Annulla"
        '
        'fmTrend
        '
        Me.fmTrend.AllowDrop = True
        Me.fmTrend.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTrend.Appearance.Options.UseBackColor = True
        Me.fmTrend.Controls.Add(Me.edSecondoPeriodoFin)
        Me.fmTrend.Controls.Add(Me.edSecondoPeriodoIni)
        Me.fmTrend.Controls.Add(Me.edPrimoPeriodoFin)
        Me.fmTrend.Controls.Add(Me.edPrimoPeriodoIni)
        Me.fmTrend.Controls.Add(Me.lbSecondoPeriodoFin)
        Me.fmTrend.Controls.Add(Me.lbPrimoPeriodoFin)
        Me.fmTrend.Controls.Add(Me.lbSecondoPeriodoIni)
        Me.fmTrend.Controls.Add(Me.lbPrimoPeriodoIni)
        Me.fmTrend.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTrend.Location = New System.Drawing.Point(3, 36)
        Me.fmTrend.Name = "fmTrend"
        Me.fmTrend.Size = New System.Drawing.Size(521, 71)
        Me.fmTrend.TabIndex = 29
        Me.fmTrend.Text = "L'elaborazione è stata effettuata considerando il trend delle vendite confrontando i seguenti periodi:"
        '
        'edSecondoPeriodoFin
        '
        Me.edSecondoPeriodoFin.BackColor = System.Drawing.Color.Transparent
        Me.edSecondoPeriodoFin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.edSecondoPeriodoFin.Location = New System.Drawing.Point(304, 48)
        Me.edSecondoPeriodoFin.Name = "edSecondoPeriodoFin"
        Me.edSecondoPeriodoFin.NTSDbField = ""
        Me.edSecondoPeriodoFin.Size = New System.Drawing.Size(82, 20)
        Me.edSecondoPeriodoFin.TabIndex = 22
        Me.edSecondoPeriodoFin.Tooltip = ""
        Me.edSecondoPeriodoFin.UseMnemonic = False
        '
        'edSecondoPeriodoIni
        '
        Me.edSecondoPeriodoIni.BackColor = System.Drawing.Color.Transparent
        Me.edSecondoPeriodoIni.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.edSecondoPeriodoIni.Location = New System.Drawing.Point(177, 48)
        Me.edSecondoPeriodoIni.Name = "edSecondoPeriodoIni"
        Me.edSecondoPeriodoIni.NTSDbField = ""
        Me.edSecondoPeriodoIni.Size = New System.Drawing.Size(82, 20)
        Me.edSecondoPeriodoIni.TabIndex = 21
        Me.edSecondoPeriodoIni.Tooltip = ""
        Me.edSecondoPeriodoIni.UseMnemonic = False
        '
        'edPrimoPeriodoFin
        '
        Me.edPrimoPeriodoFin.BackColor = System.Drawing.Color.Transparent
        Me.edPrimoPeriodoFin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.edPrimoPeriodoFin.Location = New System.Drawing.Point(304, 25)
        Me.edPrimoPeriodoFin.Name = "edPrimoPeriodoFin"
        Me.edPrimoPeriodoFin.NTSDbField = ""
        Me.edPrimoPeriodoFin.Size = New System.Drawing.Size(82, 20)
        Me.edPrimoPeriodoFin.TabIndex = 20
        Me.edPrimoPeriodoFin.Tooltip = ""
        Me.edPrimoPeriodoFin.UseMnemonic = False
        '
        'edPrimoPeriodoIni
        '
        Me.edPrimoPeriodoIni.BackColor = System.Drawing.Color.Transparent
        Me.edPrimoPeriodoIni.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.edPrimoPeriodoIni.Location = New System.Drawing.Point(177, 25)
        Me.edPrimoPeriodoIni.Name = "edPrimoPeriodoIni"
        Me.edPrimoPeriodoIni.NTSDbField = ""
        Me.edPrimoPeriodoIni.Size = New System.Drawing.Size(82, 20)
        Me.edPrimoPeriodoIni.TabIndex = 19
        Me.edPrimoPeriodoIni.Tooltip = ""
        Me.edPrimoPeriodoIni.UseMnemonic = False
        '
        'lbSecondoPeriodoFin
        '
        Me.lbSecondoPeriodoFin.AutoSize = True
        Me.lbSecondoPeriodoFin.BackColor = System.Drawing.Color.Transparent
        Me.lbSecondoPeriodoFin.Location = New System.Drawing.Point(276, 49)
        Me.lbSecondoPeriodoFin.Name = "lbSecondoPeriodoFin"
        Me.lbSecondoPeriodoFin.NTSDbField = ""
        Me.lbSecondoPeriodoFin.Size = New System.Drawing.Size(15, 13)
        Me.lbSecondoPeriodoFin.TabIndex = 14
        Me.lbSecondoPeriodoFin.Text = "al"
        Me.lbSecondoPeriodoFin.Tooltip = ""
        Me.lbSecondoPeriodoFin.UseMnemonic = False
        '
        'lbPrimoPeriodoFin
        '
        Me.lbPrimoPeriodoFin.AutoSize = True
        Me.lbPrimoPeriodoFin.BackColor = System.Drawing.Color.Transparent
        Me.lbPrimoPeriodoFin.Location = New System.Drawing.Point(276, 26)
        Me.lbPrimoPeriodoFin.Name = "lbPrimoPeriodoFin"
        Me.lbPrimoPeriodoFin.NTSDbField = ""
        Me.lbPrimoPeriodoFin.Size = New System.Drawing.Size(15, 13)
        Me.lbPrimoPeriodoFin.TabIndex = 13
        Me.lbPrimoPeriodoFin.Text = "al"
        Me.lbPrimoPeriodoFin.Tooltip = ""
        Me.lbPrimoPeriodoFin.UseMnemonic = False
        '
        'lbSecondoPeriodoIni
        '
        Me.lbSecondoPeriodoIni.AutoSize = True
        Me.lbSecondoPeriodoIni.BackColor = System.Drawing.Color.Transparent
        Me.lbSecondoPeriodoIni.Location = New System.Drawing.Point(11, 49)
        Me.lbSecondoPeriodoIni.Name = "lbSecondoPeriodoIni"
        Me.lbSecondoPeriodoIni.NTSDbField = ""
        Me.lbSecondoPeriodoIni.Size = New System.Drawing.Size(114, 13)
        Me.lbSecondoPeriodoIni.TabIndex = 12
        Me.lbSecondoPeriodoIni.Text = "Rispetto al periodo dal"
        Me.lbSecondoPeriodoIni.Tooltip = ""
        Me.lbSecondoPeriodoIni.UseMnemonic = False
        '
        'lbPrimoPeriodoIni
        '
        Me.lbPrimoPeriodoIni.AutoSize = True
        Me.lbPrimoPeriodoIni.BackColor = System.Drawing.Color.Transparent
        Me.lbPrimoPeriodoIni.Location = New System.Drawing.Point(11, 26)
        Me.lbPrimoPeriodoIni.Name = "lbPrimoPeriodoIni"
        Me.lbPrimoPeriodoIni.NTSDbField = ""
        Me.lbPrimoPeriodoIni.Size = New System.Drawing.Size(22, 13)
        Me.lbPrimoPeriodoIni.TabIndex = 11
        Me.lbPrimoPeriodoIni.Text = "Dal"
        Me.lbPrimoPeriodoIni.Tooltip = ""
        Me.lbPrimoPeriodoIni.UseMnemonic = False
        '
        'FRMMGLIAR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(724, 473)
        Me.Controls.Add(Me.pnPanel1)
        Me.Controls.Add(Me.pnPanel2)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.MinimizeBox = False
        Me.Name = "FRMMGLIAR"
        Me.Text = "LISTA ARTICOLI MOVIMENTATI"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grLiar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvLiar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPanel1.ResumeLayout(False)
        CType(Me.pnPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPanel2.ResumeLayout(False)
        Me.pnPanel2.PerformLayout()
        CType(Me.pnPulsanti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPulsanti.ResumeLayout(False)
        CType(Me.fmTrend, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTrend.ResumeLayout(False)
        Me.fmTrend.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
