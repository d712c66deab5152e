Partial Class FRMVENUFE
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMVENUFE))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbRipristinaRiga = New SytaVan.NTSBarButtonItem()
        Me.tlbCancellaRiga = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbVisCastelletto = New SytaVan.NTSBarMenuItem()
        Me.tlbCancellaCollegamento = New SytaVan.NTSBarMenuItem()
        Me.tlbCancellaTuttiCollegamenti = New SytaVan.NTSBarMenuItem()
        Me.tlbMenuRigheOrd = New SytaVan.NTSBarMenuItem()
        Me.tlbSelTutto = New SytaVan.NTSBarButtonItem()
        Me.tlbDeselTutto = New SytaVan.NTSBarButtonItem()
        Me.tlbAutocollegaOrdini = New SytaVan.NTSBarMenuItem()
        Me.tlbInserisciRigaOrdine = New SytaVan.NTSBarMenuItem()
        Me.tlbInserisciOrdini = New SytaVan.NTSBarMenuItem()
        Me.tlbSpezzaRiga = New SytaVan.NTSBarMenuItem()
        Me.tlbStampaVideoFE = New SytaVan.NTSBarButtonItem()
        Me.tlbLegenda = New SytaVan.NTSBarButtonItem()
        Me.tlbHelp = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.grRigheFE = New SytaVan.NTSGrid()
        Me.grvRigheFE = New SytaVan.NTSGridView()
        Me.xx_feriga = New SytaVan.NTSGridColumn()
        Me.xx_feidcoll = New SytaVan.NTSGridColumn()
        Me.xx_fecodart = New SytaVan.NTSGridColumn()
        Me.xx_fedesart = New SytaVan.NTSGridColumn()
        Me.xx_fefase = New SytaVan.NTSGridColumn()
        Me.xx_fedesfase = New SytaVan.NTSGridColumn()
        Me.xx_fequant = New SytaVan.NTSGridColumn()
        Me.xx_feunmis = New SytaVan.NTSGridColumn()
        Me.xx_feprzun = New SytaVan.NTSGridColumn()
        Me.xx_feprztot = New SytaVan.NTSGridColumn()
        Me.xx_feimponib = New SytaVan.NTSGridColumn()
        Me.xx_feimporto = New SytaVan.NTSGridColumn()
        Me.xx_feimposta = New SytaVan.NTSGridColumn()
        Me.xx_fescont1 = New SytaVan.NTSGridColumn()
        Me.xx_fescont2 = New SytaVan.NTSGridColumn()
        Me.xx_fescont3 = New SytaVan.NTSGridColumn()
        Me.xx_fescontv = New SytaVan.NTSGridColumn()
        Me.xx_fealiq = New SytaVan.NTSGridColumn()
        Me.xx_fecodiva = New SytaVan.NTSGridColumn()
        Me.xx_fedesciva = New SytaVan.NTSGridColumn()
        Me.xx_fecontrop = New SytaVan.NTSGridColumn()
        Me.xx_fedescontrop = New SytaVan.NTSGridColumn()
        Me.xx_fetipopr = New SytaVan.NTSGridColumn()
        Me.xx_fetipork = New SytaVan.NTSGridColumn()
        Me.xx_feanno = New SytaVan.NTSGridColumn()
        Me.xx_feserie = New SytaVan.NTSGridColumn()
        Me.xx_fenumdoc = New SytaVan.NTSGridColumn()
        Me.xx_fecomm = New SytaVan.NTSGridColumn()
        Me.xx_fedescomm = New SytaVan.NTSGridColumn()
        Me.xx_felotto = New SytaVan.NTSGridColumn()
        Me.xx_felottox = New SytaVan.NTSGridColumn()
        Me.xx_fedeslotto = New SytaVan.NTSGridColumn()
        Me.xx_feubic = New SytaVan.NTSGridColumn()
        Me.xx_fedesubic = New SytaVan.NTSGridColumn()
        Me.xx_femagaz = New SytaVan.NTSGridColumn()
        Me.xx_fedesmagaz = New SytaVan.NTSGridColumn()
        Me.xx_fescont4 = New SytaVan.NTSGridColumn()
        Me.xx_fescont5 = New SytaVan.NTSGridColumn()
        Me.xx_fescont6 = New SytaVan.NTSGridColumn()
        Me.xx_fenatura = New SytaVan.NTSGridColumn()
        Me.xx_fecodcena = New SytaVan.NTSGridColumn()
        Me.xx_fedescena = New SytaVan.NTSGridColumn()
        Me.grTesta = New SytaVan.NTSGrid()
        Me.grvTesta = New SytaVan.NTSGridView()
        Me.xx_selez = New SytaVan.NTSGridColumn()
        Me.tm_tipork = New SytaVan.NTSGridColumn()
        Me.tm_anno = New SytaVan.NTSGridColumn()
        Me.tm_serie = New SytaVan.NTSGridColumn()
        Me.tm_numdoc = New SytaVan.NTSGridColumn()
        Me.tm_numerodoc = New SytaVan.NTSGridColumn()
        Me.tm_datadoc = New SytaVan.NTSGridColumn()
        Me.tm_totdoc = New SytaVan.NTSGridColumn()
        Me.tm_dtoraconsdest = New SytaVan.NTSGridColumn()
        Me.xx_differito = New SytaVan.NTSGridColumn()
        Me.pnBottom = New SytaVan.NTSPanel()
        Me.cmdProsegui = New SytaVan.NTSButton()
        Me.cmdAnnulla = New SytaVan.NTSButton()
        Me.pnBottom1 = New SytaVan.NTSPanel()
        Me.cmdIndietro = New SytaVan.NTSButton()
        Me.cmdAnnullaTutto = New SytaVan.NTSButton()
        Me.cmdConferma = New SytaVan.NTSButton()
        Me.fmTesta = New SytaVan.NTSGroupBox()
        Me.spSplitterTesta = New SytaVan.NTSSplitter()
        Me.pnRight = New SytaVan.NTSPanel()
        Me.edFedatiOrd = New SytaVan.NTSMemoBox()
        Me.pnTop = New SytaVan.NTSPanel()
        Me.ckConsideraDifferiti = New SytaVan.NTSCheckBox()
        Me.ckStampaVideoFE = New SytaVan.NTSCheckBox()
        Me.lbXx_conto = New SytaVan.NTSLabel()
        Me.edEt_conto = New SytaVan.NTSTextBoxNum()
        Me.lbEt_conto = New SytaVan.NTSLabel()
        Me.fmRighe = New SytaVan.NTSGroupBox()
        Me.spSplitterCorpo = New SytaVan.NTSSplitter()
        Me.pnCorpo = New SytaVan.NTSPanel()
        Me.grRighe = New SytaVan.NTSGrid()
        Me.grvRighe = New SytaVan.NTSGridView()
        Me.xx_selriga = New SytaVan.NTSGridColumn()
        Me.mm_riga = New SytaVan.NTSGridColumn()
        Me.xx_idcoll = New SytaVan.NTSGridColumn()
        Me.mm_codart = New SytaVan.NTSGridColumn()
        Me.mm_fase = New SytaVan.NTSGridColumn()
        Me.mm_desart = New SytaVan.NTSGridColumn()
        Me.mm_ump = New SytaVan.NTSGridColumn()
        Me.mm_quant = New SytaVan.NTSGridColumn()
        Me.mm_prezzo = New SytaVan.NTSGridColumn()
        Me.mm_prztot = New SytaVan.NTSGridColumn()
        Me.mm_codiva = New SytaVan.NTSGridColumn()
        Me.xx_codiva = New SytaVan.NTSGridColumn()
        Me.xx_aliq = New SytaVan.NTSGridColumn()
        Me.mm_scont1 = New SytaVan.NTSGridColumn()
        Me.mm_scont2 = New SytaVan.NTSGridColumn()
        Me.mm_scont3 = New SytaVan.NTSGridColumn()
        Me.mm_scont4 = New SytaVan.NTSGridColumn()
        Me.mm_scont5 = New SytaVan.NTSGridColumn()
        Me.mm_scont6 = New SytaVan.NTSGridColumn()
        Me.mm_stasino = New SytaVan.NTSGridColumn()
        Me.mm_ortipo = New SytaVan.NTSGridColumn()
        Me.mm_oranno = New SytaVan.NTSGridColumn()
        Me.mm_orserie = New SytaVan.NTSGridColumn()
        Me.mm_ornum = New SytaVan.NTSGridColumn()
        Me.mm_orriga = New SytaVan.NTSGridColumn()
        Me.mm_salcon = New SytaVan.NTSGridColumn()
        Me.xx_valoreriga = New SytaVan.NTSGridColumn()
        Me.xx_valoreres = New SytaVan.NTSGridColumn()
        Me.xx_qtaord = New SytaVan.NTSGridColumn()
        Me.pnCorpoFE = New SytaVan.NTSPanel()
        Me.pnTop1 = New SytaVan.NTSPanel()
        Me.lbFtElettr = New SytaVan.NTSLabel()
        Me.pnIva = New SytaVan.NTSPanel()
        Me.fmIva = New SytaVan.NTSGroupBox()
        Me.spSplitterIva = New SytaVan.NTSSplitter()
        Me.pnIvaRighe = New SytaVan.NTSPanel()
        Me.grIva = New SytaVan.NTSGrid()
        Me.grvIva = New SytaVan.NTSGridView()
        Me.tm_codiva = New SytaVan.NTSGridColumn()
        Me.xx_desciva = New SytaVan.NTSGridColumn()
        Me.tm_aliq = New SytaVan.NTSGridColumn()
        Me.tm_imponib = New SytaVan.NTSGridColumn()
        Me.tm_iva = New SytaVan.NTSGridColumn()
        Me.pnIvaFe = New SytaVan.NTSPanel()
        Me.grIvaFe = New SytaVan.NTSGrid()
        Me.grvIvaFe = New SytaVan.NTSGridView()
        Me.ri_codivabus = New SytaVan.NTSGridColumn()
        Me.ri_aliq = New SytaVan.NTSGridColumn()
        Me.ri_natura = New SytaVan.NTSGridColumn()
        Me.ri_imponib = New SytaVan.NTSGridColumn()
        Me.ri_iva = New SytaVan.NTSGridColumn()
        Me.ri_esigib = New SytaVan.NTSGridColumn()
        Me.ri_arrotond = New SytaVan.NTSGridColumn()
        Me.pnTesta = New SytaVan.NTSPanel()
        Me.pnRighe = New SytaVan.NTSPanel()
        Me.spSplitterH = New SytaVan.NTSSplitter()
        Me.xx_przord = New SytaVan.NTSGridColumn()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grRigheFE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvRigheFE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grTesta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvTesta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
        CType(Me.pnBottom1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom1.SuspendLayout()
        CType(Me.fmTesta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTesta.SuspendLayout()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRight.SuspendLayout()
        CType(Me.edFedatiOrd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.ckConsideraDifferiti.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckStampaVideoFE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_conto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmRighe.SuspendLayout()
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCorpo.SuspendLayout()
        CType(Me.grRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCorpoFE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCorpoFE.SuspendLayout()
        CType(Me.pnTop1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop1.SuspendLayout()
        CType(Me.pnIva, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnIva.SuspendLayout()
        CType(Me.fmIva, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmIva.SuspendLayout()
        CType(Me.pnIvaRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnIvaRighe.SuspendLayout()
        CType(Me.grIva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvIva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnIvaFe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnIvaFe.SuspendLayout()
        CType(Me.grIvaFe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvIvaFe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTesta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTesta.SuspendLayout()
        CType(Me.pnRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRighe.SuspendLayout()
        Me.SuspendLayout()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbRipristinaRiga, Me.tlbEsci, Me.tlbZoom, Me.tlbStrumenti, Me.tlbVisCastelletto, Me.tlbCancellaCollegamento, Me.tlbAutocollegaOrdini, Me.tlbInserisciRigaOrdine, Me.tlbInserisciOrdini, Me.tlbCancellaRiga, Me.tlbCancellaTuttiCollegamenti, Me.tlbSelTutto, Me.tlbDeselTutto, Me.tlbSpezzaRiga, Me.tlbLegenda, Me.tlbHelp, Me.tlbStampaVideoFE, Me.tlbMenuRigheOrd})
        Me.NtsBarManager1.MaxItemId = 39
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristinaRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancellaRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideoFE, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbLegenda, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbHelp), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci, True)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbRipristinaRiga
        '
        Me.tlbRipristinaRiga.Caption = "Ripristina riga"
        Me.tlbRipristinaRiga.Id = 3
        Me.tlbRipristinaRiga.ImageOptions.Image = CType(resources.GetObject("tlbRipristinaRiga.ImageOptions.Image"), System.Drawing.Image)
        Me.tlbRipristinaRiga.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8))
        Me.tlbRipristinaRiga.Name = "tlbRipristinaRiga"
        Me.tlbRipristinaRiga.Visible = True
        '
        'tlbCancellaRiga
        '
        Me.tlbCancellaRiga.Caption = "Cancella righe d'ordine selezionate"
        Me.tlbCancellaRiga.Id = 28
        Me.tlbCancellaRiga.ImageOptions.Image = CType(resources.GetObject("tlbCancellaRiga.ImageOptions.Image"), System.Drawing.Image)
        Me.tlbCancellaRiga.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4))
        Me.tlbCancellaRiga.Name = "tlbCancellaRiga"
        Me.tlbCancellaRiga.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Id = 13
        Me.tlbZoom.ImageOptions.Image = CType(resources.GetObject("tlbZoom.ImageOptions.Image"), System.Drawing.Image)
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Id = 22
        Me.tlbStrumenti.ImageOptions.Image = CType(resources.GetObject("tlbStrumenti.ImageOptions.Image"), System.Drawing.Image)
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisCastelletto), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancellaCollegamento, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancellaTuttiCollegamenti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbMenuRigheOrd, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelTutto), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDeselTutto), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAutocollegaOrdini), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInserisciRigaOrdine), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInserisciOrdini), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSpezzaRiga)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbVisCastelletto
        '
        Me.tlbVisCastelletto.Caption = "Visualizza castelletto IVA"
        Me.tlbVisCastelletto.Id = 23
        Me.tlbVisCastelletto.Name = "tlbVisCastelletto"
        Me.tlbVisCastelletto.NTSIsCheckBox = True
        Me.tlbVisCastelletto.Visible = True
        '
        'tlbCancellaCollegamento
        '
        Me.tlbCancellaCollegamento.Caption = "Cancella collegamento riga"
        Me.tlbCancellaCollegamento.Id = 24
        Me.tlbCancellaCollegamento.ImageOptions.Image = CType(resources.GetObject("tlbCancellaCollegamento.ImageOptions.Image"), System.Drawing.Image)
        Me.tlbCancellaCollegamento.Name = "tlbCancellaCollegamento"
        Me.tlbCancellaCollegamento.NTSIsCheckBox = False
        Me.tlbCancellaCollegamento.Visible = True
        '
        'tlbCancellaTuttiCollegamenti
        '
        Me.tlbCancellaTuttiCollegamenti.Caption = "Cancella tutti i collegamenti"
        Me.tlbCancellaTuttiCollegamenti.Id = 29
        Me.tlbCancellaTuttiCollegamenti.Name = "tlbCancellaTuttiCollegamenti"
        Me.tlbCancellaTuttiCollegamenti.NTSIsCheckBox = False
        Me.tlbCancellaTuttiCollegamenti.Visible = True
        '
        'tlbMenuRigheOrd
        '
        Me.tlbMenuRigheOrd.Caption = "MENU RIGHE D'ORDINE"
        Me.tlbMenuRigheOrd.Id = 37
        Me.tlbMenuRigheOrd.ItemInMenuAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tlbMenuRigheOrd.ItemInMenuAppearance.Normal.Options.UseFont = True
        Me.tlbMenuRigheOrd.Name = "tlbMenuRigheOrd"
        Me.tlbMenuRigheOrd.NTSIsCheckBox = False
        Me.tlbMenuRigheOrd.Visible = True
        '
        'tlbSelTutto
        '
        Me.tlbSelTutto.Caption = "Seleziona tutte righe d'ord."
        Me.tlbSelTutto.Id = 30
        Me.tlbSelTutto.Name = "tlbSelTutto"
        Me.tlbSelTutto.Visible = True
        '
        'tlbDeselTutto
        '
        Me.tlbDeselTutto.Caption = "Deseleziona tutte righe d'ord."
        Me.tlbDeselTutto.Id = 31
        Me.tlbDeselTutto.Name = "tlbDeselTutto"
        Me.tlbDeselTutto.Visible = True
        '
        'tlbAutocollegaOrdini
        '
        Me.tlbAutocollegaOrdini.Caption = "Autocollega ordini"
        Me.tlbAutocollegaOrdini.Id = 25
        Me.tlbAutocollegaOrdini.Name = "tlbAutocollegaOrdini"
        Me.tlbAutocollegaOrdini.NTSIsCheckBox = False
        Me.tlbAutocollegaOrdini.Visible = True
        '
        'tlbInserisciRigaOrdine
        '
        Me.tlbInserisciRigaOrdine.Caption = "Inserisci righe d'ordine"
        Me.tlbInserisciRigaOrdine.Id = 26
        Me.tlbInserisciRigaOrdine.Name = "tlbInserisciRigaOrdine"
        Me.tlbInserisciRigaOrdine.NTSIsCheckBox = False
        Me.tlbInserisciRigaOrdine.Visible = True
        '
        'tlbInserisciOrdini
        '
        Me.tlbInserisciOrdini.Caption = "Inserisci ordini"
        Me.tlbInserisciOrdini.Id = 27
        Me.tlbInserisciOrdini.Name = "tlbInserisciOrdini"
        Me.tlbInserisciOrdini.NTSIsCheckBox = False
        Me.tlbInserisciOrdini.Visible = True
        '
        'tlbSpezzaRiga
        '
        Me.tlbSpezzaRiga.Caption = "Spezza riga ordine"
        Me.tlbSpezzaRiga.Id = 33
        Me.tlbSpezzaRiga.Name = "tlbSpezzaRiga"
        Me.tlbSpezzaRiga.NTSIsCheckBox = False
        Me.tlbSpezzaRiga.Visible = True
        '
        'tlbStampaVideoFE
        '
        Me.tlbStampaVideoFE.Caption = "Stampa a video la FE"
        Me.tlbStampaVideoFE.Id = 36
        Me.tlbStampaVideoFE.ImageOptions.Image = CType(resources.GetObject("tlbStampaVideoFE.ImageOptions.Image"), System.Drawing.Image)
        Me.tlbStampaVideoFE.Name = "tlbStampaVideoFE"
        Me.tlbStampaVideoFE.Visible = True
        '
        'tlbLegenda
        '
        Me.tlbLegenda.Caption = "Legenda"
        Me.tlbLegenda.Id = 34
        Me.tlbLegenda.ImageOptions.Image = CType(resources.GetObject("tlbLegenda.ImageOptions.Image"), System.Drawing.Image)
        Me.tlbLegenda.Name = "tlbLegenda"
        Me.tlbLegenda.Visible = True
        '
        'tlbHelp
        '
        Me.tlbHelp.Caption = "Guida"
        Me.tlbHelp.Id = 35
        Me.tlbHelp.ImageOptions.Image = CType(resources.GetObject("tlbHelp.ImageOptions.Image"), System.Drawing.Image)
        Me.tlbHelp.Name = "tlbHelp"
        Me.tlbHelp.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Id = 12
        Me.tlbEsci.ImageOptions.Image = CType(resources.GetObject("tlbEsci.ImageOptions.Image"), System.Drawing.Image)
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.NtsBarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(684, 28)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 511)
        Me.barDockControlBottom.Manager = Me.NtsBarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(684, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 28)
        Me.barDockControlLeft.Manager = Me.NtsBarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 483)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(684, 28)
        Me.barDockControlRight.Manager = Me.NtsBarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 483)
        '
        'grRigheFE
        '
        Me.grRigheFE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grRigheFE.Location = New System.Drawing.Point(0, 0)
        Me.grRigheFE.MainView = Me.grvRigheFE
        Me.grRigheFE.Name = "grRigheFE"
        Me.grRigheFE.NTSNoRidimensionamentoUltimaColonna = False
        Me.grRigheFE.Size = New System.Drawing.Size(204, 195)
        Me.grRigheFE.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRigheFE})
        '
        'grvRigheFE
        '
        Me.grvRigheFE.ActiveFilterEnabled = False
        Me.grvRigheFE.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_feriga, Me.xx_feidcoll, Me.xx_fecodart, Me.xx_fedesart, Me.xx_fefase, Me.xx_fedesfase, Me.xx_fequant, Me.xx_feunmis, Me.xx_feprzun, Me.xx_feprztot, Me.xx_feimponib, Me.xx_feimporto, Me.xx_feimposta, Me.xx_fescont1, Me.xx_fescont2, Me.xx_fescont3, Me.xx_fescontv, Me.xx_fealiq, Me.xx_fecodiva, Me.xx_fedesciva, Me.xx_fecontrop, Me.xx_fedescontrop, Me.xx_fetipopr, Me.xx_fetipork, Me.xx_feanno, Me.xx_feserie, Me.xx_fenumdoc, Me.xx_fecomm, Me.xx_fedescomm, Me.xx_felotto, Me.xx_felottox, Me.xx_fedeslotto, Me.xx_feubic, Me.xx_fedesubic, Me.xx_femagaz, Me.xx_fedesmagaz, Me.xx_fescont4, Me.xx_fescont5, Me.xx_fescont6, Me.xx_fenatura, Me.xx_fecodcena, Me.xx_fedescena})
        Me.grvRigheFE.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvRigheFE.Enabled = True
        Me.grvRigheFE.GridControl = Me.grRigheFE
        Me.grvRigheFE.Name = "grvRigheFE"
        Me.grvRigheFE.OptionsCustomization.AllowRowSizing = True
        Me.grvRigheFE.OptionsFilter.AllowFilterEditor = False
        Me.grvRigheFE.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvRigheFE.OptionsNavigation.UseTabKey = False
        Me.grvRigheFE.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvRigheFE.OptionsView.ColumnAutoWidth = False
        Me.grvRigheFE.OptionsView.EnableAppearanceEvenRow = True
        Me.grvRigheFE.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvRigheFE.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvRigheFE.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvRigheFE.OptionsView.ShowGroupPanel = False
        '
        'xx_feriga
        '
        Me.xx_feriga.AppearanceCell.Options.UseBackColor = True
        Me.xx_feriga.AppearanceCell.Options.UseTextOptions = True
        Me.xx_feriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_feriga.Caption = "Riga"
        Me.xx_feriga.Enabled = False
        Me.xx_feriga.FieldName = "xx_feriga"
        Me.xx_feriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_feriga.Name = "xx_feriga"
        Me.xx_feriga.OptionsColumn.AllowEdit = False
        Me.xx_feriga.OptionsColumn.ReadOnly = True
        Me.xx_feriga.Visible = True
        Me.xx_feriga.VisibleIndex = 0
        '
        'xx_feidcoll
        '
        Me.xx_feidcoll.AppearanceCell.Options.UseBackColor = True
        Me.xx_feidcoll.AppearanceCell.Options.UseTextOptions = True
        Me.xx_feidcoll.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_feidcoll.Caption = "Collegamento riga doc."
        Me.xx_feidcoll.Enabled = False
        Me.xx_feidcoll.FieldName = "xx_feidcoll"
        Me.xx_feidcoll.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_feidcoll.Name = "xx_feidcoll"
        Me.xx_feidcoll.OptionsColumn.AllowEdit = False
        Me.xx_feidcoll.OptionsColumn.ReadOnly = True
        Me.xx_feidcoll.Visible = True
        Me.xx_feidcoll.VisibleIndex = 1
        '
        'xx_fecodart
        '
        Me.xx_fecodart.AppearanceCell.Options.UseBackColor = True
        Me.xx_fecodart.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fecodart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fecodart.Caption = "Cod. articolo Bus."
        Me.xx_fecodart.Enabled = True
        Me.xx_fecodart.FieldName = "xx_fecodart"
        Me.xx_fecodart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fecodart.Name = "xx_fecodart"
        Me.xx_fecodart.Visible = True
        Me.xx_fecodart.VisibleIndex = 2
        '
        'xx_fedesart
        '
        Me.xx_fedesart.AppearanceCell.Options.UseBackColor = True
        Me.xx_fedesart.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fedesart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fedesart.Caption = "Descr. articolo "
        Me.xx_fedesart.Enabled = False
        Me.xx_fedesart.FieldName = "xx_fedesart"
        Me.xx_fedesart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fedesart.Name = "xx_fedesart"
        Me.xx_fedesart.OptionsColumn.AllowEdit = False
        Me.xx_fedesart.OptionsColumn.ReadOnly = True
        Me.xx_fedesart.Visible = True
        Me.xx_fedesart.VisibleIndex = 3
        '
        'xx_fefase
        '
        Me.xx_fefase.AppearanceCell.Options.UseBackColor = True
        Me.xx_fefase.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fefase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fefase.Caption = "Fase"
        Me.xx_fefase.Enabled = True
        Me.xx_fefase.FieldName = "xx_fefase"
        Me.xx_fefase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fefase.Name = "xx_fefase"
        Me.xx_fefase.Visible = True
        Me.xx_fefase.VisibleIndex = 4
        '
        'xx_fedesfase
        '
        Me.xx_fedesfase.AppearanceCell.Options.UseBackColor = True
        Me.xx_fedesfase.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fedesfase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fedesfase.Caption = "Descr. fase"
        Me.xx_fedesfase.Enabled = False
        Me.xx_fedesfase.FieldName = "xx_fedesfase"
        Me.xx_fedesfase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fedesfase.Name = "xx_fedesfase"
        Me.xx_fedesfase.OptionsColumn.AllowEdit = False
        Me.xx_fedesfase.OptionsColumn.ReadOnly = True
        Me.xx_fedesfase.Visible = True
        Me.xx_fedesfase.VisibleIndex = 5
        '
        'xx_fequant
        '
        Me.xx_fequant.AppearanceCell.Options.UseBackColor = True
        Me.xx_fequant.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fequant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fequant.Caption = "Quant. "
        Me.xx_fequant.Enabled = False
        Me.xx_fequant.FieldName = "xx_fequant"
        Me.xx_fequant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fequant.Name = "xx_fequant"
        Me.xx_fequant.OptionsColumn.AllowEdit = False
        Me.xx_fequant.OptionsColumn.ReadOnly = True
        Me.xx_fequant.Visible = True
        Me.xx_fequant.VisibleIndex = 6
        '
        'xx_feunmis
        '
        Me.xx_feunmis.AppearanceCell.Options.UseBackColor = True
        Me.xx_feunmis.AppearanceCell.Options.UseTextOptions = True
        Me.xx_feunmis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_feunmis.Caption = "Un. misura "
        Me.xx_feunmis.Enabled = False
        Me.xx_feunmis.FieldName = "xx_feunmis"
        Me.xx_feunmis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_feunmis.Name = "xx_feunmis"
        Me.xx_feunmis.OptionsColumn.AllowEdit = False
        Me.xx_feunmis.OptionsColumn.ReadOnly = True
        Me.xx_feunmis.Visible = True
        Me.xx_feunmis.VisibleIndex = 7
        '
        'xx_feprzun
        '
        Me.xx_feprzun.AppearanceCell.Options.UseBackColor = True
        Me.xx_feprzun.AppearanceCell.Options.UseTextOptions = True
        Me.xx_feprzun.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_feprzun.Caption = "Prezzo unitario"
        Me.xx_feprzun.Enabled = False
        Me.xx_feprzun.FieldName = "xx_feprzun"
        Me.xx_feprzun.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_feprzun.Name = "xx_feprzun"
        Me.xx_feprzun.OptionsColumn.AllowEdit = False
        Me.xx_feprzun.OptionsColumn.ReadOnly = True
        Me.xx_feprzun.Visible = True
        Me.xx_feprzun.VisibleIndex = 8
        '
        'xx_feprztot
        '
        Me.xx_feprztot.AppearanceCell.Options.UseBackColor = True
        Me.xx_feprztot.AppearanceCell.Options.UseTextOptions = True
        Me.xx_feprztot.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_feprztot.Caption = "Prezzo totale"
        Me.xx_feprztot.Enabled = False
        Me.xx_feprztot.FieldName = "xx_feprztot"
        Me.xx_feprztot.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_feprztot.Name = "xx_feprztot"
        Me.xx_feprztot.OptionsColumn.AllowEdit = False
        Me.xx_feprztot.OptionsColumn.ReadOnly = True
        Me.xx_feprztot.Visible = True
        Me.xx_feprztot.VisibleIndex = 9
        '
        'xx_feimponib
        '
        Me.xx_feimponib.AppearanceCell.Options.UseBackColor = True
        Me.xx_feimponib.AppearanceCell.Options.UseTextOptions = True
        Me.xx_feimponib.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_feimponib.Caption = "Imponibile"
        Me.xx_feimponib.Enabled = False
        Me.xx_feimponib.FieldName = "xx_feimponib"
        Me.xx_feimponib.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_feimponib.Name = "xx_feimponib"
        Me.xx_feimponib.OptionsColumn.AllowEdit = False
        Me.xx_feimponib.OptionsColumn.ReadOnly = True
        Me.xx_feimponib.Visible = True
        Me.xx_feimponib.VisibleIndex = 10
        '
        'xx_feimporto
        '
        Me.xx_feimporto.AppearanceCell.Options.UseBackColor = True
        Me.xx_feimporto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_feimporto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_feimporto.Caption = "Importo"
        Me.xx_feimporto.Enabled = False
        Me.xx_feimporto.FieldName = "xx_feimporto"
        Me.xx_feimporto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_feimporto.Name = "xx_feimporto"
        Me.xx_feimporto.OptionsColumn.AllowEdit = False
        Me.xx_feimporto.OptionsColumn.ReadOnly = True
        Me.xx_feimporto.Visible = True
        Me.xx_feimporto.VisibleIndex = 11
        '
        'xx_feimposta
        '
        Me.xx_feimposta.AppearanceCell.Options.UseBackColor = True
        Me.xx_feimposta.AppearanceCell.Options.UseTextOptions = True
        Me.xx_feimposta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_feimposta.Caption = "Imposta"
        Me.xx_feimposta.Enabled = False
        Me.xx_feimposta.FieldName = "xx_feimposta"
        Me.xx_feimposta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_feimposta.Name = "xx_feimposta"
        Me.xx_feimposta.OptionsColumn.AllowEdit = False
        Me.xx_feimposta.OptionsColumn.ReadOnly = True
        Me.xx_feimposta.Visible = True
        Me.xx_feimposta.VisibleIndex = 12
        '
        'xx_fescont1
        '
        Me.xx_fescont1.AppearanceCell.Options.UseBackColor = True
        Me.xx_fescont1.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fescont1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fescont1.Caption = "Sconto 1"
        Me.xx_fescont1.Enabled = True
        Me.xx_fescont1.FieldName = "xx_fescont1"
        Me.xx_fescont1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fescont1.Name = "xx_fescont1"
        Me.xx_fescont1.Visible = True
        Me.xx_fescont1.VisibleIndex = 13
        '
        'xx_fescont2
        '
        Me.xx_fescont2.AppearanceCell.Options.UseBackColor = True
        Me.xx_fescont2.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fescont2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fescont2.Caption = "Sconto 2"
        Me.xx_fescont2.Enabled = False
        Me.xx_fescont2.FieldName = "xx_fescont2"
        Me.xx_fescont2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fescont2.Name = "xx_fescont2"
        Me.xx_fescont2.OptionsColumn.AllowEdit = False
        Me.xx_fescont2.OptionsColumn.ReadOnly = True
        Me.xx_fescont2.Visible = True
        Me.xx_fescont2.VisibleIndex = 14
        '
        'xx_fescont3
        '
        Me.xx_fescont3.AppearanceCell.Options.UseBackColor = True
        Me.xx_fescont3.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fescont3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fescont3.Caption = "Sconto 3"
        Me.xx_fescont3.Enabled = False
        Me.xx_fescont3.FieldName = "xx_fescont3"
        Me.xx_fescont3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fescont3.Name = "xx_fescont3"
        Me.xx_fescont3.OptionsColumn.AllowEdit = False
        Me.xx_fescont3.OptionsColumn.ReadOnly = True
        Me.xx_fescont3.Visible = True
        Me.xx_fescont3.VisibleIndex = 15
        '
        'xx_fescontv
        '
        Me.xx_fescontv.AppearanceCell.Options.UseBackColor = True
        Me.xx_fescontv.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fescontv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fescontv.Caption = "Sconto a valore"
        Me.xx_fescontv.Enabled = False
        Me.xx_fescontv.FieldName = "xx_fescontv"
        Me.xx_fescontv.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fescontv.Name = "xx_fescontv"
        Me.xx_fescontv.OptionsColumn.AllowEdit = False
        Me.xx_fescontv.OptionsColumn.ReadOnly = True
        Me.xx_fescontv.Visible = True
        Me.xx_fescontv.VisibleIndex = 16
        '
        'xx_fealiq
        '
        Me.xx_fealiq.AppearanceCell.Options.UseBackColor = True
        Me.xx_fealiq.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fealiq.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fealiq.Caption = "Aliquota FE"
        Me.xx_fealiq.Enabled = False
        Me.xx_fealiq.FieldName = "xx_fealiq"
        Me.xx_fealiq.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fealiq.Name = "xx_fealiq"
        Me.xx_fealiq.OptionsColumn.AllowEdit = False
        Me.xx_fealiq.OptionsColumn.ReadOnly = True
        Me.xx_fealiq.Visible = True
        Me.xx_fealiq.VisibleIndex = 17
        '
        'xx_fecodiva
        '
        Me.xx_fecodiva.AppearanceCell.Options.UseBackColor = True
        Me.xx_fecodiva.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fecodiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fecodiva.Caption = "Codice IVA Bus."
        Me.xx_fecodiva.Enabled = True
        Me.xx_fecodiva.FieldName = "xx_fecodiva"
        Me.xx_fecodiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fecodiva.Name = "xx_fecodiva"
        Me.xx_fecodiva.Visible = True
        Me.xx_fecodiva.VisibleIndex = 18
        '
        'xx_fedesciva
        '
        Me.xx_fedesciva.AppearanceCell.Options.UseBackColor = True
        Me.xx_fedesciva.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fedesciva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fedesciva.Caption = "Descr. IVA Bus."
        Me.xx_fedesciva.Enabled = False
        Me.xx_fedesciva.FieldName = "xx_fedesciva"
        Me.xx_fedesciva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fedesciva.Name = "xx_fedesciva"
        Me.xx_fedesciva.OptionsColumn.AllowEdit = False
        Me.xx_fedesciva.OptionsColumn.ReadOnly = True
        Me.xx_fedesciva.Visible = True
        Me.xx_fedesciva.VisibleIndex = 19
        '
        'xx_fecontrop
        '
        Me.xx_fecontrop.AppearanceCell.Options.UseBackColor = True
        Me.xx_fecontrop.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fecontrop.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fecontrop.Caption = "Controp. Bus."
        Me.xx_fecontrop.Enabled = True
        Me.xx_fecontrop.FieldName = "xx_fecontrop"
        Me.xx_fecontrop.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fecontrop.Name = "xx_fecontrop"
        Me.xx_fecontrop.Visible = True
        Me.xx_fecontrop.VisibleIndex = 20
        '
        'xx_fedescontrop
        '
        Me.xx_fedescontrop.AppearanceCell.Options.UseBackColor = True
        Me.xx_fedescontrop.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fedescontrop.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fedescontrop.Caption = "Descr. controp. Bus."
        Me.xx_fedescontrop.Enabled = False
        Me.xx_fedescontrop.FieldName = "xx_fedescontrop"
        Me.xx_fedescontrop.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fedescontrop.Name = "xx_fedescontrop"
        Me.xx_fedescontrop.OptionsColumn.AllowEdit = False
        Me.xx_fedescontrop.OptionsColumn.ReadOnly = True
        Me.xx_fedescontrop.Visible = True
        Me.xx_fedescontrop.VisibleIndex = 21
        '
        'xx_fetipopr
        '
        Me.xx_fetipopr.AppearanceCell.Options.UseBackColor = True
        Me.xx_fetipopr.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fetipopr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fetipopr.Caption = "Tipo prestazione"
        Me.xx_fetipopr.Enabled = False
        Me.xx_fetipopr.FieldName = "xx_fetipopr"
        Me.xx_fetipopr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fetipopr.Name = "xx_fetipopr"
        Me.xx_fetipopr.OptionsColumn.AllowEdit = False
        Me.xx_fetipopr.OptionsColumn.ReadOnly = True
        Me.xx_fetipopr.Visible = True
        Me.xx_fetipopr.VisibleIndex = 22
        '
        'xx_fetipork
        '
        Me.xx_fetipork.AppearanceCell.Options.UseBackColor = True
        Me.xx_fetipork.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fetipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fetipork.Caption = "Tipo doc."
        Me.xx_fetipork.Enabled = False
        Me.xx_fetipork.FieldName = "xx_fetipork"
        Me.xx_fetipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fetipork.Name = "xx_fetipork"
        Me.xx_fetipork.OptionsColumn.AllowEdit = False
        Me.xx_fetipork.OptionsColumn.ReadOnly = True
        '
        'xx_feanno
        '
        Me.xx_feanno.AppearanceCell.Options.UseBackColor = True
        Me.xx_feanno.AppearanceCell.Options.UseTextOptions = True
        Me.xx_feanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_feanno.Caption = "Anno"
        Me.xx_feanno.Enabled = False
        Me.xx_feanno.FieldName = "xx_feanno"
        Me.xx_feanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_feanno.Name = "xx_feanno"
        Me.xx_feanno.OptionsColumn.AllowEdit = False
        Me.xx_feanno.OptionsColumn.ReadOnly = True
        '
        'xx_feserie
        '
        Me.xx_feserie.AppearanceCell.Options.UseBackColor = True
        Me.xx_feserie.AppearanceCell.Options.UseTextOptions = True
        Me.xx_feserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_feserie.Caption = "Serie"
        Me.xx_feserie.Enabled = False
        Me.xx_feserie.FieldName = "xx_feserie"
        Me.xx_feserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_feserie.Name = "xx_feserie"
        Me.xx_feserie.OptionsColumn.AllowEdit = False
        Me.xx_feserie.OptionsColumn.ReadOnly = True
        '
        'xx_fenumdoc
        '
        Me.xx_fenumdoc.AppearanceCell.Options.UseBackColor = True
        Me.xx_fenumdoc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fenumdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fenumdoc.Caption = "Numero doc."
        Me.xx_fenumdoc.Enabled = False
        Me.xx_fenumdoc.FieldName = "xx_fenumdoc"
        Me.xx_fenumdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fenumdoc.Name = "xx_fenumdoc"
        Me.xx_fenumdoc.OptionsColumn.AllowEdit = False
        Me.xx_fenumdoc.OptionsColumn.ReadOnly = True
        '
        'xx_fecomm
        '
        Me.xx_fecomm.AppearanceCell.Options.UseBackColor = True
        Me.xx_fecomm.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fecomm.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fecomm.Caption = "Commessa"
        Me.xx_fecomm.Enabled = True
        Me.xx_fecomm.FieldName = "xx_fecomm"
        Me.xx_fecomm.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fecomm.Name = "xx_fecomm"
        Me.xx_fecomm.Visible = True
        Me.xx_fecomm.VisibleIndex = 23
        '
        'xx_fedescomm
        '
        Me.xx_fedescomm.AppearanceCell.Options.UseBackColor = True
        Me.xx_fedescomm.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fedescomm.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fedescomm.Caption = "Descr. commessa"
        Me.xx_fedescomm.Enabled = False
        Me.xx_fedescomm.FieldName = "xx_fedescomm"
        Me.xx_fedescomm.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fedescomm.Name = "xx_fedescomm"
        Me.xx_fedescomm.OptionsColumn.AllowEdit = False
        Me.xx_fedescomm.OptionsColumn.ReadOnly = True
        Me.xx_fedescomm.Visible = True
        Me.xx_fedescomm.VisibleIndex = 24
        '
        'xx_felotto
        '
        Me.xx_felotto.AppearanceCell.Options.UseBackColor = True
        Me.xx_felotto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_felotto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_felotto.Enabled = False
        Me.xx_felotto.FieldName = "xx_felotto"
        Me.xx_felotto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_felotto.Name = "xx_felotto"
        Me.xx_felotto.OptionsColumn.AllowEdit = False
        Me.xx_felotto.OptionsColumn.ReadOnly = True
        '
        'xx_felottox
        '
        Me.xx_felottox.AppearanceCell.Options.UseBackColor = True
        Me.xx_felottox.AppearanceCell.Options.UseTextOptions = True
        Me.xx_felottox.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_felottox.Caption = "Lotto"
        Me.xx_felottox.Enabled = True
        Me.xx_felottox.FieldName = "xx_felottox"
        Me.xx_felottox.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_felottox.Name = "xx_felottox"
        Me.xx_felottox.Visible = True
        Me.xx_felottox.VisibleIndex = 25
        '
        'xx_fedeslotto
        '
        Me.xx_fedeslotto.AppearanceCell.Options.UseBackColor = True
        Me.xx_fedeslotto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fedeslotto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fedeslotto.Caption = "Descr. lotto"
        Me.xx_fedeslotto.Enabled = False
        Me.xx_fedeslotto.FieldName = "xx_fedeslotto"
        Me.xx_fedeslotto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fedeslotto.Name = "xx_fedeslotto"
        Me.xx_fedeslotto.OptionsColumn.AllowEdit = False
        Me.xx_fedeslotto.OptionsColumn.ReadOnly = True
        Me.xx_fedeslotto.Visible = True
        Me.xx_fedeslotto.VisibleIndex = 26
        '
        'xx_feubic
        '
        Me.xx_feubic.AppearanceCell.Options.UseBackColor = True
        Me.xx_feubic.AppearanceCell.Options.UseTextOptions = True
        Me.xx_feubic.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_feubic.Caption = "Ubicazione"
        Me.xx_feubic.Enabled = True
        Me.xx_feubic.FieldName = "xx_feubic"
        Me.xx_feubic.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_feubic.Name = "xx_feubic"
        Me.xx_feubic.Visible = True
        Me.xx_feubic.VisibleIndex = 27
        '
        'xx_fedesubic
        '
        Me.xx_fedesubic.AppearanceCell.Options.UseBackColor = True
        Me.xx_fedesubic.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fedesubic.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fedesubic.Caption = "Descr. ubic."
        Me.xx_fedesubic.Enabled = False
        Me.xx_fedesubic.FieldName = "xx_fedesubic"
        Me.xx_fedesubic.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fedesubic.Name = "xx_fedesubic"
        Me.xx_fedesubic.OptionsColumn.AllowEdit = False
        Me.xx_fedesubic.OptionsColumn.ReadOnly = True
        Me.xx_fedesubic.Visible = True
        Me.xx_fedesubic.VisibleIndex = 28
        '
        'xx_femagaz
        '
        Me.xx_femagaz.AppearanceCell.Options.UseBackColor = True
        Me.xx_femagaz.AppearanceCell.Options.UseTextOptions = True
        Me.xx_femagaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_femagaz.Caption = "Magazzino"
        Me.xx_femagaz.Enabled = False
        Me.xx_femagaz.FieldName = "xx_femagaz"
        Me.xx_femagaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_femagaz.Name = "xx_femagaz"
        Me.xx_femagaz.OptionsColumn.AllowEdit = False
        Me.xx_femagaz.OptionsColumn.ReadOnly = True
        '
        'xx_fedesmagaz
        '
        Me.xx_fedesmagaz.AppearanceCell.Options.UseBackColor = True
        Me.xx_fedesmagaz.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fedesmagaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fedesmagaz.Caption = "Descr. magaz."
        Me.xx_fedesmagaz.Enabled = False
        Me.xx_fedesmagaz.FieldName = "xx_fedesmagaz"
        Me.xx_fedesmagaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fedesmagaz.Name = "xx_fedesmagaz"
        Me.xx_fedesmagaz.OptionsColumn.AllowEdit = False
        Me.xx_fedesmagaz.OptionsColumn.ReadOnly = True
        '
        'xx_fescont4
        '
        Me.xx_fescont4.AppearanceCell.Options.UseBackColor = True
        Me.xx_fescont4.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fescont4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fescont4.Caption = "Sconto 4"
        Me.xx_fescont4.Enabled = False
        Me.xx_fescont4.FieldName = "xx_fescont4"
        Me.xx_fescont4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fescont4.Name = "xx_fescont4"
        Me.xx_fescont4.OptionsColumn.AllowEdit = False
        Me.xx_fescont4.OptionsColumn.ReadOnly = True
        '
        'xx_fescont5
        '
        Me.xx_fescont5.AppearanceCell.Options.UseBackColor = True
        Me.xx_fescont5.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fescont5.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fescont5.Caption = "Sconto 5"
        Me.xx_fescont5.Enabled = False
        Me.xx_fescont5.FieldName = "xx_fescont5"
        Me.xx_fescont5.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fescont5.Name = "xx_fescont5"
        Me.xx_fescont5.OptionsColumn.AllowEdit = False
        Me.xx_fescont5.OptionsColumn.ReadOnly = True
        '
        'xx_fescont6
        '
        Me.xx_fescont6.AppearanceCell.Options.UseBackColor = True
        Me.xx_fescont6.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fescont6.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fescont6.Caption = "Sconto 6"
        Me.xx_fescont6.Enabled = False
        Me.xx_fescont6.FieldName = "xx_fescont6"
        Me.xx_fescont6.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fescont6.Name = "xx_fescont6"
        Me.xx_fescont6.OptionsColumn.AllowEdit = False
        Me.xx_fescont6.OptionsColumn.ReadOnly = True
        '
        'xx_fenatura
        '
        Me.xx_fenatura.AppearanceCell.Options.UseBackColor = True
        Me.xx_fenatura.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fenatura.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fenatura.Caption = "Natura"
        Me.xx_fenatura.Enabled = False
        Me.xx_fenatura.FieldName = "xx_fenatura"
        Me.xx_fenatura.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fenatura.Name = "xx_fenatura"
        Me.xx_fenatura.OptionsColumn.AllowEdit = False
        Me.xx_fenatura.OptionsColumn.ReadOnly = True
        Me.xx_fenatura.Visible = True
        Me.xx_fenatura.VisibleIndex = 29
        '
        'xx_fecodcena
        '
        Me.xx_fecodcena.AppearanceCell.Options.UseBackColor = True
        Me.xx_fecodcena.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fecodcena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fecodcena.Caption = "Centro CA"
        Me.xx_fecodcena.Enabled = True
        Me.xx_fecodcena.FieldName = "xx_fecodcena"
        Me.xx_fecodcena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fecodcena.Name = "xx_fecodcena"
        Me.xx_fecodcena.Visible = True
        Me.xx_fecodcena.VisibleIndex = 30
        '
        'xx_fedescena
        '
        Me.xx_fedescena.AppearanceCell.Options.UseBackColor = True
        Me.xx_fedescena.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fedescena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_fedescena.Caption = "Descr. centro CA"
        Me.xx_fedescena.Enabled = False
        Me.xx_fedescena.FieldName = "xx_fedescena"
        Me.xx_fedescena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fedescena.Name = "xx_fedescena"
        Me.xx_fedescena.OptionsColumn.AllowEdit = False
        Me.xx_fedescena.OptionsColumn.ReadOnly = True
        Me.xx_fedescena.Visible = True
        Me.xx_fedescena.VisibleIndex = 31
        '
        'grTesta
        '
        Me.grTesta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grTesta.Location = New System.Drawing.Point(2, 99)
        Me.grTesta.MainView = Me.grvTesta
        Me.grTesta.Name = "grTesta"
        Me.grTesta.NTSNoRidimensionamentoUltimaColonna = False
        Me.grTesta.Size = New System.Drawing.Size(300, 299)
        Me.grTesta.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvTesta})
        '
        'grvTesta
        '
        Me.grvTesta.ActiveFilterEnabled = False
        Me.grvTesta.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_selez, Me.tm_tipork, Me.tm_anno, Me.tm_serie, Me.tm_numdoc, Me.tm_numerodoc, Me.tm_datadoc, Me.tm_totdoc, Me.tm_dtoraconsdest, Me.xx_differito})
        Me.grvTesta.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvTesta.Enabled = True
        Me.grvTesta.GridControl = Me.grTesta
        Me.grvTesta.Name = "grvTesta"
        Me.grvTesta.OptionsCustomization.AllowRowSizing = True
        Me.grvTesta.OptionsFilter.AllowFilterEditor = False
        Me.grvTesta.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvTesta.OptionsNavigation.UseTabKey = False
        Me.grvTesta.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvTesta.OptionsView.ColumnAutoWidth = False
        Me.grvTesta.OptionsView.EnableAppearanceEvenRow = True
        Me.grvTesta.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvTesta.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvTesta.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvTesta.OptionsView.ShowGroupPanel = False
        '
        'xx_selez
        '
        Me.xx_selez.AppearanceCell.Options.UseBackColor = True
        Me.xx_selez.AppearanceCell.Options.UseTextOptions = True
        Me.xx_selez.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_selez.Caption = "Seleziona"
        Me.xx_selez.Enabled = True
        Me.xx_selez.FieldName = "xx_selez"
        Me.xx_selez.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_selez.Name = "xx_selez"
        Me.xx_selez.Visible = True
        Me.xx_selez.VisibleIndex = 0
        '
        'tm_tipork
        '
        Me.tm_tipork.AppearanceCell.Options.UseBackColor = True
        Me.tm_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.tm_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_tipork.Caption = "Tipo doc."
        Me.tm_tipork.Enabled = False
        Me.tm_tipork.FieldName = "tm_tipork"
        Me.tm_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_tipork.Name = "tm_tipork"
        Me.tm_tipork.OptionsColumn.AllowEdit = False
        Me.tm_tipork.OptionsColumn.ReadOnly = True
        Me.tm_tipork.Visible = True
        Me.tm_tipork.VisibleIndex = 1
        '
        'tm_anno
        '
        Me.tm_anno.AppearanceCell.Options.UseBackColor = True
        Me.tm_anno.AppearanceCell.Options.UseTextOptions = True
        Me.tm_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_anno.Caption = "Anno"
        Me.tm_anno.Enabled = False
        Me.tm_anno.FieldName = "tm_anno"
        Me.tm_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_anno.Name = "tm_anno"
        Me.tm_anno.OptionsColumn.AllowEdit = False
        Me.tm_anno.OptionsColumn.ReadOnly = True
        Me.tm_anno.Visible = True
        Me.tm_anno.VisibleIndex = 2
        '
        'tm_serie
        '
        Me.tm_serie.AppearanceCell.Options.UseBackColor = True
        Me.tm_serie.AppearanceCell.Options.UseTextOptions = True
        Me.tm_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_serie.Caption = "Serie"
        Me.tm_serie.Enabled = False
        Me.tm_serie.FieldName = "tm_serie"
        Me.tm_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_serie.Name = "tm_serie"
        Me.tm_serie.OptionsColumn.AllowEdit = False
        Me.tm_serie.OptionsColumn.ReadOnly = True
        Me.tm_serie.Visible = True
        Me.tm_serie.VisibleIndex = 3
        '
        'tm_numdoc
        '
        Me.tm_numdoc.AppearanceCell.Options.UseBackColor = True
        Me.tm_numdoc.AppearanceCell.Options.UseTextOptions = True
        Me.tm_numdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_numdoc.Caption = "Numero"
        Me.tm_numdoc.Enabled = False
        Me.tm_numdoc.FieldName = "tm_numdoc"
        Me.tm_numdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_numdoc.Name = "tm_numdoc"
        Me.tm_numdoc.OptionsColumn.AllowEdit = False
        Me.tm_numdoc.OptionsColumn.ReadOnly = True
        Me.tm_numdoc.Visible = True
        Me.tm_numdoc.VisibleIndex = 4
        '
        'tm_numerodoc
        '
        Me.tm_numerodoc.AppearanceCell.Options.UseBackColor = True
        Me.tm_numerodoc.AppearanceCell.Options.UseTextOptions = True
        Me.tm_numerodoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_numerodoc.Caption = "Num. doc. esteso"
        Me.tm_numerodoc.Enabled = False
        Me.tm_numerodoc.FieldName = "tm_numerodoc"
        Me.tm_numerodoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_numerodoc.Name = "tm_numerodoc"
        Me.tm_numerodoc.OptionsColumn.AllowEdit = False
        Me.tm_numerodoc.OptionsColumn.ReadOnly = True
        Me.tm_numerodoc.Visible = True
        Me.tm_numerodoc.VisibleIndex = 5
        '
        'tm_datadoc
        '
        Me.tm_datadoc.AppearanceCell.Options.UseBackColor = True
        Me.tm_datadoc.AppearanceCell.Options.UseTextOptions = True
        Me.tm_datadoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_datadoc.Caption = "Data"
        Me.tm_datadoc.Enabled = False
        Me.tm_datadoc.FieldName = "tm_datadoc"
        Me.tm_datadoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_datadoc.Name = "tm_datadoc"
        Me.tm_datadoc.OptionsColumn.AllowEdit = False
        Me.tm_datadoc.OptionsColumn.ReadOnly = True
        Me.tm_datadoc.Visible = True
        Me.tm_datadoc.VisibleIndex = 6
        '
        'tm_totdoc
        '
        Me.tm_totdoc.AppearanceCell.Options.UseBackColor = True
        Me.tm_totdoc.AppearanceCell.Options.UseTextOptions = True
        Me.tm_totdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_totdoc.Caption = "Totale doc."
        Me.tm_totdoc.Enabled = False
        Me.tm_totdoc.FieldName = "tm_totdoc"
        Me.tm_totdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_totdoc.Name = "tm_totdoc"
        Me.tm_totdoc.OptionsColumn.AllowEdit = False
        Me.tm_totdoc.OptionsColumn.ReadOnly = True
        Me.tm_totdoc.Visible = True
        Me.tm_totdoc.VisibleIndex = 7
        '
        'tm_dtoraconsdest
        '
        Me.tm_dtoraconsdest.AppearanceCell.Options.UseBackColor = True
        Me.tm_dtoraconsdest.AppearanceCell.Options.UseTextOptions = True
        Me.tm_dtoraconsdest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_dtoraconsdest.Caption = "Data consegna"
        Me.tm_dtoraconsdest.Enabled = False
        Me.tm_dtoraconsdest.FieldName = "tm_dtoraconsdest"
        Me.tm_dtoraconsdest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_dtoraconsdest.Name = "tm_dtoraconsdest"
        Me.tm_dtoraconsdest.OptionsColumn.AllowEdit = False
        Me.tm_dtoraconsdest.OptionsColumn.ReadOnly = True
        Me.tm_dtoraconsdest.Visible = True
        Me.tm_dtoraconsdest.VisibleIndex = 8
        '
        'xx_differito
        '
        Me.xx_differito.AppearanceCell.Options.UseBackColor = True
        Me.xx_differito.AppearanceCell.Options.UseTextOptions = True
        Me.xx_differito.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_differito.Caption = "Differito"
        Me.xx_differito.Enabled = False
        Me.xx_differito.FieldName = "xx_differito"
        Me.xx_differito.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_differito.Name = "xx_differito"
        Me.xx_differito.OptionsColumn.AllowEdit = False
        Me.xx_differito.OptionsColumn.ReadOnly = True
        Me.xx_differito.Visible = True
        Me.xx_differito.VisibleIndex = 9
        '
        'pnBottom
        '
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.cmdProsegui)
        Me.pnBottom.Controls.Add(Me.cmdAnnulla)
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(2, 398)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.Size = New System.Drawing.Size(508, 36)
        '
        'cmdProsegui
        '
        Me.cmdProsegui.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdProsegui.Location = New System.Drawing.Point(326, 3)
        Me.cmdProsegui.Name = "cmdProsegui"
        Me.cmdProsegui.Size = New System.Drawing.Size(76, 26)
        Me.cmdProsegui.Text = "Prosegui"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnulla.Location = New System.Drawing.Point(410, 3)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(76, 26)
        Me.cmdAnnulla.Text = "Annulla"
        '
        'pnBottom1
        '
        Me.pnBottom1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom1.Controls.Add(Me.cmdIndietro)
        Me.pnBottom1.Controls.Add(Me.cmdAnnullaTutto)
        Me.pnBottom1.Controls.Add(Me.cmdConferma)
        Me.pnBottom1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom1.Location = New System.Drawing.Point(0, 420)
        Me.pnBottom1.Name = "pnBottom1"
        Me.pnBottom1.Size = New System.Drawing.Size(476, 36)
        '
        'cmdIndietro
        '
        Me.cmdIndietro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdIndietro.Location = New System.Drawing.Point(308, 4)
        Me.cmdIndietro.Name = "cmdIndietro"
        Me.cmdIndietro.Size = New System.Drawing.Size(76, 26)
        Me.cmdIndietro.Text = "Indietro"
        '
        'cmdAnnullaTutto
        '
        Me.cmdAnnullaTutto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnullaTutto.Location = New System.Drawing.Point(392, 4)
        Me.cmdAnnullaTutto.Name = "cmdAnnullaTutto"
        Me.cmdAnnullaTutto.Size = New System.Drawing.Size(76, 26)
        Me.cmdAnnullaTutto.Text = "Annulla"
        '
        'cmdConferma
        '
        Me.cmdConferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConferma.Location = New System.Drawing.Point(224, 4)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(76, 26)
        Me.cmdConferma.Text = "Conferma"
        '
        'fmTesta
        '
        Me.fmTesta.AllowDrop = True
        Me.fmTesta.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTesta.Appearance.Options.UseBackColor = True
        Me.fmTesta.Controls.Add(Me.spSplitterTesta)
        Me.fmTesta.Controls.Add(Me.grTesta)
        Me.fmTesta.Controls.Add(Me.pnRight)
        Me.fmTesta.Controls.Add(Me.pnTop)
        Me.fmTesta.Controls.Add(Me.pnBottom)
        Me.fmTesta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmTesta.Location = New System.Drawing.Point(0, 0)
        Me.fmTesta.Name = "fmTesta"
        Me.fmTesta.Size = New System.Drawing.Size(512, 436)
        Me.fmTesta.Text = "SELEZIONA LA FATTURA ELETTRONICA"
        '
        'spSplitterTesta
        '
        Me.spSplitterTesta.Dock = System.Windows.Forms.DockStyle.Right
        Me.spSplitterTesta.Location = New System.Drawing.Point(299, 99)
        Me.spSplitterTesta.Name = "spSplitterTesta"
        Me.spSplitterTesta.Size = New System.Drawing.Size(3, 299)
        Me.spSplitterTesta.TabIndex = 4
        Me.spSplitterTesta.TabStop = False
        '
        'pnRight
        '
        Me.pnRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnRight.Controls.Add(Me.edFedatiOrd)
        Me.pnRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnRight.Location = New System.Drawing.Point(302, 99)
        Me.pnRight.Name = "pnRight"
        Me.pnRight.Size = New System.Drawing.Size(208, 299)
        '
        'edFedatiOrd
        '
        Me.edFedatiOrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.edFedatiOrd.EditValue = ""
        Me.edFedatiOrd.Enabled = False
        Me.edFedatiOrd.Location = New System.Drawing.Point(0, 0)
        Me.edFedatiOrd.Name = "edFedatiOrd"
        Me.edFedatiOrd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edFedatiOrd.Size = New System.Drawing.Size(208, 299)
        Me.edFedatiOrd.TabIndex = 5
        '
        'pnTop
        '
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.ckConsideraDifferiti)
        Me.pnTop.Controls.Add(Me.ckStampaVideoFE)
        Me.pnTop.Controls.Add(Me.lbXx_conto)
        Me.pnTop.Controls.Add(Me.edEt_conto)
        Me.pnTop.Controls.Add(Me.lbEt_conto)
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(2, 23)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(508, 76)
        '
        'ckConsideraDifferiti
        '
        Me.ckConsideraDifferiti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ckConsideraDifferiti.Location = New System.Drawing.Point(4, 51)
        Me.ckConsideraDifferiti.Name = "ckConsideraDifferiti"
        Me.ckConsideraDifferiti.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckConsideraDifferiti.Properties.Appearance.Options.UseBackColor = True
        Me.ckConsideraDifferiti.Properties.Appearance.Options.UseTextOptions = True
        Me.ckConsideraDifferiti.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.ckConsideraDifferiti.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.ckConsideraDifferiti.Properties.AutoHeight = False
        Me.ckConsideraDifferiti.Properties.Caption = "Considera anche fatture elettroniche differite"
        Me.ckConsideraDifferiti.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckConsideraDifferiti.Size = New System.Drawing.Size(500, 20)
        '
        'ckStampaVideoFE
        '
        Me.ckStampaVideoFE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ckStampaVideoFE.Location = New System.Drawing.Point(4, 27)
        Me.ckStampaVideoFE.Name = "ckStampaVideoFE"
        Me.ckStampaVideoFE.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckStampaVideoFE.Properties.Appearance.Options.UseBackColor = True
        Me.ckStampaVideoFE.Properties.Appearance.Options.UseTextOptions = True
        Me.ckStampaVideoFE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.ckStampaVideoFE.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.ckStampaVideoFE.Properties.AutoHeight = False
        Me.ckStampaVideoFE.Properties.Caption = "Stampa a video la fattura elettronica"
        Me.ckStampaVideoFE.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckStampaVideoFE.Properties.ImageOptions.ImageChecked = CType(resources.GetObject("ckStampaVideoFE.Properties.ImageOptions.ImageChecked"), System.Drawing.Image)
        Me.ckStampaVideoFE.Properties.ImageOptions.ImageUnchecked = CType(resources.GetObject("ckStampaVideoFE.Properties.ImageOptions.ImageUnchecked"), System.Drawing.Image)
        Me.ckStampaVideoFE.Size = New System.Drawing.Size(500, 20)
        '
        'lbXx_conto
        '
        Me.lbXx_conto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_conto.AutoEllipsis = True
        Me.lbXx_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_conto.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbXx_conto.Location = New System.Drawing.Point(150, 3)
        Me.lbXx_conto.Name = "lbXx_conto"
        Me.lbXx_conto.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
        Me.lbXx_conto.Size = New System.Drawing.Size(354, 20)
        Me.lbXx_conto.UseMnemonic = False
        '
        'edEt_conto
        '
        Me.edEt_conto.EditValue = "0"
        Me.edEt_conto.Enabled = False
        Me.edEt_conto.Location = New System.Drawing.Point(50, 3)
        Me.edEt_conto.Name = "edEt_conto"
        Me.edEt_conto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_conto.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_conto.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_conto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_conto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_conto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_conto.Properties.AutoHeight = False
        Me.edEt_conto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_conto.Properties.MaxLength = 65536
        Me.edEt_conto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_conto.Size = New System.Drawing.Size(96, 20)
        '
        'lbEt_conto
        '
        Me.lbEt_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_conto.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbEt_conto.Location = New System.Drawing.Point(4, 3)
        Me.lbEt_conto.Name = "lbEt_conto"
        Me.lbEt_conto.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Container
        Me.lbEt_conto.Size = New System.Drawing.Size(40, 20)
        Me.lbEt_conto.Text = "Conto"
        Me.lbEt_conto.UseMnemonic = False
        '
        'fmRighe
        '
        Me.fmRighe.AllowDrop = True
        Me.fmRighe.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmRighe.Appearance.Options.UseBackColor = True
        Me.fmRighe.Controls.Add(Me.spSplitterCorpo)
        Me.fmRighe.Controls.Add(Me.pnCorpo)
        Me.fmRighe.Controls.Add(Me.pnCorpoFE)
        Me.fmRighe.Controls.Add(Me.pnTop1)
        Me.fmRighe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmRighe.Location = New System.Drawing.Point(0, 0)
        Me.fmRighe.Name = "fmRighe"
        Me.fmRighe.Size = New System.Drawing.Size(476, 248)
        Me.fmRighe.Text = "DETTAGLIO RIGHE FATTURA ELETTR. / DOC. DI MAGAZZINO"
        '
        'spSplitterCorpo
        '
        Me.spSplitterCorpo.Location = New System.Drawing.Point(206, 51)
        Me.spSplitterCorpo.Name = "spSplitterCorpo"
        Me.spSplitterCorpo.Size = New System.Drawing.Size(3, 195)
        Me.spSplitterCorpo.TabIndex = 3
        Me.spSplitterCorpo.TabStop = False
        '
        'pnCorpo
        '
        Me.pnCorpo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCorpo.Controls.Add(Me.grRighe)
        Me.pnCorpo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnCorpo.Location = New System.Drawing.Point(206, 51)
        Me.pnCorpo.Name = "pnCorpo"
        Me.pnCorpo.Size = New System.Drawing.Size(268, 195)
        '
        'grRighe
        '
        Me.grRighe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grRighe.Location = New System.Drawing.Point(0, 0)
        Me.grRighe.MainView = Me.grvRighe
        Me.grRighe.Name = "grRighe"
        Me.grRighe.NTSNoRidimensionamentoUltimaColonna = False
        Me.grRighe.Size = New System.Drawing.Size(268, 195)
        Me.grRighe.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRighe})
        '
        'grvRighe
        '
        Me.grvRighe.ActiveFilterEnabled = False
        Me.grvRighe.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_selriga, Me.mm_riga, Me.xx_idcoll, Me.mm_codart, Me.mm_fase, Me.mm_desart, Me.mm_ump, Me.mm_quant, Me.mm_prezzo, Me.mm_prztot, Me.mm_codiva, Me.xx_codiva, Me.xx_aliq, Me.mm_scont1, Me.mm_scont2, Me.mm_scont3, Me.mm_scont4, Me.mm_scont5, Me.mm_scont6, Me.mm_stasino, Me.mm_ortipo, Me.mm_oranno, Me.mm_orserie, Me.mm_ornum, Me.mm_orriga, Me.mm_salcon, Me.xx_valoreriga, Me.xx_valoreres, Me.xx_qtaord, Me.xx_przord})
        Me.grvRighe.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvRighe.Enabled = True
        Me.grvRighe.GridControl = Me.grRighe
        Me.grvRighe.Name = "grvRighe"
        Me.grvRighe.OptionsCustomization.AllowRowSizing = True
        Me.grvRighe.OptionsFilter.AllowFilterEditor = False
        Me.grvRighe.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvRighe.OptionsNavigation.UseTabKey = False
        Me.grvRighe.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvRighe.OptionsView.ColumnAutoWidth = False
        Me.grvRighe.OptionsView.EnableAppearanceEvenRow = True
        Me.grvRighe.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvRighe.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvRighe.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvRighe.OptionsView.ShowGroupPanel = False
        '
        'xx_selriga
        '
        Me.xx_selriga.AppearanceCell.Options.UseBackColor = True
        Me.xx_selriga.AppearanceCell.Options.UseTextOptions = True
        Me.xx_selriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_selriga.Caption = "Seleziona"
        Me.xx_selriga.Enabled = True
        Me.xx_selriga.FieldName = "xx_selriga"
        Me.xx_selriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_selriga.Name = "xx_selriga"
        Me.xx_selriga.Visible = True
        Me.xx_selriga.VisibleIndex = 0
        '
        'mm_riga
        '
        Me.mm_riga.AppearanceCell.Options.UseBackColor = True
        Me.mm_riga.AppearanceCell.Options.UseTextOptions = True
        Me.mm_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_riga.Caption = "Riga"
        Me.mm_riga.Enabled = False
        Me.mm_riga.FieldName = "mm_riga"
        Me.mm_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_riga.Name = "mm_riga"
        Me.mm_riga.OptionsColumn.AllowEdit = False
        Me.mm_riga.OptionsColumn.ReadOnly = True
        Me.mm_riga.Visible = True
        Me.mm_riga.VisibleIndex = 1
        '
        'xx_idcoll
        '
        Me.xx_idcoll.AppearanceCell.Options.UseBackColor = True
        Me.xx_idcoll.AppearanceCell.Options.UseTextOptions = True
        Me.xx_idcoll.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_idcoll.Caption = "Collegamento riga FE"
        Me.xx_idcoll.Enabled = False
        Me.xx_idcoll.FieldName = "xx_idcoll"
        Me.xx_idcoll.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_idcoll.Name = "xx_idcoll"
        Me.xx_idcoll.OptionsColumn.AllowEdit = False
        Me.xx_idcoll.OptionsColumn.ReadOnly = True
        Me.xx_idcoll.Visible = True
        Me.xx_idcoll.VisibleIndex = 2
        '
        'mm_codart
        '
        Me.mm_codart.AppearanceCell.Options.UseBackColor = True
        Me.mm_codart.AppearanceCell.Options.UseTextOptions = True
        Me.mm_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_codart.Caption = "Cod. articolo"
        Me.mm_codart.Enabled = False
        Me.mm_codart.FieldName = "mm_codart"
        Me.mm_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_codart.Name = "mm_codart"
        Me.mm_codart.OptionsColumn.AllowEdit = False
        Me.mm_codart.OptionsColumn.ReadOnly = True
        Me.mm_codart.Visible = True
        Me.mm_codart.VisibleIndex = 3
        '
        'mm_fase
        '
        Me.mm_fase.AppearanceCell.Options.UseBackColor = True
        Me.mm_fase.AppearanceCell.Options.UseTextOptions = True
        Me.mm_fase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_fase.Caption = "Fase"
        Me.mm_fase.Enabled = False
        Me.mm_fase.FieldName = "mm_fase"
        Me.mm_fase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_fase.Name = "mm_fase"
        Me.mm_fase.OptionsColumn.AllowEdit = False
        Me.mm_fase.OptionsColumn.ReadOnly = True
        Me.mm_fase.Visible = True
        Me.mm_fase.VisibleIndex = 4
        '
        'mm_desart
        '
        Me.mm_desart.AppearanceCell.Options.UseBackColor = True
        Me.mm_desart.AppearanceCell.Options.UseTextOptions = True
        Me.mm_desart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_desart.Caption = "Descr. articolo"
        Me.mm_desart.Enabled = False
        Me.mm_desart.FieldName = "mm_desart"
        Me.mm_desart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_desart.Name = "mm_desart"
        Me.mm_desart.OptionsColumn.AllowEdit = False
        Me.mm_desart.OptionsColumn.ReadOnly = True
        Me.mm_desart.Visible = True
        Me.mm_desart.VisibleIndex = 5
        '
        'mm_ump
        '
        Me.mm_ump.AppearanceCell.Options.UseBackColor = True
        Me.mm_ump.AppearanceCell.Options.UseTextOptions = True
        Me.mm_ump.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_ump.Caption = "Un. mis. principale"
        Me.mm_ump.Enabled = False
        Me.mm_ump.FieldName = "mm_ump"
        Me.mm_ump.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_ump.Name = "mm_ump"
        Me.mm_ump.OptionsColumn.AllowEdit = False
        Me.mm_ump.OptionsColumn.ReadOnly = True
        Me.mm_ump.Visible = True
        Me.mm_ump.VisibleIndex = 6
        '
        'mm_quant
        '
        Me.mm_quant.AppearanceCell.Options.UseBackColor = True
        Me.mm_quant.AppearanceCell.Options.UseTextOptions = True
        Me.mm_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_quant.Caption = "Quant."
        Me.mm_quant.Enabled = True
        Me.mm_quant.FieldName = "mm_quant"
        Me.mm_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_quant.Name = "mm_quant"
        Me.mm_quant.Visible = True
        Me.mm_quant.VisibleIndex = 7
        '
        'mm_prezzo
        '
        Me.mm_prezzo.AppearanceCell.Options.UseBackColor = True
        Me.mm_prezzo.AppearanceCell.Options.UseTextOptions = True
        Me.mm_prezzo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_prezzo.Caption = "Prezzo"
        Me.mm_prezzo.Enabled = True
        Me.mm_prezzo.FieldName = "mm_prezzo"
        Me.mm_prezzo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_prezzo.Name = "mm_prezzo"
        Me.mm_prezzo.Visible = True
        Me.mm_prezzo.VisibleIndex = 8
        '
        'mm_prztot
        '
        Me.mm_prztot.AppearanceCell.Options.UseBackColor = True
        Me.mm_prztot.AppearanceCell.Options.UseTextOptions = True
        Me.mm_prztot.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_prztot.Caption = "Valore riga"
        Me.mm_prztot.Enabled = False
        Me.mm_prztot.FieldName = "mm_prztot"
        Me.mm_prztot.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_prztot.Name = "mm_prztot"
        Me.mm_prztot.OptionsColumn.AllowEdit = False
        Me.mm_prztot.OptionsColumn.ReadOnly = True
        Me.mm_prztot.Visible = True
        Me.mm_prztot.VisibleIndex = 9
        '
        'mm_codiva
        '
        Me.mm_codiva.AppearanceCell.Options.UseBackColor = True
        Me.mm_codiva.AppearanceCell.Options.UseTextOptions = True
        Me.mm_codiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_codiva.Caption = "Cod. IVA"
        Me.mm_codiva.Enabled = False
        Me.mm_codiva.FieldName = "mm_codiva"
        Me.mm_codiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_codiva.Name = "mm_codiva"
        Me.mm_codiva.OptionsColumn.AllowEdit = False
        Me.mm_codiva.OptionsColumn.ReadOnly = True
        Me.mm_codiva.Visible = True
        Me.mm_codiva.VisibleIndex = 10
        '
        'xx_codiva
        '
        Me.xx_codiva.AppearanceCell.Options.UseBackColor = True
        Me.xx_codiva.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codiva.Caption = "Descr. IVA"
        Me.xx_codiva.Enabled = False
        Me.xx_codiva.FieldName = "xx_codiva"
        Me.xx_codiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codiva.Name = "xx_codiva"
        Me.xx_codiva.OptionsColumn.AllowEdit = False
        Me.xx_codiva.OptionsColumn.ReadOnly = True
        Me.xx_codiva.Visible = True
        Me.xx_codiva.VisibleIndex = 11
        '
        'xx_aliq
        '
        Me.xx_aliq.AppearanceCell.Options.UseBackColor = True
        Me.xx_aliq.AppearanceCell.Options.UseTextOptions = True
        Me.xx_aliq.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_aliq.Caption = "Aliquota IVA"
        Me.xx_aliq.Enabled = False
        Me.xx_aliq.FieldName = "xx_aliq"
        Me.xx_aliq.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_aliq.Name = "xx_aliq"
        Me.xx_aliq.OptionsColumn.AllowEdit = False
        Me.xx_aliq.OptionsColumn.ReadOnly = True
        Me.xx_aliq.Visible = True
        Me.xx_aliq.VisibleIndex = 12
        '
        'mm_scont1
        '
        Me.mm_scont1.AppearanceCell.Options.UseBackColor = True
        Me.mm_scont1.AppearanceCell.Options.UseTextOptions = True
        Me.mm_scont1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_scont1.Caption = "Sconto 1"
        Me.mm_scont1.Enabled = False
        Me.mm_scont1.FieldName = "mm_scont1"
        Me.mm_scont1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_scont1.Name = "mm_scont1"
        Me.mm_scont1.OptionsColumn.AllowEdit = False
        Me.mm_scont1.OptionsColumn.ReadOnly = True
        Me.mm_scont1.Visible = True
        Me.mm_scont1.VisibleIndex = 13
        '
        'mm_scont2
        '
        Me.mm_scont2.AppearanceCell.Options.UseBackColor = True
        Me.mm_scont2.AppearanceCell.Options.UseTextOptions = True
        Me.mm_scont2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_scont2.Caption = "Sconto 2"
        Me.mm_scont2.Enabled = False
        Me.mm_scont2.FieldName = "mm_scont2"
        Me.mm_scont2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_scont2.Name = "mm_scont2"
        Me.mm_scont2.OptionsColumn.AllowEdit = False
        Me.mm_scont2.OptionsColumn.ReadOnly = True
        Me.mm_scont2.Visible = True
        Me.mm_scont2.VisibleIndex = 14
        '
        'mm_scont3
        '
        Me.mm_scont3.AppearanceCell.Options.UseBackColor = True
        Me.mm_scont3.AppearanceCell.Options.UseTextOptions = True
        Me.mm_scont3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_scont3.Caption = "Sconto 3"
        Me.mm_scont3.Enabled = False
        Me.mm_scont3.FieldName = "mm_scont3"
        Me.mm_scont3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_scont3.Name = "mm_scont3"
        Me.mm_scont3.OptionsColumn.AllowEdit = False
        Me.mm_scont3.OptionsColumn.ReadOnly = True
        Me.mm_scont3.Visible = True
        Me.mm_scont3.VisibleIndex = 15
        '
        'mm_scont4
        '
        Me.mm_scont4.AppearanceCell.Options.UseBackColor = True
        Me.mm_scont4.AppearanceCell.Options.UseTextOptions = True
        Me.mm_scont4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_scont4.Caption = "Sconto 4"
        Me.mm_scont4.Enabled = False
        Me.mm_scont4.FieldName = "mm_scont4"
        Me.mm_scont4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_scont4.Name = "mm_scont4"
        Me.mm_scont4.OptionsColumn.AllowEdit = False
        Me.mm_scont4.OptionsColumn.ReadOnly = True
        '
        'mm_scont5
        '
        Me.mm_scont5.AppearanceCell.Options.UseBackColor = True
        Me.mm_scont5.AppearanceCell.Options.UseTextOptions = True
        Me.mm_scont5.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_scont5.Caption = "Sconto 5"
        Me.mm_scont5.Enabled = False
        Me.mm_scont5.FieldName = "mm_scont5"
        Me.mm_scont5.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_scont5.Name = "mm_scont5"
        Me.mm_scont5.OptionsColumn.AllowEdit = False
        Me.mm_scont5.OptionsColumn.ReadOnly = True
        '
        'mm_scont6
        '
        Me.mm_scont6.AppearanceCell.Options.UseBackColor = True
        Me.mm_scont6.AppearanceCell.Options.UseTextOptions = True
        Me.mm_scont6.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_scont6.Caption = "Sconto 6"
        Me.mm_scont6.Enabled = False
        Me.mm_scont6.FieldName = "mm_scont6"
        Me.mm_scont6.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_scont6.Name = "mm_scont6"
        Me.mm_scont6.OptionsColumn.AllowEdit = False
        Me.mm_scont6.OptionsColumn.ReadOnly = True
        '
        'mm_stasino
        '
        Me.mm_stasino.AppearanceCell.Options.UseBackColor = True
        Me.mm_stasino.AppearanceCell.Options.UseTextOptions = True
        Me.mm_stasino.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_stasino.Caption = "Stampa riga"
        Me.mm_stasino.Enabled = False
        Me.mm_stasino.FieldName = "mm_stasino"
        Me.mm_stasino.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_stasino.Name = "mm_stasino"
        Me.mm_stasino.OptionsColumn.AllowEdit = False
        Me.mm_stasino.OptionsColumn.ReadOnly = True
        Me.mm_stasino.Visible = True
        Me.mm_stasino.VisibleIndex = 16
        '
        'mm_ortipo
        '
        Me.mm_ortipo.AppearanceCell.Options.UseBackColor = True
        Me.mm_ortipo.AppearanceCell.Options.UseTextOptions = True
        Me.mm_ortipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_ortipo.Caption = "Tipo ord."
        Me.mm_ortipo.Enabled = False
        Me.mm_ortipo.FieldName = "mm_ortipo"
        Me.mm_ortipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_ortipo.Name = "mm_ortipo"
        Me.mm_ortipo.OptionsColumn.AllowEdit = False
        Me.mm_ortipo.OptionsColumn.ReadOnly = True
        Me.mm_ortipo.Visible = True
        Me.mm_ortipo.VisibleIndex = 17
        '
        'mm_oranno
        '
        Me.mm_oranno.AppearanceCell.Options.UseBackColor = True
        Me.mm_oranno.AppearanceCell.Options.UseTextOptions = True
        Me.mm_oranno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_oranno.Caption = "Anno ord."
        Me.mm_oranno.Enabled = False
        Me.mm_oranno.FieldName = "mm_oranno"
        Me.mm_oranno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_oranno.Name = "mm_oranno"
        Me.mm_oranno.OptionsColumn.AllowEdit = False
        Me.mm_oranno.OptionsColumn.ReadOnly = True
        Me.mm_oranno.Visible = True
        Me.mm_oranno.VisibleIndex = 18
        '
        'mm_orserie
        '
        Me.mm_orserie.AppearanceCell.Options.UseBackColor = True
        Me.mm_orserie.AppearanceCell.Options.UseTextOptions = True
        Me.mm_orserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_orserie.Caption = "Serie ord."
        Me.mm_orserie.Enabled = False
        Me.mm_orserie.FieldName = "mm_orserie"
        Me.mm_orserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_orserie.Name = "mm_orserie"
        Me.mm_orserie.OptionsColumn.AllowEdit = False
        Me.mm_orserie.OptionsColumn.ReadOnly = True
        Me.mm_orserie.Visible = True
        Me.mm_orserie.VisibleIndex = 19
        '
        'mm_ornum
        '
        Me.mm_ornum.AppearanceCell.Options.UseBackColor = True
        Me.mm_ornum.AppearanceCell.Options.UseTextOptions = True
        Me.mm_ornum.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_ornum.Caption = "Num. ord."
        Me.mm_ornum.Enabled = False
        Me.mm_ornum.FieldName = "mm_ornum"
        Me.mm_ornum.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_ornum.Name = "mm_ornum"
        Me.mm_ornum.OptionsColumn.AllowEdit = False
        Me.mm_ornum.OptionsColumn.ReadOnly = True
        Me.mm_ornum.Visible = True
        Me.mm_ornum.VisibleIndex = 20
        '
        'mm_orriga
        '
        Me.mm_orriga.AppearanceCell.Options.UseBackColor = True
        Me.mm_orriga.AppearanceCell.Options.UseTextOptions = True
        Me.mm_orriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_orriga.Caption = "Riga ord."
        Me.mm_orriga.Enabled = False
        Me.mm_orriga.FieldName = "mm_orriga"
        Me.mm_orriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_orriga.Name = "mm_orriga"
        Me.mm_orriga.OptionsColumn.AllowEdit = False
        Me.mm_orriga.OptionsColumn.ReadOnly = True
        Me.mm_orriga.Visible = True
        Me.mm_orriga.VisibleIndex = 21
        '
        'mm_salcon
        '
        Me.mm_salcon.AppearanceCell.Options.UseBackColor = True
        Me.mm_salcon.AppearanceCell.Options.UseTextOptions = True
        Me.mm_salcon.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_salcon.Caption = "Saldo ordine"
        Me.mm_salcon.Enabled = True
        Me.mm_salcon.FieldName = "mm_salcon"
        Me.mm_salcon.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_salcon.Name = "mm_salcon"
        Me.mm_salcon.Visible = True
        Me.mm_salcon.VisibleIndex = 22
        '
        'xx_valoreriga
        '
        Me.xx_valoreriga.AppearanceCell.Options.UseBackColor = True
        Me.xx_valoreriga.AppearanceCell.Options.UseTextOptions = True
        Me.xx_valoreriga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_valoreriga.Caption = "Valore riga originario"
        Me.xx_valoreriga.Enabled = False
        Me.xx_valoreriga.FieldName = "xx_valoreriga"
        Me.xx_valoreriga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_valoreriga.Name = "xx_valoreriga"
        Me.xx_valoreriga.OptionsColumn.AllowEdit = False
        Me.xx_valoreriga.OptionsColumn.ReadOnly = True
        Me.xx_valoreriga.Visible = True
        Me.xx_valoreriga.VisibleIndex = 23
        '
        'xx_valoreres
        '
        Me.xx_valoreres.AppearanceCell.Options.UseBackColor = True
        Me.xx_valoreres.AppearanceCell.Options.UseTextOptions = True
        Me.xx_valoreres.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_valoreres.Caption = "Valore residuo da evadere"
        Me.xx_valoreres.Enabled = False
        Me.xx_valoreres.FieldName = "xx_valoreres"
        Me.xx_valoreres.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_valoreres.Name = "xx_valoreres"
        Me.xx_valoreres.OptionsColumn.AllowEdit = False
        Me.xx_valoreres.OptionsColumn.ReadOnly = True
        '
        'xx_qtaord
        '
        Me.xx_qtaord.AppearanceCell.Options.UseBackColor = True
        Me.xx_qtaord.AppearanceCell.Options.UseTextOptions = True
        Me.xx_qtaord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_qtaord.Caption = "Qta ordinata"
        Me.xx_qtaord.Enabled = False
        Me.xx_qtaord.FieldName = "xx_qtaord"
        Me.xx_qtaord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_qtaord.Name = "xx_qtaord"
        Me.xx_qtaord.OptionsColumn.AllowEdit = False
        Me.xx_qtaord.OptionsColumn.ReadOnly = True
        '
        'pnCorpoFE
        '
        Me.pnCorpoFE.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCorpoFE.Controls.Add(Me.grRigheFE)
        Me.pnCorpoFE.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnCorpoFE.Location = New System.Drawing.Point(2, 51)
        Me.pnCorpoFE.Name = "pnCorpoFE"
        Me.pnCorpoFE.Size = New System.Drawing.Size(204, 195)
        '
        'pnTop1
        '
        Me.pnTop1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop1.Controls.Add(Me.lbFtElettr)
        Me.pnTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop1.Location = New System.Drawing.Point(2, 23)
        Me.pnTop1.Name = "pnTop1"
        Me.pnTop1.Size = New System.Drawing.Size(472, 28)
        '
        'lbFtElettr
        '
        Me.lbFtElettr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbFtElettr.AutoEllipsis = True
        Me.lbFtElettr.BackColor = System.Drawing.Color.Transparent
        Me.lbFtElettr.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbFtElettr.Location = New System.Drawing.Point(4, 3)
        Me.lbFtElettr.Name = "lbFtElettr"
        Me.lbFtElettr.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
        Me.lbFtElettr.Size = New System.Drawing.Size(460, 20)
        Me.lbFtElettr.UseMnemonic = False
        '
        'pnIva
        '
        Me.pnIva.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnIva.Controls.Add(Me.fmIva)
        Me.pnIva.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnIva.Location = New System.Drawing.Point(0, 248)
        Me.pnIva.Name = "pnIva"
        Me.pnIva.Size = New System.Drawing.Size(476, 172)
        '
        'fmIva
        '
        Me.fmIva.AllowDrop = True
        Me.fmIva.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmIva.Appearance.Options.UseBackColor = True
        Me.fmIva.Controls.Add(Me.spSplitterIva)
        Me.fmIva.Controls.Add(Me.pnIvaRighe)
        Me.fmIva.Controls.Add(Me.pnIvaFe)
        Me.fmIva.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmIva.Location = New System.Drawing.Point(0, 0)
        Me.fmIva.Name = "fmIva"
        Me.fmIva.Size = New System.Drawing.Size(476, 172)
        Me.fmIva.Text = "CASTELLETTO IVA FATTURA ELETTR. / DOC. DI MAGAZZINO "
        '
        'spSplitterIva
        '
        Me.spSplitterIva.Location = New System.Drawing.Point(209, 23)
        Me.spSplitterIva.Name = "spSplitterIva"
        Me.spSplitterIva.Size = New System.Drawing.Size(3, 147)
        Me.spSplitterIva.TabIndex = 2
        Me.spSplitterIva.TabStop = False
        '
        'pnIvaRighe
        '
        Me.pnIvaRighe.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnIvaRighe.Controls.Add(Me.grIva)
        Me.pnIvaRighe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnIvaRighe.Location = New System.Drawing.Point(209, 23)
        Me.pnIvaRighe.Name = "pnIvaRighe"
        Me.pnIvaRighe.Size = New System.Drawing.Size(265, 147)
        '
        'grIva
        '
        Me.grIva.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grIva.Location = New System.Drawing.Point(0, 0)
        Me.grIva.MainView = Me.grvIva
        Me.grIva.Name = "grIva"
        Me.grIva.NTSNoRidimensionamentoUltimaColonna = False
        Me.grIva.Size = New System.Drawing.Size(265, 147)
        Me.grIva.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvIva})
        '
        'grvIva
        '
        Me.grvIva.ActiveFilterEnabled = False
        Me.grvIva.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tm_codiva, Me.xx_desciva, Me.tm_aliq, Me.tm_imponib, Me.tm_iva})
        Me.grvIva.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvIva.Enabled = True
        Me.grvIva.GridControl = Me.grIva
        Me.grvIva.Name = "grvIva"
        Me.grvIva.OptionsCustomization.AllowRowSizing = True
        Me.grvIva.OptionsFilter.AllowFilterEditor = False
        Me.grvIva.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvIva.OptionsNavigation.UseTabKey = False
        Me.grvIva.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvIva.OptionsView.ColumnAutoWidth = False
        Me.grvIva.OptionsView.EnableAppearanceEvenRow = True
        Me.grvIva.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvIva.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvIva.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvIva.OptionsView.ShowGroupPanel = False
        '
        'tm_codiva
        '
        Me.tm_codiva.AppearanceCell.Options.UseBackColor = True
        Me.tm_codiva.AppearanceCell.Options.UseTextOptions = True
        Me.tm_codiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_codiva.Caption = "Cod. IVA"
        Me.tm_codiva.Enabled = True
        Me.tm_codiva.FieldName = "tm_codiva"
        Me.tm_codiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_codiva.Name = "tm_codiva"
        Me.tm_codiva.Visible = True
        Me.tm_codiva.VisibleIndex = 0
        '
        'xx_desciva
        '
        Me.xx_desciva.AppearanceCell.Options.UseBackColor = True
        Me.xx_desciva.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desciva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_desciva.Caption = "Descr. IVA"
        Me.xx_desciva.Enabled = True
        Me.xx_desciva.FieldName = "xx_desciva"
        Me.xx_desciva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desciva.Name = "xx_desciva"
        Me.xx_desciva.Visible = True
        Me.xx_desciva.VisibleIndex = 1
        '
        'tm_aliq
        '
        Me.tm_aliq.AppearanceCell.Options.UseBackColor = True
        Me.tm_aliq.AppearanceCell.Options.UseTextOptions = True
        Me.tm_aliq.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_aliq.Caption = "Aliquota"
        Me.tm_aliq.Enabled = True
        Me.tm_aliq.FieldName = "tm_aliq"
        Me.tm_aliq.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_aliq.Name = "tm_aliq"
        Me.tm_aliq.Visible = True
        Me.tm_aliq.VisibleIndex = 2
        '
        'tm_imponib
        '
        Me.tm_imponib.AppearanceCell.Options.UseBackColor = True
        Me.tm_imponib.AppearanceCell.Options.UseTextOptions = True
        Me.tm_imponib.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_imponib.Caption = "Imponibile"
        Me.tm_imponib.Enabled = True
        Me.tm_imponib.FieldName = "tm_imponib"
        Me.tm_imponib.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_imponib.Name = "tm_imponib"
        Me.tm_imponib.Visible = True
        Me.tm_imponib.VisibleIndex = 3
        '
        'tm_iva
        '
        Me.tm_iva.AppearanceCell.Options.UseBackColor = True
        Me.tm_iva.AppearanceCell.Options.UseTextOptions = True
        Me.tm_iva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tm_iva.Caption = "Imposta"
        Me.tm_iva.Enabled = True
        Me.tm_iva.FieldName = "tm_iva"
        Me.tm_iva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_iva.Name = "tm_iva"
        Me.tm_iva.Visible = True
        Me.tm_iva.VisibleIndex = 4
        '
        'pnIvaFe
        '
        Me.pnIvaFe.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnIvaFe.Controls.Add(Me.grIvaFe)
        Me.pnIvaFe.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnIvaFe.Location = New System.Drawing.Point(2, 23)
        Me.pnIvaFe.Name = "pnIvaFe"
        Me.pnIvaFe.Size = New System.Drawing.Size(207, 147)
        '
        'grIvaFe
        '
        Me.grIvaFe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grIvaFe.Location = New System.Drawing.Point(0, 0)
        Me.grIvaFe.MainView = Me.grvIvaFe
        Me.grIvaFe.Name = "grIvaFe"
        Me.grIvaFe.NTSNoRidimensionamentoUltimaColonna = False
        Me.grIvaFe.Size = New System.Drawing.Size(207, 147)
        Me.grIvaFe.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvIvaFe})
        '
        'grvIvaFe
        '
        Me.grvIvaFe.ActiveFilterEnabled = False
        Me.grvIvaFe.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ri_codivabus, Me.ri_aliq, Me.ri_natura, Me.ri_imponib, Me.ri_iva, Me.ri_esigib, Me.ri_arrotond})
        Me.grvIvaFe.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvIvaFe.Enabled = True
        Me.grvIvaFe.GridControl = Me.grIvaFe
        Me.grvIvaFe.Name = "grvIvaFe"
        Me.grvIvaFe.OptionsCustomization.AllowRowSizing = True
        Me.grvIvaFe.OptionsFilter.AllowFilterEditor = False
        Me.grvIvaFe.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvIvaFe.OptionsNavigation.UseTabKey = False
        Me.grvIvaFe.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvIvaFe.OptionsView.ColumnAutoWidth = False
        Me.grvIvaFe.OptionsView.EnableAppearanceEvenRow = True
        Me.grvIvaFe.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvIvaFe.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvIvaFe.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvIvaFe.OptionsView.ShowGroupPanel = False
        '
        'ri_codivabus
        '
        Me.ri_codivabus.AppearanceCell.Options.UseBackColor = True
        Me.ri_codivabus.AppearanceCell.Options.UseTextOptions = True
        Me.ri_codivabus.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ri_codivabus.Caption = "Cod. IVA Business"
        Me.ri_codivabus.Enabled = True
        Me.ri_codivabus.FieldName = "ri_codivabus"
        Me.ri_codivabus.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_codivabus.Name = "ri_codivabus"
        Me.ri_codivabus.Visible = True
        Me.ri_codivabus.VisibleIndex = 0
        '
        'ri_aliq
        '
        Me.ri_aliq.AppearanceCell.Options.UseBackColor = True
        Me.ri_aliq.AppearanceCell.Options.UseTextOptions = True
        Me.ri_aliq.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ri_aliq.Caption = "Aliquota"
        Me.ri_aliq.Enabled = True
        Me.ri_aliq.FieldName = "ri_aliq"
        Me.ri_aliq.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_aliq.Name = "ri_aliq"
        Me.ri_aliq.Visible = True
        Me.ri_aliq.VisibleIndex = 1
        '
        'ri_natura
        '
        Me.ri_natura.AppearanceCell.Options.UseBackColor = True
        Me.ri_natura.AppearanceCell.Options.UseTextOptions = True
        Me.ri_natura.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ri_natura.Caption = "Natura"
        Me.ri_natura.Enabled = True
        Me.ri_natura.FieldName = "ri_natura"
        Me.ri_natura.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_natura.Name = "ri_natura"
        Me.ri_natura.Visible = True
        Me.ri_natura.VisibleIndex = 2
        '
        'ri_imponib
        '
        Me.ri_imponib.AppearanceCell.Options.UseBackColor = True
        Me.ri_imponib.AppearanceCell.Options.UseTextOptions = True
        Me.ri_imponib.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ri_imponib.Caption = "Imponibile"
        Me.ri_imponib.Enabled = True
        Me.ri_imponib.FieldName = "ri_imponib"
        Me.ri_imponib.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_imponib.Name = "ri_imponib"
        Me.ri_imponib.Visible = True
        Me.ri_imponib.VisibleIndex = 3
        '
        'ri_iva
        '
        Me.ri_iva.AppearanceCell.Options.UseBackColor = True
        Me.ri_iva.AppearanceCell.Options.UseTextOptions = True
        Me.ri_iva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ri_iva.Caption = "Imposta"
        Me.ri_iva.Enabled = True
        Me.ri_iva.FieldName = "ri_iva"
        Me.ri_iva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_iva.Name = "ri_iva"
        Me.ri_iva.Visible = True
        Me.ri_iva.VisibleIndex = 4
        '
        'ri_esigib
        '
        Me.ri_esigib.AppearanceCell.Options.UseBackColor = True
        Me.ri_esigib.AppearanceCell.Options.UseTextOptions = True
        Me.ri_esigib.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ri_esigib.Caption = "Esigibilità"
        Me.ri_esigib.Enabled = True
        Me.ri_esigib.FieldName = "ri_esigib"
        Me.ri_esigib.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_esigib.Name = "ri_esigib"
        Me.ri_esigib.Visible = True
        Me.ri_esigib.VisibleIndex = 5
        '
        'ri_arrotond
        '
        Me.ri_arrotond.AppearanceCell.Options.UseBackColor = True
        Me.ri_arrotond.AppearanceCell.Options.UseTextOptions = True
        Me.ri_arrotond.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ri_arrotond.Caption = "Arrotondamento"
        Me.ri_arrotond.Enabled = True
        Me.ri_arrotond.FieldName = "ri_arrotond"
        Me.ri_arrotond.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ri_arrotond.Name = "ri_arrotond"
        Me.ri_arrotond.Visible = True
        Me.ri_arrotond.VisibleIndex = 6
        '
        'pnTesta
        '
        Me.pnTesta.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTesta.Controls.Add(Me.fmTesta)
        Me.pnTesta.Location = New System.Drawing.Point(4, 42)
        Me.pnTesta.Name = "pnTesta"
        Me.pnTesta.Size = New System.Drawing.Size(512, 436)
        '
        'pnRighe
        '
        Me.pnRighe.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnRighe.Controls.Add(Me.spSplitterH)
        Me.pnRighe.Controls.Add(Me.fmRighe)
        Me.pnRighe.Controls.Add(Me.pnIva)
        Me.pnRighe.Controls.Add(Me.pnBottom1)
        Me.pnRighe.Location = New System.Drawing.Point(196, 42)
        Me.pnRighe.Name = "pnRighe"
        Me.pnRighe.Size = New System.Drawing.Size(476, 456)
        '
        'spSplitterH
        '
        Me.spSplitterH.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.spSplitterH.Location = New System.Drawing.Point(0, 245)
        Me.spSplitterH.Name = "spSplitterH"
        Me.spSplitterH.Size = New System.Drawing.Size(476, 3)
        Me.spSplitterH.TabIndex = 3
        Me.spSplitterH.TabStop = False
        '
        'xx_przord
        '
        Me.xx_przord.AppearanceCell.Options.UseBackColor = True
        Me.xx_przord.AppearanceCell.Options.UseTextOptions = True
        Me.xx_przord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_przord.Caption = "Prezzo ordine"
        Me.xx_przord.Enabled = False
        Me.xx_przord.FieldName = "xx_przord"
        Me.xx_przord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_przord.Name = "xx_przord"
        Me.xx_przord.OptionsColumn.AllowEdit = False
        Me.xx_przord.OptionsColumn.ReadOnly = True
        '
        'FRMVENUFE
        '
        Me.ClientSize = New System.Drawing.Size(684, 511)
        Me.Controls.Add(Me.pnTesta)
        Me.Controls.Add(Me.pnRighe)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMVENUFE"
        Me.Text = "NUOVO DA FATTURA ELETTRONICA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grRigheFE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvRigheFE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grTesta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvTesta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        CType(Me.pnBottom1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom1.ResumeLayout(False)
        CType(Me.fmTesta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTesta.ResumeLayout(False)
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRight.ResumeLayout(False)
        CType(Me.edFedatiOrd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        CType(Me.ckConsideraDifferiti.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckStampaVideoFE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEt_conto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmRighe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmRighe.ResumeLayout(False)
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCorpo.ResumeLayout(False)
        CType(Me.grRighe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCorpoFE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCorpoFE.ResumeLayout(False)
        CType(Me.pnTop1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop1.ResumeLayout(False)
        CType(Me.pnIva, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnIva.ResumeLayout(False)
        CType(Me.fmIva, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmIva.ResumeLayout(False)
        CType(Me.pnIvaRighe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnIvaRighe.ResumeLayout(False)
        CType(Me.grIva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvIva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnIvaFe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnIvaFe.ResumeLayout(False)
        CType(Me.grIvaFe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvIvaFe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTesta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTesta.ResumeLayout(False)
        CType(Me.pnRighe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRighe.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
