Partial Class FRMMGARPR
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbImpostaStampante As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampa As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaVideo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents pnArpr As SytaVan.NTSPanel
    Public WithEvents grArpr As SytaVan.NTSGrid
    Public WithEvents grvArpr As SytaVan.NTSGridView
    Public WithEvents apr_codart As SytaVan.NTSGridColumn
    Public WithEvents xx_desart As SytaVan.NTSGridColumn
    Public WithEvents apr_coddpro As SytaVan.NTSGridColumn
    Public WithEvents xx_desdpro As SytaVan.NTSGridColumn
    Public WithEvents apr_note As SytaVan.NTSGridColumn
    Public WithEvents lbDescr As SytaVan.NTSLabel
    Public WithEvents cmdDesAll As SytaVan.NTSButton
    Public WithEvents cmdSelAll As SytaVan.NTSButton
    Public WithEvents cmdCancella As SytaVan.NTSButton
    Public WithEvents cmdSeleziona As SytaVan.NTSButton
    Public WithEvents xx_checked As SytaVan.NTSGridColumn
    Public WithEvents btnInvertiSell As SytaVan.NTSButton
    Public WithEvents btnCancellaSelezionati As SytaVan.NTSButton
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents pnBottom As SytaVan.NTSPanel
    Public WithEvents tlbImposta As SytaVan.NTSBarButtonItem
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMMGARPR))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbCancella = New SytaVan.NTSBarButtonItem
        Me.tlbImposta = New SytaVan.NTSBarButtonItem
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
        Me.pnArpr = New SytaVan.NTSPanel
        Me.btnInvertiSell = New SytaVan.NTSButton
        Me.cmdDesAll = New SytaVan.NTSButton
        Me.cmdSelAll = New SytaVan.NTSButton
        Me.btnCancellaSelezionati = New SytaVan.NTSButton
        Me.cmdCancella = New SytaVan.NTSButton
        Me.cmdSeleziona = New SytaVan.NTSButton
        Me.lbDescr = New SytaVan.NTSLabel
        Me.grArpr = New SytaVan.NTSGrid
        Me.grvArpr = New SytaVan.NTSGridView
        Me.xx_checked = New SytaVan.NTSGridColumn
        Me.apr_codart = New SytaVan.NTSGridColumn
        Me.xx_desart = New SytaVan.NTSGridColumn
        Me.apr_coddpro = New SytaVan.NTSGridColumn
        Me.xx_desdpro = New SytaVan.NTSGridColumn
        Me.apr_note = New SytaVan.NTSGridColumn
        Me.pnBottom = New SytaVan.NTSPanel
        Me.pnTop = New SytaVan.NTSPanel
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnArpr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnArpr.SuspendLayout()
        CType(Me.grArpr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvArpr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbGuida, Me.tlbEsci, Me.tlbImposta})
        Me.NtsBarManager1.MaxItemId = 18
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImposta, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tlbStrumenti, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        'tlbImposta
        '
        Me.tlbImposta.Caption = "Imposta dettaglio promozione"
        Me.tlbImposta.Glyph = CType(resources.GetObject("tlbImposta.Glyph"), System.Drawing.Image)
        Me.tlbImposta.Id = 16
        Me.tlbImposta.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys))
        Me.tlbImposta.Name = "tlbImposta"
        Me.tlbImposta.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 9
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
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
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "Stampa a video"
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
        'pnArpr
        '
        Me.pnArpr.AllowDrop = True
        Me.pnArpr.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnArpr.Appearance.Options.UseBackColor = True
        Me.pnArpr.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnArpr.Controls.Add(Me.grArpr)
        Me.pnArpr.Controls.Add(Me.pnTop)
        Me.pnArpr.Controls.Add(Me.pnBottom)
        Me.pnArpr.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnArpr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnArpr.Location = New System.Drawing.Point(0, 30)
        Me.pnArpr.Name = "pnArpr"
        Me.pnArpr.NTSActiveTrasparency = True
        Me.pnArpr.Size = New System.Drawing.Size(799, 378)
        Me.pnArpr.TabIndex = 0
        Me.pnArpr.Text = "pnProm"
        '
        'btnInvertiSell
        '
        Me.btnInvertiSell.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInvertiSell.ImageText = ""
        Me.btnInvertiSell.Location = New System.Drawing.Point(696, 5)
        Me.btnInvertiSell.Name = "btnInvertiSell"
        Me.btnInvertiSell.Size = New System.Drawing.Size(100, 23)
        Me.btnInvertiSell.TabIndex = 3
        Me.btnInvertiSell.Text = "Inve&rti selezione"
        '
        'cmdDesAll
        '
        Me.cmdDesAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDesAll.ImageText = ""
        Me.cmdDesAll.Location = New System.Drawing.Point(590, 5)
        Me.cmdDesAll.Name = "cmdDesAll"
        Me.cmdDesAll.Size = New System.Drawing.Size(100, 23)
        Me.cmdDesAll.TabIndex = 3
        Me.cmdDesAll.Text = "&Deseleziona tutto"
        '
        'cmdSelAll
        '
        Me.cmdSelAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSelAll.ImageText = ""
        Me.cmdSelAll.Location = New System.Drawing.Point(484, 5)
        Me.cmdSelAll.Name = "cmdSelAll"
        Me.cmdSelAll.Size = New System.Drawing.Size(100, 23)
        Me.cmdSelAll.TabIndex = 3
        Me.cmdSelAll.Text = "Seleziona t&utto"
        '
        'btnCancellaSelezionati
        '
        Me.btnCancellaSelezionati.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancellaSelezionati.ImageText = ""
        Me.btnCancellaSelezionati.Location = New System.Drawing.Point(378, 5)
        Me.btnCancellaSelezionati.Name = "btnCancellaSelezionati"
        Me.btnCancellaSelezionati.Size = New System.Drawing.Size(100, 23)
        Me.btnCancellaSelezionati.TabIndex = 3
        Me.btnCancellaSelezionati.Text = "Ca&ncella selezione"
        '
        'cmdCancella
        '
        Me.cmdCancella.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancella.ImageText = ""
        Me.cmdCancella.Location = New System.Drawing.Point(272, 5)
        Me.cmdCancella.Name = "cmdCancella"
        Me.cmdCancella.Size = New System.Drawing.Size(100, 23)
        Me.cmdCancella.TabIndex = 3
        Me.cmdCancella.Text = "&Cancella tutto"
        '
        'cmdSeleziona
        '
        Me.cmdSeleziona.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSeleziona.ImageText = ""
        Me.cmdSeleziona.Location = New System.Drawing.Point(166, 5)
        Me.cmdSeleziona.Name = "cmdSeleziona"
        Me.cmdSeleziona.Size = New System.Drawing.Size(100, 23)
        Me.cmdSeleziona.TabIndex = 3
        Me.cmdSeleziona.Text = "&Seleziona articoli"
        '
        'lbDescr
        '
        Me.lbDescr.AutoSize = True
        Me.lbDescr.BackColor = System.Drawing.Color.Transparent
        Me.lbDescr.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbDescr.Location = New System.Drawing.Point(10, 8)
        Me.lbDescr.Name = "lbDescr"
        Me.lbDescr.NTSDbField = ""
        Me.lbDescr.Size = New System.Drawing.Size(51, 14)
        Me.lbDescr.TabIndex = 2
        Me.lbDescr.Text = "lbDescr"
        Me.lbDescr.Tooltip = ""
        Me.lbDescr.UseMnemonic = False
        '
        'grArpr
        '
        Me.grArpr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grArpr.EmbeddedNavigator.Name = ""
        Me.grArpr.Location = New System.Drawing.Point(0, 31)
        Me.grArpr.MainView = Me.grvArpr
        Me.grArpr.Name = "grArpr"
        Me.grArpr.Size = New System.Drawing.Size(799, 316)
        Me.grArpr.TabIndex = 1
        Me.grArpr.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvArpr})
        '
        'grvArpr
        '
        Me.grvArpr.ActiveFilterEnabled = False
        Me.grvArpr.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_checked, Me.apr_codart, Me.xx_desart, Me.apr_coddpro, Me.xx_desdpro, Me.apr_note})
        Me.grvArpr.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvArpr.Enabled = True
        Me.grvArpr.GridControl = Me.grArpr
        Me.grvArpr.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvArpr.MinRowHeight = 14
        Me.grvArpr.Name = "grvArpr"
        Me.grvArpr.NTSAllowDelete = True
        Me.grvArpr.NTSAllowInsert = True
        Me.grvArpr.NTSAllowUpdate = True
        Me.grvArpr.NTSMenuContext = Nothing
        Me.grvArpr.OptionsCustomization.AllowRowSizing = True
        Me.grvArpr.OptionsFilter.AllowFilterEditor = False
        Me.grvArpr.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvArpr.OptionsNavigation.UseTabKey = False
        Me.grvArpr.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvArpr.OptionsView.ColumnAutoWidth = False
        Me.grvArpr.OptionsView.EnableAppearanceEvenRow = True
        Me.grvArpr.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvArpr.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvArpr.OptionsView.ShowGroupPanel = False
        Me.grvArpr.RowHeight = 16
        '
        'xx_checked
        '
        Me.xx_checked.AppearanceCell.Options.UseBackColor = True
        Me.xx_checked.AppearanceCell.Options.UseTextOptions = True
        Me.xx_checked.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_checked.Caption = "Seleziona"
        Me.xx_checked.Enabled = True
        Me.xx_checked.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_checked.Name = "xx_checked"
        Me.xx_checked.NTSRepositoryComboBox = Nothing
        Me.xx_checked.NTSRepositoryItemCheck = Nothing
        Me.xx_checked.NTSRepositoryItemMemo = Nothing
        Me.xx_checked.NTSRepositoryItemText = Nothing
        Me.xx_checked.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_checked.OptionsFilter.AllowFilter = False
        Me.xx_checked.Visible = True
        Me.xx_checked.VisibleIndex = 0
        '
        'apr_codart
        '
        Me.apr_codart.AppearanceCell.Options.UseBackColor = True
        Me.apr_codart.AppearanceCell.Options.UseTextOptions = True
        Me.apr_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.apr_codart.AppearanceHeader.Options.UseTextOptions = True
        Me.apr_codart.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.apr_codart.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.apr_codart.Caption = "Articolo"
        Me.apr_codart.Enabled = True
        Me.apr_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apr_codart.Name = "apr_codart"
        Me.apr_codart.NTSRepositoryComboBox = Nothing
        Me.apr_codart.NTSRepositoryItemCheck = Nothing
        Me.apr_codart.NTSRepositoryItemMemo = Nothing
        Me.apr_codart.NTSRepositoryItemText = Nothing
        Me.apr_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apr_codart.OptionsFilter.AllowFilter = False
        Me.apr_codart.Visible = True
        Me.apr_codart.VisibleIndex = 1
        Me.apr_codart.Width = 162
        '
        'xx_desart
        '
        Me.xx_desart.AppearanceCell.Options.UseBackColor = True
        Me.xx_desart.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desart.AppearanceHeader.Options.UseTextOptions = True
        Me.xx_desart.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.xx_desart.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.xx_desart.Caption = "Descrizione articolo"
        Me.xx_desart.Enabled = True
        Me.xx_desart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desart.Name = "xx_desart"
        Me.xx_desart.NTSRepositoryComboBox = Nothing
        Me.xx_desart.NTSRepositoryItemCheck = Nothing
        Me.xx_desart.NTSRepositoryItemMemo = Nothing
        Me.xx_desart.NTSRepositoryItemText = Nothing
        Me.xx_desart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desart.OptionsFilter.AllowFilter = False
        Me.xx_desart.Visible = True
        Me.xx_desart.VisibleIndex = 2
        Me.xx_desart.Width = 158
        '
        'apr_coddpro
        '
        Me.apr_coddpro.AppearanceCell.Options.UseBackColor = True
        Me.apr_coddpro.AppearanceCell.Options.UseTextOptions = True
        Me.apr_coddpro.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.apr_coddpro.Caption = "Dettaglio prom."
        Me.apr_coddpro.Enabled = True
        Me.apr_coddpro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apr_coddpro.Name = "apr_coddpro"
        Me.apr_coddpro.NTSRepositoryComboBox = Nothing
        Me.apr_coddpro.NTSRepositoryItemCheck = Nothing
        Me.apr_coddpro.NTSRepositoryItemMemo = Nothing
        Me.apr_coddpro.NTSRepositoryItemText = Nothing
        Me.apr_coddpro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apr_coddpro.OptionsFilter.AllowFilter = False
        Me.apr_coddpro.Visible = True
        Me.apr_coddpro.VisibleIndex = 3
        Me.apr_coddpro.Width = 88
        '
        'xx_desdpro
        '
        Me.xx_desdpro.AppearanceCell.Options.UseBackColor = True
        Me.xx_desdpro.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desdpro.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desdpro.Caption = "Descr. dettaglio prom."
        Me.xx_desdpro.Enabled = True
        Me.xx_desdpro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desdpro.Name = "xx_desdpro"
        Me.xx_desdpro.NTSRepositoryComboBox = Nothing
        Me.xx_desdpro.NTSRepositoryItemCheck = Nothing
        Me.xx_desdpro.NTSRepositoryItemMemo = Nothing
        Me.xx_desdpro.NTSRepositoryItemText = Nothing
        Me.xx_desdpro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desdpro.OptionsFilter.AllowFilter = False
        Me.xx_desdpro.Visible = True
        Me.xx_desdpro.VisibleIndex = 4
        Me.xx_desdpro.Width = 122
        '
        'apr_note
        '
        Me.apr_note.AppearanceCell.Options.UseBackColor = True
        Me.apr_note.AppearanceCell.Options.UseTextOptions = True
        Me.apr_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.apr_note.Caption = "Note"
        Me.apr_note.Enabled = True
        Me.apr_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.apr_note.Name = "apr_note"
        Me.apr_note.NTSRepositoryComboBox = Nothing
        Me.apr_note.NTSRepositoryItemCheck = Nothing
        Me.apr_note.NTSRepositoryItemMemo = Nothing
        Me.apr_note.NTSRepositoryItemText = Nothing
        Me.apr_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.apr_note.OptionsFilter.AllowFilter = False
        Me.apr_note.Visible = True
        Me.apr_note.VisibleIndex = 5
        Me.apr_note.Width = 172
        '
        'pnBottom
        '
        Me.pnBottom.AllowDrop = True
        Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottom.Appearance.Options.UseBackColor = True
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.btnInvertiSell)
        Me.pnBottom.Controls.Add(Me.cmdSeleziona)
        Me.pnBottom.Controls.Add(Me.cmdDesAll)
        Me.pnBottom.Controls.Add(Me.cmdCancella)
        Me.pnBottom.Controls.Add(Me.cmdSelAll)
        Me.pnBottom.Controls.Add(Me.btnCancellaSelezionati)
        Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(0, 347)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.NTSActiveTrasparency = True
        Me.pnBottom.Size = New System.Drawing.Size(799, 31)
        Me.pnBottom.TabIndex = 10
        Me.pnBottom.Text = "NtsPanel1"
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.lbDescr)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 0)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.NTSActiveTrasparency = True
        Me.pnTop.Size = New System.Drawing.Size(799, 31)
        Me.pnTop.TabIndex = 11
        Me.pnTop.Text = "NtsPanel1"
        '
        'FRMMGARPR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(799, 408)
        Me.Controls.Add(Me.pnArpr)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.HelpButton = True
        Me.Name = "FRMMGARPR"
        Me.NTSLastControlFocussed = Me.grArpr
        Me.Text = "DETTAGLIO PROMOZIONI ARTICOLI"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnArpr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnArpr.ResumeLayout(False)
        CType(Me.grArpr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvArpr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
