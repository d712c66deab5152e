Partial Public Class FRMDBNMRP
    Inherits SytaVan.FRM__CHIL

#Region " Windows Form Designer generated code "

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMDBNMRP))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbLivPrec = New SytaVan.NTSBarButtonItem
        Me.tlbLivSucc = New SytaVan.NTSBarButtonItem
        Me.tlbCreaGrafico = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbApriDoc = New SytaVan.NTSBarMenuItem
        Me.tlbLegenda = New SytaVan.NTSBarMenuItem
        Me.tlbAutoCreaGrafico = New SytaVan.NTSBarMenuItem
        Me.tlbImpostaStampante = New SytaVan.NTSBarMenuItem
        Me.tlbStampa = New SytaVan.NTSBarButtonItem
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.grDocs = New SytaVan.NTSGrid
        Me.grvDocs = New SytaVan.NTSGridView
        Me.dxx_visto = New SytaVan.NTSGridColumn
        Me.dxx_dstipork = New SytaVan.NTSGridColumn
        Me.dxx_canc = New SytaVan.NTSGridColumn
        Me.dxx_ident = New SytaVan.NTSGridColumn
        Me.dtta_quant = New SytaVan.NTSGridColumn
        Me.dxx_qtaord = New SytaVan.NTSGridColumn
        Me.dmo_quaeva = New SytaVan.NTSGridColumn
        Me.dmo_flevas = New SytaVan.NTSGridColumn
        Me.dmo_quapre = New SytaVan.NTSGridColumn
        Me.dmo_flevapre = New SytaVan.NTSGridColumn
        Me.dxx_qtares = New SytaVan.NTSGridColumn
        Me.dtta_codmaga = New SytaVan.NTSGridColumn
        Me.dxx_codmaga = New SytaVan.NTSGridColumn
        Me.dtta_commeca = New SytaVan.NTSGridColumn
        Me.dxx_commeca = New SytaVan.NTSGridColumn
        Me.dxx_datcons = New SytaVan.NTSGridColumn
        Me.dxx_datord = New SytaVan.NTSGridColumn
        Me.dxx_conto = New SytaVan.NTSGridColumn
        Me.dxx_desconto = New SytaVan.NTSGridColumn
        Me.dtta_tctaglia = New SytaVan.NTSGridColumn
        Me.ixx_dstipork = New SytaVan.NTSGridColumn
        Me.ixx_canc = New SytaVan.NTSGridColumn
        Me.ixx_ident = New SytaVan.NTSGridColumn
        Me.itta_quant = New SytaVan.NTSGridColumn
        Me.ixx_qtaord = New SytaVan.NTSGridColumn
        Me.imo_quaeva = New SytaVan.NTSGridColumn
        Me.imo_flevas = New SytaVan.NTSGridColumn
        Me.imo_quapre = New SytaVan.NTSGridColumn
        Me.imo_flevapre = New SytaVan.NTSGridColumn
        Me.ixx_qtares = New SytaVan.NTSGridColumn
        Me.itta_codmaga = New SytaVan.NTSGridColumn
        Me.ixx_codmaga = New SytaVan.NTSGridColumn
        Me.itta_commeca = New SytaVan.NTSGridColumn
        Me.ixx_commeca = New SytaVan.NTSGridColumn
        Me.ixx_datcons = New SytaVan.NTSGridColumn
        Me.ixx_datord = New SytaVan.NTSGridColumn
        Me.ixx_conto = New SytaVan.NTSGridColumn
        Me.ixx_desconto = New SytaVan.NTSGridColumn
        Me.itta_tctaglia = New SytaVan.NTSGridColumn
        Me.lbTagliaLabel = New SytaVan.NTSLabel
        Me.edTaglia = New SytaVan.NTSTextBoxStr
        Me.lbFase = New SytaVan.NTSLabel
        Me.edFase = New SytaVan.NTSTextBoxNum
        Me.lbFaseLabel = New SytaVan.NTSLabel
        Me.lbArticolo = New SytaVan.NTSLabel
        Me.edArticolo = New SytaVan.NTSTextBoxStr
        Me.lbArticoloLabel = New SytaVan.NTSLabel
        Me.cbDirezione = New SytaVan.NTSComboBox
        Me.lbDirezione = New SytaVan.NTSLabel
        Me.tsNmrp = New SytaVan.NTSTabControl
        Me.NtsTabPage3 = New SytaVan.NTSTabPage
        Me.pnTab3 = New SytaVan.NTSPanel
        Me.lbCaption = New SytaVan.NTSLabel
        Me.lbOrdDisp = New SytaVan.NTSLabel
        Me.lbImpFabb = New SytaVan.NTSLabel
        Me.pnFlussoGrafico = New SytaVan.NTSPanel
        Me.pnFldo = New SytaVan.NTSPanel
        Me.pnNodi = New SytaVan.NTSPanel
        Me.lbMemo = New SytaVan.NTSLabel
        Me.HScrool = New SytaVan.NTSHScrollBar
        Me.VScrool = New SytaVan.NTSVScrollBar
        Me.pnFlussoTopDx = New SytaVan.NTSPanel
        Me.grOrd = New SytaVan.NTSGrid
        Me.grvOrd = New SytaVan.NTSGridView
        Me.oxx_tipork = New SytaVan.NTSGridColumn
        Me.oxx_ident = New SytaVan.NTSGridColumn
        Me.ocodart = New SytaVan.NTSGridColumn
        Me.oar_descr = New SytaVan.NTSGridColumn
        Me.ofase = New SytaVan.NTSGridColumn
        Me.oaf_descr = New SytaVan.NTSGridColumn
        Me.oxx_qtaord = New SytaVan.NTSGridColumn
        Me.oxx_quaeva = New SytaVan.NTSGridColumn
        Me.omo_flevas = New SytaVan.NTSGridColumn
        Me.oxx_qtapre = New SytaVan.NTSGridColumn
        Me.omo_flevapre = New SytaVan.NTSGridColumn
        Me.oxx_qtares = New SytaVan.NTSGridColumn
        Me.ocodmaga = New SytaVan.NTSGridColumn
        Me.oxx_codmaga = New SytaVan.NTSGridColumn
        Me.ocommeca = New SytaVan.NTSGridColumn
        Me.oxx_descomme = New SytaVan.NTSGridColumn
        Me.odatcons = New SytaVan.NTSGridColumn
        Me.odatord = New SytaVan.NTSGridColumn
        Me.oconto = New SytaVan.NTSGridColumn
        Me.oxx_desconto = New SytaVan.NTSGridColumn
        Me.otctaglia = New SytaVan.NTSGridColumn
        Me.pnFlussoTopSx = New SytaVan.NTSPanel
        Me.grImp = New SytaVan.NTSGrid
        Me.grvImp = New SytaVan.NTSGridView
        Me.NtsTabPage1 = New SytaVan.NTSTabPage
        Me.pnTab1 = New SytaVan.NTSPanel
        Me.fmImpegno = New SytaVan.NTSGroupBox
        Me.ckIm10 = New SytaVan.NTSCheckBox
        Me.ckIm9 = New SytaVan.NTSCheckBox
        Me.ckIm8 = New SytaVan.NTSCheckBox
        Me.ckIm7 = New SytaVan.NTSCheckBox
        Me.ckIm6 = New SytaVan.NTSCheckBox
        Me.ckIm5 = New SytaVan.NTSCheckBox
        Me.ckIm4 = New SytaVan.NTSCheckBox
        Me.ckIm3 = New SytaVan.NTSCheckBox
        Me.ckIm2 = New SytaVan.NTSCheckBox
        Me.ckIm1 = New SytaVan.NTSCheckBox
        Me.fmOrdine = New SytaVan.NTSGroupBox
        Me.ckOr8 = New SytaVan.NTSCheckBox
        Me.ckOr7 = New SytaVan.NTSCheckBox
        Me.ckOr6 = New SytaVan.NTSCheckBox
        Me.ckOr5 = New SytaVan.NTSCheckBox
        Me.ckOr4 = New SytaVan.NTSCheckBox
        Me.ckOr3 = New SytaVan.NTSCheckBox
        Me.ckOr2 = New SytaVan.NTSCheckBox
        Me.ckOr1 = New SytaVan.NTSCheckBox
        Me.ckEscludi = New SytaVan.NTSCheckBox
        Me.lbAdata = New SytaVan.NTSLabel
        Me.lbDadata = New SytaVan.NTSLabel
        Me.edAdata = New SytaVan.NTSTextBoxData
        Me.edDadata = New SytaVan.NTSTextBoxData
        Me.lbCommeca = New SytaVan.NTSLabel
        Me.edCommeca = New SytaVan.NTSTextBoxNum
        Me.lbCommecaLabel = New SytaVan.NTSLabel
        Me.lbMagaz = New SytaVan.NTSLabel
        Me.edMagaz = New SytaVan.NTSTextBoxNum
        Me.lbMagazLabel = New SytaVan.NTSLabel
        Me.lbLastElab = New SytaVan.NTSLabel
        Me.NtsTabPage2 = New SytaVan.NTSTabPage
        Me.pnTab2 = New SytaVan.NTSPanel
        Me.codditt = New SytaVan.NTSGridColumn
        Me.tb_codzone = New SytaVan.NTSGridColumn
        Me.tb_deszone = New SytaVan.NTSGridColumn
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTaglia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edFase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edArticolo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbDirezione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsNmrp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsNmrp.SuspendLayout()
        Me.NtsTabPage3.SuspendLayout()
        CType(Me.pnTab3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTab3.SuspendLayout()
        CType(Me.pnFlussoGrafico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFlussoGrafico.SuspendLayout()
        CType(Me.pnFldo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFldo.SuspendLayout()
        CType(Me.pnNodi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnNodi.SuspendLayout()
        CType(Me.pnFlussoTopDx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFlussoTopDx.SuspendLayout()
        CType(Me.grOrd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvOrd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnFlussoTopSx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFlussoTopSx.SuspendLayout()
        CType(Me.grImp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvImp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage1.SuspendLayout()
        CType(Me.pnTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTab1.SuspendLayout()
        CType(Me.fmImpegno, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmImpegno.SuspendLayout()
        CType(Me.ckIm10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckIm9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckIm8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckIm7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckIm6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckIm5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckIm4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckIm3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckIm2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckIm1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmOrdine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmOrdine.SuspendLayout()
        CType(Me.ckOr8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOr7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOr6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOr5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOr4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOr3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOr2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOr1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEscludi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAdata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDadata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCommeca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edMagaz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage2.SuspendLayout()
        CType(Me.pnTab2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTab2.SuspendLayout()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbGuida, Me.tlbEsci, Me.tlbZoom, Me.tlbStrumenti, Me.tlbLegenda, Me.tlbLivPrec, Me.tlbLivSucc, Me.tlbApriDoc, Me.tlbAutoCreaGrafico, Me.tlbCreaGrafico, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbImpostaStampante})
        Me.NtsBarManager1.MaxItemId = 26
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbLivPrec, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbLivSucc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCreaGrafico, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 13
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbLivPrec
        '
        Me.tlbLivPrec.Caption = "Livello precedente"
        Me.tlbLivPrec.Glyph = CType(resources.GetObject("tlbLivPrec.Glyph"), System.Drawing.Image)
        Me.tlbLivPrec.GlyphPath = ""
        Me.tlbLivPrec.Id = 18
        Me.tlbLivPrec.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys))
        Me.tlbLivPrec.Name = "tlbLivPrec"
        Me.tlbLivPrec.Visible = True
        '
        'tlbLivSucc
        '
        Me.tlbLivSucc.Caption = "Livello successivo"
        Me.tlbLivSucc.Glyph = CType(resources.GetObject("tlbLivSucc.Glyph"), System.Drawing.Image)
        Me.tlbLivSucc.GlyphPath = ""
        Me.tlbLivSucc.Id = 19
        Me.tlbLivSucc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys))
        Me.tlbLivSucc.Name = "tlbLivSucc"
        Me.tlbLivSucc.Visible = True
        '
        'tlbCreaGrafico
        '
        Me.tlbCreaGrafico.Caption = "Crea grafico"
        Me.tlbCreaGrafico.Glyph = CType(resources.GetObject("tlbCreaGrafico.Glyph"), System.Drawing.Image)
        Me.tlbCreaGrafico.GlyphPath = ""
        Me.tlbCreaGrafico.Id = 22
        Me.tlbCreaGrafico.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F7)
        Me.tlbCreaGrafico.Name = "tlbCreaGrafico"
        Me.tlbCreaGrafico.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 15
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbLegenda), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAutoCreaGrafico), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante, True)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbApriDoc
        '
        Me.tlbApriDoc.Caption = "Apri ordine / impegno"
        Me.tlbApriDoc.GlyphPath = ""
        Me.tlbApriDoc.Id = 20
        Me.tlbApriDoc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys))
        Me.tlbApriDoc.Name = "tlbApriDoc"
        Me.tlbApriDoc.NTSIsCheckBox = False
        Me.tlbApriDoc.Visible = True
        '
        'tlbLegenda
        '
        Me.tlbLegenda.Caption = "Legenda"
        Me.tlbLegenda.GlyphPath = ""
        Me.tlbLegenda.Id = 17
        Me.tlbLegenda.Name = "tlbLegenda"
        Me.tlbLegenda.NTSIsCheckBox = False
        Me.tlbLegenda.Visible = True
        '
        'tlbAutoCreaGrafico
        '
        Me.tlbAutoCreaGrafico.Caption = "Crea grafico automaticamente"
        Me.tlbAutoCreaGrafico.GlyphPath = ""
        Me.tlbAutoCreaGrafico.Id = 21
        Me.tlbAutoCreaGrafico.Name = "tlbAutoCreaGrafico"
        Me.tlbAutoCreaGrafico.NTSIsCheckBox = True
        Me.tlbAutoCreaGrafico.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta stampante"
        Me.tlbImpostaStampante.GlyphPath = ""
        Me.tlbImpostaStampante.Id = 25
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.NTSIsCheckBox = False
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.GlyphPath = ""
        Me.tlbStampa.Id = 23
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "Stampa video"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.GlyphPath = ""
        Me.tlbStampaVideo.Id = 24
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 11
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'grDocs
        '
        Me.grDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grDocs.EmbeddedNavigator.Name = ""
        Me.grDocs.Location = New System.Drawing.Point(0, 0)
        Me.grDocs.MainView = Me.grvDocs
        Me.grDocs.Name = "grDocs"
        Me.grDocs.Size = New System.Drawing.Size(629, 384)
        Me.grDocs.TabIndex = 5
        Me.grDocs.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvDocs})
        '
        'grvDocs
        '
        Me.grvDocs.ActiveFilterEnabled = False
        Me.grvDocs.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.dxx_visto, Me.dxx_dstipork, Me.dxx_canc, Me.dxx_ident, Me.dtta_quant, Me.dxx_qtaord, Me.dmo_quaeva, Me.dmo_flevas, Me.dmo_quapre, Me.dmo_flevapre, Me.dxx_qtares, Me.dtta_codmaga, Me.dxx_codmaga, Me.dtta_commeca, Me.dxx_commeca, Me.dxx_datcons, Me.dxx_datord, Me.dxx_conto, Me.dxx_desconto, Me.dtta_tctaglia})
        Me.grvDocs.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvDocs.Enabled = True
        Me.grvDocs.GridControl = Me.grDocs
        Me.grvDocs.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleIfExpanded
        Me.grvDocs.MinRowHeight = 14
        Me.grvDocs.Name = "grvDocs"
        Me.grvDocs.NTSAllowDelete = True
        Me.grvDocs.NTSAllowInsert = True
        Me.grvDocs.NTSAllowUpdate = True
        Me.grvDocs.NTSMenuContext = Nothing
        Me.grvDocs.OptionsCustomization.AllowRowSizing = True
        Me.grvDocs.OptionsFilter.AllowFilterEditor = False
        Me.grvDocs.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvDocs.OptionsNavigation.UseTabKey = False
        Me.grvDocs.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvDocs.OptionsView.ColumnAutoWidth = False
        Me.grvDocs.OptionsView.EnableAppearanceEvenRow = True
        Me.grvDocs.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvDocs.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvDocs.OptionsView.ShowGroupPanel = False
        Me.grvDocs.RowHeight = 16
        '
        'dxx_visto
        '
        Me.dxx_visto.AppearanceCell.Options.UseBackColor = True
        Me.dxx_visto.AppearanceCell.Options.UseTextOptions = True
        Me.dxx_visto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dxx_visto.Caption = "Visto"
        Me.dxx_visto.Enabled = True
        Me.dxx_visto.FieldName = "dxx_visto"
        Me.dxx_visto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dxx_visto.Name = "dxx_visto"
        Me.dxx_visto.NTSRepositoryComboBox = Nothing
        Me.dxx_visto.NTSRepositoryItemCheck = Nothing
        Me.dxx_visto.NTSRepositoryItemMemo = Nothing
        Me.dxx_visto.NTSRepositoryItemText = Nothing
        Me.dxx_visto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dxx_visto.OptionsFilter.AllowFilter = False
        Me.dxx_visto.Visible = True
        Me.dxx_visto.VisibleIndex = 0
        '
        'dxx_dstipork
        '
        Me.dxx_dstipork.AppearanceCell.Options.UseBackColor = True
        Me.dxx_dstipork.AppearanceCell.Options.UseTextOptions = True
        Me.dxx_dstipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dxx_dstipork.Caption = "Tipo"
        Me.dxx_dstipork.Enabled = True
        Me.dxx_dstipork.FieldName = "dxx_dstipork"
        Me.dxx_dstipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dxx_dstipork.Name = "dxx_dstipork"
        Me.dxx_dstipork.NTSRepositoryComboBox = Nothing
        Me.dxx_dstipork.NTSRepositoryItemCheck = Nothing
        Me.dxx_dstipork.NTSRepositoryItemMemo = Nothing
        Me.dxx_dstipork.NTSRepositoryItemText = Nothing
        Me.dxx_dstipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dxx_dstipork.OptionsFilter.AllowFilter = False
        Me.dxx_dstipork.Visible = True
        Me.dxx_dstipork.VisibleIndex = 1
        '
        'dxx_canc
        '
        Me.dxx_canc.AppearanceCell.Options.UseBackColor = True
        Me.dxx_canc.AppearanceCell.Options.UseTextOptions = True
        Me.dxx_canc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dxx_canc.Caption = "Canc."
        Me.dxx_canc.Enabled = True
        Me.dxx_canc.FieldName = "dxx_canc"
        Me.dxx_canc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dxx_canc.Name = "dxx_canc"
        Me.dxx_canc.NTSRepositoryComboBox = Nothing
        Me.dxx_canc.NTSRepositoryItemCheck = Nothing
        Me.dxx_canc.NTSRepositoryItemMemo = Nothing
        Me.dxx_canc.NTSRepositoryItemText = Nothing
        Me.dxx_canc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dxx_canc.OptionsFilter.AllowFilter = False
        Me.dxx_canc.Visible = True
        Me.dxx_canc.VisibleIndex = 2
        '
        'dxx_ident
        '
        Me.dxx_ident.AppearanceCell.Options.UseBackColor = True
        Me.dxx_ident.AppearanceCell.Options.UseTextOptions = True
        Me.dxx_ident.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dxx_ident.Caption = "Identificativo"
        Me.dxx_ident.Enabled = True
        Me.dxx_ident.FieldName = "dxx_ident"
        Me.dxx_ident.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dxx_ident.Name = "dxx_ident"
        Me.dxx_ident.NTSRepositoryComboBox = Nothing
        Me.dxx_ident.NTSRepositoryItemCheck = Nothing
        Me.dxx_ident.NTSRepositoryItemMemo = Nothing
        Me.dxx_ident.NTSRepositoryItemText = Nothing
        Me.dxx_ident.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dxx_ident.OptionsFilter.AllowFilter = False
        Me.dxx_ident.Visible = True
        Me.dxx_ident.VisibleIndex = 3
        '
        'dtta_quant
        '
        Me.dtta_quant.AppearanceCell.Options.UseBackColor = True
        Me.dtta_quant.AppearanceCell.Options.UseTextOptions = True
        Me.dtta_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dtta_quant.Caption = "Quantità"
        Me.dtta_quant.Enabled = True
        Me.dtta_quant.FieldName = "dtta_quant"
        Me.dtta_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dtta_quant.Name = "dtta_quant"
        Me.dtta_quant.NTSRepositoryComboBox = Nothing
        Me.dtta_quant.NTSRepositoryItemCheck = Nothing
        Me.dtta_quant.NTSRepositoryItemMemo = Nothing
        Me.dtta_quant.NTSRepositoryItemText = Nothing
        Me.dtta_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dtta_quant.OptionsFilter.AllowFilter = False
        Me.dtta_quant.Visible = True
        Me.dtta_quant.VisibleIndex = 4
        '
        'dxx_qtaord
        '
        Me.dxx_qtaord.AppearanceCell.Options.UseBackColor = True
        Me.dxx_qtaord.AppearanceCell.Options.UseTextOptions = True
        Me.dxx_qtaord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dxx_qtaord.Caption = "Q.tà ord."
        Me.dxx_qtaord.Enabled = True
        Me.dxx_qtaord.FieldName = "dxx_qtaord"
        Me.dxx_qtaord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dxx_qtaord.Name = "dxx_qtaord"
        Me.dxx_qtaord.NTSRepositoryComboBox = Nothing
        Me.dxx_qtaord.NTSRepositoryItemCheck = Nothing
        Me.dxx_qtaord.NTSRepositoryItemMemo = Nothing
        Me.dxx_qtaord.NTSRepositoryItemText = Nothing
        Me.dxx_qtaord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dxx_qtaord.OptionsFilter.AllowFilter = False
        Me.dxx_qtaord.Visible = True
        Me.dxx_qtaord.VisibleIndex = 5
        '
        'dmo_quaeva
        '
        Me.dmo_quaeva.AppearanceCell.Options.UseBackColor = True
        Me.dmo_quaeva.AppearanceCell.Options.UseTextOptions = True
        Me.dmo_quaeva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dmo_quaeva.Caption = "Q.tà evasa"
        Me.dmo_quaeva.Enabled = True
        Me.dmo_quaeva.FieldName = "dmo_quaeva"
        Me.dmo_quaeva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dmo_quaeva.Name = "dmo_quaeva"
        Me.dmo_quaeva.NTSRepositoryComboBox = Nothing
        Me.dmo_quaeva.NTSRepositoryItemCheck = Nothing
        Me.dmo_quaeva.NTSRepositoryItemMemo = Nothing
        Me.dmo_quaeva.NTSRepositoryItemText = Nothing
        Me.dmo_quaeva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dmo_quaeva.OptionsFilter.AllowFilter = False
        Me.dmo_quaeva.Visible = True
        Me.dmo_quaeva.VisibleIndex = 6
        '
        'dmo_flevas
        '
        Me.dmo_flevas.AppearanceCell.Options.UseBackColor = True
        Me.dmo_flevas.AppearanceCell.Options.UseTextOptions = True
        Me.dmo_flevas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dmo_flevas.Caption = "Evaso"
        Me.dmo_flevas.Enabled = True
        Me.dmo_flevas.FieldName = "dmo_flevas"
        Me.dmo_flevas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dmo_flevas.Name = "dmo_flevas"
        Me.dmo_flevas.NTSRepositoryComboBox = Nothing
        Me.dmo_flevas.NTSRepositoryItemCheck = Nothing
        Me.dmo_flevas.NTSRepositoryItemMemo = Nothing
        Me.dmo_flevas.NTSRepositoryItemText = Nothing
        Me.dmo_flevas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dmo_flevas.OptionsFilter.AllowFilter = False
        Me.dmo_flevas.Visible = True
        Me.dmo_flevas.VisibleIndex = 7
        '
        'dmo_quapre
        '
        Me.dmo_quapre.AppearanceCell.Options.UseBackColor = True
        Me.dmo_quapre.AppearanceCell.Options.UseTextOptions = True
        Me.dmo_quapre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dmo_quapre.Caption = "Q.tà pren."
        Me.dmo_quapre.Enabled = True
        Me.dmo_quapre.FieldName = "dmo_quapre"
        Me.dmo_quapre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dmo_quapre.Name = "dmo_quapre"
        Me.dmo_quapre.NTSRepositoryComboBox = Nothing
        Me.dmo_quapre.NTSRepositoryItemCheck = Nothing
        Me.dmo_quapre.NTSRepositoryItemMemo = Nothing
        Me.dmo_quapre.NTSRepositoryItemText = Nothing
        Me.dmo_quapre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dmo_quapre.OptionsFilter.AllowFilter = False
        Me.dmo_quapre.Visible = True
        Me.dmo_quapre.VisibleIndex = 8
        '
        'dmo_flevapre
        '
        Me.dmo_flevapre.AppearanceCell.Options.UseBackColor = True
        Me.dmo_flevapre.AppearanceCell.Options.UseTextOptions = True
        Me.dmo_flevapre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dmo_flevapre.Caption = "Pren."
        Me.dmo_flevapre.Enabled = True
        Me.dmo_flevapre.FieldName = "dmo_flevapre"
        Me.dmo_flevapre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dmo_flevapre.Name = "dmo_flevapre"
        Me.dmo_flevapre.NTSRepositoryComboBox = Nothing
        Me.dmo_flevapre.NTSRepositoryItemCheck = Nothing
        Me.dmo_flevapre.NTSRepositoryItemMemo = Nothing
        Me.dmo_flevapre.NTSRepositoryItemText = Nothing
        Me.dmo_flevapre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dmo_flevapre.OptionsFilter.AllowFilter = False
        Me.dmo_flevapre.Visible = True
        Me.dmo_flevapre.VisibleIndex = 9
        '
        'dxx_qtares
        '
        Me.dxx_qtares.AppearanceCell.Options.UseBackColor = True
        Me.dxx_qtares.AppearanceCell.Options.UseTextOptions = True
        Me.dxx_qtares.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dxx_qtares.Caption = "Q.tà residua"
        Me.dxx_qtares.Enabled = True
        Me.dxx_qtares.FieldName = "dxx_qtares"
        Me.dxx_qtares.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dxx_qtares.Name = "dxx_qtares"
        Me.dxx_qtares.NTSRepositoryComboBox = Nothing
        Me.dxx_qtares.NTSRepositoryItemCheck = Nothing
        Me.dxx_qtares.NTSRepositoryItemMemo = Nothing
        Me.dxx_qtares.NTSRepositoryItemText = Nothing
        Me.dxx_qtares.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dxx_qtares.OptionsFilter.AllowFilter = False
        Me.dxx_qtares.Visible = True
        Me.dxx_qtares.VisibleIndex = 10
        '
        'dtta_codmaga
        '
        Me.dtta_codmaga.AppearanceCell.Options.UseBackColor = True
        Me.dtta_codmaga.AppearanceCell.Options.UseTextOptions = True
        Me.dtta_codmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dtta_codmaga.Caption = "Mag."
        Me.dtta_codmaga.Enabled = True
        Me.dtta_codmaga.FieldName = "dtta_codmaga"
        Me.dtta_codmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dtta_codmaga.Name = "dtta_codmaga"
        Me.dtta_codmaga.NTSRepositoryComboBox = Nothing
        Me.dtta_codmaga.NTSRepositoryItemCheck = Nothing
        Me.dtta_codmaga.NTSRepositoryItemMemo = Nothing
        Me.dtta_codmaga.NTSRepositoryItemText = Nothing
        Me.dtta_codmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dtta_codmaga.OptionsFilter.AllowFilter = False
        Me.dtta_codmaga.Visible = True
        Me.dtta_codmaga.VisibleIndex = 11
        '
        'dxx_codmaga
        '
        Me.dxx_codmaga.AppearanceCell.Options.UseBackColor = True
        Me.dxx_codmaga.AppearanceCell.Options.UseTextOptions = True
        Me.dxx_codmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dxx_codmaga.Caption = "Descr. Mag."
        Me.dxx_codmaga.Enabled = True
        Me.dxx_codmaga.FieldName = "dxx_codmaga"
        Me.dxx_codmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dxx_codmaga.Name = "dxx_codmaga"
        Me.dxx_codmaga.NTSRepositoryComboBox = Nothing
        Me.dxx_codmaga.NTSRepositoryItemCheck = Nothing
        Me.dxx_codmaga.NTSRepositoryItemMemo = Nothing
        Me.dxx_codmaga.NTSRepositoryItemText = Nothing
        Me.dxx_codmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dxx_codmaga.OptionsFilter.AllowFilter = False
        Me.dxx_codmaga.Visible = True
        Me.dxx_codmaga.VisibleIndex = 12
        '
        'dtta_commeca
        '
        Me.dtta_commeca.AppearanceCell.Options.UseBackColor = True
        Me.dtta_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.dtta_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dtta_commeca.Caption = "Comm. M."
        Me.dtta_commeca.Enabled = True
        Me.dtta_commeca.FieldName = "dtta_commeca"
        Me.dtta_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dtta_commeca.Name = "dtta_commeca"
        Me.dtta_commeca.NTSRepositoryComboBox = Nothing
        Me.dtta_commeca.NTSRepositoryItemCheck = Nothing
        Me.dtta_commeca.NTSRepositoryItemMemo = Nothing
        Me.dtta_commeca.NTSRepositoryItemText = Nothing
        Me.dtta_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dtta_commeca.OptionsFilter.AllowFilter = False
        Me.dtta_commeca.Visible = True
        Me.dtta_commeca.VisibleIndex = 13
        '
        'dxx_commeca
        '
        Me.dxx_commeca.AppearanceCell.Options.UseBackColor = True
        Me.dxx_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.dxx_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dxx_commeca.Caption = "Descr. Comm. M."
        Me.dxx_commeca.Enabled = True
        Me.dxx_commeca.FieldName = "dxx_commeca"
        Me.dxx_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dxx_commeca.Name = "dxx_commeca"
        Me.dxx_commeca.NTSRepositoryComboBox = Nothing
        Me.dxx_commeca.NTSRepositoryItemCheck = Nothing
        Me.dxx_commeca.NTSRepositoryItemMemo = Nothing
        Me.dxx_commeca.NTSRepositoryItemText = Nothing
        Me.dxx_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dxx_commeca.OptionsFilter.AllowFilter = False
        Me.dxx_commeca.Visible = True
        Me.dxx_commeca.VisibleIndex = 14
        '
        'dxx_datcons
        '
        Me.dxx_datcons.AppearanceCell.Options.UseBackColor = True
        Me.dxx_datcons.AppearanceCell.Options.UseTextOptions = True
        Me.dxx_datcons.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dxx_datcons.Caption = "Data cons."
        Me.dxx_datcons.Enabled = True
        Me.dxx_datcons.FieldName = "dxx_datcons"
        Me.dxx_datcons.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dxx_datcons.Name = "dxx_datcons"
        Me.dxx_datcons.NTSRepositoryComboBox = Nothing
        Me.dxx_datcons.NTSRepositoryItemCheck = Nothing
        Me.dxx_datcons.NTSRepositoryItemMemo = Nothing
        Me.dxx_datcons.NTSRepositoryItemText = Nothing
        Me.dxx_datcons.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dxx_datcons.OptionsFilter.AllowFilter = False
        Me.dxx_datcons.Visible = True
        Me.dxx_datcons.VisibleIndex = 15
        '
        'dxx_datord
        '
        Me.dxx_datord.AppearanceCell.Options.UseBackColor = True
        Me.dxx_datord.AppearanceCell.Options.UseTextOptions = True
        Me.dxx_datord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dxx_datord.Caption = "Data ord."
        Me.dxx_datord.Enabled = True
        Me.dxx_datord.FieldName = "dxx_datord"
        Me.dxx_datord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dxx_datord.Name = "dxx_datord"
        Me.dxx_datord.NTSRepositoryComboBox = Nothing
        Me.dxx_datord.NTSRepositoryItemCheck = Nothing
        Me.dxx_datord.NTSRepositoryItemMemo = Nothing
        Me.dxx_datord.NTSRepositoryItemText = Nothing
        Me.dxx_datord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dxx_datord.OptionsFilter.AllowFilter = False
        Me.dxx_datord.Visible = True
        Me.dxx_datord.VisibleIndex = 16
        '
        'dxx_conto
        '
        Me.dxx_conto.AppearanceCell.Options.UseBackColor = True
        Me.dxx_conto.AppearanceCell.Options.UseTextOptions = True
        Me.dxx_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dxx_conto.Caption = "Cliente/Forn."
        Me.dxx_conto.Enabled = True
        Me.dxx_conto.FieldName = "dxx_conto"
        Me.dxx_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dxx_conto.Name = "dxx_conto"
        Me.dxx_conto.NTSRepositoryComboBox = Nothing
        Me.dxx_conto.NTSRepositoryItemCheck = Nothing
        Me.dxx_conto.NTSRepositoryItemMemo = Nothing
        Me.dxx_conto.NTSRepositoryItemText = Nothing
        Me.dxx_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dxx_conto.OptionsFilter.AllowFilter = False
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub

#End Region

End Class
