#Region "IMPORTS"

Imports System.ComponentModel

Imports SytaVan.CLN__BASE
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__UTIL
#End Region


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRMDBGRDB
	Inherits FRM__CHIL

	'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
	'Può essere modificata in Progettazione Windows Form.
	'Non modificarla mediante l'editor del codice.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Public WithEvents tlbStampaVideo As SytaVan.NTSBarButtonItem
	Public WithEvents xx_esist As SytaVan.NTSGridColumn
	Public WithEvents xx_dispnetta As SytaVan.NTSGridColumn
	Public WithEvents xx_ordin As SytaVan.NTSGridColumn
	Public WithEvents xx_impeg As SytaVan.NTSGridColumn
	Public WithEvents xx_dispon As SytaVan.NTSGridColumn


#Region "Windows Form Designer generated code"

	'Richiesto da Progettazione Windows Form
	Private components As System.ComponentModel.IContainer

	'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
	'Può essere modificata in Progettazione Windows Form.  
	'Non modificarla nell'editor del codice.
	Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
	Public WithEvents tlbMain As SytaVan.NTSBar
	Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
	Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
	Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
	Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
	Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
	Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
	Public WithEvents tlbImpostaStampante As SytaVan.NTSBarButtonItem
	Public WithEvents tt_progr As SytaVan.NTSGridColumn
	Public WithEvents tt_liv As SytaVan.NTSGridColumn
	Public WithEvents tt_codfigli As SytaVan.NTSGridColumn
	Public WithEvents ar_descr As SytaVan.NTSGridColumn
	Public WithEvents tt_unmis As SytaVan.NTSGridColumn
	Public WithEvents tt_quant As SytaVan.NTSGridColumn
	Public WithEvents tt_ump As SytaVan.NTSGridColumn
	Public WithEvents tt_quantump As SytaVan.NTSGridColumn
	Public WithEvents tt_costoun As SytaVan.NTSGridColumn
	Public WithEvents tt_costotot As SytaVan.NTSGridColumn
	Public WithEvents tt_codmaga As SytaVan.NTSGridColumn
	Public WithEvents tt_ultmaga As SytaVan.NTSGridColumn
	Public WithEvents tt_datcons As SytaVan.NTSGridColumn
	Public WithEvents tt_fase As SytaVan.NTSGridColumn
	Public WithEvents tt_codcent As SytaVan.NTSGridColumn
	Public WithEvents tb_descent As SytaVan.NTSGridColumn
	Public WithEvents tt_codlavo As SytaVan.NTSGridColumn
	Public WithEvents tb_deslavo As SytaVan.NTSGridColumn
	Public WithEvents tt_terzista As SytaVan.NTSGridColumn
	Public WithEvents tt_codterz As SytaVan.NTSGridColumn
	Public WithEvents tt_costopz As SytaVan.NTSGridColumn
	Public WithEvents tt_tempatt As SytaVan.NTSGridColumn
	Public WithEvents tt_tempese As SytaVan.NTSGridColumn
	Public WithEvents tt_tempattmo As SytaVan.NTSGridColumn
	Public WithEvents tt_tempesemo As SytaVan.NTSGridColumn
	Public WithEvents tt_disegno As SytaVan.NTSGridColumn
	Public WithEvents tt_note As SytaVan.NTSGridColumn
	Public WithEvents tt_tctaglia As SytaVan.NTSGridColumn
	Public WithEvents grGrdb As SytaVan.NTSGrid
	Public WithEvents grvGrdb As SytaVan.NTSGridView
	Public WithEvents lbDesart As SytaVan.NTSLabel
	Public WithEvents lbCodart As SytaVan.NTSLabel
	Public WithEvents lbLabelCodPadre As SytaVan.NTSLabel
	Public WithEvents lbQuant As SytaVan.NTSLabel
	Public WithEvents lbUnmis As SytaVan.NTSLabel
	Public WithEvents lbMagazzino As SytaVan.NTSLabel
	Public WithEvents lbCommessa As SytaVan.NTSLabel
	Public WithEvents lbCliente As SytaVan.NTSLabel
	Public WithEvents lbDataValidita As SytaVan.NTSLabel
	Public WithEvents lbLabelMagazzino As SytaVan.NTSLabel
	Public WithEvents lbTaglia As SytaVan.NTSLabel
	Public WithEvents lbLabelLotto As SytaVan.NTSLabel
	Public WithEvents lbLabelCliente As SytaVan.NTSLabel
	Public WithEvents lbFase As SytaVan.NTSLabel
	Public WithEvents lbLabelDataValidita As SytaVan.NTSLabel
	Public WithEvents lbLabelTaglia As SytaVan.NTSLabel
	Public WithEvents lbLabelFase As SytaVan.NTSLabel
	Public WithEvents lbLabelDataConsegna As SytaVan.NTSLabel
	Public WithEvents lbLotto As SytaVan.NTSLabel
	Public WithEvents lbLabelCommessa As SytaVan.NTSLabel
	Public WithEvents lbDataConsegna As SytaVan.NTSLabel
	Public WithEvents pnMiddle As SytaVan.NTSPanel
	Public WithEvents pnBottom As SytaVan.NTSPanel
	Public WithEvents lbValoreTotale As SytaVan.NTSLabel
	Public WithEvents lbLabelValoreTotale As SytaVan.NTSLabel
	Public WithEvents pnTop As SytaVan.NTSPanel
	<DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMDBGRDB))
		Me.NtsBarManager1 = New SytaVan.NTSBarManager()
		Me.tlbMain = New SytaVan.NTSBar()
		Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem()
		Me.tlbGuida = New SytaVan.NTSBarButtonItem()
		Me.tlbEsci = New SytaVan.NTSBarButtonItem()
		Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
		Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
		Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
		Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
		Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem()
		Me.tt_progr = New SytaVan.NTSGridColumn()
		Me.tt_liv = New SytaVan.NTSGridColumn()
		Me.tt_codfigli = New SytaVan.NTSGridColumn()
		Me.ar_descr = New SytaVan.NTSGridColumn()
		Me.tt_unmis = New SytaVan.NTSGridColumn()
		Me.tt_quant = New SytaVan.NTSGridColumn()
		Me.tt_ump = New SytaVan.NTSGridColumn()
		Me.tt_quantump = New SytaVan.NTSGridColumn()
		Me.tt_costoun = New SytaVan.NTSGridColumn()
		Me.tt_costotot = New SytaVan.NTSGridColumn()
		Me.tt_codmaga = New SytaVan.NTSGridColumn()
		Me.tt_ultmaga = New SytaVan.NTSGridColumn()
		Me.tt_datcons = New SytaVan.NTSGridColumn()
		Me.tt_fase = New SytaVan.NTSGridColumn()
		Me.tt_codcent = New SytaVan.NTSGridColumn()
		Me.tb_descent = New SytaVan.NTSGridColumn()
		Me.tt_codlavo = New SytaVan.NTSGridColumn()
		Me.tb_deslavo = New SytaVan.NTSGridColumn()
		Me.tt_terzista = New SytaVan.NTSGridColumn()
		Me.tt_codterz = New SytaVan.NTSGridColumn()
		Me.tt_costopz = New SytaVan.NTSGridColumn()
		Me.tt_tempatt = New SytaVan.NTSGridColumn()
		Me.tt_tempese = New SytaVan.NTSGridColumn()
		Me.tt_tempattmo = New SytaVan.NTSGridColumn()
		Me.tt_tempesemo = New SytaVan.NTSGridColumn()
		Me.tt_disegno = New SytaVan.NTSGridColumn()
		Me.tt_note = New SytaVan.NTSGridColumn()
		Me.tt_tctaglia = New SytaVan.NTSGridColumn()
		Me.grvGrdb = New SytaVan.NTSGridView()
		Me.xx_esist = New SytaVan.NTSGridColumn()
		Me.xx_dispon = New SytaVan.NTSGridColumn()
		Me.xx_dispnetta = New SytaVan.NTSGridColumn()
		Me.xx_ordin = New SytaVan.NTSGridColumn()
		Me.xx_impeg = New SytaVan.NTSGridColumn()
		Me.grGrdb = New SytaVan.NTSGrid()
		Me.lbCodart = New SytaVan.NTSLabel()
		Me.lbLabelCodPadre = New SytaVan.NTSLabel()
		Me.lbDesart = New SytaVan.NTSLabel()
		Me.lbLabelFase = New SytaVan.NTSLabel()
		Me.lbFase = New SytaVan.NTSLabel()
		Me.lbUnmis = New SytaVan.NTSLabel()
		Me.lbQuant = New SytaVan.NTSLabel()
		Me.lbLabelTaglia = New SytaVan.NTSLabel()
		Me.lbTaglia = New SytaVan.NTSLabel()
		Me.lbLabelDataValidita = New SytaVan.NTSLabel()
		Me.lbDataValidita = New SytaVan.NTSLabel()
		Me.lbLabelLotto = New SytaVan.NTSLabel()
		Me.lbCommessa = New SytaVan.NTSLabel()
		Me.lbLabelCliente = New SytaVan.NTSLabel()
		Me.lbLabelMagazzino = New SytaVan.NTSLabel()
		Me.lbCliente = New SytaVan.NTSLabel()
		Me.lbMagazzino = New SytaVan.NTSLabel()
		Me.lbLabelDataConsegna = New SytaVan.NTSLabel()
		Me.lbDataConsegna = New SytaVan.NTSLabel()
		Me.lbLabelCommessa = New SytaVan.NTSLabel()
		Me.lbLotto = New SytaVan.NTSLabel()
		Me.pnTop = New SytaVan.NTSPanel()
		Me.pnBottom = New SytaVan.NTSPanel()
		Me.lbValoreTotale = New SytaVan.NTSLabel()
		Me.lbLabelValoreTotale = New SytaVan.NTSLabel()
		Me.pnMiddle = New SytaVan.NTSPanel()
		CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grvGrdb, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grGrdb, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnTop.SuspendLayout()
		CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnBottom.SuspendLayout()
		CType(Me.pnMiddle, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnMiddle.SuspendLayout()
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
		Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbGuida, Me.tlbEsci, Me.tlbImpostaStampante, Me.tlbStampaVideo})
		Me.NtsBarManager1.MaxItemId = 18
		'
		'tlbMain
		'
		Me.tlbMain.BarName = "tlbMain"
		Me.tlbMain.DockCol = 0
		Me.tlbMain.DockRow = 0
		Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
		Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
		Me.tlbMain.OptionsBar.AllowQuickCustomization = False
		Me.tlbMain.OptionsBar.DisableClose = True
		Me.tlbMain.OptionsBar.DrawDragBorder = False
		Me.tlbMain.OptionsBar.UseWholeRow = True
		Me.tlbMain.Text = "tlbMain"
		'
		'tlbStampaVideo
		'
		Me.tlbStampaVideo.Caption = "Stampa anteprima a video"
		Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
		Me.tlbStampaVideo.Id = 17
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
		'tlbImpostaStampante
		'
		Me.tlbImpostaStampante.Caption = "Imposta Stampante"
		Me.tlbImpostaStampante.Id = 16
		Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
		Me.tlbImpostaStampante.Visible = True
		'
		'tt_progr
		'
		Me.tt_progr.AppearanceCell.Options.UseBackColor = True
		Me.tt_progr.AppearanceCell.Options.UseTextOptions = True
		Me.tt_progr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_progr.Caption = "Progressivo"
		Me.tt_progr.Enabled = True
		Me.tt_progr.FieldName = "tt_progr"
		Me.tt_progr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_progr.Name = "tt_progr"
		Me.tt_progr.NTSRepositoryComboBox = Nothing
		Me.tt_progr.NTSRepositoryItemCheck = Nothing
		Me.tt_progr.NTSRepositoryItemMemo = Nothing
		Me.tt_progr.NTSRepositoryItemText = Nothing
		Me.tt_progr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_progr.OptionsFilter.AllowFilter = False
		Me.tt_progr.Width = 68
		'
		'tt_liv
		'
		Me.tt_liv.AppearanceCell.Options.UseBackColor = True
		Me.tt_liv.AppearanceCell.Options.UseTextOptions = True
		Me.tt_liv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_liv.Caption = "Livello"
		Me.tt_liv.Enabled = True
		Me.tt_liv.FieldName = "tt_liv"
		Me.tt_liv.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_liv.Name = "tt_liv"
		Me.tt_liv.NTSRepositoryComboBox = Nothing
		Me.tt_liv.NTSRepositoryItemCheck = Nothing
		Me.tt_liv.NTSRepositoryItemMemo = Nothing
		Me.tt_liv.NTSRepositoryItemText = Nothing
		Me.tt_liv.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_liv.OptionsFilter.AllowFilter = False
		Me.tt_liv.Visible = True
		Me.tt_liv.VisibleIndex = 0
		Me.tt_liv.Width = 41
		'
		'tt_codfigli
		'
		Me.tt_codfigli.AppearanceCell.Options.UseBackColor = True
		Me.tt_codfigli.AppearanceCell.Options.UseTextOptions = True
		Me.tt_codfigli.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_codfigli.Caption = "Cod. Figlio"
		Me.tt_codfigli.Enabled = True
		Me.tt_codfigli.FieldName = "tt_codfigli"
		Me.tt_codfigli.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_codfigli.Name = "tt_codfigli"
		Me.tt_codfigli.NTSRepositoryComboBox = Nothing
		Me.tt_codfigli.NTSRepositoryItemCheck = Nothing
		Me.tt_codfigli.NTSRepositoryItemMemo = Nothing
		Me.tt_codfigli.NTSRepositoryItemText = Nothing
		Me.tt_codfigli.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_codfigli.OptionsFilter.AllowFilter = False
		Me.tt_codfigli.Visible = True
		Me.tt_codfigli.VisibleIndex = 1
		Me.tt_codfigli.Width = 62
		'
		'ar_descr
		'
		Me.ar_descr.AppearanceCell.Options.UseBackColor = True
		Me.ar_descr.AppearanceCell.Options.UseTextOptions = True
		Me.ar_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.ar_descr.Caption = "Descr. Figlio"
		Me.ar_descr.Enabled = True
		Me.ar_descr.FieldName = "ar_descr"
		Me.ar_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.ar_descr.Name = "ar_descr"
		Me.ar_descr.NTSRepositoryComboBox = Nothing
		Me.ar_descr.NTSRepositoryItemCheck = Nothing
		Me.ar_descr.NTSRepositoryItemMemo = Nothing
		Me.ar_descr.NTSRepositoryItemText = Nothing
		Me.ar_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.ar_descr.OptionsFilter.AllowFilter = False
		Me.ar_descr.Visible = True
		Me.ar_descr.VisibleIndex = 2
		Me.ar_descr.Width = 70
		'
		'tt_unmis
		'
		Me.tt_unmis.AppearanceCell.Options.UseBackColor = True
		Me.tt_unmis.AppearanceCell.Options.UseTextOptions = True
		Me.tt_unmis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_unmis.Caption = "U.M."
		Me.tt_unmis.Enabled = True
		Me.tt_unmis.FieldName = "tt_unmis"
		Me.tt_unmis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_unmis.Name = "tt_unmis"
		Me.tt_unmis.NTSRepositoryComboBox = Nothing
		Me.tt_unmis.NTSRepositoryItemCheck = Nothing
		Me.tt_unmis.NTSRepositoryItemMemo = Nothing
		Me.tt_unmis.NTSRepositoryItemText = Nothing
		Me.tt_unmis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_unmis.OptionsFilter.AllowFilter = False
		Me.tt_unmis.Visible = True
		Me.tt_unmis.VisibleIndex = 3
		Me.tt_unmis.Width = 35
		'
		'tt_quant
		'
		Me.tt_quant.AppearanceCell.Options.UseBackColor = True
		Me.tt_quant.AppearanceCell.Options.UseTextOptions = True
		Me.tt_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_quant.Caption = "Quant."
		Me.tt_quant.Enabled = True
		Me.tt_quant.FieldName = "tt_quant"
		Me.tt_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_quant.Name = "tt_quant"
		Me.tt_quant.NTSRepositoryComboBox = Nothing
		Me.tt_quant.NTSRepositoryItemCheck = Nothing
		Me.tt_quant.NTSRepositoryItemMemo = Nothing
		Me.tt_quant.NTSRepositoryItemText = Nothing
		Me.tt_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_quant.OptionsFilter.AllowFilter = False
		Me.tt_quant.Visible = True
		Me.tt_quant.VisibleIndex = 4
		Me.tt_quant.Width = 46
		'
		'tt_ump
		'
		Me.tt_ump.AppearanceCell.Options.UseBackColor = True
		Me.tt_ump.AppearanceCell.Options.UseTextOptions = True
		Me.tt_ump.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_ump.Caption = "U.M.P."
		Me.tt_ump.Enabled = True
		Me.tt_ump.FieldName = "tt_ump"
		Me.tt_ump.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_ump.Name = "tt_ump"
		Me.tt_ump.NTSRepositoryComboBox = Nothing
		Me.tt_ump.NTSRepositoryItemCheck = Nothing
		Me.tt_ump.NTSRepositoryItemMemo = Nothing
		Me.tt_ump.NTSRepositoryItemText = Nothing
		Me.tt_ump.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_ump.OptionsFilter.AllowFilter = False
		Me.tt_ump.Visible = True
		Me.tt_ump.VisibleIndex = 5
		Me.tt_ump.Width = 45
		'
		'tt_quantump
		'
		Me.tt_quantump.AppearanceCell.Options.UseBackColor = True
		Me.tt_quantump.AppearanceCell.Options.UseTextOptions = True
		Me.tt_quantump.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_quantump.Caption = "Quant. U.M.P."
		Me.tt_quantump.Enabled = True
		Me.tt_quantump.FieldName = "tt_quantump"
		Me.tt_quantump.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_quantump.Name = "tt_quantump"
		Me.tt_quantump.NTSRepositoryComboBox = Nothing
		Me.tt_quantump.NTSRepositoryItemCheck = Nothing
		Me.tt_quantump.NTSRepositoryItemMemo = Nothing
		Me.tt_quantump.NTSRepositoryItemText = Nothing
		Me.tt_quantump.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_quantump.OptionsFilter.AllowFilter = False
		Me.tt_quantump.Visible = True
		Me.tt_quantump.VisibleIndex = 6
		Me.tt_quantump.Width = 82
		'
		'tt_costoun
		'
		Me.tt_costoun.AppearanceCell.Options.UseBackColor = True
		Me.tt_costoun.AppearanceCell.Options.UseTextOptions = True
		Me.tt_costoun.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_costoun.Caption = "Costo Un."
		Me.tt_costoun.Enabled = True
		Me.tt_costoun.FieldName = "tt_costoun"
		Me.tt_costoun.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_costoun.Name = "tt_costoun"
		Me.tt_costoun.NTSRepositoryComboBox = Nothing
		Me.tt_costoun.NTSRepositoryItemCheck = Nothing
		Me.tt_costoun.NTSRepositoryItemMemo = Nothing
		Me.tt_costoun.NTSRepositoryItemText = Nothing
		Me.tt_costoun.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_costoun.OptionsFilter.AllowFilter = False
		Me.tt_costoun.Visible = True
		Me.tt_costoun.VisibleIndex = 7
		Me.tt_costoun.Width = 60
		'
		'tt_costotot
		'
		Me.tt_costotot.AppearanceCell.Options.UseBackColor = True
		Me.tt_costotot.AppearanceCell.Options.UseTextOptions = True
		Me.tt_costotot.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_costotot.Caption = "Costo Tot."
		Me.tt_costotot.Enabled = True
		Me.tt_costotot.FieldName = "tt_costotot"
		Me.tt_costotot.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_costotot.Name = "tt_costotot"
		Me.tt_costotot.NTSRepositoryComboBox = Nothing
		Me.tt_costotot.NTSRepositoryItemCheck = Nothing
		Me.tt_costotot.NTSRepositoryItemMemo = Nothing
		Me.tt_costotot.NTSRepositoryItemText = Nothing
		Me.tt_costotot.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_costotot.OptionsFilter.AllowFilter = False
		Me.tt_costotot.Visible = True
		Me.tt_costotot.VisibleIndex = 8
		Me.tt_costotot.Width = 63
		'
		'tt_codmaga
		'
		Me.tt_codmaga.AppearanceCell.Options.UseBackColor = True
		Me.tt_codmaga.AppearanceCell.Options.UseTextOptions = True
		Me.tt_codmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_codmaga.Caption = "Magazino"
		Me.tt_codmaga.Enabled = True
		Me.tt_codmaga.FieldName = "tt_codmaga"
		Me.tt_codmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_codmaga.Name = "tt_codmaga"
		Me.tt_codmaga.NTSRepositoryComboBox = Nothing
		Me.tt_codmaga.NTSRepositoryItemCheck = Nothing
		Me.tt_codmaga.NTSRepositoryItemMemo = Nothing
		Me.tt_codmaga.NTSRepositoryItemText = Nothing
		Me.tt_codmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_codmaga.OptionsFilter.AllowFilter = False
		Me.tt_codmaga.Visible = True
		Me.tt_codmaga.VisibleIndex = 9
		Me.tt_codmaga.Width = 57
		'
		'tt_ultmaga
		'
		Me.tt_ultmaga.AppearanceCell.Options.UseBackColor = True
		Me.tt_ultmaga.AppearanceCell.Options.UseTextOptions = True
		Me.tt_ultmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_ultmaga.Caption = "Magazzino 2"
		Me.tt_ultmaga.Enabled = True
		Me.tt_ultmaga.FieldName = "tt_ultmaga"
		Me.tt_ultmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_ultmaga.Name = "tt_ultmaga"
		Me.tt_ultmaga.NTSRepositoryComboBox = Nothing
		Me.tt_ultmaga.NTSRepositoryItemCheck = Nothing
		Me.tt_ultmaga.NTSRepositoryItemMemo = Nothing
		Me.tt_ultmaga.NTSRepositoryItemText = Nothing
		Me.tt_ultmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_ultmaga.OptionsFilter.AllowFilter = False
		Me.tt_ultmaga.Visible = True
		Me.tt_ultmaga.VisibleIndex = 10
		Me.tt_ultmaga.Width = 71
		'
		'tt_datcons
		'
		Me.tt_datcons.AppearanceCell.Options.UseBackColor = True
		Me.tt_datcons.AppearanceCell.Options.UseTextOptions = True
		Me.tt_datcons.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_datcons.Caption = "Data cons."
		Me.tt_datcons.Enabled = True
		Me.tt_datcons.FieldName = "tt_datcons"
		Me.tt_datcons.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_datcons.Name = "tt_datcons"
		Me.tt_datcons.NTSRepositoryComboBox = Nothing
		Me.tt_datcons.NTSRepositoryItemCheck = Nothing
		Me.tt_datcons.NTSRepositoryItemMemo = Nothing
		Me.tt_datcons.NTSRepositoryItemText = Nothing
		Me.tt_datcons.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_datcons.OptionsFilter.AllowFilter = False
		Me.tt_datcons.Visible = True
		Me.tt_datcons.VisibleIndex = 11
		Me.tt_datcons.Width = 64
		'
		'tt_fase
		'
		Me.tt_fase.AppearanceCell.Options.UseBackColor = True
		Me.tt_fase.AppearanceCell.Options.UseTextOptions = True
		Me.tt_fase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_fase.Caption = "Fase"
		Me.tt_fase.Enabled = True
		Me.tt_fase.FieldName = "tt_fase"
		Me.tt_fase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_fase.Name = "tt_fase"
		Me.tt_fase.NTSRepositoryComboBox = Nothing
		Me.tt_fase.NTSRepositoryItemCheck = Nothing
		Me.tt_fase.NTSRepositoryItemMemo = Nothing
		Me.tt_fase.NTSRepositoryItemText = Nothing
		Me.tt_fase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_fase.OptionsFilter.AllowFilter = False
		Me.tt_fase.Visible = True
		Me.tt_fase.VisibleIndex = 12
		Me.tt_fase.Width = 35
		'
		'tt_codcent
		'
		Me.tt_codcent.AppearanceCell.Options.UseBackColor = True
		Me.tt_codcent.AppearanceCell.Options.UseTextOptions = True
		Me.tt_codcent.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_codcent.Caption = "Centro"
		Me.tt_codcent.Enabled = True
		Me.tt_codcent.FieldName = "tt_codcent"
		Me.tt_codcent.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_codcent.Name = "tt_codcent"
		Me.tt_codcent.NTSRepositoryComboBox = Nothing
		Me.tt_codcent.NTSRepositoryItemCheck = Nothing
		Me.tt_codcent.NTSRepositoryItemMemo = Nothing
		Me.tt_codcent.NTSRepositoryItemText = Nothing
		Me.tt_codcent.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_codcent.OptionsFilter.AllowFilter = False
		Me.tt_codcent.Visible = True
		Me.tt_codcent.VisibleIndex = 13
		Me.tt_codcent.Width = 45
		'
		'tb_descent
		'
		Me.tb_descent.AppearanceCell.Options.UseBackColor = True
		Me.tb_descent.AppearanceCell.Options.UseTextOptions = True
		Me.tb_descent.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tb_descent.Caption = "Descr. Centro"
		Me.tb_descent.Enabled = True
		Me.tb_descent.FieldName = "tb_descent"
		Me.tb_descent.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tb_descent.Name = "tb_descent"
		Me.tb_descent.NTSRepositoryComboBox = Nothing
		Me.tb_descent.NTSRepositoryItemCheck = Nothing
		Me.tb_descent.NTSRepositoryItemMemo = Nothing
		Me.tb_descent.NTSRepositoryItemText = Nothing
		Me.tb_descent.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tb_descent.OptionsFilter.AllowFilter = False
		Me.tb_descent.Visible = True
		Me.tb_descent.VisibleIndex = 14
		Me.tb_descent.Width = 79
		'
		'tt_codlavo
		'
		Me.tt_codlavo.AppearanceCell.Options.UseBackColor = True
		Me.tt_codlavo.AppearanceCell.Options.UseTextOptions = True
		Me.tt_codlavo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_codlavo.Caption = "Lav."
		Me.tt_codlavo.Enabled = True
		Me.tt_codlavo.FieldName = "tt_codlavo"
		Me.tt_codlavo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_codlavo.Name = "tt_codlavo"
		Me.tt_codlavo.NTSRepositoryComboBox = Nothing
		Me.tt_codlavo.NTSRepositoryItemCheck = Nothing
		Me.tt_codlavo.NTSRepositoryItemMemo = Nothing
		Me.tt_codlavo.NTSRepositoryItemText = Nothing
		Me.tt_codlavo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_codlavo.OptionsFilter.AllowFilter = False
		Me.tt_codlavo.Visible = True
		Me.tt_codlavo.VisibleIndex = 15
		Me.tt_codlavo.Width = 33
		'
		'tb_deslavo
		'
		Me.tb_deslavo.AppearanceCell.Options.UseBackColor = True
		Me.tb_deslavo.AppearanceCell.Options.UseTextOptions = True
		Me.tb_deslavo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tb_deslavo.Caption = "Descr. Lav."
		Me.tb_deslavo.Enabled = True
		Me.tb_deslavo.FieldName = "tb_deslavo"
		Me.tb_deslavo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tb_deslavo.Name = "tb_deslavo"
		Me.tb_deslavo.NTSRepositoryComboBox = Nothing
		Me.tb_deslavo.NTSRepositoryItemCheck = Nothing
		Me.tb_deslavo.NTSRepositoryItemMemo = Nothing
		Me.tb_deslavo.NTSRepositoryItemText = Nothing
		Me.tb_deslavo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tb_deslavo.OptionsFilter.AllowFilter = False
		Me.tb_deslavo.Visible = True
		Me.tb_deslavo.VisibleIndex = 16
		Me.tb_deslavo.Width = 67
		'
		'tt_terzista
		'
		Me.tt_terzista.AppearanceCell.Options.UseBackColor = True
		Me.tt_terzista.AppearanceCell.Options.UseTextOptions = True
		Me.tt_terzista.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_terzista.Caption = "Terzista"
		Me.tt_terzista.Enabled = True
		Me.tt_terzista.FieldName = "tt_terzista"
		Me.tt_terzista.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_terzista.Name = "tt_terzista"
		Me.tt_terzista.NTSRepositoryComboBox = Nothing
		Me.tt_terzista.NTSRepositoryItemCheck = Nothing
		Me.tt_terzista.NTSRepositoryItemMemo = Nothing
		Me.tt_terzista.NTSRepositoryItemText = Nothing
		Me.tt_terzista.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_terzista.OptionsFilter.AllowFilter = False
		Me.tt_terzista.Visible = True
		Me.tt_terzista.VisibleIndex = 17
		Me.tt_terzista.Width = 50
		'
		'tt_codterz
		'
		Me.tt_codterz.AppearanceCell.Options.UseBackColor = True
		Me.tt_codterz.AppearanceCell.Options.UseTextOptions = True
		Me.tt_codterz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_codterz.Caption = "Cod. terzista"
		Me.tt_codterz.Enabled = True
		Me.tt_codterz.FieldName = "tt_codterz"
		Me.tt_codterz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_codterz.Name = "tt_codterz"
		Me.tt_codterz.NTSRepositoryComboBox = Nothing
		Me.tt_codterz.NTSRepositoryItemCheck = Nothing
		Me.tt_codterz.NTSRepositoryItemMemo = Nothing
		Me.tt_codterz.NTSRepositoryItemText = Nothing
		Me.tt_codterz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_codterz.OptionsFilter.AllowFilter = False
		Me.tt_codterz.Visible = True
		Me.tt_codterz.VisibleIndex = 18
		Me.tt_codterz.Width = 74
		'
		'tt_costopz
		'
		Me.tt_costopz.AppearanceCell.Options.UseBackColor = True
		Me.tt_costopz.AppearanceCell.Options.UseTextOptions = True
		Me.tt_costopz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_costopz.Caption = "Costo Pz."
		Me.tt_costopz.Enabled = True
		Me.tt_costopz.FieldName = "tt_costopz"
		Me.tt_costopz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_costopz.Name = "tt_costopz"
		Me.tt_costopz.NTSRepositoryComboBox = Nothing
		Me.tt_costopz.NTSRepositoryItemCheck = Nothing
		Me.tt_costopz.NTSRepositoryItemMemo = Nothing
		Me.tt_costopz.NTSRepositoryItemText = Nothing
		Me.tt_costopz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_costopz.OptionsFilter.AllowFilter = False
		Me.tt_costopz.Visible = True
		Me.tt_costopz.VisibleIndex = 19
		Me.tt_costopz.Width = 58
		'
		'tt_tempatt
		'
		Me.tt_tempatt.AppearanceCell.Options.UseBackColor = True
		Me.tt_tempatt.AppearanceCell.Options.UseTextOptions = True
		Me.tt_tempatt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_tempatt.Caption = "T. Attr."
		Me.tt_tempatt.Enabled = True
		Me.tt_tempatt.FieldName = "tt_tempatt"
		Me.tt_tempatt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_tempatt.Name = "tt_tempatt"
		Me.tt_tempatt.NTSRepositoryComboBox = Nothing
		Me.tt_tempatt.NTSRepositoryItemCheck = Nothing
		Me.tt_tempatt.NTSRepositoryItemMemo = Nothing
		Me.tt_tempatt.NTSRepositoryItemText = Nothing
		Me.tt_tempatt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_tempatt.OptionsFilter.AllowFilter = False
		Me.tt_tempatt.Visible = True
		Me.tt_tempatt.VisibleIndex = 20
		Me.tt_tempatt.Width = 48
		'
		'tt_tempese
		'
		Me.tt_tempese.AppearanceCell.Options.UseBackColor = True
		Me.tt_tempese.AppearanceCell.Options.UseTextOptions = True
		Me.tt_tempese.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_tempese.Caption = "T. Esec."
		Me.tt_tempese.Enabled = True
		Me.tt_tempese.FieldName = "tt_tempese"
		Me.tt_tempese.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_tempese.Name = "tt_tempese"
		Me.tt_tempese.NTSRepositoryComboBox = Nothing
		Me.tt_tempese.NTSRepositoryItemCheck = Nothing
		Me.tt_tempese.NTSRepositoryItemMemo = Nothing
		Me.tt_tempese.NTSRepositoryItemText = Nothing
		Me.tt_tempese.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_tempese.OptionsFilter.AllowFilter = False
		Me.tt_tempese.Visible = True
		Me.tt_tempese.VisibleIndex = 21
		Me.tt_tempese.Width = 51
		'
		'tt_tempattmo
		'
		Me.tt_tempattmo.AppearanceCell.Options.UseBackColor = True
		Me.tt_tempattmo.AppearanceCell.Options.UseTextOptions = True
		Me.tt_tempattmo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_tempattmo.Caption = "T. Attr. M. O."
		Me.tt_tempattmo.Enabled = True
		Me.tt_tempattmo.FieldName = "tt_tempattmo"
		Me.tt_tempattmo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_tempattmo.Name = "tt_tempattmo"
		Me.tt_tempattmo.NTSRepositoryComboBox = Nothing
		Me.tt_tempattmo.NTSRepositoryItemCheck = Nothing
		Me.tt_tempattmo.NTSRepositoryItemMemo = Nothing
		Me.tt_tempattmo.NTSRepositoryItemText = Nothing
		Me.tt_tempattmo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_tempattmo.OptionsFilter.AllowFilter = False
		Me.tt_tempattmo.Width = 78
		'
		'tt_tempesemo
		'
		Me.tt_tempesemo.AppearanceCell.Options.UseBackColor = True
		Me.tt_tempesemo.AppearanceCell.Options.UseTextOptions = True
		Me.tt_tempesemo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_tempesemo.Caption = "T. Esec. M. O."
		Me.tt_tempesemo.Enabled = True
		Me.tt_tempesemo.FieldName = "tt_tempesemo"
		Me.tt_tempesemo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_tempesemo.Name = "tt_tempesemo"
		Me.tt_tempesemo.NTSRepositoryComboBox = Nothing
		Me.tt_tempesemo.NTSRepositoryItemCheck = Nothing
		Me.tt_tempesemo.NTSRepositoryItemMemo = Nothing
		Me.tt_tempesemo.NTSRepositoryItemText = Nothing
		Me.tt_tempesemo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_tempesemo.OptionsFilter.AllowFilter = False
		Me.tt_tempesemo.Width = 81
		'
		'tt_disegno
		'
		Me.tt_disegno.AppearanceCell.Options.UseBackColor = True
		Me.tt_disegno.AppearanceCell.Options.UseTextOptions = True
		Me.tt_disegno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_disegno.Caption = "Dis./Programma"
		Me.tt_disegno.Enabled = True
		Me.tt_disegno.FieldName = "tt_disegno"
		Me.tt_disegno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_disegno.Name = "tt_disegno"
		Me.tt_disegno.NTSRepositoryComboBox = Nothing
		Me.tt_disegno.NTSRepositoryItemCheck = Nothing
		Me.tt_disegno.NTSRepositoryItemMemo = Nothing
		Me.tt_disegno.NTSRepositoryItemText = Nothing
		Me.tt_disegno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_disegno.OptionsFilter.AllowFilter = False
		Me.tt_disegno.Visible = True
		Me.tt_disegno.VisibleIndex = 22
		Me.tt_disegno.Width = 88
		'
		'tt_note
		'
		Me.tt_note.AppearanceCell.Options.UseBackColor = True
		Me.tt_note.AppearanceCell.Options.UseTextOptions = True
		Me.tt_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_note.Caption = "Note"
		Me.tt_note.Enabled = True
		Me.tt_note.FieldName = "tt_note"
		Me.tt_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_note.Name = "tt_note"
		Me.tt_note.NTSRepositoryComboBox = Nothing
		Me.tt_note.NTSRepositoryItemCheck = Nothing
		Me.tt_note.NTSRepositoryItemMemo = Nothing
		Me.tt_note.NTSRepositoryItemText = Nothing
		Me.tt_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_note.OptionsFilter.AllowFilter = False
		Me.tt_note.Visible = True
		Me.tt_note.VisibleIndex = 23
		Me.tt_note.Width = 35
		'
		'tt_tctaglia
		'
		Me.tt_tctaglia.AppearanceCell.Options.UseBackColor = True
		Me.tt_tctaglia.AppearanceCell.Options.UseTextOptions = True
		Me.tt_tctaglia.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.tt_tctaglia.Caption = "Taglia"
		Me.tt_tctaglia.Enabled = True
		Me.tt_tctaglia.FieldName = "tt_tctaglia"
		Me.tt_tctaglia.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.tt_tctaglia.Name = "tt_tctaglia"
		Me.tt_tctaglia.NTSRepositoryComboBox = Nothing
		Me.tt_tctaglia.NTSRepositoryItemCheck = Nothing
		Me.tt_tctaglia.NTSRepositoryItemMemo = Nothing
		Me.tt_tctaglia.NTSRepositoryItemText = Nothing
		Me.tt_tctaglia.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.tt_tctaglia.OptionsFilter.AllowFilter = False
		Me.tt_tctaglia.Visible = True
		Me.tt_tctaglia.VisibleIndex = 24
		Me.tt_tctaglia.Width = 40
		'
		'grvGrdb
		'
		Me.grvGrdb.ActiveFilterEnabled = False
		Me.grvGrdb.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tt_progr, Me.tt_liv, Me.tt_codfigli, Me.ar_descr, Me.tt_unmis, Me.tt_quant, Me.tt_ump, Me.tt_quantump, Me.tt_costoun, Me.tt_costotot, Me.tt_codmaga, Me.tt_ultmaga, Me.tt_datcons, Me.tt_fase, Me.tt_codcent, Me.tb_descent, Me.tt_codlavo, Me.tb_deslavo, Me.tt_terzista, Me.tt_codterz, Me.tt_costopz, Me.tt_tempatt, Me.tt_tempese, Me.tt_tempattmo, Me.tt_tempesemo, Me.tt_disegno, Me.tt_note, Me.tt_tctaglia, Me.xx_esist, Me.xx_dispon, Me.xx_dispnetta, Me.xx_ordin, Me.xx_impeg})
		Me.grvGrdb.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
		Me.grvGrdb.Enabled = True
		Me.grvGrdb.GridControl = Me.grGrdb
		Me.grvGrdb.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
		Me.grvGrdb.MinRowHeight = 14
		Me.grvGrdb.Name = "grvGrdb"
		Me.grvGrdb.NTSAllowDelete = True
		Me.grvGrdb.NTSAllowInsert = True
		Me.grvGrdb.NTSAllowUpdate = True
		Me.grvGrdb.NTSMenuContext = Nothing
		Me.grvGrdb.OptionsCustomization.AllowRowSizing = True
		Me.grvGrdb.OptionsFilter.AllowFilterEditor = False
		Me.grvGrdb.OptionsNavigation.EnterMoveNextColumn = True
		Me.grvGrdb.OptionsNavigation.UseTabKey = False
		Me.grvGrdb.OptionsSelection.EnableAppearanceFocusedRow = False
		Me.grvGrdb.OptionsView.ColumnAutoWidth = False
		Me.grvGrdb.OptionsView.EnableAppearanceEvenRow = True
		Me.grvGrdb.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
		Me.grvGrdb.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
		Me.grvGrdb.OptionsView.ShowGroupPanel = False
		Me.grvGrdb.RowHeight = 16
		'
		'xx_esist
		'
		Me.xx_esist.AppearanceCell.Options.UseBackColor = True
		Me.xx_esist.AppearanceCell.Options.UseTextOptions = True
		Me.xx_esist.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
		Me.xx_esist.VisibleIndex = 25
		'
		'xx_dispon
		'
		Me.xx_dispon.AppearanceCell.Options.UseBackColor = True
		Me.xx_dispon.AppearanceCell.Options.UseTextOptions = True
		Me.xx_dispon.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.xx_dispon.Caption = "Disponibilità"
		Me.xx_dispon.Enabled = True
		Me.xx_dispon.FieldName = "xx_dispon"
		Me.xx_dispon.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.xx_dispon.Name = "xx_dispon"
		Me.xx_dispon.NTSRepositoryComboBox = Nothing
		Me.xx_dispon.NTSRepositoryItemCheck = Nothing
		Me.xx_dispon.NTSRepositoryItemMemo = Nothing
		Me.xx_dispon.NTSRepositoryItemText = Nothing
		Me.xx_dispon.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
		Me.xx_dispon.OptionsFilter.AllowFilter = False
		Me.xx_dispon.Visible = True
		Me.xx_dispon.VisibleIndex = 26
		'
		'xx_dispnetta
		'
		Me.xx_dispnetta.AppearanceCell.Options.UseBackColor = True
		Me.xx_dispnetta.AppearanceCell.Options.UseTextOptions = True
		Me.xx_dispnetta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
		Me.xx_dispnetta.VisibleIndex = 27
		'
		'xx_ordin
		'
		Me.xx_ordin.AppearanceCell.Options.UseBackColor = True
		Me.xx_ordin.AppearanceCell.Options.UseTextOptions = True
		Me.xx_ordin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
		Me.xx_ordin.VisibleIndex = 28
		'
		'xx_impeg
		'
		Me.xx_impeg.AppearanceCell.Options.UseBackColor = True
		Me.xx_impeg.AppearanceCell.Options.UseTextOptions = True
		Me.xx_impeg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
		Me.xx_impeg.VisibleIndex = 29
		'
		'grGrdb
		'
		Me.grGrdb.Dock = System.Windows.Forms.DockStyle.Fill
		Me.grGrdb.EmbeddedNavigator.Name = ""
		Me.grGrdb.Location = New System.Drawing.Point(0, 0)
		Me.grGrdb.MainView = Me.grvGrdb
		Me.grGrdb.Name = "grGrdb"
		Me.grGrdb.Size = New System.Drawing.Size(797, 282)
		Me.grGrdb.TabIndex = 5
		Me.grGrdb.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvGrdb})
		'
		'lbCodart
		'
		Me.lbCodart.BackColor = System.Drawing.Color.Transparent
		Me.lbCodart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbCodart.Location = New System.Drawing.Point(88, 6)
		Me.lbCodart.Name = "lbCodart"
		Me.lbCodart.NTSDbField = ""
		Me.lbCodart.Size = New System.Drawing.Size(110, 20)
		Me.lbCodart.TabIndex = 20
		Me.lbCodart.Tooltip = ""
		Me.lbCodart.UseMnemonic = False
		'
		'lbLabelCodPadre
		'
		Me.lbLabelCodPadre.AutoSize = True
		Me.lbLabelCodPadre.BackColor = System.Drawing.Color.Transparent
		Me.lbLabelCodPadre.Location = New System.Drawing.Point(3, 9)
		Me.lbLabelCodPadre.Name = "lbLabelCodPadre"
		Me.lbLabelCodPadre.NTSDbField = ""
		Me.lbLabelCodPadre.Size = New System.Drawing.Size(61, 13)
		Me.lbLabelCodPadre.TabIndex = 19
		Me.lbLabelCodPadre.Text = "Cod. Padre"
		Me.lbLabelCodPadre.Tooltip = ""
		Me.lbLabelCodPadre.UseMnemonic = False
		'
		'lbDesart
		'
		Me.lbDesart.BackColor = System.Drawing.Color.Transparent
		Me.lbDesart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbDesart.Location = New System.Drawing.Point(199, 6)
		Me.lbDesart.Name = "lbDesart"
		Me.lbDesart.NTSDbField = ""
		Me.lbDesart.Size = New System.Drawing.Size(210, 20)
		Me.lbDesart.TabIndex = 20
		Me.lbDesart.Tooltip = ""
		Me.lbDesart.UseMnemonic = False
		'
		'lbLabelFase
		'
		Me.lbLabelFase.AutoSize = True
		Me.lbLabelFase.BackColor = System.Drawing.Color.Transparent
		Me.lbLabelFase.Location = New System.Drawing.Point(434, 9)
		Me.lbLabelFase.Name = "lbLabelFase"
		Me.lbLabelFase.NTSDbField = ""
		Me.lbLabelFase.Size = New System.Drawing.Size(30, 13)
		Me.lbLabelFase.TabIndex = 19
		Me.lbLabelFase.Text = "Fase"
		Me.lbLabelFase.Tooltip = ""
		Me.lbLabelFase.UseMnemonic = False
		'
		'lbFase
		'
		Me.lbFase.BackColor = System.Drawing.Color.Transparent
		Me.lbFase.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbFase.Location = New System.Drawing.Point(470, 6)
		Me.lbFase.Name = "lbFase"
		Me.lbFase.NTSDbField = ""
		Me.lbFase.Size = New System.Drawing.Size(45, 20)
		Me.lbFase.TabIndex = 20
		Me.lbFase.Tooltip = ""
		Me.lbFase.UseMnemonic = False
		'
		'lbUnmis
		'
		Me.lbUnmis.BackColor = System.Drawing.Color.Transparent
		Me.lbUnmis.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbUnmis.Location = New System.Drawing.Point(526, 6)
		Me.lbUnmis.Name = "lbUnmis"
		Me.lbUnmis.NTSDbField = ""
		Me.lbUnmis.Size = New System.Drawing.Size(45, 20)
		Me.lbUnmis.TabIndex = 20
		Me.lbUnmis.Tooltip = ""
		Me.lbUnmis.UseMnemonic = False
		'
		'lbQuant
		'
		Me.lbQuant.BackColor = System.Drawing.Color.Transparent
		Me.lbQuant.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbQuant.Location = New System.Drawing.Point(572, 6)
		Me.lbQuant.Name = "lbQuant"
		Me.lbQuant.NTSDbField = ""
		Me.lbQuant.Size = New System.Drawing.Size(45, 20)
		Me.lbQuant.TabIndex = 20
		Me.lbQuant.Tooltip = ""
		Me.lbQuant.UseMnemonic = False
		'
		'lbLabelTaglia
		'
		Me.lbLabelTaglia.AutoSize = True
		Me.lbLabelTaglia.BackColor = System.Drawing.Color.Transparent
		Me.lbLabelTaglia.Location = New System.Drawing.Point(636, 9)
		Me.lbLabelTaglia.Name = "lbLabelTaglia"
		Me.lbLabelTaglia.NTSDbField = ""
		Me.lbLabelTaglia.Size = New System.Drawing.Size(35, 13)
		Me.lbLabelTaglia.TabIndex = 19
		Me.lbLabelTaglia.Text = "Taglia"
		Me.lbLabelTaglia.Tooltip = ""
		Me.lbLabelTaglia.UseMnemonic = False
		'
		'lbTaglia
		'
		Me.lbTaglia.BackColor = System.Drawing.Color.Transparent
		Me.lbTaglia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbTaglia.Location = New System.Drawing.Point(677, 6)
		Me.lbTaglia.Name = "lbTaglia"
		Me.lbTaglia.NTSDbField = ""
		Me.lbTaglia.Size = New System.Drawing.Size(114, 20)
		Me.lbTaglia.TabIndex = 20
		Me.lbTaglia.Tooltip = ""
		Me.lbTaglia.UseMnemonic = False
		'
		'lbLabelDataValidita
		'
		Me.lbLabelDataValidita.AutoSize = True
		Me.lbLabelDataValidita.BackColor = System.Drawing.Color.Transparent
		Me.lbLabelDataValidita.Location = New System.Drawing.Point(3, 38)
		Me.lbLabelDataValidita.Name = "lbLabelDataValidita"
		Me.lbLabelDataValidita.NTSDbField = ""
		Me.lbLabelDataValidita.Size = New System.Drawing.Size(67, 13)
		Me.lbLabelDataValidita.TabIndex = 19
		Me.lbLabelDataValidita.Text = "Data validità"
		Me.lbLabelDataValidita.Tooltip = ""
		Me.lbLabelDataValidita.UseMnemonic = False
		'
		'lbDataValidita
		'
		Me.lbDataValidita.BackColor = System.Drawing.Color.Transparent
		Me.lbDataValidita.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbDataValidita.Location = New System.Drawing.Point(88, 35)
		Me.lbDataValidita.Name = "lbDataValidita"
		Me.lbDataValidita.NTSDbField = ""
		Me.lbDataValidita.Size = New System.Drawing.Size(105, 20)
		Me.lbDataValidita.TabIndex = 20
		Me.lbDataValidita.Tooltip = ""
		Me.lbDataValidita.UseMnemonic = False
		'
		'lbLabelLotto
		'
		Me.lbLabelLotto.AutoSize = True
		Me.lbLabelLotto.BackColor = System.Drawing.Color.Transparent
		Me.lbLabelLotto.Location = New System.Drawing.Point(406, 67)
		Me.lbLabelLotto.Name = "lbLabelLotto"
		Me.lbLabelLotto.NTSDbField = ""
		Me.lbLabelLotto.Size = New System.Drawing.Size(32, 13)
		Me.lbLabelLotto.TabIndex = 19
		Me.lbLabelLotto.Text = "Lotto"
		Me.lbLabelLotto.Tooltip = ""
		Me.lbLabelLotto.UseMnemonic = False
		'
		'lbCommessa
		'
		Me.lbCommessa.BackColor = System.Drawing.Color.Transparent
		Me.lbCommessa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbCommessa.Location = New System.Drawing.Point(470, 35)
		Me.lbCommessa.Name = "lbCommessa"
		Me.lbCommessa.NTSDbField = ""
		Me.lbCommessa.Size = New System.Drawing.Size(90, 20)
		Me.lbCommessa.TabIndex = 20
		Me.lbCommessa.Tooltip = ""
		Me.lbCommessa.UseMnemonic = False
		'
		'lbLabelCliente
		'
		Me.lbLabelCliente.AutoSize = True
		Me.lbLabelCliente.BackColor = System.Drawing.Color.Transparent
		Me.lbLabelCliente.Location = New System.Drawing.Point(223, 38)
		Me.lbLabelCliente.Name = "lbLabelCliente"
		Me.lbLabelCliente.NTSDbField = ""
		Me.lbLabelCliente.Size = New System.Drawing.Size(40, 13)
		Me.lbLabelCliente.TabIndex = 19
		Me.lbLabelCliente.Text = "Cliente"
		Me.lbLabelCliente.Tooltip = ""
		Me.lbLabelCliente.UseMnemonic = False
		'
		'lbLabelMagazzino
		'
		Me.lbLabelMagazzino.AutoSize = True
		Me.lbLabelMagazzino.BackColor = System.Drawing.Color.Transparent
		Me.lbLabelMagazzino.Location = New System.Drawing.Point(223, 67)
		Me.lbLabelMagazzino.Name = "lbLabelMagazzino"
		Me.lbLabelMagazzino.NTSDbField = ""
		Me.lbLabelMagazzino.Size = New System.Drawing.Size(57, 13)
		Me.lbLabelMagazzino.TabIndex = 19
		Me.lbLabelMagazzino.Text = "Magazzino"
		Me.lbLabelMagazzino.Tooltip = ""
		Me.lbLabelMagazzino.UseMnemonic = False
		'
		'lbCliente
		'
		Me.lbCliente.BackColor = System.Drawing.Color.Transparent
		Me.lbCliente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbCliente.Location = New System.Drawing.Point(286, 35)
		Me.lbCliente.Name = "lbCliente"
		Me.lbCliente.NTSDbField = ""
		Me.lbCliente.Size = New System.Drawing.Size(90, 20)
		Me.lbCliente.TabIndex = 20
		Me.lbCliente.Tooltip = ""
		Me.lbCliente.UseMnemonic = False
		'
		'lbMagazzino
		'
		Me.lbMagazzino.BackColor = System.Drawing.Color.Transparent
		Me.lbMagazzino.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbMagazzino.Location = New System.Drawing.Point(286, 64)
		Me.lbMagazzino.Name = "lbMagazzino"
		Me.lbMagazzino.NTSDbField = ""
		Me.lbMagazzino.Size = New System.Drawing.Size(90, 20)
		Me.lbMagazzino.TabIndex = 20
		Me.lbMagazzino.Tooltip = ""
		Me.lbMagazzino.UseMnemonic = False
		'
		'lbLabelDataConsegna
		'
		Me.lbLabelDataConsegna.AutoSize = True
		Me.lbLabelDataConsegna.BackColor = System.Drawing.Color.Transparent
		Me.lbLabelDataConsegna.Location = New System.Drawing.Point(3, 67)
		Me.lbLabelDataConsegna.Name = "lbLabelDataConsegna"
		Me.lbLabelDataConsegna.NTSDbField = ""
		Me.lbLabelDataConsegna.Size = New System.Drawing.Size(79, 13)
		Me.lbLabelDataConsegna.TabIndex = 19
		Me.lbLabelDataConsegna.Text = "Data consegna"
		Me.lbLabelDataConsegna.Tooltip = ""
		Me.lbLabelDataConsegna.UseMnemonic = False
		'
		'lbDataConsegna
		'
		Me.lbDataConsegna.BackColor = System.Drawing.Color.Transparent
		Me.lbDataConsegna.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbDataConsegna.Location = New System.Drawing.Point(88, 64)
		Me.lbDataConsegna.Name = "lbDataConsegna"
		Me.lbDataConsegna.NTSDbField = ""
		Me.lbDataConsegna.Size = New System.Drawing.Size(105, 20)
		Me.lbDataConsegna.TabIndex = 20
		Me.lbDataConsegna.Tooltip = ""
		Me.lbDataConsegna.UseMnemonic = False
		'
		'lbLabelCommessa
		'
		Me.lbLabelCommessa.AutoSize = True
		Me.lbLabelCommessa.BackColor = System.Drawing.Color.Transparent
		Me.lbLabelCommessa.Location = New System.Drawing.Point(406, 38)
		Me.lbLabelCommessa.Name = "lbLabelCommessa"
		Me.lbLabelCommessa.NTSDbField = ""
		Me.lbLabelCommessa.Size = New System.Drawing.Size(58, 13)
		Me.lbLabelCommessa.TabIndex = 19
		Me.lbLabelCommessa.Text = "Commessa"
		Me.lbLabelCommessa.Tooltip = ""
		Me.lbLabelCommessa.UseMnemonic = False
		'
		'lbLotto
		'
		Me.lbLotto.BackColor = System.Drawing.Color.Transparent
		Me.lbLotto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbLotto.Location = New System.Drawing.Point(470, 64)
		Me.lbLotto.Name = "lbLotto"
		Me.lbLotto.NTSDbField = ""
		Me.lbLotto.Size = New System.Drawing.Size(90, 20)
		Me.lbLotto.TabIndex = 20
		Me.lbLotto.Tooltip = ""
		Me.lbLotto.UseMnemonic = False
		'
		'pnTop
		'
		Me.pnTop.AllowDrop = True
		Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.pnTop.Appearance.Options.UseBackColor = True
		Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.pnTop.Controls.Add(Me.lbLabelCodPadre)
		Me.pnTop.Controls.Add(Me.lbFase)
		Me.pnTop.Controls.Add(Me.lbCliente)
		Me.pnTop.Controls.Add(Me.lbLotto)
		Me.pnTop.Controls.Add(Me.lbDesart)
		Me.pnTop.Controls.Add(Me.lbLabelDataConsegna)
		Me.pnTop.Controls.Add(Me.lbLabelFase)
		Me.pnTop.Controls.Add(Me.lbLabelCommessa)
		Me.pnTop.Controls.Add(Me.lbQuant)
		Me.pnTop.Controls.Add(Me.lbCommessa)
		Me.pnTop.Controls.Add(Me.lbTaglia)
		Me.pnTop.Controls.Add(Me.lbDataConsegna)
		Me.pnTop.Controls.Add(Me.lbLabelTaglia)
		Me.pnTop.Controls.Add(Me.lbLabelDataValidita)
		Me.pnTop.Controls.Add(Me.lbLabelMagazzino)
		Me.pnTop.Controls.Add(Me.lbLabelCliente)
		Me.pnTop.Controls.Add(Me.lbUnmis)
		Me.pnTop.Controls.Add(Me.lbMagazzino)
		Me.pnTop.Controls.Add(Me.lbLabelLotto)
		Me.pnTop.Controls.Add(Me.lbDataValidita)
		Me.pnTop.Controls.Add(Me.lbCodart)
		Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
		Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnTop.Location = New System.Drawing.Point(0, 30)
		Me.pnTop.Name = "pnTop"
		Me.pnTop.NTSActiveTrasparency = True
		Me.pnTop.Size = New System.Drawing.Size(797, 92)
		Me.pnTop.TabIndex = 21
		Me.pnTop.Text = "NtsPanel1"
		'
		'pnBottom
		'
		Me.pnBottom.AllowDrop = True
		Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.pnBottom.Appearance.Options.UseBackColor = True
		Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.pnBottom.Controls.Add(Me.lbValoreTotale)
		Me.pnBottom.Controls.Add(Me.lbLabelValoreTotale)
		Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
		Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.pnBottom.Location = New System.Drawing.Point(0, 404)
		Me.pnBottom.Name = "pnBottom"
		Me.pnBottom.NTSActiveTrasparency = True
		Me.pnBottom.Size = New System.Drawing.Size(797, 38)
		Me.pnBottom.TabIndex = 21
		Me.pnBottom.Text = "NtsPanel1"
		'
		'lbValoreTotale
		'
		Me.lbValoreTotale.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lbValoreTotale.BackColor = System.Drawing.Color.Transparent
		Me.lbValoreTotale.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbValoreTotale.Location = New System.Drawing.Point(674, 9)
		Me.lbValoreTotale.Name = "lbValoreTotale"
		Me.lbValoreTotale.NTSDbField = ""
		Me.lbValoreTotale.Size = New System.Drawing.Size(117, 20)
		Me.lbValoreTotale.TabIndex = 20
		Me.lbValoreTotale.Tooltip = ""
		Me.lbValoreTotale.UseMnemonic = False
		'
		'lbLabelValoreTotale
		'
		Me.lbLabelValoreTotale.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lbLabelValoreTotale.AutoSize = True
		Me.lbLabelValoreTotale.BackColor = System.Drawing.Color.Transparent
		Me.lbLabelValoreTotale.Location = New System.Drawing.Point(600, 12)
		Me.lbLabelValoreTotale.Name = "lbLabelValoreTotale"
		Me.lbLabelValoreTotale.NTSDbField = ""
		Me.lbLabelValoreTotale.Size = New System.Drawing.Size(68, 13)
		Me.lbLabelValoreTotale.TabIndex = 19
		Me.lbLabelValoreTotale.Text = "Valore totale"
		Me.lbLabelValoreTotale.Tooltip = ""
		Me.lbLabelValoreTotale.UseMnemonic = False
		'
		'pnMiddle
		'
		Me.pnMiddle.AllowDrop = True
		Me.pnMiddle.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.pnMiddle.Appearance.Options.UseBackColor = True
		Me.pnMiddle.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.pnMiddle.Controls.Add(Me.grGrdb)
		Me.pnMiddle.Cursor = System.Windows.Forms.Cursors.Default
		Me.pnMiddle.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnMiddle.Location = New System.Drawing.Point(0, 122)
		Me.pnMiddle.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
		Me.pnMiddle.LookAndFeel.UseDefaultLookAndFeel = False
		Me.pnMiddle.Name = "pnMiddle"
		Me.pnMiddle.NTSActiveTrasparency = True
		Me.pnMiddle.Size = New System.Drawing.Size(797, 282)
		Me.pnMiddle.TabIndex = 21
		Me.pnMiddle.Text = "NtsPanel1"
		'
		'FRMDBGRDB
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.ClientSize = New System.Drawing.Size(797, 442)
		Me.Controls.Add(Me.pnMiddle)
		Me.Controls.Add(Me.pnBottom)
		Me.Controls.Add(Me.pnTop)
		Me.Controls.Add(Me.barDockControlLeft)
		Me.Controls.Add(Me.barDockControlRight)
		Me.Controls.Add(Me.barDockControlBottom)
		Me.Controls.Add(Me.barDockControlTop)
		Me.Name = "FRMDBGRDB"
		Me.NTSLastControlFocussed = Me.grGrdb
		Me.Text = "VISUALIZZAZIONE DISTINTA BASE"
		CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grvGrdb, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grGrdb, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnTop.ResumeLayout(False)
		Me.pnTop.PerformLayout()
		CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnBottom.ResumeLayout(False)
		Me.pnBottom.PerformLayout()
		CType(Me.pnMiddle, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnMiddle.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

#End Region


End Class
