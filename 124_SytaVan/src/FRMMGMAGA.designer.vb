Partial Class FRMMGMAGA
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

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampa As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaVideo As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbImpostaStampante As SytaVan.NTSBarButtonItem
    Public WithEvents grMaga As SytaVan.NTSGrid
    Public WithEvents grvMaga As SytaVan.NTSGridView
    Public WithEvents tb_codmaga As SytaVan.NTSGridColumn
    Public WithEvents tb_desmaga As SytaVan.NTSGridColumn
    Public WithEvents tb_flclavo As SytaVan.NTSGridColumn
    Public WithEvents tb_magconto As SytaVan.NTSGridColumn
    Public WithEvents tb_appscmin As SytaVan.NTSGridColumn
    Public WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Public WithEvents RepositoryItemButtonEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Public WithEvents xx_magconto As SytaVan.NTSGridColumn
    Public WithEvents tb_datacs As SytaVan.NTSGridColumn
    Public WithEvents tb_consmrp As SytaVan.NTSGridColumn
    Public WithEvents tb_magass As SytaVan.NTSGridColumn
    Public WithEvents xx_magass As SytaVan.NTSGridColumn
    Public WithEvents tb_gescl As SytaVan.NTSGridColumn
    Public WithEvents tb_coddest As SytaVan.NTSGridColumn
    Public WithEvents xx_coddest As SytaVan.NTSGridColumn
    Public WithEvents tb_applotti As SytaVan.NTSGridColumn
    Public WithEvents tb_codstab As SytaVan.NTSGridColumn
    Public WithEvents xx_desstab As SytaVan.NTSGridColumn
    Public WithEvents tb_gestubi As SytaVan.NTSGridColumn
    Public WithEvents tb_dubicaz As SytaVan.NTSGridColumn
    Public WithEvents tb_gestmat As SytaVan.NTSGridColumn
    Public WithEvents tb_dmatric As SytaVan.NTSGridColumn
    Public WithEvents tb_gestlot As SytaVan.NTSGridColumn
    Public WithEvents tb_dlottox As SytaVan.NTSGridColumn
    Public WithEvents tb_dubicst As SytaVan.NTSGridColumn
    Public WithEvents tb_dubicpr As SytaVan.NTSGridColumn
    Public WithEvents tb_dubicri As SytaVan.NTSGridColumn
    Public WithEvents tb_dubicus As SytaVan.NTSGridColumn
    Public WithEvents tb_progr As SytaVan.NTSGridColumn
    Public WithEvents tb_webvis As SytaVan.NTSGridColumn
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMMGMAGA))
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
        Me.grMaga = New SytaVan.NTSGrid
        Me.grvMaga = New SytaVan.NTSGridView
        Me.tb_codmaga = New SytaVan.NTSGridColumn
        Me.tb_desmaga = New SytaVan.NTSGridColumn
        Me.tb_flclavo = New SytaVan.NTSGridColumn
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.tb_magconto = New SytaVan.NTSGridColumn
        Me.RepositoryItemButtonEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
        Me.tb_appscmin = New SytaVan.NTSGridColumn
        Me.xx_magconto = New SytaVan.NTSGridColumn
        Me.tb_consmrp = New SytaVan.NTSGridColumn
        Me.tb_magass = New SytaVan.NTSGridColumn
        Me.xx_magass = New SytaVan.NTSGridColumn
        Me.tb_gescl = New SytaVan.NTSGridColumn
        Me.tb_coddest = New SytaVan.NTSGridColumn
        Me.xx_coddest = New SytaVan.NTSGridColumn
        Me.tb_applotti = New SytaVan.NTSGridColumn
        Me.tb_datacs = New SytaVan.NTSGridColumn
        Me.tb_progr = New SytaVan.NTSGridColumn
        Me.tb_codstab = New SytaVan.NTSGridColumn
        Me.xx_desstab = New SytaVan.NTSGridColumn
        Me.tb_gestubi = New SytaVan.NTSGridColumn
        Me.tb_dubicaz = New SytaVan.NTSGridColumn
        Me.tb_gestmat = New SytaVan.NTSGridColumn
        Me.tb_dmatric = New SytaVan.NTSGridColumn
        Me.tb_gestlot = New SytaVan.NTSGridColumn
        Me.tb_dlottox = New SytaVan.NTSGridColumn
        Me.tb_dubicst = New SytaVan.NTSGridColumn
        Me.tb_dubicpr = New SytaVan.NTSGridColumn
        Me.tb_dubicri = New SytaVan.NTSGridColumn
        Me.tb_dubicus = New SytaVan.NTSGridColumn
        Me.tb_webvis = New SytaVan.NTSGridColumn
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grMaga, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvMaga, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbGuida, Me.tlbEsci, Me.tlbZoom, Me.tlbStrumenti, Me.tlbImpostaStampante})
        Me.NtsBarManager1.MaxItemId = 17
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbZoom.Id = 13
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 15
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta Stampante"
        Me.tlbImpostaStampante.Id = 16
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.Id = 4
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "Stampa video"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.Id = 5
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 11
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'grMaga
        '
        Me.grMaga.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grMaga.EmbeddedNavigator.Name = ""
        Me.grMaga.Location = New System.Drawing.Point(0, 26)
        Me.grMaga.MainView = Me.grvMaga
        Me.grMaga.Name = "grMaga"
        Me.grMaga.Size = New System.Drawing.Size(648, 416)
        Me.grMaga.TabIndex = 5
        Me.grMaga.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvMaga})
        '
        'grvMaga
        '
        Me.grvMaga.ActiveFilterEnabled = False
        Me.grvMaga.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tb_codmaga, Me.tb_desmaga, Me.tb_flclavo, Me.tb_magconto, Me.tb_appscmin, Me.xx_magconto, Me.tb_consmrp, Me.tb_magass, Me.xx_magass, Me.tb_gescl, Me.tb_coddest, Me.xx_coddest, Me.tb_applotti, Me.tb_datacs, Me.tb_progr, Me.tb_codstab, Me.xx_desstab, Me.tb_gestubi, Me.tb_dubicaz, Me.tb_gestmat, Me.tb_dmatric, Me.tb_gestlot, Me.tb_dlottox, Me.tb_dubicst, Me.tb_dubicpr, Me.tb_dubicri, Me.tb_dubicus, Me.tb_webvis})
        Me.grvMaga.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvMaga.Enabled = True
        Me.grvMaga.GridControl = Me.grMaga
        Me.grvMaga.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvMaga.MinRowHeight = 14
        Me.grvMaga.Name = "grvMaga"
        Me.grvMaga.NTSAllowDelete = True
        Me.grvMaga.NTSAllowInsert = True
        Me.grvMaga.NTSAllowUpdate = True
        Me.grvMaga.NTSMenuContext = Nothing
        Me.grvMaga.OptionsCustomization.AllowRowSizing = True
        Me.grvMaga.OptionsFilter.AllowFilterEditor = False
        Me.grvMaga.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvMaga.OptionsNavigation.UseTabKey = False
        Me.grvMaga.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvMaga.OptionsView.ColumnAutoWidth = False
        Me.grvMaga.OptionsView.EnableAppearanceEvenRow = True
        Me.grvMaga.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvMaga.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvMaga.OptionsView.ShowGroupPanel = False
        Me.grvMaga.RowHeight = 16
        '
        'tb_codmaga
        '
        Me.tb_codmaga.AppearanceCell.Options.UseBackColor = True
        Me.tb_codmaga.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codmaga.Caption = "Codice"
        Me.tb_codmaga.Enabled = True
        Me.tb_codmaga.FieldName = "tb_codmaga"
        Me.tb_codmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codmaga.Name = "tb_codmaga"
        Me.tb_codmaga.NTSRepositoryComboBox = Nothing
        Me.tb_codmaga.NTSRepositoryItemCheck = Nothing
        Me.tb_codmaga.NTSRepositoryItemMemo = Nothing
        Me.tb_codmaga.NTSRepositoryItemText = Nothing
        Me.tb_codmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codmaga.OptionsFilter.AllowFilter = False
        Me.tb_codmaga.Visible = True
        Me.tb_codmaga.VisibleIndex = 0
        Me.tb_codmaga.Width = 49
        '
        'tb_desmaga
        '
        Me.tb_desmaga.AppearanceCell.Options.UseBackColor = True
        Me.tb_desmaga.AppearanceCell.Options.UseTextOptions = True
        Me.tb_desmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_desmaga.Caption = "Descrizione"
        Me.tb_desmaga.Enabled = True
        Me.tb_desmaga.FieldName = "tb_desmaga"
        Me.tb_desmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_desmaga.Name = "tb_desmaga"
        Me.tb_desmaga.NTSRepositoryComboBox = Nothing
        Me.tb_desmaga.NTSRepositoryItemCheck = Nothing
        Me.tb_desmaga.NTSRepositoryItemMemo = Nothing
        Me.tb_desmaga.NTSRepositoryItemText = Nothing
        Me.tb_desmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_desmaga.OptionsFilter.AllowFilter = False
        Me.tb_desmaga.Visible = True
        Me.tb_desmaga.VisibleIndex = 1
        Me.tb_desmaga.Width = 132
        '
        'tb_flclavo
        '
        Me.tb_flclavo.AppearanceCell.Options.UseBackColor = True
        Me.tb_flclavo.AppearanceCell.Options.UseTextOptions = True
        Me.tb_flclavo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_flclavo.Caption = "Tipo magazzino"
        Me.tb_flclavo.ColumnEdit = Me.RepositoryItemComboBox1
        Me.tb_flclavo.Enabled = True
        Me.tb_flclavo.FieldName = "tb_flclavo"
        Me.tb_flclavo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_flclavo.Name = "tb_flclavo"
        Me.tb_flclavo.NTSRepositoryComboBox = Nothing
        Me.tb_flclavo.NTSRepositoryItemCheck = Nothing
        Me.tb_flclavo.NTSRepositoryItemMemo = Nothing
        Me.tb_flclavo.NTSRepositoryItemText = Nothing
        Me.tb_flclavo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_flclavo.OptionsFilter.AllowFilter = False
        Me.tb_flclavo.Visible = True
        Me.tb_flclavo.VisibleIndex = 2
        Me.tb_flclavo.Width = 106
        '
        'RepositoryItemComboBox1
        '
        Me.RepositoryItemComboBox1.AutoHeight = False
        Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
        '
        'tb_magconto
        '
        Me.tb_magconto.AppearanceCell.Options.UseBackColor = True
        Me.tb_magconto.AppearanceCell.Options.UseTextOptions = True
        Me.tb_magconto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_magconto.Caption = "Conto C/F"
        Me.tb_magconto.ColumnEdit = Me.RepositoryItemButtonEdit1
        Me.tb_magconto.Enabled = True
        Me.tb_magconto.FieldName = "tb_magconto"
        Me.tb_magconto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_magconto.Name = "tb_magconto"
        Me.tb_magconto.NTSRepositoryComboBox = Nothing
        Me.tb_magconto.NTSRepositoryItemCheck = Nothing
        Me.tb_magconto.NTSRepositoryItemMemo = Nothing
        Me.tb_magconto.NTSRepositoryItemText = Nothing
        Me.tb_magconto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_magconto.OptionsFilter.AllowFilter = False
        Me.tb_magconto.Visible = True
        Me.tb_magconto.VisibleIndex = 3
        Me.tb_magconto.Width = 105
        '
        'RepositoryItemButtonEdit1
        '
        Me.RepositoryItemButtonEdit1.AutoHeight = False
        Me.RepositoryItemButtonEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        '
        'tb_appscmin
        '
        Me.tb_appscmin.AppearanceCell.Options.UseBackColor = True
        Me.tb_appscmin.AppearanceCell.Options.UseTextOptions = True
        Me.tb_appscmin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_appscmin.Caption = "Appl. punto riord."
        Me.tb_appscmin.Enabled = True
        Me.tb_appscmin.FieldName = "tb_appscmin"
        Me.tb_appscmin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_appscmin.Name = "tb_appscmin"
        Me.tb_appscmin.NTSRepositoryComboBox = Nothing
        Me.tb_appscmin.NTSRepositoryItemCheck = Nothing
        Me.tb_appscmin.NTSRepositoryItemMemo = Nothing
        Me.tb_appscmin.NTSRepositoryItemText = Nothing
        Me.tb_appscmin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_appscmin.OptionsFilter.AllowFilter = False
        Me.tb_appscmin.Visible = True
        Me.tb_appscmin.VisibleIndex = 5
        Me.tb_appscmin.Width = 169
        '
        'xx_magconto
        '
        Me.xx_magconto.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.xx_magconto.AppearanceCell.Options.UseBackColor = True
        Me.xx_magconto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_magconto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_magconto.Caption = "Denomin. conto"
        Me.xx_magconto.Enabled = False
        Me.xx_magconto.FieldName = "xx_magconto"
        Me.xx_magconto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_magconto.Name = "xx_magconto"
        Me.xx_magconto.NTSRepositoryComboBox = Nothing
        Me.xx_magconto.NTSRepositoryItemCheck = Nothing
        Me.xx_magconto.NTSRepositoryItemMemo = Nothing
        Me.xx_magconto.NTSRepositoryItemText = Nothing
        Me.xx_magconto.OptionsColumn.AllowEdit = False
        Me.xx_magconto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_magconto.OptionsColumn.ReadOnly = True
        Me.xx_magconto.OptionsFilter.AllowFilter = False
        Me.xx_magconto.Visible = True
        Me.xx_magconto.VisibleIndex = 4
        Me.xx_magconto.Width = 159
        '
        'tb_consmrp
        '
        Me.tb_consmrp.AppearanceCell.Options.UseBackColor = True
        Me.tb_consmrp.AppearanceCell.Options.UseTextOptions = True
        Me.tb_consmrp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_consmrp.Caption = "Considera MRP"
        Me.tb_consmrp.Enabled = True
        Me.tb_consmrp.FieldName = "tb_consmrp"
        Me.tb_consmrp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_consmrp.Name = "tb_consmrp"
        Me.tb_consmrp.NTSRepositoryComboBox = Nothing
        Me.tb_consmrp.NTSRepositoryItemCheck = Nothing
        Me.tb_consmrp.NTSRepositoryItemMemo = Nothing
        Me.tb_consmrp.NTSRepositoryItemText = Nothing
        Me.tb_consmrp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_consmrp.OptionsFilter.AllowFilter = False
        Me.tb_consmrp.Visible = True
        Me.tb_consmrp.VisibleIndex = 6
        '
        'tb_magass
        '
        Me.tb_magass.AppearanceCell.Options.UseBackColor = True
        Me.tb_magass.AppearanceCell.Options.UseTextOptions = True
        Me.tb_magass.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_magass.Caption = "Magazzino assim."
        Me.tb_magass.Enabled = True
        Me.tb_magass.FieldName = "tb_magass"
        Me.tb_magass.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_magass.Name = "tb_magass"
        Me.tb_magass.NTSRepositoryComboBox = Nothing
        Me.tb_magass.NTSRepositoryItemCheck = Nothing
        Me.tb_magass.NTSRepositoryItemMemo = Nothing
        Me.tb_magass.NTSRepositoryItemText = Nothing
        Me.tb_magass.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_magass.OptionsFilter.AllowFilter = False
        Me.tb_magass.Visible = True
        Me.tb_magass.VisibleIndex = 7
        '
        'xx_magass
        '
        Me.xx_magass.AppearanceCell.Options.UseBackColor = True
        Me.xx_magass.AppearanceCell.Options.UseTextOptions = True
        Me.xx_magass.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_magass.Caption = "Descr. magaz. assim."
        Me.xx_magass.Enabled = False
        Me.xx_magass.FieldName = "xx_magass"
        Me.xx_magass.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_magass.Name = "xx_magass"
        Me.xx_magass.NTSRepositoryComboBox = Nothing
        Me.xx_magass.NTSRepositoryItemCheck = Nothing
        Me.xx_magass.NTSRepositoryItemMemo = Nothing
        Me.xx_magass.NTSRepositoryItemText = Nothing
        Me.xx_magass.OptionsColumn.AllowEdit = False
        Me.xx_magass.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_magass.OptionsColumn.ReadOnly = True
        Me.xx_magass.OptionsFilter.AllowFilter = False
        Me.xx_magass.Visible = True
        Me.xx_magass.VisibleIndex = 8
        '
        'tb_gescl
        '
        Me.tb_gescl.AppearanceCell.Options.UseBackColor = True
        Me.tb_gescl.AppearanceCell.Options.UseTextOptions = True
        Me.tb_gescl.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_gescl.Caption = "Gestione c/to lav."
        Me.tb_gescl.Enabled = True
        Me.tb_gescl.FieldName = "tb_gescl"
        Me.tb_gescl.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_gescl.Name = "tb_gescl"
        Me.tb_gescl.NTSRepositoryComboBox = Nothing
        Me.tb_gescl.NTSRepositoryItemCheck = Nothing
        Me.tb_gescl.NTSRepositoryItemMemo = Nothing
        Me.tb_gescl.NTSRepositoryItemText = Nothing
        Me.tb_gescl.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_gescl.OptionsFilter.AllowFilter = False
        Me.tb_gescl.Visible = True
        Me.tb_gescl.VisibleIndex = 9
        '
        'tb_coddest
        '
        Me.tb_coddest.AppearanceCell.Options.UseBackColor = True
        Me.tb_coddest.AppearanceCell.Options.UseTextOptions = True
        Me.tb_coddest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_coddest.Caption = "Destinazione"
        Me.tb_coddest.Enabled = True
        Me.tb_coddest.FieldName = "tb_coddest"
        Me.tb_coddest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_coddest.Name = "tb_coddest"
        Me.tb_coddest.NTSRepositoryComboBox = Nothing
        Me.tb_coddest.NTSRepositoryItemCheck = Nothing
        Me.tb_coddest.NTSRepositoryItemMemo = Nothing
        Me.tb_coddest.NTSRepositoryItemText = Nothing
        Me.tb_coddest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_coddest.OptionsFilter.AllowFilter = False
        Me.tb_coddest.Visible = True
        Me.tb_coddest.VisibleIndex = 10
        '
        'xx_coddest
        '
        Me.xx_coddest.AppearanceCell.Options.UseBackColor = True
        Me.xx_coddest.AppearanceCell.Options.UseTextOptions = True
        Me.xx_coddest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_coddest.Caption = "Descrizione destinazione"
        Me.xx_coddest.Enabled = False
        Me.xx_coddest.FieldName = "xx_coddest"
        Me.xx_coddest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_coddest.Name = "xx_coddest"
        Me.xx_coddest.NTSRepositoryComboBox = Nothing
        Me.xx_coddest.NTSRepositoryItemCheck = Nothing
        Me.xx_coddest.NTSRepositoryItemMemo = Nothing
        Me.xx_coddest.NTSRepositoryItemText = Nothing
        Me.xx_coddest.OptionsColumn.AllowEdit = False
        Me.xx_coddest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_coddest.OptionsColumn.ReadOnly = True
        Me.xx_coddest.OptionsFilter.AllowFilter = False
        Me.xx_coddest.Visible = True
        Me.xx_coddest.VisibleIndex = 11
        '
        'tb_applotti
        '
        Me.tb_applotti.AppearanceCell.Options.UseBackColor = True
        Me.tb_applotti.AppearanceCell.Options.UseTextOptions = True
        Me.tb_applotti.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_applotti.Caption = "Appl. pol. a lotto"
        Me.tb_applotti.Enabled = True
        Me.tb_applotti.FieldName = "tb_applotti"
        Me.tb_applotti.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_applotti.Name = "tb_applotti"
        Me.tb_applotti.NTSRepositoryComboBox = Nothing
        Me.tb_applotti.NTSRepositoryItemCheck = Nothing
        Me.tb_applotti.NTSRepositoryItemMemo = Nothing
        Me.tb_applotti.NTSRepositoryItemText = Nothing
        Me.tb_applotti.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_applotti.OptionsFilter.AllowFilter = False
        Me.tb_applotti.Visible = True
        Me.tb_applotti.VisibleIndex = 12
        '
        'tb_datacs
        '
        Me.tb_datacs.AppearanceCell.Options.UseBackColor = True
        Me.tb_datacs.AppearanceCell.Options.UseTextOptions = True
        Me.tb_datacs.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_datacs.Caption = "Data reg. ultimo agg. registro conto lavoro"
        Me.tb_datacs.DisplayFormat.FormatString = "dd/MM/yyy"
        Me.tb_datacs.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.tb_datacs.Enabled = True
        Me.tb_datacs.FieldName = "tb_datacs"
        Me.tb_datacs.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_datacs.Name = "tb_datacs"
        Me.tb_datacs.NTSRepositoryComboBox = Nothing
        Me.tb_datacs.NTSRepositoryItemCheck = Nothing
        Me.tb_datacs.NTSRepositoryItemMemo = Nothing
        Me.tb_datacs.NTSRepositoryItemText = Nothing
        Me.tb_datacs.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_datacs.OptionsFilter.AllowFilter = False
        Me.tb_datacs.Visible = True
        Me.tb_datacs.VisibleIndex = 13
        '
        'tb_progr
        '
        Me.tb_progr.AppearanceCell.Options.UseBackColor = True
        Me.tb_progr.AppearanceCell.Options.UseTextOptions = True
        Me.tb_progr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_progr.FieldName = "tb_progr"
        Me.tb_progr.Caption = "Numero progressivo ultimo agg. registro conto lavoro"
        Me.tb_progr.Enabled = True
        Me.tb_progr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_progr.Name = "tb_progr"
        Me.tb_progr.NTSRepositoryComboBox = Nothing
        Me.tb_progr.NTSRepositoryItemCheck = Nothing
        Me.tb_progr.NTSRepositoryItemMemo = Nothing
        Me.tb_progr.NTSRepositoryItemText = Nothing
        Me.tb_progr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_progr.OptionsFilter.AllowFilter = False
        Me.tb_progr.Visible = True
        Me.tb_progr.VisibleIndex = 14
        '
        'tb_codstab
        '
        Me.tb_codstab.AppearanceCell.Options.UseBackColor = True
        Me.tb_codstab.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codstab.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codstab.Caption = "Stabilimento"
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
        Me.tb_codstab.VisibleIndex = 15
        '
        'xx_desstab
        '
        Me.xx_desstab.AppearanceCell.Options.UseBackColor = True
        Me.xx_desstab.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desstab.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desstab.Caption = "Desc. stabilimento"
        Me.xx_desstab.Enabled = False
        Me.xx_desstab.FieldName = "xx_desstab"
        Me.xx_desstab.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desstab.Name = "xx_desstab"
        Me.xx_desstab.NTSRepositoryComboBox = Nothing
        Me.xx_desstab.NTSRepositoryItemCheck = Nothing
        Me.xx_desstab.NTSRepositoryItemMemo = Nothing
        Me.xx_desstab.NTSRepositoryItemText = Nothing
        Me.xx_desstab.OptionsColumn.AllowEdit = False
        Me.xx_desstab.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desstab.OptionsColumn.ReadOnly = True
        Me.xx_desstab.OptionsFilter.AllowFilter = False
        Me.xx_desstab.Visible = True
        Me.xx_desstab.VisibleIndex = 16
        '
        'tb_gestubi
        '
        Me.tb_gestubi.AppearanceCell.Options.UseBackColor = True
        Me.tb_gestubi.AppearanceCell.Options.UseTextOptions = True
        Me.tb_gestubi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_gestubi.Caption = "Gest. ubicazioni dinamiche"
        Me.tb_gestubi.Enabled = True
        Me.tb_gestubi.FieldName = "tb_gestubi"
        Me.tb_gestubi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_gestubi.Name = "tb_gestubi"
        Me.tb_gestubi.NTSRepositoryComboBox = Nothing
        Me.tb_gestubi.NTSRepositoryItemCheck = Nothing
        Me.tb_gestubi.NTSRepositoryItemMemo = Nothing
        Me.tb_gestubi.NTSRepositoryItemText = Nothing
        Me.tb_gestubi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_gestubi.OptionsFilter.AllowFilter = False
        Me.tb_gestubi.Visible = True
        Me.tb_gestubi.VisibleIndex = 17
        '
        'tb_dubicaz
        '
        Me.tb_dubicaz.AppearanceCell.Options.UseBackColor = True
        Me.tb_dubicaz.AppearanceCell.Options.UseTextOptions = True
        Me.tb_dubicaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_dubicaz.Caption = "Ubic. din. di default"
        Me.tb_dubicaz.Enabled = True
        Me.tb_dubicaz.FieldName = "tb_dubicaz"
        Me.tb_dubicaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_dubicaz.Name = "tb_dubicaz"
        Me.tb_dubicaz.NTSRepositoryComboBox = Nothing
        Me.tb_dubicaz.NTSRepositoryItemCheck = Nothing
        Me.tb_dubicaz.NTSRepositoryItemMemo = Nothing
        Me.tb_dubicaz.NTSRepositoryItemText = Nothing
        Me.tb_dubicaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_dubicaz.OptionsFilter.AllowFilter = False
        Me.tb_dubicaz.Visible = True
        Me.tb_dubicaz.VisibleIndex = 18
        '
        'tb_gestmat
        '
        Me.tb_gestmat.AppearanceCell.Options.UseBackColor = True
        Me.tb_gestmat.AppearanceCell.Options.UseTextOptions = True
        Me.tb_gestmat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_gestmat.Caption = "Gest. matricole"
        Me.tb_gestmat.Enabled = True
        Me.tb_gestmat.FieldName = "tb_gestmat"
        Me.tb_gestmat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_gestmat.Name = "tb_gestmat"
        Me.tb_gestmat.NTSRepositoryComboBox = Nothing
        Me.tb_gestmat.NTSRepositoryItemCheck = Nothing
        Me.tb_gestmat.NTSRepositoryItemMemo = Nothing
        Me.tb_gestmat.NTSRepositoryItemText = Nothing
        Me.tb_gestmat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_gestmat.OptionsFilter.AllowFilter = False
        Me.tb_gestmat.Visible = True
        Me.tb_gestmat.VisibleIndex = 19
        '
        'tb_dmatric
        '
        Me.tb_dmatric.AppearanceCell.Options.UseBackColor = True
        Me.tb_dmatric.AppearanceCell.Options.UseTextOptions = True
        Me.tb_dmatric.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_dmatric.Caption = "Matricola di default"
        Me.tb_dmatric.Enabled = True
        Me.tb_dmatric.FieldName = "tb_dmatric"
        Me.tb_dmatric.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_dmatric.Name = "tb_dmatric"
        Me.tb_dmatric.NTSRepositoryComboBox = Nothing
        Me.tb_dmatric.NTSRepositoryItemCheck = Nothing
        Me.tb_dmatric.NTSRepositoryItemMemo = Nothing
        Me.tb_dmatric.NTSRepositoryItemText = Nothing
        Me.tb_dmatric.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_dmatric.OptionsFilter.AllowFilter = False
        Me.tb_dmatric.Visible = True
        Me.tb_dmatric.VisibleIndex = 20
        '
        'tb_gestlot
        '
        Me.tb_gestlot.AppearanceCell.Options.UseBackColor = True
        Me.tb_gestlot.AppearanceCell.Options.UseTextOptions = True
        Me.tb_gestlot.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_gestlot.Caption = "Gest. lotti"
        Me.tb_gestlot.Enabled = True
        Me.tb_gestlot.FieldName = "tb_gestlot"
        Me.tb_gestlot.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_gestlot.Name = "tb_gestlot"
        Me.tb_gestlot.NTSRepositoryComboBox = Nothing
        Me.tb_gestlot.NTSRepositoryItemCheck = Nothing
        Me.tb_gestlot.NTSRepositoryItemMemo = Nothing
        Me.tb_gestlot.NTSRepositoryItemText = Nothing
        Me.tb_gestlot.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_gestlot.OptionsFilter.AllowFilter = False
        Me.tb_gestlot.Visible = True
        Me.tb_gestlot.VisibleIndex = 21
        '
        'tb_dlottox
        '
        Me.tb_dlottox.AppearanceCell.Options.UseBackColor = True
        Me.tb_dlottox.AppearanceCell.Options.UseTextOptions = True
        Me.tb_dlottox.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_dlottox.Caption = "Lotto di default"
        Me.tb_dlottox.Enabled = True
        Me.tb_dlottox.FieldName = "tb_dlottox"
        Me.tb_dlottox.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_dlottox.Name = "tb_dlottox"
        Me.tb_dlottox.NTSRepositoryComboBox = Nothing
        Me.tb_dlottox.NTSRepositoryItemCheck = Nothing
        Me.tb_dlottox.NTSRepositoryItemMemo = Nothing
        Me.tb_dlottox.NTSRepositoryItemText = Nothing
        Me.tb_dlottox.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_dlottox.OptionsFilter.AllowFilter = False
        Me.tb_dlottox.Visible = True
        Me.tb_dlottox.VisibleIndex = 22
        '
        'tb_dubicst
        '
        Me.tb_dubicst.AppearanceCell.Options.UseBackColor = True
        Me.tb_dubicst.AppearanceCell.Options.UseTextOptions = True
        Me.tb_dubicst.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_dubicst.Caption = "Ubic. di stock"
        Me.tb_dubicst.Enabled = True
        Me.tb_dubicst.FieldName = "tb_dubicst"
        Me.tb_dubicst.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_dubicst.Name = "tb_dubicst"
        Me.tb_dubicst.NTSRepositoryComboBox = Nothing
        Me.tb_dubicst.NTSRepositoryItemCheck = Nothing
        Me.tb_dubicst.NTSRepositoryItemMemo = Nothing
        Me.tb_dubicst.NTSRepositoryItemText = Nothing
        Me.tb_dubicst.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_dubicst.OptionsFilter.AllowFilter = False
        Me.tb_dubicst.Visible = True
        Me.tb_dubicst.VisibleIndex = 23
        '
        'tb_dubicpr
        '
        Me.tb_dubicpr.AppearanceCell.Options.UseBackColor = True
        Me.tb_dubicpr.AppearanceCell.Options.UseTextOptions = True
        Me.tb_dubicpr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_dubicpr.Caption = "Ubic. di produzione"
        Me.tb_dubicpr.Enabled = True
        Me.tb_dubicpr.FieldName = "tb_dubicpr"
        Me.tb_dubicpr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_dubicpr.Name = "tb_dubicpr"
        Me.tb_dubicpr.NTSRepositoryComboBox = Nothing
        Me.tb_dubicpr.NTSRepositoryItemCheck = Nothing
        Me.tb_dubicpr.NTSRepositoryItemMemo = Nothing
        Me.tb_dubicpr.NTSRepositoryItemText = Nothing
        Me.tb_dubicpr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_dubicpr.OptionsFilter.AllowFilter = False
        Me.tb_dubicpr.Visible = True
        Me.tb_dubicpr.VisibleIndex = 24
        '
        'tb_dubicri
        '
        Me.tb_dubicri.AppearanceCell.Options.UseBackColor = True
        Me.tb_dubicri.AppearanceCell.Options.UseTextOptions = True
        Me.tb_dubicri.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_dubicri.Caption = "Ubic. di ricevimento"
        Me.tb_dubicri.Enabled = True
        Me.tb_dubicri.FieldName = "tb_dubicri"
        Me.tb_dubicri.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_dubicri.Name = "tb_dubicri"
        Me.tb_dubicri.NTSRepositoryComboBox = Nothing
        Me.tb_dubicri.NTSRepositoryItemCheck = Nothing
        Me.tb_dubicri.NTSRepositoryItemMemo = Nothing
        Me.tb_dubicri.NTSRepositoryItemText = Nothing
        Me.tb_dubicri.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_dubicri.OptionsFilter.AllowFilter = False
        Me.tb_dubicri.Visible = True
        Me.tb_dubicri.VisibleIndex = 25
        '
        'tb_dubicus
        '
        Me.tb_dubicus.AppearanceCell.Options.UseBackColor = True
        Me.tb_dubicus.AppearanceCell.Options.UseTextOptions = True
        Me.tb_dubicus.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_dubicus.Caption = "Ubic. di uscita"
        Me.tb_dubicus.Enabled = True
        Me.tb_dubicus.FieldName = "tb_dubicus"
        Me.tb_dubicus.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_dubicus.Name = "tb_dubicus"
        Me.tb_dubicus.NTSRepositoryComboBox = Nothing
        Me.tb_dubicus.NTSRepositoryItemCheck = Nothing
        Me.tb_dubicus.NTSRepositoryItemMemo = Nothing
        Me.tb_dubicus.NTSRepositoryItemText = Nothing
        Me.tb_dubicus.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_dubicus.OptionsFilter.AllowFilter = False
        Me.tb_dubicus.Visible = True
        Me.tb_dubicus.VisibleIndex = 26
        '
        'tb_webvis
        '
        Me.tb_webvis.AppearanceCell.Options.UseBackColor = True
        Me.tb_webvis.AppearanceCell.Options.UseTextOptions = True
        Me.tb_webvis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_webvis.Caption = "Magazzino visibile dall'applicazione esterna"
        Me.tb_webvis.Enabled = True
        Me.tb_webvis.FieldName = "tb_webvis"
        Me.tb_webvis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_webvis.Name = "tb_webvis"
        Me.tb_webvis.NTSRepositoryComboBox = Nothing
        Me.tb_webvis.NTSRepositoryItemCheck = Nothing
        Me.tb_webvis.NTSRepositoryItemMemo = Nothing
        Me.tb_webvis.NTSRepositoryItemText = Nothing
        Me.tb_webvis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_webvis.OptionsFilter.AllowFilter = False
        Me.tb_webvis.Visible = True
        Me.tb_webvis.VisibleIndex = 27
        '
        'FRMMGMAGA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(648, 442)
        Me.Controls.Add(Me.grMaga)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMMGMAGA"
        Me.NTSLastControlFocussed = Me.grMaga
        Me.Text = "MAGAZZINI / DEPOSITI / TERZISTI"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grMaga, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvMaga, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
