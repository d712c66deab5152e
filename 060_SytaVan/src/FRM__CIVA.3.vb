#Region " Imports "
Imports BN__STD
Imports BN__CHIL
Imports BE__CIVA
Imports BE__FRWK
Imports System.Data.SqlClient
#End Region

Partial Public Class FRM__CIVA
    Inherits FRM__CHIL

#Region " Codice generato dalla Windows Form Designer "

    'NOTA: la procedura che segue è richiesta da Windows Form Designer.
    'Può essere modificata in Windows Form Designer.  
    'Non modificarla mediante l'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM__CIVA))
        Me.SolnonexBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbDuplica = New SytaVan.NTSBarButtonItem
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
        Me.pnCiva = New SytaVan.NTSPanel
        Me.grCiva = New SytaVan.NTSGrid
        Me.grvCiva = New SytaVan.NTSGridView
        Me.tb_reparto = New SytaVan.NTSGridColumn
        Me.xx_reparto = New SytaVan.NTSGridColumn
        Me.tb_codciva = New SytaVan.NTSGridColumn
        Me.tb_desciva = New SytaVan.NTSGridColumn
        Me.tb_tipiva = New SytaVan.NTSGridColumn
        Me.tb_aliq = New SytaVan.NTSGridColumn
        Me.tb_inded = New SytaVan.NTSGridColumn
        Me.tb_aliqmono = New SytaVan.NTSGridColumn
        Me.tb_tipel = New SytaVan.NTSGridColumn
        Me.tb_codtpel = New SytaVan.NTSGridColumn
        Me.xx_codtpel = New SytaVan.NTSGridColumn
        Me.tb_tipacq = New SytaVan.NTSGridColumn
        Me.xx_tipacq = New SytaVan.NTSGridColumn
        Me.tb_monofissa = New SytaVan.NTSGridColumn
        Me.tb_desest = New SytaVan.NTSGridColumn
        Me.tb_percomp = New SytaVan.NTSGridColumn
        Me.tb_vp11 = New SytaVan.NTSGridColumn
        Me.tb_vp12 = New SytaVan.NTSGridColumn
        Me.tb_vp21 = New SytaVan.NTSGridColumn
        Me.tb_vp22 = New SytaVan.NTSGridColumn
        Me.tb_volaff = New SytaVan.NTSGridColumn
        Me.tb_espror = New SytaVan.NTSGridColumn
        Me.tb_mvcodiva = New SytaVan.NTSGridColumn
        Me.xx_mvcodiva = New SytaVan.NTSGridColumn
        Me.tb_tpaggpl = New SytaVan.NTSGridColumn
        Me.tb_art73t = New SytaVan.NTSGridColumn
        Me.tb_aliqdetr = New SytaVan.NTSGridColumn
        Me.tb_codindetr = New SytaVan.NTSGridColumn
        Me.xx_codindetr = New SytaVan.NTSGridColumn
        Me.tb_coddetr = New SytaVan.NTSGridColumn
        Me.xx_coddetr = New SytaVan.NTSGridColumn
        Me.tb_aliqagr = New SytaVan.NTSGridColumn
        Me.tb_codagr = New SytaVan.NTSGridColumn
        Me.xx_codagr = New SytaVan.NTSGridColumn
        Me.tb_art838 = New SytaVan.NTSGridColumn
        Me.tb_codteor = New SytaVan.NTSGridColumn
        Me.xx_codteor = New SytaVan.NTSGridColumn
        Me.tb_passint = New SytaVan.NTSGridColumn
        Me.tb_rilanven = New SytaVan.NTSGridColumn
        Me.tb_rilanacq = New SytaVan.NTSGridColumn
        Me.tb_estrdat1 = New SytaVan.NTSGridColumn
        Me.tb_estrdat2 = New SytaVan.NTSGridColumn
        Me.tb_codcivaal = New SytaVan.NTSGridColumn
        Me.tb_revcharge = New SytaVan.NTSGridColumn
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SolnonexBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCiva, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCiva.SuspendLayout()
        CType(Me.grCiva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvCiva, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'SolnonexBarManager1
        '
        Me.SolnonexBarManager1.AllowCustomization = False
        Me.SolnonexBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.SolnonexBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.SolnonexBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.SolnonexBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.SolnonexBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.SolnonexBarManager1.Form = Me
        Me.SolnonexBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbZoom, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbGuida, Me.tlbEsci, Me.tlbDuplica})
        Me.SolnonexBarManager1.MaxItemId = 16
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDuplica), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys))
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbDuplica
        '
        Me.tlbDuplica.Caption = "Duplica"
        Me.tlbDuplica.Glyph = CType(resources.GetObject("tlbDuplica.Glyph"), System.Drawing.Image)
        Me.tlbDuplica.GlyphPath = ""
        Me.tlbDuplica.Id = 15
        Me.tlbDuplica.Name = "tlbDuplica"
        Me.tlbDuplica.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.GlyphPath = ""
        Me.tlbSalva.Id = 1
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F9, System.Windows.Forms.Keys))
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.GlyphPath = ""
        Me.tlbRipristina.Id = 3
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F8, System.Windows.Forms.Keys))
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.GlyphPath = ""
        Me.tlbCancella.Id = 2
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F4, System.Windows.Forms.Keys))
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 4
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F5, System.Windows.Forms.Keys))
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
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
        Me.tlbStrumenti.Visible = True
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
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F6, System.Windows.Forms.Keys))
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "Stampa a video"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.GlyphPath = ""
        Me.tlbStampaVideo.Id = 12
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F12, System.Windows.Forms.Keys))
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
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
        'pnCiva
        '
        Me.pnCiva.AllowDrop = True
        Me.pnCiva.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCiva.Appearance.Options.UseBackColor = True
        Me.pnCiva.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCiva.Controls.Add(Me.grCiva)
        Me.pnCiva.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCiva.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnCiva.Location = New System.Drawing.Point(0, 30)
        Me.pnCiva.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnCiva.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnCiva.Name = "pnCiva"
        Me.pnCiva.NTSActiveTrasparency = True
        Me.pnCiva.Size = New System.Drawing.Size(688, 374)
        Me.pnCiva.TabIndex = 0
        Me.pnCiva.Text = "pnCiva"
        '
        'grCiva
        '
        Me.grCiva.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grCiva.EmbeddedNavigator.Name = ""
        Me.grCiva.Location = New System.Drawing.Point(0, 0)
        Me.grCiva.MainView = Me.grvCiva
        Me.grCiva.Name = "grCiva"
        Me.grCiva.Size = New System.Drawing.Size(688, 374)
        Me.grCiva.TabIndex = 1
        Me.grCiva.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvCiva})
        '
        'grvCiva
        '
        Me.grvCiva.ActiveFilterEnabled = False
        '
        'tb_reparto
        '
        Me.tb_reparto.AppearanceCell.Options.UseBackColor = True
        Me.tb_reparto.AppearanceCell.Options.UseTextOptions = True
        Me.tb_reparto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_reparto.Caption = "Reparto Scontrino"
        Me.tb_reparto.Enabled = True
        Me.tb_reparto.FieldName = "tb_reparto"
        Me.tb_reparto.Name = "tb_reparto"
        Me.tb_reparto.NTSRepositoryComboBox = Nothing
        Me.tb_reparto.NTSRepositoryItemCheck = Nothing
        Me.tb_reparto.NTSRepositoryItemMemo = Nothing
        Me.tb_reparto.NTSRepositoryItemText = Nothing
        Me.tb_reparto.Visible = True
        Me.tb_reparto.VisibleIndex = 33
        '
        'xx_reparto
        '
        Me.xx_reparto.AppearanceCell.Options.UseBackColor = True
        Me.xx_reparto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_reparto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_reparto.Caption = "Descr. Reparto"
        Me.xx_reparto.Enabled = False
        Me.xx_reparto.FieldName = "xx_reparto"
        Me.xx_reparto.Name = "xx_reparto"
        Me.xx_reparto.NTSRepositoryComboBox = Nothing
        Me.xx_reparto.NTSRepositoryItemCheck = Nothing
        Me.xx_reparto.NTSRepositoryItemMemo = Nothing
        Me.xx_reparto.NTSRepositoryItemText = Nothing
        Me.xx_reparto.OptionsColumn.AllowEdit = False
        Me.xx_reparto.OptionsColumn.ReadOnly = True
        Me.xx_reparto.Visible = True
        Me.xx_reparto.VisibleIndex = 34
        '
        'grvCiva
        '
        Me.grvCiva.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tb_codciva, Me.tb_desciva, Me.tb_tipiva, Me.tb_aliq, Me.tb_inded, Me.tb_aliqmono, Me.tb_tipel, Me.tb_codtpel, Me.xx_codtpel, Me.tb_tipacq, Me.xx_tipacq, Me.tb_monofissa, Me.tb_desest, Me.tb_percomp, Me.tb_vp11, Me.tb_vp12, Me.tb_vp21, Me.tb_vp22, Me.tb_volaff, Me.tb_espror, Me.tb_mvcodiva, Me.xx_mvcodiva, Me.tb_tpaggpl, Me.tb_art73t, Me.tb_aliqdetr, Me.tb_codindetr, Me.xx_codindetr, Me.tb_coddetr, Me.xx_coddetr, Me.tb_aliqagr, Me.tb_codagr, Me.xx_codagr, Me.tb_art838, Me.tb_codteor, Me.xx_codteor, Me.tb_passint, Me.tb_rilanven, Me.tb_rilanacq, Me.tb_estrdat1, Me.tb_estrdat2, Me.tb_codcivaal, Me.tb_revcharge, Me.tb_reparto, Me.xx_reparto})
        Me.grvCiva.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvCiva.Enabled = True
        Me.grvCiva.GridControl = Me.grCiva
        Me.grvCiva.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvCiva.MinRowHeight = 14
        Me.grvCiva.Name = "grvCiva"
        Me.grvCiva.NTSAllowDelete = True
        Me.grvCiva.NTSAllowInsert = True
        Me.grvCiva.NTSAllowUpdate = True
        Me.grvCiva.NTSMenuContext = Nothing
        Me.grvCiva.OptionsCustomization.AllowRowSizing = True
        Me.grvCiva.OptionsFilter.AllowFilterEditor = False
        Me.grvCiva.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvCiva.OptionsNavigation.UseTabKey = False
        Me.grvCiva.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvCiva.OptionsView.ColumnAutoWidth = False
        Me.grvCiva.OptionsView.EnableAppearanceEvenRow = True
        Me.grvCiva.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvCiva.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvCiva.OptionsView.ShowGroupPanel = False
        Me.grvCiva.RowHeight = 16
        '
        'tb_codciva
        '
        Me.tb_codciva.AppearanceCell.Options.UseBackColor = True
        Me.tb_codciva.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codciva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codciva.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_codciva.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_codciva.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_codciva.Caption = "Cod. IVA"
        Me.tb_codciva.Enabled = True
        Me.tb_codciva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codciva.Name = "tb_codciva"
        Me.tb_codciva.NTSRepositoryComboBox = Nothing
        Me.tb_codciva.NTSRepositoryItemCheck = Nothing
        Me.tb_codciva.NTSRepositoryItemMemo = Nothing
        Me.tb_codciva.NTSRepositoryItemText = Nothing
        Me.tb_codciva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codciva.OptionsFilter.AllowFilter = False
        Me.tb_codciva.Visible = True
        Me.tb_codciva.VisibleIndex = 0
        '
        'tb_desciva
        '
        Me.tb_desciva.AppearanceCell.Options.UseBackColor = True
        Me.tb_desciva.AppearanceCell.Options.UseTextOptions = True
        Me.tb_desciva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_desciva.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_desciva.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_desciva.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_desciva.Caption = "Descr. IVA"
        Me.tb_desciva.Enabled = True
        Me.tb_desciva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_desciva.Name = "tb_desciva"
        Me.tb_desciva.NTSRepositoryComboBox = Nothing
        Me.tb_desciva.NTSRepositoryItemCheck = Nothing
        Me.tb_desciva.NTSRepositoryItemMemo = Nothing
        Me.tb_desciva.NTSRepositoryItemText = Nothing
        Me.tb_desciva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_desciva.OptionsFilter.AllowFilter = False
        Me.tb_desciva.Visible = True
        Me.tb_desciva.VisibleIndex = 1
        '
        'tb_tipiva
        '
        Me.tb_tipiva.AppearanceCell.Options.UseBackColor = True
        Me.tb_tipiva.AppearanceCell.Options.UseTextOptions = True
        Me.tb_tipiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_tipiva.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_tipiva.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_tipiva.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_tipiva.Caption = "Tipo IVA"
        Me.tb_tipiva.Enabled = True
        Me.tb_tipiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_tipiva.Name = "tb_tipiva"
        Me.tb_tipiva.NTSRepositoryComboBox = Nothing
        Me.tb_tipiva.NTSRepositoryItemCheck = Nothing
        Me.tb_tipiva.NTSRepositoryItemMemo = Nothing
        Me.tb_tipiva.NTSRepositoryItemText = Nothing
        Me.tb_tipiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_tipiva.OptionsFilter.AllowFilter = False
        Me.tb_tipiva.Visible = True
        Me.tb_tipiva.VisibleIndex = 2
        '
        'tb_aliq
        '
        Me.tb_aliq.AppearanceCell.Options.UseBackColor = True
        Me.tb_aliq.AppearanceCell.Options.UseTextOptions = True
        Me.tb_aliq.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_aliq.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_aliq.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_aliq.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_aliq.Caption = "Aliquota"
        Me.tb_aliq.Enabled = True
        Me.tb_aliq.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_aliq.Name = "tb_aliq"
        Me.tb_aliq.NTSRepositoryComboBox = Nothing
        Me.tb_aliq.NTSRepositoryItemCheck = Nothing
        Me.tb_aliq.NTSRepositoryItemMemo = Nothing
        Me.tb_aliq.NTSRepositoryItemText = Nothing
        Me.tb_aliq.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_aliq.OptionsFilter.AllowFilter = False
        Me.tb_aliq.Visible = True
        Me.tb_aliq.VisibleIndex = 3
        '
        'tb_inded
        '
        Me.tb_inded.AppearanceCell.Options.UseBackColor = True
        Me.tb_inded.AppearanceCell.Options.UseTextOptions = True
        Me.tb_inded.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_inded.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_inded.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_inded.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_inded.Caption = "% Indetr."
        Me.tb_inded.Enabled = True
        Me.tb_inded.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_inded.Name = "tb_inded"
        Me.tb_inded.NTSRepositoryComboBox = Nothing
        Me.tb_inded.NTSRepositoryItemCheck = Nothing
        Me.tb_inded.NTSRepositoryItemMemo = Nothing
        Me.tb_inded.NTSRepositoryItemText = Nothing
        Me.tb_inded.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_inded.OptionsFilter.AllowFilter = False
        Me.tb_inded.Visible = True
        Me.tb_inded.VisibleIndex = 4
        '
        'tb_aliqmono
        '
        Me.tb_aliqmono.AppearanceCell.Options.UseBackColor = True
        Me.tb_aliqmono.AppearanceCell.Options.UseTextOptions = True
        Me.tb_aliqmono.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_aliqmono.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_aliqmono.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_aliqmono.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_aliqmono.Caption = "Aliq. monofase"
        Me.tb_aliqmono.Enabled = True
        Me.tb_aliqmono.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_aliqmono.Name = "tb_aliqmono"
        Me.tb_aliqmono.NTSRepositoryComboBox = Nothing
        Me.tb_aliqmono.NTSRepositoryItemCheck = Nothing
        Me.tb_aliqmono.NTSRepositoryItemMemo = Nothing
        Me.tb_aliqmono.NTSRepositoryItemText = Nothing
        Me.tb_aliqmono.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_aliqmono.OptionsFilter.AllowFilter = False
        '
        'tb_tipel
        '
        Me.tb_tipel.AppearanceCell.Options.UseBackColor = True
        Me.tb_tipel.AppearanceCell.Options.UseTextOptions = True
        Me.tb_tipel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_tipel.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_tipel.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_tipel.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_tipel.Caption = "Tipo elenco"
        Me.tb_tipel.Enabled = True
        Me.tb_tipel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_tipel.Name = "tb_tipel"
        Me.tb_tipel.NTSRepositoryComboBox = Nothing
        Me.tb_tipel.NTSRepositoryItemCheck = Nothing
        Me.tb_tipel.NTSRepositoryItemMemo = Nothing
        Me.tb_tipel.NTSRepositoryItemText = Nothing
        Me.tb_tipel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_tipel.OptionsFilter.AllowFilter = False
        '
        'tb_codtpel
        '
        Me.tb_codtpel.AppearanceCell.Options.UseBackColor = True
        Me.tb_codtpel.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codtpel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codtpel.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_codtpel.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_codtpel.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_codtpel.Caption = "N° elenco"
        Me.tb_codtpel.Enabled = True
        Me.tb_codtpel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codtpel.Name = "tb_codtpel"
        Me.tb_codtpel.NTSRepositoryComboBox = Nothing
        Me.tb_codtpel.NTSRepositoryItemCheck = Nothing
        Me.tb_codtpel.NTSRepositoryItemMemo = Nothing
        Me.tb_codtpel.NTSRepositoryItemText = Nothing
        Me.tb_codtpel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codtpel.OptionsFilter.AllowFilter = False
        '
        'xx_codtpel
        '
        Me.xx_codtpel.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.xx_codtpel.AppearanceCell.Options.UseBackColor = True
        Me.xx_codtpel.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codtpel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codtpel.AppearanceHeader.Options.UseTextOptions = True
        Me.xx_codtpel.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.xx_codtpel.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.xx_codtpel.Caption = "Descr. elenco"
        Me.xx_codtpel.Enabled = False
        Me.xx_codtpel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codtpel.Name = "xx_codtpel"
        Me.xx_codtpel.NTSRepositoryComboBox = Nothing
        Me.xx_codtpel.NTSRepositoryItemCheck = Nothing
        Me.xx_codtpel.NTSRepositoryItemMemo = Nothing
        Me.xx_codtpel.NTSRepositoryItemText = Nothing
        Me.xx_codtpel.OptionsColumn.AllowEdit = False
        Me.xx_codtpel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codtpel.OptionsColumn.ReadOnly = True
        Me.xx_codtpel.OptionsFilter.AllowFilter = False
        '
        'tb_tipacq
        '
        Me.tb_tipacq.AppearanceCell.Options.UseBackColor = True
        Me.tb_tipacq.AppearanceCell.Options.UseTextOptions = True
        Me.tb_tipacq.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_tipacq.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_tipacq.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_tipacq.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_tipacq.Caption = "Tipo oper. IVA"
        Me.tb_tipacq.Enabled = True
        Me.tb_tipacq.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_tipacq.Name = "tb_tipacq"
        Me.tb_tipacq.NTSRepositoryComboBox = Nothing
        Me.tb_tipacq.NTSRepositoryItemCheck = Nothing
        Me.tb_tipacq.NTSRepositoryItemMemo = Nothing
        Me.tb_tipacq.NTSRepositoryItemText = Nothing
        Me.tb_tipacq.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_tipacq.OptionsFilter.AllowFilter = False
        Me.tb_tipacq.Visible = True
        Me.tb_tipacq.VisibleIndex = 5
        '
        'xx_tipacq
        '
        Me.xx_tipacq.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.xx_tipacq.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipacq.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipacq.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_tipacq.AppearanceHeader.Options.UseTextOptions = True
        Me.xx_tipacq.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.xx_tipacq.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.xx_tipacq.Caption = "Descr. tipo oper. IVA"
        Me.xx_tipacq.Enabled = False
        Me.xx_tipacq.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipacq.Name = "xx_tipacq"
        Me.xx_tipacq.NTSRepositoryComboBox = Nothing
        Me.xx_tipacq.NTSRepositoryItemCheck = Nothing
        Me.xx_tipacq.NTSRepositoryItemMemo = Nothing
        Me.xx_tipacq.NTSRepositoryItemText = Nothing
        Me.xx_tipacq.OptionsColumn.AllowEdit = False
        Me.xx_tipacq.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tipacq.OptionsColumn.ReadOnly = True
        Me.xx_tipacq.OptionsFilter.AllowFilter = False
        Me.xx_tipacq.Visible = True
        Me.xx_tipacq.VisibleIndex = 6
        '
        'tb_monofissa
        '
        Me.tb_monofissa.AppearanceCell.Options.UseBackColor = True
        Me.tb_monofissa.AppearanceCell.Options.UseTextOptions = True
        Me.tb_monofissa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_monofissa.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_monofissa.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_monofissa.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_monofissa.Caption = "Monofase fissa"
        Me.tb_monofissa.Enabled = True
        Me.tb_monofissa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_monofissa.Name = "tb_monofissa"
        Me.tb_monofissa.NTSRepositoryComboBox = Nothing
        Me.tb_monofissa.NTSRepositoryItemCheck = Nothing
        Me.tb_monofissa.NTSRepositoryItemMemo = Nothing
        Me.tb_monofissa.NTSRepositoryItemText = Nothing
        Me.tb_monofissa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_monofissa.OptionsFilter.AllowFilter = False
        '
        'tb_desest
        '
        Me.tb_desest.AppearanceCell.Options.UseBackColor = True
        Me.tb_desest.AppearanceCell.Options.UseTextOptions = True
        Me.tb_desest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_desest.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_desest.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_desest.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_desest.Caption = "Descr. estesa"
        Me.tb_desest.Enabled = True
        Me.tb_desest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_desest.Name = "tb_desest"
        Me.tb_desest.NTSRepositoryComboBox = Nothing
        Me.tb_desest.NTSRepositoryItemCheck = Nothing
        Me.tb_desest.NTSRepositoryItemMemo = Nothing
        Me.tb_desest.NTSRepositoryItemText = Nothing
        Me.tb_desest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_desest.OptionsFilter.AllowFilter = False
        Me.tb_desest.Visible = True
        Me.tb_desest.VisibleIndex = 7
        '
        'tb_percomp
        '
        Me.tb_percomp.AppearanceCell.Options.UseBackColor = True
        Me.tb_percomp.AppearanceCell.Options.UseTextOptions = True
        Me.tb_percomp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_percomp.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_percomp.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_percomp.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_percomp.Caption = "% Compens."
        Me.tb_percomp.Enabled = True
        Me.tb_percomp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_percomp.Name = "tb_percomp"
        Me.tb_percomp.NTSRepositoryComboBox = Nothing
        Me.tb_percomp.NTSRepositoryItemCheck = Nothing
        Me.tb_percomp.NTSRepositoryItemMemo = Nothing
        Me.tb_percomp.NTSRepositoryItemText = Nothing
        Me.tb_percomp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_percomp.OptionsFilter.AllowFilter = False
        Me.tb_percomp.Visible = True
        Me.tb_percomp.VisibleIndex = 8
        '
        'tb_vp11
        '
        Me.tb_vp11.AppearanceCell.Options.UseBackColor = True
        Me.tb_vp11.AppearanceCell.Options.UseTextOptions = True
        Me.tb_vp11.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_vp11.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_vp11.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_vp11.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_vp11.Caption = "VP1/1"
        Me.tb_vp11.Enabled = True
        Me.tb_vp11.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_vp11.Name = "tb_vp11"
        Me.tb_vp11.NTSRepositoryComboBox = Nothing
        Me.tb_vp11.NTSRepositoryItemCheck = Nothing
        Me.tb_vp11.NTSRepositoryItemMemo = Nothing
        Me.tb_vp11.NTSRepositoryItemText = Nothing
        Me.tb_vp11.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_vp11.OptionsFilter.AllowFilter = False
        '
        'tb_vp12
        '
        Me.tb_vp12.AppearanceCell.Options.UseBackColor = True
        Me.tb_vp12.AppearanceCell.Options.UseTextOptions = True
        Me.tb_vp12.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_vp12.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_vp12.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_vp12.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_vp12.Caption = "VP1/2"
        Me.tb_vp12.Enabled = True
        Me.tb_vp12.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_vp12.Name = "tb_vp12"
        Me.tb_vp12.NTSRepositoryComboBox = Nothing
        Me.tb_vp12.NTSRepositoryItemCheck = Nothing
        Me.tb_vp12.NTSRepositoryItemMemo = Nothing
        Me.tb_vp12.NTSRepositoryItemText = Nothing
        Me.tb_vp12.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_vp12.OptionsFilter.AllowFilter = False
        '
        'tb_vp21
        '
        Me.tb_vp21.AppearanceCell.Options.UseBackColor = True
        Me.tb_vp21.AppearanceCell.Options.UseTextOptions = True
        Me.tb_vp21.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_vp21.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_vp21.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_vp21.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_vp21.Caption = "VP2/1"
        Me.tb_vp21.Enabled = True
        Me.tb_vp21.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_vp21.Name = "tb_vp21"
        Me.tb_vp21.NTSRepositoryComboBox = Nothing
        Me.tb_vp21.NTSRepositoryItemCheck = Nothing
        Me.tb_vp21.NTSRepositoryItemMemo = Nothing
        Me.tb_vp21.NTSRepositoryItemText = Nothing
        Me.tb_vp21.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_vp21.OptionsFilter.AllowFilter = False
        '
        'tb_vp22
        '
        Me.tb_vp22.AppearanceCell.Options.UseBackColor = True
        Me.tb_vp22.AppearanceCell.Options.UseTextOptions = True
        Me.tb_vp22.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_vp22.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_vp22.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_vp22.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_vp22.Caption = "VP2/2"
        Me.tb_vp22.Enabled = True
        Me.tb_vp22.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_vp22.Name = "tb_vp22"
        Me.tb_vp22.NTSRepositoryComboBox = Nothing
        Me.tb_vp22.NTSRepositoryItemCheck = Nothing
        Me.tb_vp22.NTSRepositoryItemMemo = Nothing
        Me.tb_vp22.NTSRepositoryItemText = Nothing
        Me.tb_vp22.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_vp22.OptionsFilter.AllowFilter = False
        '
        'tb_volaff
        '
        Me.tb_volaff.AppearanceCell.Options.UseBackColor = True
        Me.tb_volaff.AppearanceCell.Options.UseTextOptions = True
        Me.tb_volaff.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_volaff.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_volaff.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_volaff.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_volaff.Caption = "Incr. volume affari"
        Me.tb_volaff.Enabled = True
        Me.tb_volaff.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_volaff.Name = "tb_volaff"
        Me.tb_volaff.NTSRepositoryComboBox = Nothing
        Me.tb_volaff.NTSRepositoryItemCheck = Nothing
        Me.tb_volaff.NTSRepositoryItemMemo = Nothing
        Me.tb_volaff.NTSRepositoryItemText = Nothing
        Me.tb_volaff.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_volaff.OptionsFilter.AllowFilter = False
        Me.tb_volaff.Visible = True
        Me.tb_volaff.VisibleIndex = 9
        '
        'tb_espror
        '
        Me.tb_espror.AppearanceCell.Options.UseBackColor = True
        Me.tb_espror.AppearanceCell.Options.UseTextOptions = True
        Me.tb_espror.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_espror.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_espror.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_espror.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_espror.Caption = "Esenti pro-rata"
        Me.tb_espror.Enabled = True
        Me.tb_espror.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_espror.Name = "tb_espror"
        Me.tb_espror.NTSRepositoryComboBox = Nothing
        Me.tb_espror.NTSRepositoryItemCheck = Nothing
        Me.tb_espror.NTSRepositoryItemMemo = Nothing
        Me.tb_espror.NTSRepositoryItemText = Nothing
        Me.tb_espror.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_espror.OptionsFilter.AllowFilter = False
        Me.tb_espror.Visible = True
        Me.tb_espror.VisibleIndex = 10
        '
        'tb_mvcodiva
        '
        Me.tb_mvcodiva.AppearanceCell.Options.UseBackColor = True
        Me.tb_mvcodiva.AppearanceCell.Options.UseTextOptions = True
        Me.tb_mvcodiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_mvcodiva.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_mvcodiva.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_mvcodiva.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_mvcodiva.Caption = "Cod. IVA per saldo aliq."
        Me.tb_mvcodiva.Enabled = True
        Me.tb_mvcodiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_mvcodiva.Name = "tb_mvcodiva"
        Me.tb_mvcodiva.NTSRepositoryComboBox = Nothing
        Me.tb_mvcodiva.NTSRepositoryItemCheck = Nothing
        Me.tb_mvcodiva.NTSRepositoryItemMemo = Nothing
        Me.tb_mvcodiva.NTSRepositoryItemText = Nothing
        Me.tb_mvcodiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_mvcodiva.OptionsFilter.AllowFilter = False
        Me.tb_mvcodiva.Visible = True
        Me.tb_mvcodiva.VisibleIndex = 11
        '
        'xx_mvcodiva
        '
        Me.xx_mvcodiva.AppearanceCell.Options.UseBackColor = True
        Me.xx_mvcodiva.AppearanceCell.Options.UseTextOptions = True
        Me.xx_mvcodiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_mvcodiva.AppearanceHeader.Options.UseTextOptions = True
        Me.xx_mvcodiva.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.xx_mvcodiva.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.xx_mvcodiva.Caption = "Descr. IVA per saldo aliq."
        Me.xx_mvcodiva.Enabled = True
        Me.xx_mvcodiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_mvcodiva.Name = "xx_mvcodiva"
        Me.xx_mvcodiva.NTSRepositoryComboBox = Nothing
        Me.xx_mvcodiva.NTSRepositoryItemCheck = Nothing
        Me.xx_mvcodiva.NTSRepositoryItemMemo = Nothing
        Me.xx_mvcodiva.NTSRepositoryItemText = Nothing
        Me.xx_mvcodiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_mvcodiva.OptionsFilter.AllowFilter = False
        Me.xx_mvcodiva.Visible = True
        Me.xx_mvcodiva.VisibleIndex = 12
        '
        'tb_tpaggpl
        '
        Me.tb_tpaggpl.AppearanceCell.Options.UseBackColor = True
        Me.tb_tpaggpl.AppearanceCell.Options.UseTextOptions = True
        Me.tb_tpaggpl.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_tpaggpl.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_tpaggpl.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_tpaggpl.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_tpaggpl.Caption = "Tipo agg. plafond"
        Me.tb_tpaggpl.Enabled = True
        Me.tb_tpaggpl.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_tpaggpl.Name = "tb_tpaggpl"
        Me.tb_tpaggpl.NTSRepositoryComboBox = Nothing
        Me.tb_tpaggpl.NTSRepositoryItemCheck = Nothing
        Me.tb_tpaggpl.NTSRepositoryItemMemo = Nothing
        Me.tb_tpaggpl.NTSRepositoryItemText = Nothing
        Me.tb_tpaggpl.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_tpaggpl.OptionsFilter.AllowFilter = False
        Me.tb_tpaggpl.Visible = True
        Me.tb_tpaggpl.VisibleIndex = 13
        '
        'tb_art73t
        '
        Me.tb_art73t.AppearanceCell.Options.UseBackColor = True
        Me.tb_art73t.AppearanceCell.Options.UseTextOptions = True
        Me.tb_art73t.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_art73t.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_art73t.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_art73t.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_art73t.Caption = "Tipo gest. art. 74ter"
        Me.tb_art73t.Enabled = True
        Me.tb_art73t.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_art73t.Name = "tb_art73t"
        Me.tb_art73t.NTSRepositoryComboBox = Nothing
        Me.tb_art73t.NTSRepositoryItemCheck = Nothing
        Me.tb_art73t.NTSRepositoryItemMemo = Nothing
        Me.tb_art73t.NTSRepositoryItemText = Nothing
        Me.tb_art73t.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_art73t.OptionsFilter.AllowFilter = False
        Me.tb_art73t.Visible = True
        Me.tb_art73t.VisibleIndex = 14
        '
        'tb_aliqdetr
        '
        Me.tb_aliqdetr.AppearanceCell.Options.UseBackColor = True
        Me.tb_aliqdetr.AppearanceCell.Options.UseTextOptions = True
        Me.tb_aliqdetr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_aliqdetr.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_aliqdetr.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_aliqdetr.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_aliqdetr.Caption = "Aliq. detraibile"
        Me.tb_aliqdetr.Enabled = True
        Me.tb_aliqdetr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_aliqdetr.Name = "tb_aliqdetr"
        Me.tb_aliqdetr.NTSRepositoryComboBox = Nothing
        Me.tb_aliqdetr.NTSRepositoryItemCheck = Nothing
        Me.tb_aliqdetr.NTSRepositoryItemMemo = Nothing
        Me.tb_aliqdetr.NTSRepositoryItemText = Nothing
        Me.tb_aliqdetr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_aliqdetr.OptionsFilter.AllowFilter = False
        Me.tb_aliqdetr.Visible = True
        Me.tb_aliqdetr.VisibleIndex = 15
        '
        'tb_codindetr
        '
        Me.tb_codindetr.AppearanceCell.Options.UseBackColor = True
        Me.tb_codindetr.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codindetr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codindetr.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_codindetr.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_codindetr.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_codindetr.Caption = "Cod. IVA indetr. corrisp."
        Me.tb_codindetr.Enabled = True
        Me.tb_codindetr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codindetr.Name = "tb_codindetr"
        Me.tb_codindetr.NTSRepositoryComboBox = Nothing
        Me.tb_codindetr.NTSRepositoryItemCheck = Nothing
        Me.tb_codindetr.NTSRepositoryItemMemo = Nothing
        Me.tb_codindetr.NTSRepositoryItemText = Nothing
        Me.tb_codindetr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codindetr.OptionsFilter.AllowFilter = False
        Me.tb_codindetr.Visible = True
        Me.tb_codindetr.VisibleIndex = 16
        '
        'xx_codindetr
        '
        Me.xx_codindetr.AppearanceCell.Options.UseBackColor = True
        Me.xx_codindetr.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codindetr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codindetr.AppearanceHeader.Options.UseTextOptions = True
        Me.xx_codindetr.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.xx_codindetr.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.xx_codindetr.Caption = "Descr. IVA indetr. corrisp."
        Me.xx_codindetr.Enabled = True
        Me.xx_codindetr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codindetr.Name = "xx_codindetr"
        Me.xx_codindetr.NTSRepositoryComboBox = Nothing
        Me.xx_codindetr.NTSRepositoryItemCheck = Nothing
        Me.xx_codindetr.NTSRepositoryItemMemo = Nothing
        Me.xx_codindetr.NTSRepositoryItemText = Nothing
        Me.xx_codindetr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codindetr.OptionsFilter.AllowFilter = False
        Me.xx_codindetr.Visible = True
        Me.xx_codindetr.VisibleIndex = 17
        '
        'tb_coddetr
        '
        Me.tb_coddetr.AppearanceCell.Options.UseBackColor = True
        Me.tb_coddetr.AppearanceCell.Options.UseTextOptions = True
        Me.tb_coddetr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_coddetr.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_coddetr.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_coddetr.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_coddetr.Caption = "Cod. IVA detr. corrisp."
        Me.tb_coddetr.Enabled = True
        Me.tb_coddetr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_coddetr.Name = "tb_coddetr"
        Me.tb_coddetr.NTSRepositoryComboBox = Nothing
        Me.tb_coddetr.NTSRepositoryItemCheck = Nothing
        Me.tb_coddetr.NTSRepositoryItemMemo = Nothing
        Me.tb_coddetr.NTSRepositoryItemText = Nothing
        Me.tb_coddetr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_coddetr.OptionsFilter.AllowFilter = False
        Me.tb_coddetr.Visible = True
        Me.tb_coddetr.VisibleIndex = 18
        '
        'xx_coddetr
        '
        Me.xx_coddetr.AppearanceCell.Options.UseBackColor = True
        Me.xx_coddetr.AppearanceCell.Options.UseTextOptions = True
        Me.xx_coddetr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_coddetr.AppearanceHeader.Options.UseTextOptions = True
        Me.xx_coddetr.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.xx_coddetr.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.xx_coddetr.Caption = "Descr. IVA detr. corrisp."
        Me.xx_coddetr.Enabled = True
        Me.xx_coddetr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_coddetr.Name = "xx_coddetr"
        Me.xx_coddetr.NTSRepositoryComboBox = Nothing
        Me.xx_coddetr.NTSRepositoryItemCheck = Nothing
        Me.xx_coddetr.NTSRepositoryItemMemo = Nothing
        Me.xx_coddetr.NTSRepositoryItemText = Nothing
        Me.xx_coddetr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_coddetr.OptionsFilter.AllowFilter = False
        Me.xx_coddetr.Visible = True
        Me.xx_coddetr.VisibleIndex = 19
        '
        'tb_aliqagr
        '
        Me.tb_aliqagr.AppearanceCell.Options.UseBackColor = True
        Me.tb_aliqagr.AppearanceCell.Options.UseTextOptions = True
        Me.tb_aliqagr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_aliqagr.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_aliqagr.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_aliqagr.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_aliqagr.Caption = "Aliq. agricola"
        Me.tb_aliqagr.Enabled = True
        Me.tb_aliqagr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_aliqagr.Name = "tb_aliqagr"
        Me.tb_aliqagr.NTSRepositoryComboBox = Nothing
        Me.tb_aliqagr.NTSRepositoryItemCheck = Nothing
        Me.tb_aliqagr.NTSRepositoryItemMemo = Nothing
        Me.tb_aliqagr.NTSRepositoryItemText = Nothing
        Me.tb_aliqagr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_aliqagr.OptionsFilter.AllowFilter = False
        Me.tb_aliqagr.Visible = True
        Me.tb_aliqagr.VisibleIndex = 20
        '
        'tb_codagr
        '
        Me.tb_codagr.AppearanceCell.Options.UseBackColor = True
        Me.tb_codagr.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codagr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codagr.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_codagr.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_codagr.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_codagr.Caption = "Cod. IVA agricola corrisp."
        Me.tb_codagr.Enabled = True
        Me.tb_codagr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codagr.Name = "tb_codagr"
        Me.tb_codagr.NTSRepositoryComboBox = Nothing
        Me.tb_codagr.NTSRepositoryItemCheck = Nothing
        Me.tb_codagr.NTSRepositoryItemMemo = Nothing
        Me.tb_codagr.NTSRepositoryItemText = Nothing
        Me.tb_codagr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codagr.OptionsFilter.AllowFilter = False
        Me.tb_codagr.Visible = True
        Me.tb_codagr.VisibleIndex = 21
        '
        'xx_codagr
        '
        Me.xx_codagr.AppearanceCell.Options.UseBackColor = True
        Me.xx_codagr.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codagr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codagr.AppearanceHeader.Options.UseTextOptions = True
        Me.xx_codagr.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.xx_codagr.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.xx_codagr.Caption = "Descr. IVA agricola corrisp."
        Me.xx_codagr.Enabled = True
        Me.xx_codagr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codagr.Name = "xx_codagr"
        Me.xx_codagr.NTSRepositoryComboBox = Nothing
        Me.xx_codagr.NTSRepositoryItemCheck = Nothing
        Me.xx_codagr.NTSRepositoryItemMemo = Nothing
        Me.xx_codagr.NTSRepositoryItemText = Nothing
        Me.xx_codagr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codagr.OptionsFilter.AllowFilter = False
        Me.xx_codagr.Visible = True
        Me.xx_codagr.VisibleIndex = 22
        '
        'tb_art838
        '
        Me.tb_art838.AppearanceCell.Options.UseBackColor = True
        Me.tb_art838.AppearanceCell.Options.UseTextOptions = True
        Me.tb_art838.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_art838.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_art838.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_art838.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_art838.Caption = "Art. 8/38quat/72/34 u.c."
        Me.tb_art838.Enabled = True
        Me.tb_art838.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_art838.Name = "tb_art838"
        Me.tb_art838.NTSRepositoryComboBox = Nothing
        Me.tb_art838.NTSRepositoryItemCheck = Nothing
        Me.tb_art838.NTSRepositoryItemMemo = Nothing
        Me.tb_art838.NTSRepositoryItemText = Nothing
        Me.tb_art838.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_art838.OptionsFilter.AllowFilter = False
        Me.tb_art838.Visible = True
        Me.tb_art838.VisibleIndex = 23
        '
        'tb_codteor
        '
        Me.tb_codteor.AppearanceCell.Options.UseBackColor = True
        Me.tb_codteor.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codteor.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codteor.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_codteor.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_codteor.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_codteor.Caption = "Cod. IVA calcolo teorico"
        Me.tb_codteor.Enabled = True
        Me.tb_codteor.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codteor.Name = "tb_codteor"
        Me.tb_codteor.NTSRepositoryComboBox = Nothing
        Me.tb_codteor.NTSRepositoryItemCheck = Nothing
        Me.tb_codteor.NTSRepositoryItemMemo = Nothing
        Me.tb_codteor.NTSRepositoryItemText = Nothing
        Me.tb_codteor.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codteor.OptionsFilter.AllowFilter = False
        Me.tb_codteor.Visible = True
        Me.tb_codteor.VisibleIndex = 24
        '
        'xx_codteor
        '
        Me.xx_codteor.AppearanceCell.Options.UseBackColor = True
        Me.xx_codteor.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codteor.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codteor.AppearanceHeader.Options.UseTextOptions = True
        Me.xx_codteor.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.xx_codteor.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.xx_codteor.Caption = "Descr. IVA calcolo teorico"
        Me.xx_codteor.Enabled = True
        Me.xx_codteor.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codteor.Name = "xx_codteor"
        Me.xx_codteor.NTSRepositoryComboBox = Nothing
        Me.xx_codteor.NTSRepositoryItemCheck = Nothing
        Me.xx_codteor.NTSRepositoryItemMemo = Nothing
        Me.xx_codteor.NTSRepositoryItemText = Nothing
        Me.xx_codteor.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codteor.OptionsFilter.AllowFilter = False
        Me.xx_codteor.Visible = True
        Me.xx_codteor.VisibleIndex = 25
        '
        'tb_passint
        '
        Me.tb_passint.AppearanceCell.Options.UseBackColor = True
        Me.tb_passint.AppearanceCell.Options.UseTextOptions = True
        Me.tb_passint.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_passint.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_passint.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_passint.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_passint.Caption = "Ammontare passaggi interni"
        Me.tb_passint.Enabled = True
        Me.tb_passint.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_passint.Name = "tb_passint"
        Me.tb_passint.NTSRepositoryComboBox = Nothing
        Me.tb_passint.NTSRepositoryItemCheck = Nothing
        Me.tb_passint.NTSRepositoryItemMemo = Nothing
        Me.tb_passint.NTSRepositoryItemText = Nothing
        Me.tb_passint.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_passint.OptionsFilter.AllowFilter = False
        Me.tb_passint.Visible = True
        Me.tb_passint.VisibleIndex = 26
        '
        'tb_rilanven
        '
        Me.tb_rilanven.AppearanceCell.Options.UseBackColor = True
        Me.tb_rilanven.AppearanceCell.Options.UseTextOptions = True
        Me.tb_rilanven.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_rilanven.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_rilanven.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_rilanven.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_rilanven.Caption = "Cod. rilancio IVA vendite"
        Me.tb_rilanven.Enabled = True
        Me.tb_rilanven.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_rilanven.Name = "tb_rilanven"
        Me.tb_rilanven.NTSRepositoryComboBox = Nothing
        Me.tb_rilanven.NTSRepositoryItemCheck = Nothing
        Me.tb_rilanven.NTSRepositoryItemMemo = Nothing
        Me.tb_rilanven.NTSRepositoryItemText = Nothing
        Me.tb_rilanven.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_rilanven.OptionsFilter.AllowFilter = False
        Me.tb_rilanven.Visible = True
        Me.tb_rilanven.VisibleIndex = 27
        '
        'tb_rilanacq
        '
        Me.tb_rilanacq.AppearanceCell.Options.UseBackColor = True
        Me.tb_rilanacq.AppearanceCell.Options.UseTextOptions = True
        Me.tb_rilanacq.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_rilanacq.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_rilanacq.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_rilanacq.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_rilanacq.Caption = "Tipo operazione"
        Me.tb_rilanacq.Enabled = True
        Me.tb_rilanacq.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_rilanacq.Name = "tb_rilanacq"
        Me.tb_rilanacq.NTSRepositoryComboBox = Nothing
        Me.tb_rilanacq.NTSRepositoryItemCheck = Nothing
        Me.tb_rilanacq.NTSRepositoryItemMemo = Nothing
        Me.tb_rilanacq.NTSRepositoryItemText = Nothing
        Me.tb_rilanacq.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_rilanacq.OptionsFilter.AllowFilter = False
        Me.tb_rilanacq.Visible = True
        Me.tb_rilanacq.VisibleIndex = 28
        '
        'tb_estrdat1
        '
        Me.tb_estrdat1.AppearanceCell.Options.UseBackColor = True
        Me.tb_estrdat1.AppearanceCell.Options.UseTextOptions = True
        Me.tb_estrdat1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_estrdat1.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_estrdat1.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_estrdat1.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_estrdat1.Caption = "Sigla per estrazione dati (1)"
        Me.tb_estrdat1.Enabled = True
        Me.tb_estrdat1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_estrdat1.Name = "tb_estrdat1"
        Me.tb_estrdat1.NTSRepositoryComboBox = Nothing
        Me.tb_estrdat1.NTSRepositoryItemCheck = Nothing
        Me.tb_estrdat1.NTSRepositoryItemMemo = Nothing
        Me.tb_estrdat1.NTSRepositoryItemText = Nothing
        Me.tb_estrdat1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_estrdat1.OptionsFilter.AllowFilter = False
        Me.tb_estrdat1.Visible = True
        Me.tb_estrdat1.VisibleIndex = 29
        '
        'tb_estrdat2
        '
        Me.tb_estrdat2.AppearanceCell.Options.UseBackColor = True
        Me.tb_estrdat2.AppearanceCell.Options.UseTextOptions = True
        Me.tb_estrdat2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_estrdat2.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_estrdat2.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_estrdat2.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_estrdat2.Caption = "Elenchi Iva"
        Me.tb_estrdat2.Enabled = True
        Me.tb_estrdat2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_estrdat2.Name = "tb_estrdat2"
        Me.tb_estrdat2.NTSRepositoryComboBox = Nothing
        Me.tb_estrdat2.NTSRepositoryItemCheck = Nothing
        Me.tb_estrdat2.NTSRepositoryItemMemo = Nothing
        Me.tb_estrdat2.NTSRepositoryItemText = Nothing
        Me.tb_estrdat2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_estrdat2.OptionsFilter.AllowFilter = False
        Me.tb_estrdat2.Visible = True
        Me.tb_estrdat2.VisibleIndex = 30
        '
        'tb_codcivaal
        '
        Me.tb_codcivaal.AppearanceCell.Options.UseBackColor = True
        Me.tb_codcivaal.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codcivaal.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codcivaal.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_codcivaal.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_codcivaal.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_codcivaal.Caption = "Cod. alfanumerico"
        Me.tb_codcivaal.Enabled = True
        Me.tb_codcivaal.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codcivaal.Name = "tb_codcivaal"
        Me.tb_codcivaal.NTSRepositoryComboBox = Nothing
        Me.tb_codcivaal.NTSRepositoryItemCheck = Nothing
        Me.tb_codcivaal.NTSRepositoryItemMemo = Nothing
        Me.tb_codcivaal.NTSRepositoryItemText = Nothing
        Me.tb_codcivaal.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codcivaal.OptionsFilter.AllowFilter = False
        Me.tb_codcivaal.Visible = True
        Me.tb_codcivaal.VisibleIndex = 31
        '
        'tb_revcharge
        '
        Me.tb_revcharge.AppearanceCell.Options.UseBackColor = True
        Me.tb_revcharge.AppearanceCell.Options.UseTextOptions = True
        Me.tb_revcharge.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_revcharge.Caption = "Reverse charge acq. Ita"
        Me.tb_revcharge.Enabled = True
        Me.tb_revcharge.FieldName = "tb_revcharge"
        Me.tb_revcharge.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_revcharge.Name = "tb_revcharge"
        Me.tb_revcharge.NTSRepositoryComboBox = Nothing
        Me.tb_revcharge.NTSRepositoryItemCheck = Nothing
        Me.tb_revcharge.NTSRepositoryItemMemo = Nothing
        Me.tb_revcharge.NTSRepositoryItemText = Nothing
        Me.tb_revcharge.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_revcharge.OptionsFilter.AllowFilter = False
        Me.tb_revcharge.Visible = True
        Me.tb_revcharge.VisibleIndex = 32
        '
        'FRM__CIVA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(688, 404)
        Me.Controls.Add(Me.pnCiva)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpButton = True
        Me.Name = "FRM__CIVA"
        Me.NTSLastControlFocussed = Me.grCiva
        Me.Text = "CODICI IVA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SolnonexBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCiva, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCiva.ResumeLayout(False)
        CType(Me.grCiva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvCiva, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
