Imports System.ComponentModel

Partial Class FRMCPIMCO
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla mediante l'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCPIMCO))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbApri = New SytaVan.NTSBarButtonItem
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbCancella = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbDuplica = New SytaVan.NTSBarMenuItem
        Me.tlbSalvaeRiapri = New SytaVan.NTSBarMenuItem
        Me.tlbAllinea = New SytaVan.NTSBarMenuItem
        Me.tlbImpostaStampante = New SytaVan.NTSBarMenuItem
        Me.tlbAlbero = New SytaVan.NTSBarSubItem
        Me.tlbRecordNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbRecordSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRecordRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbRecordCancella = New SytaVan.NTSBarButtonItem
        Me.tlbRecordZoom = New SytaVan.NTSBarButtonItem
        Me.tlbRiga = New SytaVan.NTSBarSubItem
        Me.tlbNuovaDomanda = New SytaVan.NTSBarMenuItem
        Me.tlbCancellaRisposte = New SytaVan.NTSBarMenuItem
        Me.tlbListini = New SytaVan.NTSBarMenuItem
        Me.tlbDescrizioni = New SytaVan.NTSBarMenuItem
        Me.tlbStampa = New SytaVan.NTSBarButtonItem
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.pnImco = New SytaVan.NTSPanel
        Me.pnFill = New SytaVan.NTSPanel
        Me.fmGriglia = New SytaVan.NTSGroupBox
        Me.grImco = New SytaVan.NTSGrid
        Me.grvImco = New SytaVan.NTSGridView
        Me.ca_casid = New SytaVan.NTSGridColumn
        Me.ca_descase = New SytaVan.NTSGridColumn
        Me.ca_desridot = New SytaVan.NTSGridColumn
        Me.ca_posiz = New SytaVan.NTSGridColumn
        Me.ca_grupr = New SytaVan.NTSGridColumn
        Me.ca_codcas = New SytaVan.NTSGridColumn
        Me.ca_summary = New SytaVan.NTSGridColumn
        Me.ca_insobbcas = New SytaVan.NTSGridColumn
        Me.ca_casobbcas = New SytaVan.NTSGridColumn
        Me.ca_default = New SytaVan.NTSGridColumn
        Me.ca_indnum = New SytaVan.NTSGridColumn
        Me.ca_mispred = New SytaVan.NTSGridColumn
        Me.ca_indtesto = New SytaVan.NTSGridColumn
        Me.ca_quotaz = New SytaVan.NTSGridColumn
        Me.ca_codcascorr = New SytaVan.NTSGridColumn
        Me.ca_fvalcas = New SytaVan.NTSGridColumn
        Me.xx_fvalcas = New SytaVan.NTSGridColumn
        Me.ca_fprezzo = New SytaVan.NTSGridColumn
        Me.xx_fprezzo = New SytaVan.NTSGridColumn
        Me.ca_note = New SytaVan.NTSGridColumn
        Me.ca_dtinval = New SytaVan.NTSGridColumn
        Me.ca_dtfival = New SytaVan.NTSGridColumn
        Me.ca_conssel = New SytaVan.NTSGridColumn
        Me.ca_consmis = New SytaVan.NTSGridColumn
        Me.ca_datins = New SytaVan.NTSGridColumn
        Me.ca_opnomeo = New SytaVan.NTSGridColumn
        Me.ca_ultagg = New SytaVan.NTSGridColumn
        Me.ca_opnome = New SytaVan.NTSGridColumn
        Me.ca_livello = New SytaVan.NTSGridColumn
        Me.pnTop = New SytaVan.NTSPanel
        Me.cmdDati = New SytaVan.NTSButton
        Me.fmDomanda = New SytaVan.NTSGroupBox
        Me.edInsieme = New SytaVan.NTSTextBoxStr
        Me.ckInsieme = New SytaVan.NTSCheckBox
        Me.fmProp = New SytaVan.NTSGroupBox
        Me.ckQuotazione = New SytaVan.NTSCheckBox
        Me.ckTesto = New SytaVan.NTSCheckBox
        Me.ckNumerica = New SytaVan.NTSCheckBox
        Me.ckObbligatoria = New SytaVan.NTSCheckBox
        Me.edCodice = New SytaVan.NTSTextBoxStr
        Me.edRidotta = New SytaVan.NTSTextBoxStr
        Me.lbRidotta = New SytaVan.NTSLabel
        Me.lbDescrizione = New SytaVan.NTSLabel
        Me.edDescrizione = New SytaVan.NTSTextBoxStr
        Me.lbCodice = New SytaVan.NTSLabel
        Me.lbDesconfiguratore = New SytaVan.NTSLabel
        Me.edConfiguratore = New SytaVan.NTSTextBoxStr
        Me.lbConfiguratore = New SytaVan.NTSLabel
        Me.pnLeft = New SytaVan.NTSPanel
        Me.pnLeftFill = New SytaVan.NTSPanel
        Me.trImco = New SytaVan.NTSTreeView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tlbImporta = New SytaVan.NTSBarMenuItem
        Me.tlbTaglia = New SytaVan.NTSBarMenuItem
        Me.tlbRivisualizza = New SytaVan.NTSBarMenuItem
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnImco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnImco.SuspendLayout()
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFill.SuspendLayout()
        CType(Me.fmGriglia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmGriglia.SuspendLayout()
        CType(Me.grImco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvImco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.fmDomanda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDomanda.SuspendLayout()
        CType(Me.edInsieme.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckInsieme.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmProp.SuspendLayout()
        CType(Me.ckQuotazione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckTesto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNumerica.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckObbligatoria.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodice.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRidotta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDescrizione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edConfiguratore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLeft.SuspendLayout()
        CType(Me.pnLeftFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLeftFill.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(231, Byte), Integer))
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbCancella, Me.tlbRecordSalva, Me.tlbRecordRipristina, Me.tlbStrumenti, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbGuida, Me.tlbEsci, Me.tlbApri, Me.tlbSalva, Me.tlbRipristina, Me.tlbImpostaStampante, Me.tlbRecordNuovo, Me.tlbRecordCancella, Me.tlbRecordZoom, Me.tlbRiga, Me.tlbListini, Me.tlbDescrizioni, Me.tlbNuovaDomanda, Me.tlbCancellaRisposte, Me.tlbAlbero, Me.tlbDuplica, Me.tlbSalvaeRiapri, Me.tlbAllinea, Me.tlbImporta, Me.tlbTaglia, Me.tlbRivisualizza})
        Me.NtsBarManager1.MaxItemId = 84
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAlbero, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordNuovo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        'tlbApri
        '
        Me.tlbApri.Caption = "Apri"
        Me.tlbApri.Glyph = CType(resources.GetObject("tlbApri.Glyph"), System.Drawing.Image)
        Me.tlbApri.Id = 1
        Me.tlbApri.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
        Me.tlbApri.Name = "tlbApri"
        Me.tlbApri.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.Id = 2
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
        Me.tlbCancella.Id = 4
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 46
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDuplica, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalvaeRiapri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAllinea, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante, True)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbDuplica
        '
        Me.tlbDuplica.Caption = "Duplica"
        Me.tlbDuplica.Id = 78
        Me.tlbDuplica.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2)
        Me.tlbDuplica.Name = "tlbDuplica"
        Me.tlbDuplica.NTSIsCheckBox = False
        Me.tlbDuplica.Visible = True
        '
        'tlbSalvaeRiapri
        '
        Me.tlbSalvaeRiapri.Caption = "Salva senza uscire"
        Me.tlbSalvaeRiapri.Id = 79
        Me.tlbSalvaeRiapri.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9)
        Me.tlbSalvaeRiapri.Name = "tlbSalvaeRiapri"
        Me.tlbSalvaeRiapri.NTSIsCheckBox = False
        Me.tlbSalvaeRiapri.Visible = True
        '
        'tlbAllinea
        '
        Me.tlbAllinea.Caption = "Allineamenti automatici"
        Me.tlbAllinea.Id = 80
        Me.tlbAllinea.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A)
        Me.tlbAllinea.Name = "tlbAllinea"
        Me.tlbAllinea.NTSIsCheckBox = True
        Me.tlbAllinea.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta stampante"
        Me.tlbImpostaStampante.Id = 47
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.NTSIsCheckBox = False
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbAlbero
        '
        Me.tlbAlbero.Caption = "Menu &Albero"
        Me.tlbAlbero.Id = 70
        Me.tlbAlbero.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImporta), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbTaglia), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRivisualizza, True)})
        Me.tlbAlbero.Name = "tlbAlbero"
        Me.tlbAlbero.Visible = True
        '
        'tlbRecordNuovo
        '
        Me.tlbRecordNuovo.Caption = "Nuova riga"
        Me.tlbRecordNuovo.Glyph = CType(resources.GetObject("tlbRecordNuovo.Glyph"), System.Drawing.Image)
        Me.tlbRecordNuovo.Id = 50
        Me.tlbRecordNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F2)
        Me.tlbRecordNuovo.Name = "tlbRecordNuovo"
        Me.tlbRecordNuovo.Visible = True
        '
        'tlbRecordSalva
        '
        Me.tlbRecordSalva.Caption = "Salva riga"
        Me.tlbRecordSalva.Glyph = CType(resources.GetObject("tlbRecordSalva.Glyph"), System.Drawing.Image)
        Me.tlbRecordSalva.Id = 5
        Me.tlbRecordSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F9)
        Me.tlbRecordSalva.Name = "tlbRecordSalva"
        Me.tlbRecordSalva.Visible = True
        '
        'tlbRecordRipristina
        '
        Me.tlbRecordRipristina.Caption = "Ripristina riga"
        Me.tlbRecordRipristina.Glyph = CType(resources.GetObject("tlbRecordRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRecordRipristina.Id = 6
        Me.tlbRecordRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8)
        Me.tlbRecordRipristina.Name = "tlbRecordRipristina"
        Me.tlbRecordRipristina.Visible = True
        '
        'tlbRecordCancella
        '
        Me.tlbRecordCancella.Caption = "Cancella riga"
        Me.tlbRecordCancella.Glyph = CType(resources.GetObject("tlbRecordCancella.Glyph"), System.Drawing.Image)
        Me.tlbRecordCancella.Id = 51
        Me.tlbRecordCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4)
        Me.tlbRecordCancella.Name = "tlbRecordCancella"
        Me.tlbRecordCancella.Visible = True
        '
        'tlbRecordZoom
        '
        Me.tlbRecordZoom.Caption = "Zoom"
        Me.tlbRecordZoom.Glyph = CType(resources.GetObject("tlbRecordZoom.Glyph"), System.Drawing.Image)
        Me.tlbRecordZoom.Id = 52
        Me.tlbRecordZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbRecordZoom.Name = "tlbRecordZoom"
        Me.tlbRecordZoom.Visible = True
        '
        'tlbRiga
        '
        Me.tlbRiga.Caption = "Menu &Riga"
        Me.tlbRiga.Id = 61
        Me.tlbRiga.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovaDomanda), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancellaRisposte), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbListini, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDescrizioni)})
        Me.tlbRiga.Name = "tlbRiga"
        Me.tlbRiga.Visible = True
        '
        'tlbNuovaDomanda
        '
        Me.tlbNuovaDomanda.Caption = "Trasforma in domanda"
        Me.tlbNuovaDomanda.Id = 64
        Me.tlbNuovaDomanda.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D)
        Me.tlbNuovaDomanda.Name = "tlbNuovaDomanda"
        Me.tlbNuovaDomanda.NTSIsCheckBox = False
        Me.tlbNuovaDomanda.Visible = True
        '
        'tlbCancellaRisposte
        '
        Me.tlbCancellaRisposte.Caption = "Cancella risposte"
        Me.tlbCancellaRisposte.Id = 65
        Me.tlbCancellaRisposte.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R)
        Me.tlbCancellaRisposte.Name = "tlbCancellaRisposte"
        Me.tlbCancellaRisposte.NTSIsCheckBox = False
        Me.tlbCancellaRisposte.Visible = True
        '
        'tlbListini
        '
        Me.tlbListini.Caption = "Listini"
        Me.tlbListini.Id = 62
        Me.tlbListini.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L)
        Me.tlbListini.Name = "tlbListini"
        Me.tlbListini.NTSIsCheckBox = False
        Me.tlbListini.Visible = True
        '
        'tlbDescrizioni
        '
        Me.tlbDescrizioni.Caption = "Descrizioni in lingua"
        Me.tlbDescrizioni.Id = 63
        Me.tlbDescrizioni.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K)
        Me.tlbDescrizioni.Name = "tlbDescrizioni"
        Me.tlbDescrizioni.NTSIsCheckBox = False
        Me.tlbDescrizioni.Visible = True
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.Id = 9
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "Stampa a video"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.Id = 10
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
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
        'pnImco
        '
        Me.pnImco.AllowDrop = True
        Me.pnImco.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnImco.Appearance.Options.UseBackColor = True
        Me.pnImco.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnImco.Controls.Add(Me.pnFill)
        Me.pnImco.Controls.Add(Me.pnTop)
        Me.pnImco.Controls.Add(Me.pnLeft)
        Me.pnImco.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.pnImco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnImco.Location = New System.Drawing.Point(0, 30)
        Me.pnImco.Name = "pnImco"
        Me.pnImco.Size = New System.Drawing.Size(878, 449)
        Me.pnImco.TabIndex = 6
        Me.pnImco.Text = "NtsPanel1"
        '
        'pnFill
        '
        Me.pnFill.AllowDrop = True
        Me.pnFill.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFill.Appearance.Options.UseBackColor = True
        Me.pnFill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFill.Controls.Add(Me.fmGriglia)
        Me.pnFill.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFill.Location = New System.Drawing.Point(253, 147)
        Me.pnFill.Name = "pnFill"
        Me.pnFill.Size = New System.Drawing.Size(625, 302)
        Me.pnFill.TabIndex = 13
        Me.pnFill.Text = "NtsPanel3"
        '
        'fmGriglia
        '
        Me.fmGriglia.AllowDrop = True
        Me.fmGriglia.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fmGriglia.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmGriglia.Appearance.Options.UseBackColor = True
        Me.fmGriglia.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.fmGriglia.AppearanceCaption.Options.UseFont = True
        Me.fmGriglia.Controls.Add(Me.grImco)
        Me.fmGriglia.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmGriglia.Location = New System.Drawing.Point(3, 3)
        Me.fmGriglia.Name = "fmGriglia"
        Me.fmGriglia.Size = New System.Drawing.Size(625, 299)
        Me.fmGriglia.TabIndex = 0
        Me.fmGriglia.Text = "Elenco delle Risposte:"
        '
        'grImco
        '
        Me.grImco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grImco.EmbeddedNavigator.Name = ""
        Me.grImco.Location = New System.Drawing.Point(2, 20)
        Me.grImco.MainView = Me.grvImco
        Me.grImco.Name = "grImco"
        Me.grImco.Size = New System.Drawing.Size(621, 277)
        Me.grImco.TabIndex = 10
        Me.grImco.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvImco})
        '
        'grvImco
        '
        Me.grvImco.ActiveFilterEnabled = False
        Me.grvImco.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ca_casid, Me.ca_descase, Me.ca_desridot, Me.ca_posiz, Me.ca_grupr, Me.ca_codcas, Me.ca_summary, Me.ca_insobbcas, Me.ca_casobbcas, Me.ca_default, Me.ca_indnum, Me.ca_mispred, Me.ca_indtesto, Me.ca_quotaz, Me.ca_codcascorr, Me.ca_fvalcas, Me.xx_fvalcas, Me.ca_fprezzo, Me.xx_fprezzo, Me.ca_note, Me.ca_dtinval, Me.ca_dtfival, Me.ca_conssel, Me.ca_consmis, Me.ca_datins, Me.ca_opnomeo, Me.ca_ultagg, Me.ca_opnome, Me.ca_livello})
        Me.grvImco.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvImco.Enabled = True
        Me.grvImco.GridControl = Me.grImco
        Me.grvImco.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvImco.Name = "grvImco"
        Me.grvImco.NTSAllowDelete = True
        Me.grvImco.NTSAllowInsert = True
        Me.grvImco.NTSAllowUpdate = True
        Me.grvImco.NTSMenuContext = Nothing
        Me.grvImco.OptionsCustomization.AllowRowSizing = True
        Me.grvImco.OptionsFilter.AllowFilterEditor = False
        Me.grvImco.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvImco.OptionsNavigation.UseTabKey = False
        Me.grvImco.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvImco.OptionsView.ColumnAutoWidth = False
        Me.grvImco.OptionsView.EnableAppearanceEvenRow = True
        Me.grvImco.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvImco.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvImco.OptionsView.ShowGroupPanel = False
        Me.grvImco.RowHeight = 14
        '
        'ca_casid
        '
        Me.ca_casid.AppearanceCell.Options.UseBackColor = True
        Me.ca_casid.AppearanceCell.Options.UseTextOptions = True
        Me.ca_casid.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_casid.AppearanceHeader.Options.UseTextOptions = True
        Me.ca_casid.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ca_casid.Caption = "Id. Casella"
        Me.ca_casid.Enabled = False
        Me.ca_casid.FieldName = "ca_casid"
        Me.ca_casid.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_casid.Name = "ca_casid"
        Me.ca_casid.NTSRepositoryComboBox = Nothing
        Me.ca_casid.NTSRepositoryItemCheck = Nothing
        Me.ca_casid.NTSRepositoryItemMemo = Nothing
        Me.ca_casid.NTSRepositoryItemText = Nothing
        Me.ca_casid.OptionsColumn.AllowEdit = False
        Me.ca_casid.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_casid.OptionsColumn.ReadOnly = True
        Me.ca_casid.OptionsFilter.AllowFilter = False
        Me.ca_casid.Visible = True
        Me.ca_casid.VisibleIndex = 0
        Me.ca_casid.Width = 71
        '
        'ca_descase
        '
        Me.ca_descase.AppearanceCell.Options.UseBackColor = True
        Me.ca_descase.AppearanceCell.Options.UseTextOptions = True
        Me.ca_descase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_descase.Caption = "Descr. Casella"
        Me.ca_descase.Enabled = True
        Me.ca_descase.FieldName = "ca_descase"
        Me.ca_descase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_descase.Name = "ca_descase"
        Me.ca_descase.NTSRepositoryComboBox = Nothing
        Me.ca_descase.NTSRepositoryItemCheck = Nothing
        Me.ca_descase.NTSRepositoryItemMemo = Nothing
        Me.ca_descase.NTSRepositoryItemText = Nothing
        Me.ca_descase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_descase.OptionsFilter.AllowFilter = False
        Me.ca_descase.Visible = True
        Me.ca_descase.VisibleIndex = 4
        Me.ca_descase.Width = 84
        '
        'ca_desridot
        '
        Me.ca_desridot.AppearanceCell.Options.UseBackColor = True
        Me.ca_desridot.AppearanceCell.Options.UseTextOptions = True
        Me.ca_desridot.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_desridot.Caption = "Descr. Ridotta"
        Me.ca_desridot.Enabled = True
        Me.ca_desridot.FieldName = "ca_desridot"
        Me.ca_desridot.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_desridot.Name = "ca_desridot"
        Me.ca_desridot.NTSRepositoryComboBox = Nothing
        Me.ca_desridot.NTSRepositoryItemCheck = Nothing
        Me.ca_desridot.NTSRepositoryItemMemo = Nothing
        Me.ca_desridot.NTSRepositoryItemText = Nothing
        Me.ca_desridot.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_desridot.OptionsFilter.AllowFilter = False
        Me.ca_desridot.Visible = True
        Me.ca_desridot.VisibleIndex = 5
        Me.ca_desridot.Width = 79
        '
        'ca_posiz
        '
        Me.ca_posiz.AppearanceCell.Options.UseBackColor = True
        Me.ca_posiz.AppearanceCell.Options.UseTextOptions = True
        Me.ca_posiz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_posiz.Caption = "Posiz."
        Me.ca_posiz.Enabled = True
        Me.ca_posiz.FieldName = "ca_posiz"
        Me.ca_posiz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_posiz.Name = "ca_posiz"
        Me.ca_posiz.NTSRepositoryComboBox = Nothing
        Me.ca_posiz.NTSRepositoryItemCheck = Nothing
        Me.ca_posiz.NTSRepositoryItemMemo = Nothing
        Me.ca_posiz.NTSRepositoryItemText = Nothing
        Me.ca_posiz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_posiz.OptionsFilter.AllowFilter = False
        Me.ca_posiz.Visible = True
        Me.ca_posiz.VisibleIndex = 1
        Me.ca_posiz.Width = 52
        '
        'ca_grupr
        '
        Me.ca_grupr.AppearanceCell.Options.UseBackColor = True
        Me.ca_grupr.AppearanceCell.Options.UseTextOptions = True
        Me.ca_grupr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_grupr.Caption = "Stringa raggr."
        Me.ca_grupr.Enabled = True
        Me.ca_grupr.FieldName = "ca_grupr"
        Me.ca_grupr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_grupr.Name = "ca_grupr"
        Me.ca_grupr.NTSRepositoryComboBox = Nothing
        Me.ca_grupr.NTSRepositoryItemCheck = Nothing
        Me.ca_grupr.NTSRepositoryItemMemo = Nothing
        Me.ca_grupr.NTSRepositoryItemText = Nothing
        Me.ca_grupr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_grupr.OptionsFilter.AllowFilter = False
        Me.ca_grupr.Visible = True
        Me.ca_grupr.VisibleIndex = 2
        Me.ca_grupr.Width = 71
        '
        'ca_codcas
        '
        Me.ca_codcas.AppearanceCell.Options.UseBackColor = True
        Me.ca_codcas.AppearanceCell.Options.UseTextOptions = True
        Me.ca_codcas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_codcas.Caption = "Cod. Casella"
        Me.ca_codcas.Enabled = True
        Me.ca_codcas.FieldName = "ca_codcas"
        Me.ca_codcas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_codcas.Name = "ca_codcas"
        Me.ca_codcas.NTSRepositoryComboBox = Nothing
        Me.ca_codcas.NTSRepositoryItemCheck = Nothing
        Me.ca_codcas.NTSRepositoryItemMemo = Nothing
        Me.ca_codcas.NTSRepositoryItemText = Nothing
        Me.ca_codcas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_codcas.OptionsFilter.AllowFilter = False
        Me.ca_codcas.Visible = True
        Me.ca_codcas.VisibleIndex = 3
        Me.ca_codcas.Width = 78
        '
        'ca_summary
        '
        Me.ca_summary.AppearanceCell.Options.UseBackColor = True
        Me.ca_summary.AppearanceCell.Options.UseTextOptions = True
        Me.ca_summary.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_summary.Caption = "Domanda"
        Me.ca_summary.Enabled = False
        Me.ca_summary.FieldName = "ca_summary"
        Me.ca_summary.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_summary.Name = "ca_summary"
        Me.ca_summary.NTSRepositoryComboBox = Nothing
        Me.ca_summary.NTSRepositoryItemCheck = Nothing
        Me.ca_summary.NTSRepositoryItemMemo = Nothing
        Me.ca_summary.NTSRepositoryItemText = Nothing
        Me.ca_summary.OptionsColumn.AllowEdit = False
        Me.ca_summary.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_summary.OptionsColumn.ReadOnly = True
        Me.ca_summary.OptionsFilter.AllowFilter = False
        Me.ca_summary.Visible = True
        Me.ca_summary.VisibleIndex = 6
        '
        'ca_insobbcas
        '
        Me.ca_insobbcas.AppearanceCell.Options.UseBackColor = True
        Me.ca_insobbcas.AppearanceCell.Options.UseTextOptions = True
        Me.ca_insobbcas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_insobbcas.Caption = "Tipo Domanda"
        Me.ca_insobbcas.Enabled = True
        Me.ca_insobbcas.FieldName = "ca_insobbcas"
        Me.ca_insobbcas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_insobbcas.Name = "ca_insobbcas"
        Me.ca_insobbcas.NTSRepositoryComboBox = Nothing
        Me.ca_insobbcas.NTSRepositoryItemCheck = Nothing
        Me.ca_insobbcas.NTSRepositoryItemMemo = Nothing
        Me.ca_insobbcas.NTSRepositoryItemText = Nothing
        Me.ca_insobbcas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_insobbcas.OptionsFilter.AllowFilter = False
        Me.ca_insobbcas.Visible = True
        Me.ca_insobbcas.VisibleIndex = 7
        '
        'ca_casobbcas
        '
        Me.ca_casobbcas.AppearanceCell.Options.UseBackColor = True
        Me.ca_casobbcas.AppearanceCell.Options.UseTextOptions = True
        Me.ca_casobbcas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_casobbcas.Caption = "Obblig."
        Me.ca_casobbcas.Enabled = True
        Me.ca_casobbcas.FieldName = "ca_casobbcas"
        Me.ca_casobbcas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_casobbcas.Name = "ca_casobbcas"
        Me.ca_casobbcas.NTSRepositoryComboBox = Nothing
        Me.ca_casobbcas.NTSRepositoryItemCheck = Nothing
        Me.ca_casobbcas.NTSRepositoryItemMemo = Nothing
        Me.ca_casobbcas.NTSRepositoryItemText = Nothing
        Me.ca_casobbcas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_casobbcas.OptionsFilter.AllowFilter = False
        Me.ca_casobbcas.Visible = True
        Me.ca_casobbcas.VisibleIndex = 8
        '
        'ca_default
        '
        Me.ca_default.AppearanceCell.Options.UseBackColor = True
        Me.ca_default.AppearanceCell.Options.UseTextOptions = True
        Me.ca_default.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_default.Caption = "Default"
        Me.ca_default.Enabled = True
        Me.ca_default.FieldName = "ca_default"
        Me.ca_default.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_default.Name = "ca_default"
        Me.ca_default.NTSRepositoryComboBox = Nothing
        Me.ca_default.NTSRepositoryItemCheck = Nothing
        Me.ca_default.NTSRepositoryItemMemo = Nothing
        Me.ca_default.NTSRepositoryItemText = Nothing
        Me.ca_default.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_default.OptionsFilter.AllowFilter = False
        Me.ca_default.Visible = True
        Me.ca_default.VisibleIndex = 9
        '
        'ca_indnum
        '
        Me.ca_indnum.AppearanceCell.Options.UseBackColor = True
        Me.ca_indnum.AppearanceCell.Options.UseTextOptions = True
        Me.ca_indnum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_indnum.Caption = "Valore"
        Me.ca_indnum.Enabled = True
        Me.ca_indnum.FieldName = "ca_indnum"
        Me.ca_indnum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_indnum.Name = "ca_indnum"
        Me.ca_indnum.NTSRepositoryComboBox = Nothing
        Me.ca_indnum.NTSRepositoryItemCheck = Nothing
        Me.ca_indnum.NTSRepositoryItemMemo = Nothing
        Me.ca_indnum.NTSRepositoryItemText = Nothing
        Me.ca_indnum.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_indnum.OptionsFilter.AllowFilter = False
        Me.ca_indnum.Visible = True
        Me.ca_indnum.VisibleIndex = 10
        '
        'ca_mispred
        '
        Me.ca_mispred.AppearanceCell.Options.UseBackColor = True
        Me.ca_mispred.AppearanceCell.Options.UseTextOptions = True
        Me.ca_mispred.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_mispred.Caption = "Valore predef."
        Me.ca_mispred.Enabled = True
        Me.ca_mispred.FieldName = "ca_mispred"
        Me.ca_mispred.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_mispred.Name = "ca_mispred"
        Me.ca_mispred.NTSRepositoryComboBox = Nothing
        Me.ca_mispred.NTSRepositoryItemCheck = Nothing
        Me.ca_mispred.NTSRepositoryItemMemo = Nothing
        Me.ca_mispred.NTSRepositoryItemText = Nothing
        Me.ca_mispred.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_mispred.OptionsFilter.AllowFilter = False
        Me.ca_mispred.Visible = True
        Me.ca_mispred.VisibleIndex = 11
        '
        'ca_indtesto
        '
        Me.ca_indtesto.AppearanceCell.Options.UseBackColor = True
        Me.ca_indtesto.AppearanceCell.Options.UseTextOptions = True
        Me.ca_indtesto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_indtesto.Caption = "Testo"
        Me.ca_indtesto.Enabled = True
        Me.ca_indtesto.FieldName = "ca_indtesto"
        Me.ca_indtesto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_indtesto.Name = "ca_indtesto"
        Me.ca_indtesto.NTSRepositoryComboBox = Nothing
        Me.ca_indtesto.NTSRepositoryItemCheck = Nothing
        Me.ca_indtesto.NTSRepositoryItemMemo = Nothing
        Me.ca_indtesto.NTSRepositoryItemText = Nothing
        Me.ca_indtesto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_indtesto.OptionsFilter.AllowFilter = False
        Me.ca_indtesto.Visible = True
        Me.ca_indtesto.VisibleIndex = 12
        '
        'ca_quotaz
        '
        Me.ca_quotaz.AppearanceCell.Options.UseBackColor = True
        Me.ca_quotaz.AppearanceCell.Options.UseTextOptions = True
        Me.ca_quotaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_quotaz.Caption = "Prezzo"
        Me.ca_quotaz.Enabled = True
        Me.ca_quotaz.FieldName = "ca_quotaz"
        Me.ca_quotaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_quotaz.Name = "ca_quotaz"
        Me.ca_quotaz.NTSRepositoryComboBox = Nothing
        Me.ca_quotaz.NTSRepositoryItemCheck = Nothing
        Me.ca_quotaz.NTSRepositoryItemMemo = Nothing
        Me.ca_quotaz.NTSRepositoryItemText = Nothing
        Me.ca_quotaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_quotaz.OptionsFilter.AllowFilter = False
        Me.ca_quotaz.Visible = True
        Me.ca_quotaz.VisibleIndex = 13
        '
        'ca_codcascorr
        '
        Me.ca_codcascorr.AppearanceCell.Options.UseBackColor = True
        Me.ca_codcascorr.AppearanceCell.Options.UseTextOptions = True
        Me.ca_codcascorr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_codcascorr.Caption = "Cod. casella corr. nel liv. inf."
        Me.ca_codcascorr.Enabled = True
        Me.ca_codcascorr.FieldName = "ca_codcascorr"
        Me.ca_codcascorr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_codcascorr.Name = "ca_codcascorr"
        Me.ca_codcascorr.NTSRepositoryComboBox = Nothing
        Me.ca_codcascorr.NTSRepositoryItemCheck = Nothing
        Me.ca_codcascorr.NTSRepositoryItemMemo = Nothing
        Me.ca_codcascorr.NTSRepositoryItemText = Nothing
        Me.ca_codcascorr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_codcascorr.OptionsFilter.AllowFilter = False
        Me.ca_codcascorr.Visible = True
        Me.ca_codcascorr.VisibleIndex = 14
        '
        'ca_fvalcas
        '
        Me.ca_fvalcas.AppearanceCell.Options.UseBackColor = True
        Me.ca_fvalcas.AppearanceCell.Options.UseTextOptions = True
        Me.ca_fvalcas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_fvalcas.Caption = "Cod. funz. di valid."
        Me.ca_fvalcas.Enabled = True
        Me.ca_fvalcas.FieldName = "ca_fvalcas"
        Me.ca_fvalcas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_fvalcas.Name = "ca_fvalcas"
        Me.ca_fvalcas.NTSRepositoryComboBox = Nothing
        Me.ca_fvalcas.NTSRepositoryItemCheck = Nothing
        Me.ca_fvalcas.NTSRepositoryItemMemo = Nothing
        Me.ca_fvalcas.NTSRepositoryItemText = Nothing
        Me.ca_fvalcas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_fvalcas.OptionsFilter.AllowFilter = False
        Me.ca_fvalcas.Visible = True
        Me.ca_fvalcas.VisibleIndex = 15
        '
        'xx_fvalcas
        '
        Me.xx_fvalcas.AppearanceCell.Options.UseBackColor = True
        Me.xx_fvalcas.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fvalcas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fvalcas.Caption = "Descr. funz. di valid."
        Me.xx_fvalcas.Enabled = False
        Me.xx_fvalcas.FieldName = "xx_fvalcas"
        Me.xx_fvalcas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fvalcas.Name = "xx_fvalcas"
        Me.xx_fvalcas.NTSRepositoryComboBox = Nothing
        Me.xx_fvalcas.NTSRepositoryItemCheck = Nothing
        Me.xx_fvalcas.NTSRepositoryItemMemo = Nothing
        Me.xx_fvalcas.NTSRepositoryItemText = Nothing
        Me.xx_fvalcas.OptionsColumn.AllowEdit = False
        Me.xx_fvalcas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_fvalcas.OptionsColumn.ReadOnly = True
        Me.xx_fvalcas.OptionsFilter.AllowFilter = False
        Me.xx_fvalcas.Visible = True
        Me.xx_fvalcas.VisibleIndex = 16
        '
        'ca_fprezzo
        '
        Me.ca_fprezzo.AppearanceCell.Options.UseBackColor = True
        Me.ca_fprezzo.AppearanceCell.Options.UseTextOptions = True
        Me.ca_fprezzo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_fprezzo.Caption = "Cod. funz. determ. prezzo"
        Me.ca_fprezzo.Enabled = True
        Me.ca_fprezzo.FieldName = "ca_fprezzo"
        Me.ca_fprezzo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_fprezzo.Name = "ca_fprezzo"
        Me.ca_fprezzo.NTSRepositoryComboBox = Nothing
        Me.ca_fprezzo.NTSRepositoryItemCheck = Nothing
        Me.ca_fprezzo.NTSRepositoryItemMemo = Nothing
        Me.ca_fprezzo.NTSRepositoryItemText = Nothing
        Me.ca_fprezzo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_fprezzo.OptionsFilter.AllowFilter = False
        Me.ca_fprezzo.Visible = True
        Me.ca_fprezzo.VisibleIndex = 17
        '
        'xx_fprezzo
        '
        Me.xx_fprezzo.AppearanceCell.Options.UseBackColor = True
        Me.xx_fprezzo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fprezzo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fprezzo.Caption = "Descr. funz. determ. prezzo"
        Me.xx_fprezzo.Enabled = False
        Me.xx_fprezzo.FieldName = "xx_fprezzo"
        Me.xx_fprezzo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fprezzo.Name = "xx_fprezzo"
        Me.xx_fprezzo.NTSRepositoryComboBox = Nothing
        Me.xx_fprezzo.NTSRepositoryItemCheck = Nothing
        Me.xx_fprezzo.NTSRepositoryItemMemo = Nothing
        Me.xx_fprezzo.NTSRepositoryItemText = Nothing
        Me.xx_fprezzo.OptionsColumn.AllowEdit = False
        Me.xx_fprezzo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_fprezzo.OptionsColumn.ReadOnly = True
        Me.xx_fprezzo.OptionsFilter.AllowFilter = False
        Me.xx_fprezzo.Visible = True
        Me.xx_fprezzo.VisibleIndex = 18
        '
        'ca_note
        '
        Me.ca_note.AppearanceCell.Options.UseBackColor = True
        Me.ca_note.AppearanceCell.Options.UseTextOptions = True
        Me.ca_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_note.Caption = "Note"
        Me.ca_note.Enabled = True
        Me.ca_note.FieldName = "ca_note"
        Me.ca_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_note.Name = "ca_note"
        Me.ca_note.NTSRepositoryComboBox = Nothing
        Me.ca_note.NTSRepositoryItemCheck = Nothing
        Me.ca_note.NTSRepositoryItemMemo = Nothing
        Me.ca_note.NTSRepositoryItemText = Nothing
        Me.ca_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_note.OptionsFilter.AllowFilter = False
        Me.ca_note.Visible = True
        Me.ca_note.VisibleIndex = 19
        '
        'ca_dtinval
        '
        Me.ca_dtinval.AppearanceCell.Options.UseBackColor = True
        Me.ca_dtinval.AppearanceCell.Options.UseTextOptions = True
        Me.ca_dtinval.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_dtinval.Caption = "Data inizio validità"
        Me.ca_dtinval.Enabled = True
        Me.ca_dtinval.FieldName = "ca_dtinval"
        Me.ca_dtinval.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_dtinval.Name = "ca_dtinval"
        Me.ca_dtinval.NTSRepositoryComboBox = Nothing
        Me.ca_dtinval.NTSRepositoryItemCheck = Nothing
        Me.ca_dtinval.NTSRepositoryItemMemo = Nothing
        Me.ca_dtinval.NTSRepositoryItemText = Nothing
        Me.ca_dtinval.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_dtinval.OptionsFilter.AllowFilter = False
        Me.ca_dtinval.Visible = True
        Me.ca_dtinval.VisibleIndex = 20
        '
        'ca_dtfival
        '
        Me.ca_dtfival.AppearanceCell.Options.UseBackColor = True
        Me.ca_dtfival.AppearanceCell.Options.UseTextOptions = True
        Me.ca_dtfival.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_dtfival.Caption = "Data fine validità"
        Me.ca_dtfival.Enabled = True
        Me.ca_dtfival.FieldName = "ca_dtfival"
        Me.ca_dtfival.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_dtfival.Name = "ca_dtfival"
        Me.ca_dtfival.NTSRepositoryComboBox = Nothing
        Me.ca_dtfival.NTSRepositoryItemCheck = Nothing
        Me.ca_dtfival.NTSRepositoryItemMemo = Nothing
        Me.ca_dtfival.NTSRepositoryItemText = Nothing
        Me.ca_dtfival.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_dtfival.OptionsFilter.AllowFilter = False
        Me.ca_dtfival.Visible = True
        Me.ca_dtfival.VisibleIndex = 21
        '
        'ca_conssel
        '
        Me.ca_conssel.AppearanceCell.Options.UseBackColor = True
        Me.ca_conssel.AppearanceCell.Options.UseTextOptions = True
        Me.ca_conssel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_conssel.Caption = "Sottintesa"
        Me.ca_conssel.Enabled = True
        Me.ca_conssel.FieldName = "ca_conssel"
        Me.ca_conssel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_conssel.Name = "ca_conssel"
        Me.ca_conssel.NTSRepositoryComboBox = Nothing
        Me.ca_conssel.NTSRepositoryItemCheck = Nothing
        Me.ca_conssel.NTSRepositoryItemMemo = Nothing
        Me.ca_conssel.NTSRepositoryItemText = Nothing
        Me.ca_conssel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_conssel.OptionsFilter.AllowFilter = False
        Me.ca_conssel.Visible = True
        Me.ca_conssel.VisibleIndex = 22
        '
        'ca_consmis
        '
        Me.ca_consmis.AppearanceCell.Options.UseBackColor = True
        Me.ca_consmis.AppearanceCell.Options.UseTextOptions = True
        Me.ca_consmis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_consmis.Caption = "Valore sottinteso"
        Me.ca_consmis.Enabled = True
        Me.ca_consmis.FieldName = "ca_consmis"
        Me.ca_consmis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_consmis.Name = "ca_consmis"
        Me.ca_consmis.NTSRepositoryComboBox = Nothing
        Me.ca_consmis.NTSRepositoryItemCheck = Nothing
        Me.ca_consmis.NTSRepositoryItemMemo = Nothing
        Me.ca_consmis.NTSRepositoryItemText = Nothing
        Me.ca_consmis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_consmis.OptionsFilter.AllowFilter = False
        Me.ca_consmis.Visible = True
        Me.ca_consmis.VisibleIndex = 23
        '
        'ca_datins
        '
        Me.ca_datins.AppearanceCell.Options.UseBackColor = True
        Me.ca_datins.AppearanceCell.Options.UseTextOptions = True
        Me.ca_datins.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_datins.Caption = "Data/Ora creazione"
        Me.ca_datins.Enabled = False
        Me.ca_datins.FieldName = "ca_datins"
        Me.ca_datins.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_datins.Name = "ca_datins"
        Me.ca_datins.NTSRepositoryComboBox = Nothing
        Me.ca_datins.NTSRepositoryItemCheck = Nothing
        Me.ca_datins.NTSRepositoryItemMemo = Nothing
        Me.ca_datins.NTSRepositoryItemText = Nothing
        Me.ca_datins.OptionsColumn.AllowEdit = False
        Me.ca_datins.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_datins.OptionsColumn.ReadOnly = True
        Me.ca_datins.OptionsFilter.AllowFilter = False
        '
        'ca_opnomeo
        '
        Me.ca_opnomeo.AppearanceCell.Options.UseBackColor = True
        Me.ca_opnomeo.AppearanceCell.Options.UseTextOptions = True
        Me.ca_opnomeo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_opnomeo.Caption = "Operatore creatore"
        Me.ca_opnomeo.Enabled = False
        Me.ca_opnomeo.FieldName = "ca_opnomeo"
        Me.ca_opnomeo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_opnomeo.Name = "ca_opnomeo"
        Me.ca_opnomeo.NTSRepositoryComboBox = Nothing
        Me.ca_opnomeo.NTSRepositoryItemCheck = Nothing
        Me.ca_opnomeo.NTSRepositoryItemMemo = Nothing
        Me.ca_opnomeo.NTSRepositoryItemText = Nothing
        Me.ca_opnomeo.OptionsColumn.AllowEdit = False
        Me.ca_opnomeo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_opnomeo.OptionsColumn.ReadOnly = True
        Me.ca_opnomeo.OptionsFilter.AllowFilter = False
        '
        'ca_ultagg
        '
        Me.ca_ultagg.AppearanceCell.Options.UseBackColor = True
        Me.ca_ultagg.AppearanceCell.Options.UseTextOptions = True
        Me.ca_ultagg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_ultagg.Caption = "Data/Ora ult. modifica"
        Me.ca_ultagg.Enabled = False
        Me.ca_ultagg.FieldName = "ca_ultagg"
        Me.ca_ultagg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_ultagg.Name = "ca_ultagg"
        Me.ca_ultagg.NTSRepositoryComboBox = Nothing
        Me.ca_ultagg.NTSRepositoryItemCheck = Nothing
        Me.ca_ultagg.NTSRepositoryItemMemo = Nothing
        Me.ca_ultagg.NTSRepositoryItemText = Nothing
        Me.ca_ultagg.OptionsColumn.AllowEdit = False
        Me.ca_ultagg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_ultagg.OptionsColumn.ReadOnly = True
        Me.ca_ultagg.OptionsFilter.AllowFilter = False
        '
        'ca_opnome
        '
        Me.ca_opnome.AppearanceCell.Options.UseBackColor = True
        Me.ca_opnome.AppearanceCell.Options.UseTextOptions = True
        Me.ca_opnome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_opnome.Caption = "Ult. Operatore modificatore"
        Me.ca_opnome.Enabled = False
        Me.ca_opnome.FieldName = "ca_opnome"
        Me.ca_opnome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_opnome.Name = "ca_opnome"
        Me.ca_opnome.NTSRepositoryComboBox = Nothing
        Me.ca_opnome.NTSRepositoryItemCheck = Nothing
        Me.ca_opnome.NTSRepositoryItemMemo = Nothing
        Me.ca_opnome.NTSRepositoryItemText = Nothing
        Me.ca_opnome.OptionsColumn.AllowEdit = False
        Me.ca_opnome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_opnome.OptionsColumn.ReadOnly = True
        Me.ca_opnome.OptionsFilter.AllowFilter = False
        '
        'ca_livello
        '
        Me.ca_livello.AppearanceCell.Options.UseBackColor = True
        Me.ca_livello.AppearanceCell.Options.UseTextOptions = True
        Me.ca_livello.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ca_livello.Caption = "Livello"
        Me.ca_livello.Enabled = False
        Me.ca_livello.FieldName = "ca_livello"
        Me.ca_livello.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ca_livello.Name = "ca_livello"
        Me.ca_livello.NTSRepositoryComboBox = Nothing
        Me.ca_livello.NTSRepositoryItemCheck = Nothing
        Me.ca_livello.NTSRepositoryItemMemo = Nothing
        Me.ca_livello.NTSRepositoryItemText = Nothing
        Me.ca_livello.OptionsColumn.AllowEdit = False
        Me.ca_livello.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ca_livello.OptionsColumn.ReadOnly = True
        Me.ca_livello.OptionsFilter.AllowFilter = False
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.cmdDati)
        Me.pnTop.Controls.Add(Me.fmDomanda)
        Me.pnTop.Controls.Add(Me.lbDesconfiguratore)
        Me.pnTop.Controls.Add(Me.edConfiguratore)
        Me.pnTop.Controls.Add(Me.lbConfiguratore)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(253, 0)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(625, 147)
        Me.pnTop.TabIndex = 12
        Me.pnTop.Text = "NtsPanel2"
        '
        'cmdDati
        '
        Me.cmdDati.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdDati.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdDati.Appearance.Options.UseFont = True
        Me.cmdDati.ImageText = ""
        Me.cmdDati.Location = New System.Drawing.Point(503, 2)
        Me.cmdDati.Name = "cmdDati"
        Me.cmdDati.Size = New System.Drawing.Size(115, 24)
        Me.cmdDati.TabIndex = 29
        Me.cmdDati.Text = "&Dati Configuratore"
        '
        'fmDomanda
        '
        Me.fmDomanda.AllowDrop = True
        Me.fmDomanda.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fmDomanda.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDomanda.Appearance.Options.UseBackColor = True
        Me.fmDomanda.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.fmDomanda.AppearanceCaption.Options.UseFont = True
        Me.fmDomanda.Controls.Add(Me.edInsieme)
        Me.fmDomanda.Controls.Add(Me.ckInsieme)
        Me.fmDomanda.Controls.Add(Me.fmProp)
        Me.fmDomanda.Controls.Add(Me.edCodice)
        Me.fmDomanda.Controls.Add(Me.edRidotta)
        Me.fmDomanda.Controls.Add(Me.lbRidotta)
        Me.fmDomanda.Controls.Add(Me.lbDescrizione)
        Me.fmDomanda.Controls.Add(Me.edDescrizione)
        Me.fmDomanda.Controls.Add(Me.lbCodice)
        Me.fmDomanda.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmDomanda.Location = New System.Drawing.Point(3, 28)
        Me.fmDomanda.Name = "fmDomanda"
        Me.fmDomanda.Size = New System.Drawing.Size(619, 116)
        Me.fmDomanda.TabIndex = 28
        Me.fmDomanda.Text = "Caratteristiche della Domanda:"
        '
        'edInsieme
        '
        Me.edInsieme.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edInsieme.Cursor = System.Windows.Forms.Cursors.Default
        Me.edInsieme.Enabled = False
        Me.edInsieme.Location = New System.Drawing.Point(110, 91)
        Me.edInsieme.Name = "edInsieme"
        Me.edInsieme.NTSDbField = ""
        Me.edInsieme.NTSForzaVisZoom = False
        Me.edInsieme.NTSOldValue = ""
        Me.edInsieme.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edInsieme.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edInsieme.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edInsieme.Properties.MaxLength = 65536
        Me.edInsieme.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edInsieme.Size = New System.Drawing.Size(371, 20)
        Me.edInsieme.TabIndex = 83
        '
        'ckInsieme
        '
        Me.ckInsieme.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckInsieme.Enabled = False
        Me.ckInsieme.Location = New System.Drawing.Point(9, 91)
        Me.ckInsieme.Name = "ckInsieme"
        Me.ckInsieme.NTSCheckValue = "S"
        Me.ckInsieme.NTSUnCheckValue = "N"
        Me.ckInsieme.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckInsieme.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckInsieme.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.ckInsieme.Properties.Appearance.Options.UseBackColor = True
        Me.ckInsieme.Properties.Appearance.Options.UseFont = True
        Me.ckInsieme.Properties.Appearance.Options.UseForeColor = True
        Me.ckInsieme.Properties.Caption = "Domanda"
        Me.ckInsieme.Size = New System.Drawing.Size(88, 19)
        Me.ckInsieme.TabIndex = 82
        '
        'fmProp
        '
        Me.fmProp.AllowDrop = True
        Me.fmProp.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.fmProp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmProp.Appearance.Options.UseBackColor = True
        Me.fmProp.Controls.Add(Me.ckQuotazione)
        Me.fmProp.Controls.Add(Me.ckTesto)
        Me.fmProp.Controls.Add(Me.ckNumerica)
        Me.fmProp.Controls.Add(Me.ckObbligatoria)
        Me.fmProp.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmProp.Location = New System.Drawing.Point(489, 27)
        Me.fmProp.Name = "fmProp"
        Me.fmProp.ShowCaption = False
        Me.fmProp.Size = New System.Drawing.Size(122, 84)
        Me.fmProp.TabIndex = 43
        '
        'ckQuotazione
        '
        Me.ckQuotazione.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckQuotazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckQuotazione.Enabled = False
        Me.ckQuotazione.Location = New System.Drawing.Point(17, 59)
        Me.ckQuotazione.Name = "ckQuotazione"
        Me.ckQuotazione.NTSCheckValue = "S"
        Me.ckQuotazione.NTSUnCheckValue = "N"
        Me.ckQuotazione.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckQuotazione.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckQuotazione.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.ckQuotazione.Properties.Appearance.Options.UseBackColor = True
        Me.ckQuotazione.Properties.Appearance.Options.UseFont = True
        Me.ckQuotazione.Properties.Appearance.Options.UseForeColor = True
        Me.ckQuotazione.Properties.Caption = "Quotazione"
        Me.ckQuotazione.Size = New System.Drawing.Size(115, 19)
        Me.ckQuotazione.TabIndex = 84
        '
        'ckTesto
        '
        Me.ckTesto.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckTesto.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckTesto.Enabled = False
        Me.ckTesto.Location = New System.Drawing.Point(17, 41)
        Me.ckTesto.Name = "ckTesto"
        Me.ckTesto.NTSCheckValue = "S"
        Me.ckTesto.NTSUnCheckValue = "N"
        Me.ckTesto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckTesto.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckTesto.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.ckTesto.Properties.Appearance.Options.UseBackColor = True
        Me.ckTesto.Properties.Appearance.Options.UseFont = True
        Me.ckTesto.Properties.Appearance.Options.UseForeColor = True
        Me.ckTesto.Properties.Caption = "Testo"
        Me.ckTesto.Size = New System.Drawing.Size(115, 19)
        Me.ckTesto.TabIndex = 83
        '
        'ckNumerica
        '
        Me.ckNumerica.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckNumerica.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNumerica.Enabled = False
        Me.ckNumerica.Location = New System.Drawing.Point(17, 23)
        Me.ckNumerica.Name = "ckNumerica"
        Me.ckNumerica.NTSCheckValue = "S"
        Me.ckNumerica.NTSUnCheckValue = "N"
        Me.ckNumerica.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNumerica.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckNumerica.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.ckNumerica.Properties.Appearance.Options.UseBackColor = True
        Me.ckNumerica.Properties.Appearance.Options.UseFont = True
        Me.ckNumerica.Properties.Appearance.Options.UseForeColor = True
        Me.ckNumerica.Properties.Caption = "Numerica"
        Me.ckNumerica.Size = New System.Drawing.Size(115, 19)
        Me.ckNumerica.TabIndex = 82
        '
        'ckObbligatoria
        '
        Me.ckObbligatoria.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ckObbligatoria.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckObbligatoria.Enabled = False
        Me.ckObbligatoria.Location = New System.Drawing.Point(17, 5)
        Me.ckObbligatoria.Name = "ckObbligatoria"
        Me.ckObbligatoria.NTSCheckValue = "S"
        Me.ckObbligatoria.NTSUnCheckValue = "N"
        Me.ckObbligatoria.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckObbligatoria.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckObbligatoria.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.ckObbligatoria.Properties.Appearance.Options.UseBackColor = True
        Me.ckObbligatoria.Properties.Appearance.Options.UseFont = True
        Me.ckObbligatoria.Properties.Appearance.Options.UseForeColor = True
        Me.ckObbligatoria.Properties.Caption = "Obbligatoria"
        Me.ckObbligatoria.Size = New System.Drawing.Size(116, 19)
        Me.ckObbligatoria.TabIndex = 81
        '
        'edCodice
        '
        Me.edCodice.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodice.Enabled = False
        Me.edCodice.Location = New System.Drawing.Point(110, 22)
        Me.edCodice.Name = "edCodice"
        Me.edCodice.NTSDbField = ""
        Me.edCodice.NTSForzaVisZoom = False
        Me.edCodice.NTSOldValue = ""
        Me.edCodice.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodice.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodice.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCodice.Properties.MaxLength = 65536
        Me.edCodice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodice.Size = New System.Drawing.Size(136, 20)
        Me.edCodice.TabIndex = 40
        '
        'edRidotta
        '
        Me.edRidotta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edRidotta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRidotta.Enabled = False
        Me.edRidotta.Location = New System.Drawing.Point(110, 68)
        Me.edRidotta.Name = "edRidotta"
        Me.edRidotta.NTSDbField = ""
        Me.edRidotta.NTSForzaVisZoom = False
        Me.edRidotta.NTSOldValue = ""
        Me.edRidotta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRidotta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRidotta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRidotta.Properties.MaxLength = 65536
        Me.edRidotta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRidotta.Size = New System.Drawing.Size(371, 20)
        Me.edRidotta.TabIndex = 39
        '
        'lbRidotta
        '
        Me.lbRidotta.AutoSize = True
        Me.lbRidotta.BackColor = System.Drawing.Color.Transparent
        Me.lbRidotta.Location = New System.Drawing.Point(9, 71)
        Me.lbRidotta.Name = "lbRidotta"
        Me.lbRidotta.NTSDbField = ""
        Me.lbRidotta.Size = New System.Drawing.Size(76, 13)
        Me.lbRidotta.TabIndex = 38
        Me.lbRidotta.Text = "Descr. Ridotta"
        Me.lbRidotta.Tooltip = ""
        Me.lbRidotta.UseMnemonic = False
        '
        'lbDescrizione
        '
        Me.lbDescrizione.AutoSize = True
        Me.lbDescrizione.BackColor = System.Drawing.Color.Transparent
        Me.lbDescrizione.Location = New System.Drawing.Point(9, 48)
        Me.lbDescrizione.Name = "lbDescrizione"
        Me.lbDescrizione.NTSDbField = ""
        Me.lbDescrizione.Size = New System.Drawing.Size(61, 13)
        Me.lbDescrizione.TabIndex = 36
        Me.lbDescrizione.Text = "Descrizione"
        Me.lbDescrizione.Tooltip = ""
        Me.lbDescrizione.UseMnemonic = False
        '
        'edDescrizione
        '
        Me.edDescrizione.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDescrizione.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDescrizione.Enabled = False
        Me.edDescrizione.Location = New System.Drawing.Point(110, 45)
        Me.edDescrizione.Name = "edDescrizione"
        Me.edDescrizione.NTSDbField = ""
        Me.edDescrizione.NTSForzaVisZoom = False
        Me.edDescrizione.NTSOldValue = ""
        Me.edDescrizione.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDescrizione.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDescrizione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDescrizione.Properties.MaxLength = 65536
        Me.edDescrizione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDescrizione.Size = New System.Drawing.Size(371, 20)
        Me.edDescrizione.TabIndex = 34
        '
        'lbCodice
        '
        Me.lbCodice.AutoSize = True
        Me.lbCodice.BackColor = System.Drawing.Color.Transparent
        Me.lbCodice.Location = New System.Drawing.Point(9, 25)
        Me.lbCodice.Name = "lbCodice"
        Me.lbCodice.NTSDbField = ""
        Me.lbCodice.Size = New System.Drawing.Size(39, 13)
        Me.lbCodice.TabIndex = 33
        Me.lbCodice.Text = "Codice"
        Me.lbCodice.Tooltip = ""
        Me.lbCodice.UseMnemonic = False
        '
        'lbDesconfiguratore
        '
        Me.lbDesconfiguratore.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDesconfiguratore.BackColor = System.Drawing.Color.Transparent
        Me.lbDesconfiguratore.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesconfiguratore.Location = New System.Drawing.Point(252, 3)
        Me.lbDesconfiguratore.Name = "lbDesconfiguratore"
        Me.lbDesconfiguratore.NTSDbField = ""
        Me.lbDesconfiguratore.Size = New System.Drawing.Size(244, 20)
        Me.lbDesconfiguratore.TabIndex = 25
        Me.lbDesconfiguratore.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbDesconfiguratore.Tooltip = ""
        Me.lbDesconfiguratore.UseMnemonic = False
        '
        'edConfiguratore
        '
        Me.edConfiguratore.Cursor = System.Windows.Forms.Cursors.Default
        Me.edConfiguratore.Enabled = False
        Me.edConfiguratore.Location = New System.Drawing.Point(113, 3)
        Me.edConfiguratore.Name = "edConfiguratore"
        Me.edConfiguratore.NTSDbField = ""
        Me.edConfiguratore.NTSForzaVisZoom = False
        Me.edConfiguratore.NTSOldValue = ""
        Me.edConfiguratore.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edConfiguratore.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edConfiguratore.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edConfiguratore.Properties.MaxLength = 65536
        Me.edConfiguratore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edConfiguratore.Size = New System.Drawing.Size(136, 20)
        Me.edConfiguratore.TabIndex = 22
        '
        'lbConfiguratore
        '
        Me.lbConfiguratore.AutoSize = True
        Me.lbConfiguratore.BackColor = System.Drawing.Color.Transparent
        Me.lbConfiguratore.Location = New System.Drawing.Point(3, 6)
        Me.lbConfiguratore.Name = "lbConfiguratore"
        Me.lbConfiguratore.NTSDbField = ""
        Me.lbConfiguratore.Size = New System.Drawing.Size(100, 13)
        Me.lbConfiguratore.TabIndex = 21
        Me.lbConfiguratore.Text = "Cod. Configuratore"
        Me.lbConfiguratore.Tooltip = ""
        Me.lbConfiguratore.UseMnemonic = False
        '
        'pnLeft
        '
        Me.pnLeft.AllowDrop = True
        Me.pnLeft.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnLeft.Appearance.Options.UseBackColor = True
        Me.pnLeft.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnLeft.Controls.Add(Me.pnLeftFill)
        Me.pnLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnLeft.Name = "pnLeft"
        Me.pnLeft.Size = New System.Drawing.Size(253, 449)
        Me.pnLeft.TabIndex = 11
        Me.pnLeft.Text = "NtsPanel1"
        '
        'pnLeftFill
        '
        Me.pnLeftFill.AllowDrop = True
        Me.pnLeftFill.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnLeftFill.Appearance.Options.UseBackColor = True
        Me.pnLeftFill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnLeftFill.Controls.Add(Me.trImco)
        Me.pnLeftFill.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnLeftFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnLeftFill.Location = New System.Drawing.Point(0, 0)
        Me.pnLeftFill.Name = "pnLeftFill"
        Me.pnLeftFill.Size = New System.Drawing.Size(253, 449)
        Me.pnLeftFill.TabIndex = 9
        Me.pnLeftFill.Text = "NtsPanel1"
        '
        'trImco
        '
        Me.trImco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trImco.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trImco.Indent = 12
        Me.trImco.Location = New System.Drawing.Point(0, 0)
        Me.trImco.Name = "trImco"
        Me.trImco.Size = New System.Drawing.Size(253, 449)
        Me.trImco.TabIndex = 7
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(20, 20)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'tlbImporta
        '
        Me.tlbImporta.Caption = "Importa da configuratore"
        Me.tlbImporta.Id = 81
        Me.tlbImporta.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I)
        Me.tlbImporta.Name = "tlbImporta"
        Me.tlbImporta.NTSIsCheckBox = False
        Me.tlbImporta.Visible = True
        '
        'tlbTaglia
        '
        Me.tlbTaglia.Caption = "Taglia livello"
        Me.tlbTaglia.Id = 82
        Me.tlbTaglia.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T)
        Me.tlbTaglia.Name = "tlbTaglia"
        Me.tlbTaglia.NTSIsCheckBox = False
        Me.tlbTaglia.Visible = True
        '
        'tlbRivisualizza
        '
        Me.tlbRivisualizza.Caption = "Rivisualizza struttura"
        Me.tlbRivisualizza.Id = 83
        Me.tlbRivisualizza.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S)
        Me.tlbRivisualizza.Name = "tlbRivisualizza"
        Me.tlbRivisualizza.NTSIsCheckBox = False
        Me.tlbRivisualizza.Visible = True
        '
        'FRMCPIMCO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(878, 479)
        Me.Controls.Add(Me.pnImco)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMCPIMCO"
        Me.Text = "IMPOSTAZIONE CONFIGURATORE DI PRODOTTO"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnImco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnImco.ResumeLayout(False)
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFill.ResumeLayout(False)
        CType(Me.fmGriglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmGriglia.ResumeLayout(False)
        CType(Me.grImco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvImco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        CType(Me.fmDomanda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDomanda.ResumeLayout(False)
        Me.fmDomanda.PerformLayout()
        CType(Me.edInsieme.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckInsieme.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmProp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmProp.ResumeLayout(False)
        Me.fmProp.PerformLayout()
        CType(Me.ckQuotazione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckTesto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckNumerica.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckObbligatoria.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodice.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRidotta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDescrizione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edConfiguratore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLeft.ResumeLayout(False)
        CType(Me.pnLeftFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLeftFill.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
