Partial Class FRMMGPROM
    Inherits FRM__CHIL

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

    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbNuovo As NTSBarButtonItem
    Public WithEvents tlbSalva As NTSBarButtonItem
    Public WithEvents tlbCancella As NTSBarButtonItem
    Public WithEvents tlbRipristina As NTSBarButtonItem
    Public WithEvents tlbStrumenti As NTSBarSubItem
    Public WithEvents tlbImpostaStampante As NTSBarButtonItem
    Public WithEvents tlbStampa As NTSBarButtonItem
    Public WithEvents tlbStampaVideo As NTSBarButtonItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents pnProm As NTSPanel
    Public WithEvents grProm As NTSGrid
    Public WithEvents grvProm As NTSGridView
    Public WithEvents tb_codtpro As NTSGridColumn
    Public WithEvents tb_destpro As NTSGridColumn
    Public WithEvents tb_classe As NTSGridColumn
    Public WithEvents tb_enne As NTSGridColumn
    Public WithEvents tb_emme As NTSGridColumn
    Public WithEvents tb_valsco As NTSGridColumn
    Public WithEvents tb_perc1 As NTSGridColumn
    Public WithEvents tb_perc2 As NTSGridColumn
    Public WithEvents tb_qtasco As NTSGridColumn
    Public WithEvents tb_qtalim As NTSGridColumn
    Public WithEvents tb_datscad As NTSGridColumn
    Public WithEvents tb_note As NTSGridColumn
    Public WithEvents tb_implim As NTSGridColumn
    Public WithEvents tb_datagg As NTSGridColumn
    Public WithEvents tlbDettagli As NTSBarButtonItem

    Public Overridable Sub InitializeComponent()
        ' NOTA: la procedura che segue è richiesta da Progettazione Windows Form
        ' Può essere modificata in Progettazione Windows Form.  
        ' Non modificarla nell'editor del codice.
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMMGPROM))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem()
        Me.tlbSalva = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbCancella = New SytaVan.NTSBarButtonItem()
        Me.tlbDettagli = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem()
        Me.tlbStampa = New SytaVan.NTSBarButtonItem()
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.pnProm = New SytaVan.NTSPanel()
        Me.grProm = New SytaVan.NTSGrid()
        Me.grvProm = New SytaVan.NTSGridView()
        Me.tb_codtpro = New SytaVan.NTSGridColumn()
        Me.tb_destpro = New SytaVan.NTSGridColumn()
        Me.tb_classe = New SytaVan.NTSGridColumn()
        Me.tb_enne = New SytaVan.NTSGridColumn()
        Me.tb_emme = New SytaVan.NTSGridColumn()
        Me.tb_valsco = New SytaVan.NTSGridColumn()
        Me.tb_perc1 = New SytaVan.NTSGridColumn()
        Me.tb_perc2 = New SytaVan.NTSGridColumn()
        Me.tb_qtasco = New SytaVan.NTSGridColumn()
        Me.tb_implim = New SytaVan.NTSGridColumn()
        Me.tb_qtalim = New SytaVan.NTSGridColumn()
        Me.tb_datagg = New SytaVan.NTSGridColumn()
        Me.tb_datscad = New SytaVan.NTSGridColumn()
        Me.tb_note = New SytaVan.NTSGridColumn()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnProm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnProm.SuspendLayout()
        CType(Me.grProm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvProm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'frmPopup
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.Red
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        Me.frmPopup.ClientSize = New System.Drawing.Size(30, 56)
        'NtsBarManager1
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbGuida, Me.tlbEsci, Me.tlbDettagli})
        Me.NtsBarManager1.MaxItemId = 18
        'tlbMain
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDettagli, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tlbStrumenti, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        'tlbNuovo
        Me.tlbNuovo.Caption = "Nuovo"
        Me.tlbNuovo.Glyph = CType(resources.GetObject("tlbNuovo.Glyph"), System.Drawing.Image)
        Me.tlbNuovo.Id = 0
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        'tlbSalva
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.Id = 1
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        'tlbRipristina
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 3
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        'tlbCancella
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.Id = 2
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        'tlbDettagli
        Me.tlbDettagli.Caption = "Dettagli"
        Me.tlbDettagli.Glyph = CType(resources.GetObject("tlbDettagli.Glyph"), System.Drawing.Image)
        Me.tlbDettagli.Id = 16
        Me.tlbDettagli.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys))
        Me.tlbDettagli.Name = "tlbDettagli"
        Me.tlbDettagli.Visible = True
        'tlbStrumenti
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 9
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        'tlbImpostaStampante
        Me.tlbImpostaStampante.Caption = "Imposta stampante"
        Me.tlbImpostaStampante.Id = 10
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        'tlbStampa
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.Id = 11
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        'tlbStampaVideo
        Me.tlbStampaVideo.Caption = "Stampa a video"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.Id = 12
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
        'tlbGuida
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 13
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        'tlbEsci
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 14
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        'pnProm
        Me.pnProm.AllowDrop = True
        Me.pnProm.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnProm.Appearance.Options.UseBackColor = True
        Me.pnProm.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnProm.Controls.Add(Me.grProm)
        Me.pnProm.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnProm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnProm.Location = New System.Drawing.Point(0, 30)
        Me.pnProm.Name = "pnProm"
        Me.pnProm.Size = New System.Drawing.Size(622, 374)
        Me.pnProm.TabIndex = 0
        Me.pnProm.Text = "pnProm"
        'grProm
        Me.grProm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grProm.EmbeddedNavigator.Name = ""
        Me.grProm.Location = New System.Drawing.Point(0, 0)
        Me.grProm.MainView = Me.grvProm
        Me.grProm.Name = "grProm"
        Me.grProm.Size = New System.Drawing.Size(622, 374)
        Me.grProm.TabIndex = 1
        Me.grProm.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvProm})
        'grvProm
        Me.grvProm.ActiveFilterEnabled = False
        Me.grvProm.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tb_codtpro, Me.tb_destpro, Me.tb_classe, Me.tb_enne, Me.tb_emme, Me.tb_valsco, Me.tb_perc1, Me.tb_perc2, Me.tb_qtasco, Me.tb_implim, Me.tb_qtalim, Me.tb_datagg, Me.tb_datscad, Me.tb_note})
        Me.grvProm.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvProm.Enabled = True
        Me.grvProm.GridControl = Me.grProm
        Me.grvProm.Name = "grvProm"
        Me.grvProm.NTSAllowDelete = True
        Me.grvProm.NTSAllowInsert = True
        Me.grvProm.NTSAllowUpdate = True
        Me.grvProm.NTSMenuContext = Nothing
        Me.grvProm.OptionsCustomization.AllowRowSizing = True
        Me.grvProm.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvProm.OptionsNavigation.UseTabKey = False
        Me.grvProm.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvProm.OptionsView.ColumnAutoWidth = False
        Me.grvProm.OptionsView.EnableAppearanceEvenRow = True
        Me.grvProm.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvProm.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvProm.OptionsView.ShowGroupPanel = False
        Me.grvProm.RowHeight = 16
        'tb_codtpro
        Me.tb_codtpro.AppearanceCell.Options.UseBackColor = True
        Me.tb_codtpro.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codtpro.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_codtpro.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_codtpro.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_codtpro.Caption = "Codice"
        Me.tb_codtpro.Enabled = True
        Me.tb_codtpro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codtpro.Name = "tb_codtpro"
        Me.tb_codtpro.NTSRepositoryComboBox = Nothing
        Me.tb_codtpro.NTSRepositoryItemCheck = Nothing
        Me.tb_codtpro.NTSRepositoryItemText = Nothing
        Me.tb_codtpro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codtpro.OptionsFilter.AllowFilter = False
        Me.tb_codtpro.Visible = True
        Me.tb_codtpro.VisibleIndex = 0
        Me.tb_codtpro.Width = 61
        'tb_destpro
        Me.tb_destpro.AppearanceCell.Options.UseBackColor = True
        Me.tb_destpro.AppearanceCell.Options.UseTextOptions = True
        Me.tb_destpro.AppearanceHeader.Options.UseTextOptions = True
        Me.tb_destpro.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tb_destpro.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.tb_destpro.Caption = "Descrizione"
        Me.tb_destpro.Enabled = True
        Me.tb_destpro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_destpro.Name = "tb_destpro"
        Me.tb_destpro.NTSRepositoryComboBox = Nothing
        Me.tb_destpro.NTSRepositoryItemCheck = Nothing
        Me.tb_destpro.NTSRepositoryItemText = Nothing
        Me.tb_destpro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_destpro.OptionsFilter.AllowFilter = False
        Me.tb_destpro.Visible = True
        Me.tb_destpro.VisibleIndex = 1
        Me.tb_destpro.Width = 106
        'tb_classe
        Me.tb_classe.AppearanceCell.Options.UseBackColor = True
        Me.tb_classe.AppearanceCell.Options.UseTextOptions = True
        Me.tb_classe.Caption = "Classe"
        Me.tb_classe.Enabled = True
        Me.tb_classe.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_classe.Name = "tb_classe"
        Me.tb_classe.NTSRepositoryComboBox = Nothing
        Me.tb_classe.NTSRepositoryItemCheck = Nothing
        Me.tb_classe.NTSRepositoryItemText = Nothing
        Me.tb_classe.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_classe.OptionsFilter.AllowFilter = False
        'tb_enne
        Me.tb_enne.AppearanceCell.Options.UseBackColor = True
        Me.tb_enne.AppearanceCell.Options.UseTextOptions = True
        Me.tb_enne.Caption = "N"
        Me.tb_enne.Enabled = True
        Me.tb_enne.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_enne.Name = "tb_enne"
        Me.tb_enne.NTSRepositoryComboBox = Nothing
        Me.tb_enne.NTSRepositoryItemCheck = Nothing
        Me.tb_enne.NTSRepositoryItemText = Nothing
        Me.tb_enne.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_enne.OptionsFilter.AllowFilter = False
        'tb_emme
        Me.tb_emme.AppearanceCell.Options.UseBackColor = True
        Me.tb_emme.AppearanceCell.Options.UseTextOptions = True
        Me.tb_emme.Caption = "M"
        Me.tb_emme.Enabled = True
        Me.tb_emme.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_emme.Name = "tb_emme"
        Me.tb_emme.NTSRepositoryComboBox = Nothing
        Me.tb_emme.NTSRepositoryItemCheck = Nothing
        Me.tb_emme.NTSRepositoryItemText = Nothing
        Me.tb_emme.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_emme.OptionsFilter.AllowFilter = False
        'tb_valsco
        Me.tb_valsco.AppearanceCell.Options.UseBackColor = True
        Me.tb_valsco.AppearanceCell.Options.UseTextOptions = True
        Me.tb_valsco.Caption = "Sconto valore"
        Me.tb_valsco.Enabled = True
        Me.tb_valsco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_valsco.Name = "tb_valsco"
        Me.tb_valsco.NTSRepositoryComboBox = Nothing
        Me.tb_valsco.NTSRepositoryItemCheck = Nothing
        Me.tb_valsco.NTSRepositoryItemText = Nothing
        Me.tb_valsco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_valsco.OptionsFilter.AllowFilter = False
        'tb_perc1
        Me.tb_perc1.AppearanceCell.Options.UseBackColor = True
        Me.tb_perc1.AppearanceCell.Options.UseTextOptions = True
        Me.tb_perc1.Caption = "% Sconto 1"
        Me.tb_perc1.Enabled = True
        Me.tb_perc1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_perc1.Name = "tb_perc1"
        Me.tb_perc1.NTSRepositoryComboBox = Nothing
        Me.tb_perc1.NTSRepositoryItemCheck = Nothing
        Me.tb_perc1.NTSRepositoryItemText = Nothing
        Me.tb_perc1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_perc1.OptionsFilter.AllowFilter = False
        'tb_perc2
        Me.tb_perc2.AppearanceCell.Options.UseBackColor = True
        Me.tb_perc2.AppearanceCell.Options.UseTextOptions = True
        Me.tb_perc2.Caption = "% Sconto 2"
        Me.tb_perc2.Enabled = True
        Me.tb_perc2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_perc2.Name = "tb_perc2"
        Me.tb_perc2.NTSRepositoryComboBox = Nothing
        Me.tb_perc2.NTSRepositoryItemCheck = Nothing
        Me.tb_perc2.NTSRepositoryItemText = Nothing
        Me.tb_perc2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_perc2.OptionsFilter.AllowFilter = False
        'tb_qtasco
        Me.tb_qtasco.AppearanceCell.Options.UseBackColor = True
        Me.tb_qtasco.AppearanceCell.Options.UseTextOptions = True
        Me.tb_qtasco.Caption = "Pezzi in sconto"
        Me.tb_qtasco.Enabled = True
        Me.tb_qtasco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_qtasco.Name = "tb_qtasco"
        Me.tb_qtasco.NTSRepositoryComboBox = Nothing
        Me.tb_qtasco.NTSRepositoryItemCheck = Nothing
        Me.tb_qtasco.NTSRepositoryItemText = Nothing
        Me.tb_qtasco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_qtasco.OptionsFilter.AllowFilter = False
        'tb_implim
        Me.tb_implim.AppearanceCell.Options.UseBackColor = True
        Me.tb_implim.AppearanceCell.Options.UseTextOptions = True
        Me.tb_implim.Caption = "Cifra limite"
        Me.tb_implim.Enabled = True
        Me.tb_implim.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_implim.Name = "tb_implim"
        Me.tb_implim.NTSRepositoryComboBox = Nothing
        Me.tb_implim.NTSRepositoryItemCheck = Nothing
        Me.tb_implim.NTSRepositoryItemText = Nothing
        Me.tb_implim.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_implim.OptionsFilter.AllowFilter = False
        'tb_qtalim
        Me.tb_qtalim.AppearanceCell.Options.UseBackColor = True
        Me.tb_qtalim.AppearanceCell.Options.UseTextOptions = True
        Me.tb_qtalim.Caption = "N. Pezzi limite"
        Me.tb_qtalim.Enabled = True
        Me.tb_qtalim.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_qtalim.Name = "tb_qtalim"
        Me.tb_qtalim.NTSRepositoryComboBox = Nothing
        Me.tb_qtalim.NTSRepositoryItemCheck = Nothing
        Me.tb_qtalim.NTSRepositoryItemText = Nothing
        Me.tb_qtalim.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_qtalim.OptionsFilter.AllowFilter = False
        'tb_datagg
        Me.tb_datagg.AppearanceCell.Options.UseBackColor = True
        Me.tb_datagg.AppearanceCell.Options.UseTextOptions = True
        Me.tb_datagg.Caption = "Data inizio validità"
        Me.tb_datagg.Enabled = True
        Me.tb_datagg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_datagg.Name = "tb_datagg"
        Me.tb_datagg.NTSRepositoryComboBox = Nothing
        Me.tb_datagg.NTSRepositoryItemCheck = Nothing
        Me.tb_datagg.NTSRepositoryItemText = Nothing
        Me.tb_datagg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_datagg.OptionsFilter.AllowFilter = False
        Me.tb_datagg.Visible = True
        Me.tb_datagg.VisibleIndex = 2
        'tb_datscad
        Me.tb_datscad.AppearanceCell.Options.UseBackColor = True
        Me.tb_datscad.AppearanceCell.Options.UseTextOptions = True
        Me.tb_datscad.Caption = "Data fine validità"
        Me.tb_datscad.Enabled = True
        Me.tb_datscad.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_datscad.Name = "tb_datscad"
        Me.tb_datscad.NTSRepositoryComboBox = Nothing
        Me.tb_datscad.NTSRepositoryItemCheck = Nothing
        Me.tb_datscad.NTSRepositoryItemText = Nothing
        Me.tb_datscad.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_datscad.OptionsFilter.AllowFilter = False
        Me.tb_datscad.Visible = True
        Me.tb_datscad.VisibleIndex = 3
        'tb_note
        Me.tb_note.AppearanceCell.Options.UseBackColor = True
        Me.tb_note.AppearanceCell.Options.UseTextOptions = True
        Me.tb_note.Caption = "Note"
        Me.tb_note.Enabled = True
        Me.tb_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_note.Name = "tb_note"
        Me.tb_note.NTSRepositoryComboBox = Nothing
        Me.tb_note.NTSRepositoryItemCheck = Nothing
        Me.tb_note.NTSRepositoryItemText = Nothing
        Me.tb_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_note.OptionsFilter.AllowFilter = False
        Me.tb_note.Visible = True
        Me.tb_note.VisibleIndex = 4
        'FRMMGPROM
        Me.ClientSize = New System.Drawing.Size(622, 404)
        Me.Controls.Add(Me.pnProm)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.HelpButton = True
        Me.Name = "FRMMGPROM"
        Me.NTSLastControlFocussed = Me.grProm
        Me.Text = "PROMOZIONI ARTICOLI"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnProm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnProm.ResumeLayout(False)
        CType(Me.grProm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvProm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
