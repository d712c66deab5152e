Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports SytaVan.CibCZooma
Imports SytaVan.BTB.BEDBTRDB
Imports System.ComponentModel
Imports D = SytaVan.CIBSTD.BEDBSTDB.DSDBSTDB

Partial Public Class FRMDBSTDB
    Inherits FRM__CHIL

#Region " Component Designer generated code "

    'Richiede l'assembly DevExpress.Utils.v6.2 presente in Reference.
    Public Overridable Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMDBSTDB))
        NtsBarManager1 = New NTSBarManager()
        Me.tlbMain = New NTSBar()
        Me.tlbZoom = New NTSBarButtonItem()
        Me.tlbStampa = New NTSBarButtonItem()
        Me.tlbStampaVideo = New NTSBarButtonItem()
        Me.tlbStampaGriglia = New NTSBarButtonItem()
        Me.tlbStrumenti = New NTSBarSubItem()
        Me.tlbImpostaStampante = New NTSBarMenuItem()
        Me.tlbSelezionaArticoli = New NTSBarButtonItem()
        Me.tlbGuida = New NTSBarButtonItem()
        Me.tlbEsci = New NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.edCodLavoMat = New NTSTextBoxNum()
        Me.lbDesMat = New NTSLabel()
        Me.lbDatavalidità = New NTSLabel()
        Me.edDataValidita = New NTSTextBoxData()
        Me.fmConsidera = New NTSGroupBox()
        Me.opConsideraSoloLavorazioni = New NTSRadioButton()
        Me.opConsideraSoloMateriali = New NTSRadioButton()
        Me.opConsideraMaterialiLavo = New NTSRadioButton()
        Me.ckConsMatFornitiDaTerzista = New NTSCheckBox()
        Me.lbDesLavInt = New NTSLabel()
        Me.lbDesLavEst = New NTSLabel()
        Me.edCodListMat = New NTSTextBoxNum()
        Me.edCodLavoLavEst = New NTSTextBoxNum()
        Me.edCodListLavEst = New NTSTextBoxNum()
        Me.edCodLavoLavInt = New NTSTextBoxNum()
        Me.edCodListLavInt = New NTSTextBoxNum()
        Me.ckAggListMat = New NTSCheckBox()
        Me.pnStdb = New NTSPanel()
        Me.tsStdb = New NTSTabControl()
        Me.tabPageDatiPrincipali = New NTSTabPage()
        Me.pnDatiPrincipali = New NTSPanel()
        Me.ckEscludiArticoliBuy = New NTSCheckBox()
        Me.pnFiltri = New NTSPanel()
        Me.pnColliMisure = New NTSPanel()
        Me.lbUnmisColli = New NTSLabel()
        Me.lbMisura1 = New NTSLabel()
        Me.edMisura3 = New NTSTextBoxNum()
        Me.edMisura2 = New NTSTextBoxNum()
        Me.edMisura1 = New NTSTextBoxNum()
        Me.edColli = New NTSTextBoxNum()
        Me.cbUnmisColli = New NTSComboBox()
        Me.lbFase = New NTSLabel()
        Me.edDataConsegna = New NTSTextBoxData()
        Me.cmdTaglie = New NTSButton()
        Me.edCodCliente = New NTSTextBoxNum()
        Me.ckUsaLottoStandard = New NTSCheckBox()
        Me.edCommessa = New NTSTextBoxNum()
        Me.edLotto = New NTSTextBoxNum()
        Me.edCodiceMagazzino = New NTSTextBoxNum()
        Me.lbDesCliente = New NTSLabel()
        Me.lbDesUnmisQuant = New NTSLabel()
        Me.edQuant = New NTSTextBoxNum()
        Me.lbDesMagazzino = New NTSLabel()
        Me.lbCodMagazzino = New NTSLabel()
        Me.lbUnmisQuant = New NTSLabel()
        Me.edFase = New NTSTextBoxNum()
        Me.lbLotto = New NTSLabel()
        Me.lbDataConsegna = New NTSLabel()
        Me.lbCommessa = New NTSLabel()
        Me.lbCodCliente = New NTSLabel()
        Me.pnArticolo = New NTSPanel()
        Me.cmdUltimo = New NTSButton()
        Me.cmdPrimo = New NTSButton()
        Me.edDaCodart = New NTSTextBoxStr()
        Me.lbAcodart = New NTSLabel()
        Me.lbDaCodart = New NTSLabel()
        Me.lbAdesart = New NTSLabel()
        Me.lbDaDesart = New NTSLabel()
        Me.edAcodart = New NTSTextBoxStr()
        Me.cmdSelezionaArticoli = New NTSButton()
        Me.ckEscludiArticoliFittizzi = New NTSCheckBox()
        Me.fmValorizzazioneMateriali = New NTSGroupBox()
        Me.opValMatUltimoCostoOneriAcc = New NTSRadioButton()
        Me.ckUsaListiniFornPerMat = New NTSCheckBox()
        Me.opValMaterialiCostoStandard = New NTSRadioButton()
        Me.opValMaterialiCostoMedio = New NTSRadioButton()
        Me.ckUsaListiniFornPerLavo = New NTSCheckBox()
        Me.opValMaterialiUltimoCosto = New NTSRadioButton()
        Me.opValorizzazioneMaterialiNo = New NTSRadioButton()
        Me.edListinoCostoStandard = New NTSTextBoxNum()
        Me.fmOpzioniDistinta = New NTSGroupBox()
        Me.ckIgnoraInterruzioneAlbero = New NTSCheckBox()
        Me.edEsplosioneFinoFasciaLivello = New NTSTextBoxNum()
        Me.ckUsaNumeroLiveloDinamico = New NTSCheckBox()
        Me.ckEsplosioneFinoFasciaLivello = New NTSCheckBox()
        Me.fmTipoOrdinamento = New NTSGroupBox()
        Me.opOrdinamentoPerCodiceArticolo = New NTSRadioButton()
        Me.opOrdinamentoPerTipoComponente = New NTSRadioButton()
        Me.opOrdinamentoPerRiga = New NTSRadioButton()
        Me.tabPageAltriDati = New NTSTabPage()
        Me.pnAtriDati = New NTSPanel()
        Me.fmAggiornaListini = New NTSGroupBox()
        Me.edAquant = New NTSTextBoxNum()
        Me.edDaquant = New NTSTextBoxNum()
        Me.edCodListPF = New NTSTextBoxNum()
        Me.ckAggListPF = New NTSCheckBox()
        Me.lbAquant = New NTSLabel()
        Me.lbCodLavEst = New NTSLabel()
        Me.lbCodMat = New NTSLabel()
        Me.lbCodLavInt = New NTSLabel()
        Me.lbDaquant = New NTSLabel()
        Me.ckAggListLavEst = New NTSCheckBox()
        Me.ckAggListLavInt = New NTSCheckBox()
        Me.fmConsideraNellaStampa = New NTSGroupBox()
        Me.lbDesFissi = New NTSLabel()
        Me.lbDesIndInd = New NTSLabel()
        Me.edCodLavoIndInd = New NTSTextBoxNum()
        Me.edCodListIndInd = New NTSTextBoxNum()
        Me.edCodLavoFissi = New NTSTextBoxNum()
        Me.edCodListFissi = New NTSTextBoxNum()
        Me.ckConsListIndInd = New NTSCheckBox()
        Me.ckConsListFissi = New NTSCheckBox()
        Me.lbCodFissi = New NTSLabel()
        Me.lbCodIndInd = New NTSLabel()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodLavoMat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataValidita.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmConsidera, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmConsidera.SuspendLayout()
        CType(Me.opConsideraSoloLavorazioni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opConsideraSoloMateriali.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opConsideraMaterialiLavo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckConsMatFornitiDaTerzista.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodListMat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodLavoLavEst.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodListLavEst.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodLavoLavInt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodListLavInt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAggListMat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnStdb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnStdb.SuspendLayout()
        CType(Me.tsStdb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsStdb.SuspendLayout()
        Me.tabPageDatiPrincipali.SuspendLayout()
        CType(Me.pnDatiPrincipali, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDatiPrincipali.SuspendLayout()
        CType(Me.ckEscludiArticoliBuy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFiltri.SuspendLayout()
        CType(Me.pnColliMisure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnColliMisure.SuspendLayout()
        CType(Me.edMisura3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edMisura2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edMisura1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edColli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbUnmisColli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataConsegna.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodCliente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckUsaLottoStandard.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCommessa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLotto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodiceMagazzino.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edFase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnArticolo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnArticolo.SuspendLayout()
        CType(Me.edDaCodart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAcodart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEscludiArticoliFittizzi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmValorizzazioneMateriali, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmValorizzazioneMateriali.SuspendLayout()
        CType(Me.opValMatUltimoCostoOneriAcc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckUsaListiniFornPerMat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opValMaterialiCostoStandard.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opValMaterialiCostoMedio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckUsaListiniFornPerLavo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opValMaterialiUltimoCosto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opValorizzazioneMaterialiNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edListinoCostoStandard.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmOpzioniDistinta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmOpzioniDistinta.SuspendLayout()
        CType(Me.ckIgnoraInterruzioneAlbero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEsplosioneFinoFasciaLivello.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckUsaNumeroLiveloDinamico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEsplosioneFinoFasciaLivello.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmTipoOrdinamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTipoOrdinamento.SuspendLayout()
        CType(Me.opOrdinamentoPerCodiceArticolo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opOrdinamentoPerTipoComponente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opOrdinamentoPerRiga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageAltriDati.SuspendLayout()
        CType(Me.pnAtriDati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAtriDati.SuspendLayout()
        CType(Me.fmAggiornaListini, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmAggiornaListini.SuspendLayout()
        CType(Me.edAquant.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaquant.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodListPF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAggListPF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAggListLavEst.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAggListLavInt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmConsideraNellaStampa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmConsideraNellaStampa.SuspendLayout()
        CType(Me.edCodLavoIndInd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodListIndInd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodLavoFissi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodListFissi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckConsListIndInd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckConsListFissi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.frmAuto.Appearance.BackColor = Black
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbStampa, Me.tlbStampaVideo, Me.tlbZoom, Me.tlbStrumenti, Me.tlbGuida, Me.tlbEsci, Me.tlbImpostaStampante, Me.tlbStampaGriglia, Me.tlbSelezionaArticoli})
        Me.NtsBarManager1.MaxItemId = 13
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaGriglia), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbZoom.Id = 3
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.GlyphPath = ""
        Me.tlbStampa.Id = 1
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "StampaVideo"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.GlyphPath = ""
        Me.tlbStampaVideo.Id = 2
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
        '
        'tlbStampaGriglia
        '
        Me.tlbStampaGriglia.Caption = "Stampa su Griglia"
        Me.tlbStampaGriglia.Glyph = CType(resources.GetObject("tlbStampaGriglia.Glyph"), System.Drawing.Image)
        Me.tlbStampaGriglia.GlyphPath = ""
        Me.tlbStampaGriglia.Id = 11
        Me.tlbStampaGriglia.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F11)
        Me.tlbStampaGriglia.Name = "tlbStampaGriglia"
        Me.tlbStampaGriglia.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 7
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezionaArticoli, True)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta Stampante"
        Me.tlbImpostaStampante.GlyphPath = ""
        Me.tlbImpostaStampante.Id = 10
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.NTSIsCheckBox = False
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbSelezionaArticoli
        '
        Me.tlbSelezionaArticoli.Caption = "Seleziona Articoli"
        Me.tlbSelezionaArticoli.GlyphPath = ""
        Me.tlbSelezionaArticoli.Id = 12
        Me.tlbSelezionaArticoli.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys))
        Me.tlbSelezionaArticoli.Name = "tlbSelezionaArticoli"
        Me.tlbSelezionaArticoli.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 8
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 9
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'edCodLavoMat
        '
        Me.edCodLavoMat.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodLavoMat.Location = New System.Drawing.Point(348, 57)
        Me.edCodLavoMat.Name = "edCodLavoMat"
        Me.edCodLavoMat.NTSDbField = ""
        Me.edCodLavoMat.NTSFormat = "0"
        Me.edCodLavoMat.NTSForzaVisZoom = False
        Me.edCodLavoMat.NTSOldValue = ""
        Me.edCodLavoMat.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodLavoMat.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodLavoMat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodLavoMat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodLavoMat.Properties.AutoHeight = False
        Me.edCodLavoMat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodLavoMat.Properties.MaxLength = 65536
        Me.edCodLavoMat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodLavoMat.Size = New System.Drawing.Size(67, 20)
        Me.edCodLavoMat.TabIndex = 8
        '
        'lbDesMat
        '
        Me.lbDesMat.BackColor = System.Drawing.Color.Transparent
        Me.lbDesMat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesMat.Location = New System.Drawing.Point(421, 57)
        Me.lbDesMat.Name = "lbDesMat"
        Me.lbDesMat.NTSDbField = ""
        Me.lbDesMat.Size = New System.Drawing.Size(284, 20)
        Me.lbDesMat.TabIndex = 9
        Me.lbDesMat.Tooltip = ""
        Me.lbDesMat.UseMnemonic = False
        '
        'lbDatavalidità
        '
        Me.lbDatavalidità.AutoSize = True
        Me.lbDatavalidità.BackColor = System.Drawing.Color.Transparent
        Me.lbDatavalidità.Location = New System.Drawing.Point(326, 6)
        Me.lbDatavalidità.Name = "lbDatavalidità"
        Me.lbDatavalidità.NTSDbField = ""
        Me.lbDatavalidità.Size = New System.Drawing.Size(83, 13)
        Me.lbDatavalidità.TabIndex = 10
        Me.lbDatavalidità.Text = "Data validità DB"
        Me.lbDatavalidità.Tooltip = ""
        Me.lbDatavalidità.UseMnemonic = False
        '
        'edDataValidita
        '
        Me.edDataValidita.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDataValidita.Location = New System.Drawing.Point(415, 3)
        Me.edDataValidita.Name = "edDataValidita"
        Me.edDataValidita.NTSDbField = ""
        Me.edDataValidita.NTSForzaVisZoom = False
        Me.edDataValidita.NTSOldValue = ""
        Me.edDataValidita.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataValidita.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataValidita.Properties.AutoHeight = False
        Me.edDataValidita.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataValidita.Properties.MaxLength = 65536
        Me.edDataValidita.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataValidita.Size = New System.Drawing.Size(100, 20)
        Me.edDataValidita.TabIndex = 11
        '
        'fmConsidera
        '
        Me.fmConsidera.AllowDrop = True
        Me.fmConsidera.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmConsidera.Appearance.Options.UseBackColor = True
        Me.fmConsidera.Controls.Add(Me.opConsideraSoloLavorazioni)
        Me.fmConsidera.Controls.Add(Me.opConsideraSoloMateriali)
        Me.fmConsidera.Controls.Add(Me.opConsideraMaterialiLavo)
        Me.fmConsidera.Controls.Add(Me.ckConsMatFornitiDaTerzista)
        Me.fmConsidera.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmConsidera.Location = New System.Drawing.Point(522, 84)
        Me.fmConsidera.Name = "fmConsidera"
        Me.fmConsidera.Size = New System.Drawing.Size(195, 108)
        Me.fmConsidera.TabIndex = 13
        Me.fmConsidera.Text = "Considera:"
        '
        'opConsideraSoloLavorazioni
        '
        Me.opConsideraSoloLavorazioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.opConsideraSoloLavorazioni.Location = New System.Drawing.Point(5, 59)
        Me.opConsideraSoloLavorazioni.Name = "opConsideraSoloLavorazioni"
        Me.opConsideraSoloLavorazioni.NTSCheckValue = "S"
        Me.opConsideraSoloLavorazioni.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opConsideraSoloLavorazioni.Properties.Appearance.Options.UseBackColor = True
        Me.opConsideraSoloLavorazioni.Properties.AutoHeight = False
        Me.opConsideraSoloLavorazioni.Properties.Caption = "Solo lavorazioni"
        Me.opConsideraSoloLavorazioni.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opConsideraSoloLavorazioni.Size = New System.Drawing.Size(133, 19)
        Me.opConsideraSoloLavorazioni.TabIndex = 0
        '
        'opConsideraSoloMateriali
        '
        Me.opConsideraSoloMateriali.Cursor = System.Windows.Forms.Cursors.Default
        Me.opConsideraSoloMateriali.Location = New System.Drawing.Point(5, 41)
        Me.opConsideraSoloMateriali.Name = "opConsideraSoloMateriali"
        Me.opConsideraSoloMateriali.NTSCheckValue = "S"
        Me.opConsideraSoloMateriali.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opConsideraSoloMateriali.Properties.Appearance.Options.UseBackColor = True
        Me.opConsideraSoloMateriali.Properties.AutoHeight = False
        Me.opConsideraSoloMateriali.Properties.Caption = "Solo materiali"
        Me.opConsideraSoloMateriali.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opConsideraSoloMateriali.Size = New System.Drawing.Size(133, 19)
        Me.opConsideraSoloMateriali.TabIndex = 0
        '
        'opConsideraMaterialiLavo
        '
        Me.opConsideraMaterialiLavo.Cursor = System.Windows.Forms.Cursors.Default
        Me.opConsideraMaterialiLavo.EditValue = True
        Me.opConsideraMaterialiLavo.Location = New System.Drawing.Point(5, 23)
        Me.opConsideraMaterialiLavo.Name = "opConsideraMaterialiLavo"
        Me.opConsideraMaterialiLavo.NTSCheckValue = "S"
        Me.opConsideraMaterialiLavo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opConsideraMaterialiLavo.Properties.Appearance.Options.UseBackColor = True
        Me.opConsideraMaterialiLavo.Properties.AutoHeight = False
        Me.opConsideraMaterialiLavo.Properties.Caption = "Materiali e lavorazioni"
        Me.opConsideraMaterialiLavo.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opConsideraMaterialiLavo.Size = New System.Drawing.Size(133, 19)
        Me.opConsideraMaterialiLavo.TabIndex = 0
        '
        'ckConsMatFornitiDaTerzista
        '
        Me.ckConsMatFornitiDaTerzista.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckConsMatFornitiDaTerzista.Location = New System.Drawing.Point(5, 83)
        Me.ckConsMatFornitiDaTerzista.Name = "ckConsMatFornitiDaTerzista"
        Me.ckConsMatFornitiDaTerzista.NTSCheckValue = "S"
        Me.ckConsMatFornitiDaTerzista.NTSUnCheckValue = "N"
        Me.ckConsMatFornitiDaTerzista.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckConsMatFornitiDaTerzista.Properties.Appearance.Options.UseBackColor = True
        Me.ckConsMatFornitiDaTerzista.Properties.AutoHeight = False
        Me.ckConsMatFornitiDaTerzista.Properties.Caption = "Considera materiali forniti da terz."
        Me.ckConsMatFornitiDaTerzista.Size = New System.Drawing.Size(187, 19)
        Me.ckConsMatFornitiDaTerzista.TabIndex = 8
        '
        'lbDesLavInt
        '
        Me.lbDesLavInt.BackColor = System.Drawing.Color.Transparent
        Me.lbDesLavInt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesLavInt.Location = New System.Drawing.Point(421, 83)
        Me.lbDesLavInt.Name = "lbDesLavInt"
        Me.lbDesLavInt.NTSDbField = ""
        Me.lbDesLavInt.Size = New System.Drawing.Size(284, 20)
        Me.lbDesLavInt.TabIndex = 9
        Me.lbDesLavInt.Tooltip = ""
        Me.lbDesLavInt.UseMnemonic = False
        '
        'lbDesLavEst
        '
        Me.lbDesLavEst.BackColor = System.Drawing.Color.Transparent
        Me.lbDesLavEst.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesLavEst.Location = New System.Drawing.Point(421, 109)
        Me.lbDesLavEst.Name = "lbDesLavEst"
        Me.lbDesLavEst.NTSDbField = ""
        Me.lbDesLavEst.Size = New System.Drawing.Size(284, 20)
        Me.lbDesLavEst.TabIndex = 9
        Me.lbDesLavEst.Tooltip = ""
        Me.lbDesLavEst.UseMnemonic = False
        '
        'edCodListMat
        '
        Me.edCodListMat.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodListMat.Location = New System.Drawing.Point(186, 57)
        Me.edCodListMat.Name = "edCodListMat"
        Me.edCodListMat.NTSDbField = ""
        Me.edCodListMat.NTSFormat = "0"
        Me.edCodListMat.NTSForzaVisZoom = False
        Me.edCodListMat.NTSOldValue = ""
        Me.edCodListMat.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodListMat.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodListMat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodListMat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodListMat.Properties.AutoHeight = False
        Me.edCodListMat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodListMat.Properties.MaxLength = 65536
        Me.edCodListMat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodListMat.Size = New System.Drawing.Size(58, 20)
        Me.edCodListMat.TabIndex = 8
        '
        'edCodLavoLavEst
        '
        Me.edCodLavoLavEst.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edCodLavoLavEst.Location = New System.Drawing.Point(348, 109)
        Me.edCodLavoLavEst.Name = "edCodLavoLavEst"
        Me.edCodLavoLavEst.NTSDbField = ""
        Me.edCodLavoLavEst.NTSFormat = "0"
        Me.edCodLavoLavEst.NTSForzaVisZoom = False
        Me.edCodLavoLavEst.NTSOldValue = ""
        Me.edCodLavoLavEst.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodLavoLavEst.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodLavoLavEst.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodLavoLavEst.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodLavoLavEst.Properties.AutoHeight = False
        Me.edCodLavoLavEst.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodLavoLavEst.Properties.MaxLength = 65536
        Me.edCodLavoLavEst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodLavoLavEst.Size = New System.Drawing.Size(67, 20)
        Me.edCodLavoLavEst.TabIndex = 8
        '
        'edCodListLavEst
        '
        Me.edCodListLavEst.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodListLavEst.Location = New System.Drawing.Point(186, 109)
        Me.edCodListLavEst.Name = "edCodListLavEst"
        Me.edCodListLavEst.NTSDbField = ""
        Me.edCodListLavEst.NTSFormat = "0"
        Me.edCodListLavEst.NTSForzaVisZoom = False
        Me.edCodListLavEst.NTSOldValue = ""
        Me.edCodListLavEst.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodListLavEst.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodListLavEst.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodListLavEst.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodListLavEst.Properties.AutoHeight = False
        Me.edCodListLavEst.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodListLavEst.Properties.MaxLength = 65536
        Me.edCodListLavEst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodListLavEst.Size = New System.Drawing.Size(58, 20)
        Me.edCodListLavEst.TabIndex = 8
        '
        'edCodLavoLavInt
        '
        Me.edCodLavoLavInt.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodLavoLavInt.Location = New System.Drawing.Point(348, 83)
        Me.edCodLavoLavInt.Name = "edCodLavoLavInt"
        Me.edCodLavoLavInt.NTSDbField = ""
        Me.edCodLavoLavInt.NTSFormat = "0"
        Me.edCodLavoLavInt.NTSForzaVisZoom = False
        Me.edCodLavoLavInt.NTSOldValue = ""
        Me.edCodLavoLavInt.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodLavoLavInt.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodLavoLavInt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodLavoLavInt.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodLavoLavInt.Properties.AutoHeight = False
        Me.edCodLavoLavInt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodLavoLavInt.Properties.MaxLength = 65536
        Me.edCodLavoLavInt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodLavoLavInt.Size = New System.Drawing.Size(67, 20)
        Me.edCodLavoLavInt.TabIndex = 8
        '
        'edCodListLavInt
        '
        Me.edCodListLavInt.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodListLavInt.Location = New System.Drawing.Point(186, 83)
        Me.edCodListLavInt.Name = "edCodListLavInt"
        Me.edCodListLavInt.NTSDbField = ""
        Me.edCodListLavInt.NTSFormat = "0"
        Me.edCodListLavInt.NTSForzaVisZoom = False
        Me.edCodListLavInt.NTSOldValue = ""
        Me.edCodListLavInt.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodListLavInt.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodListLavInt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodListLavInt.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodListLavInt.Properties.AutoHeight = False
        Me.edCodListLavInt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodListLavInt.Properties.MaxLength = 65536
        Me.edCodListLavInt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodListLavInt.Size = New System.Drawing.Size(58, 20)
        Me.edCodListLavInt.TabIndex = 8
        '
        'ckAggListMat
        '
        Me.ckAggListMat.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAggListMat.Location = New System.Drawing.Point(5, 58)
        Me.ckAggListMat.Name = "ckAggListMat"
        Me.ckAggListMat.NTSCheckValue = "S"
        Me.ckAggListMat.NTSUnCheckValue = "N"
        Me.ckAggListMat.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAggListMat.Properties.Appearance.Options.UseBackColor = True
        Me.ckAggListMat.Properties.AutoHeight = False
        Me.ckAggListMat.Properties.Caption = "Aggiorna costo mat. su listino"
        Me.ckAggListMat.Size = New System.Drawing.Size(184, 19)
        Me.ckAggListMat.TabIndex = 7
        '
        'pnStdb
        '
        Me.pnStdb.AllowDrop = True
        Me.pnStdb.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnStdb.Appearance.Options.UseBackColor = True
        Me.pnStdb.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnStdb.Controls.Add(Me.tsStdb)
        Me.pnStdb.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnStdb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnStdb.Location = New System.Drawing.Point(0, 30)
        Me.pnStdb.Name = "pnStdb"
        Me.pnStdb.NTSActiveTrasparency = True
        Me.pnStdb.Size = New System.Drawing.Size(732, 404)
        Me.pnStdb.TabIndex = 14
        Me.pnStdb.Text = "NtsPanel1"
        '
        'tsStdb
        '
        Me.tsStdb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsStdb.Location = New System.Drawing.Point(0, 0)
        Me.tsStdb.Name = "tsStdb"
        Me.tsStdb.SelectedTabPage = Me.tabPageDatiPrincipali
        Me.tsStdb.Size = New System.Drawing.Size(732, 404)
        Me.tsStdb.TabIndex = 37
        Me.tsStdb.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabPageDatiPrincipali, Me.tabPageAltriDati})
        Me.tsStdb.Text = "NtsTabControl1"
        '
        'tabPageDatiPrincipali
        '
        Me.tabPageDatiPrincipali.AllowDrop = True
        Me.tabPageDatiPrincipali.Controls.Add(Me.pnDatiPrincipali)
        Me.tabPageDatiPrincipali.Enable = True
        Me.tabPageDatiPrincipali.Name = "tabPageDatiPrincipali"
        Me.tabPageDatiPrincipali.Size = New System.Drawing.Size(723, 374)
        Me.tabPageDatiPrincipali.Text = "Dati principali"
        '
        'pnDatiPrincipali
        '
        Me.pnDatiPrincipali.AllowDrop = True
        Me.pnDatiPrincipali.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDatiPrincipali.Appearance.Options.UseBackColor = True
        Me.pnDatiPrincipali.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDatiPrincipali.Controls.Add(Me.ckEscludiArticoliBuy)
        Me.pnDatiPrincipali.Controls.Add(Me.pnFiltri)
        Me.pnDatiPrincipali.Controls.Add(Me.pnArticolo)
        Me.pnDatiPrincipali.Controls.Add(Me.cmdSelezionaArticoli)
        Me.pnDatiPrincipali.Controls.Add(Me.ckEscludiArticoliFittizzi)
        Me.pnDatiPrincipali.Controls.Add(Me.fmValorizzazioneMateriali)
        Me.pnDatiPrincipali.Controls.Add(Me.fmOpzioniDistinta)
        Me.pnDatiPrincipali.Controls.Add(Me.fmTipoOrdinamento)
        Me.pnDatiPrincipali.Controls.Add(Me.fmConsidera)
        Me.pnDatiPrincipali.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDatiPrincipali.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnDatiPrincipali.Location = New System.Drawing.Point(0, 0)
        Me.pnDatiPrincipali.Name = "pnDatiPrincipali"
        Me.pnDatiPrincipali.NTSActiveTrasparency = True
        Me.pnDatiPrincipali.Size = New System.Drawing.Size(723, 374)
        Me.pnDatiPrincipali.TabIndex = 0
        Me.pnDatiPrincipali.Text = "NtsPanel1"
        '
        'ckEscludiArticoliBuy
        '
        Me.ckEscludiArticoliBuy.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEscludiArticoliBuy.Location = New System.Drawing.Point(584, 59)
        Me.ckEscludiArticoliBuy.Name = "ckEscludiArticoliBuy"
        Me.ckEscludiArticoliBuy.NTSCheckValue = "S"
        Me.ckEscludiArticoliBuy.NTSUnCheckValue = "N"
        Me.ckEscludiArticoliBuy.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEscludiArticoliBuy.Properties.Appearance.Options.UseBackColor = True
        Me.ckEscludiArticoliBuy.Properties.AutoHeight = False
        Me.ckEscludiArticoliBuy.Properties.Caption = "Escludi articoli buy"
        Me.ckEscludiArticoliBuy.Size = New System.Drawing.Size(128, 19)
        Me.ckEscludiArticoliBuy.TabIndex = 43
        '
        'pnFiltri
        '
        Me.pnFiltri.AllowDrop = True
        Me.pnFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFiltri.Appearance.Options.UseBackColor = True
        Me.pnFiltri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFiltri.Controls.Add(Me.pnColliMisure)
        Me.pnFiltri.Controls.Add(Me.lbFase)
        Me.pnFiltri.Controls.Add(Me.edDataValidita)
        Me.pnFiltri.Controls.Add(Me.edDataConsegna)
        Me.pnFiltri.Controls.Add(Me.cmdTaglie)
        Me.pnFiltri.Controls.Add(Me.edCodCliente)
        Me.pnFiltri.Controls.Add(Me.ckUsaLottoStandard)
        Me.pnFiltri.Controls.Add(Me.edCommessa)
        Me.pnFiltri.Controls.Add(Me.edLotto)
        Me.pnFiltri.Controls.Add(Me.edCodiceMagazzino)
        Me.pnFiltri.Controls.Add(Me.lbDesCliente)
        Me.pnFiltri.Controls.Add(Me.lbDesUnmisQuant)
        Me.pnFiltri.Controls.Add(Me.edQuant)
        Me.pnFiltri.Controls.Add(Me.lbDesMagazzino)
        Me.pnFiltri.Controls.Add(Me.lbCodMagazzino)
        Me.pnFiltri.Controls.Add(Me.lbUnmisQuant)
        Me.pnFiltri.Controls.Add(Me.edFase)
        Me.pnFiltri.Controls.Add(Me.lbDatavalidità)
        Me.pnFiltri.Controls.Add(Me.lbLotto)
        Me.pnFiltri.Controls.Add(Me.lbDataConsegna)
        Me.pnFiltri.Controls.Add(Me.lbCommessa)
        Me.pnFiltri.Controls.Add(Me.lbCodCliente)
        Me.pnFiltri.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFiltri.Location = New System.Drawing.Point(3, 84)
        Me.pnFiltri.Name = "pnFiltri"
        Me.pnFiltri.NTSActiveTrasparency = True
        Me.pnFiltri.Size = New System.Drawing.Size(519, 193)
        Me.pnFiltri.TabIndex = 42
        Me.pnFiltri.Text = "NtsPanel2"
        '
        'pnColliMisure
        '
        Me.pnColliMisure.AllowDrop = True
        Me.pnColliMisure.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnColliMisure.Appearance.Options.UseBackColor = True
        Me.pnColliMisure.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnColliMisure.Controls.Add(Me.lbUnmisColli)
        Me.pnColliMisure.Controls.Add(Me.lbMisura1)
        Me.pnColliMisure.Controls.Add(Me.edMisura3)
        Me.pnColliMisure.Controls.Add(Me.edMisura2)
        Me.pnColliMisure.Controls.Add(Me.edMisura1)
        Me.pnColliMisure.Controls.Add(Me.edColli)
        Me.pnColliMisure.Controls.Add(Me.cbUnmisColli)
        Me.pnColliMisure.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnColliMisure.Location = New System.Drawing.Point(0, 26)
        Me.pnColliMisure.Name = "pnColliMisure"
        Me.pnColliMisure.NTSActiveTrasparency = True
        Me.pnColliMisure.Size = New System.Drawing.Size(519, 26)
        Me.pnColliMisure.TabIndex = 40
        Me.pnColliMisure.Text = "NtsPanel1"
        '
        'lbUnmisColli
        '
        Me.lbUnmisColli.AutoSize = True
        Me.lbUnmisColli.BackColor = System.Drawing.Color.Transparent
        Me.lbUnmisColli.Location = New System.Drawing.Point(3, 6)
        Me.lbUnmisColli.Name = "lbUnmisColli"
        Me.lbUnmisColli.NTSDbField = ""
        Me.lbUnmisColli.Size = New System.Drawing.Size(49, 13)
        Me.lbUnmisColli.TabIndex = 10
        Me.lbUnmisColli.Text = "Quantità"
        Me.lbUnmisColli.Tooltip = ""
        Me.lbUnmisColli.UseMnemonic = False
        '
        'lbMisura1
        '
        Me.lbMisura1.AutoSize = True
        Me.lbMisura1.BackColor = System.Drawing.Color.Transparent
        Me.lbMisura1.Location = New System.Drawing.Point(246, 6)
        Me.lbMisura1.Name = "lbMisura1"
        Me.lbMisura1.NTSDbField = ""
        Me.lbMisura1.Size = New System.Drawing.Size(67, 13)
        Me.lbMisura1.TabIndex = 10
        Me.lbMisura1.Text = "Misura 1/2/3"
        Me.lbMisura1.Tooltip = ""
        Me.lbMisura1.UseMnemonic = False
        '
        'edMisura3
        '
        Me.edMisura3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMisura3.Enabled = False
        Me.edMisura3.Location = New System.Drawing.Point(450, 3)
        Me.edMisura3.Name = "edMisura3"
        Me.edMisura3.NTSDbField = ""
        Me.edMisura3.NTSFormat = "0"
        Me.edMisura3.NTSForzaVisZoom = False
        Me.edMisura3.NTSOldValue = ""
        Me.edMisura3.Properties.Appearance.Options.UseTextOptions = True
        Me.edMisura3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edMisura3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMisura3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMisura3.Properties.AutoHeight = False
        Me.edMisura3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edMisura3.Properties.MaxLength = 65536
        Me.edMisura3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMisura3.Size = New System.Drawing.Size(65, 20)
        Me.edMisura3.TabIndex = 8
        '
        'edMisura2
        '
        Me.edMisura2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMisura2.Enabled = False
        Me.edMisura2.Location = New System.Drawing.Point(385, 3)
        Me.edMisura2.Name = "edMisura2"
        Me.edMisura2.NTSDbField = ""
        Me.edMisura2.NTSFormat = "0"
        Me.edMisura2.NTSForzaVisZoom = False
        Me.edMisura2.NTSOldValue = ""
        Me.edMisura2.Properties.Appearance.Options.UseTextOptions = True
        Me.edMisura2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edMisura2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMisura2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMisura2.Properties.AutoHeight = False
        Me.edMisura2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edMisura2.Properties.MaxLength = 65536
        Me.edMisura2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMisura2.Size = New System.Drawing.Size(65, 20)
        Me.edMisura2.TabIndex = 8
        '
        'edMisura1
        '
        Me.edMisura1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMisura1.Enabled = False
        Me.edMisura1.Location = New System.Drawing.Point(320, 3)
        Me.edMisura1.Name = "edMisura1"
        Me.edMisura1.NTSDbField = ""
        Me.edMisura1.NTSFormat = "0"
        Me.edMisura1.NTSForzaVisZoom = False
        Me.edMisura1.NTSOldValue = ""
        Me.edMisura1.Properties.Appearance.Options.UseTextOptions = True
        Me.edMisura1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edMisura1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edMisura1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edMisura1.Properties.AutoHeight = False
        Me.edMisura1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edMisura1.Properties.MaxLength = 65536
        Me.edMisura1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMisura1.Size = New System.Drawing.Size(65, 20)
        Me.edMisura1.TabIndex = 8
        '
        'edColli
        '
        Me.edColli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edColli.Enabled = False
        Me.edColli.Location = New System.Drawing.Point(140, 3)
        Me.edColli.Name = "edColli"
        Me.edColli.NTSDbField = ""
        Me.edColli.NTSFormat = "0"
        Me.edColli.NTSForzaVisZoom = False
        Me.edColli.NTSOldValue = ""
        Me.edColli.Properties.Appearance.Options.UseTextOptions = True
        Me.edColli.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edColli.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edColli.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edColli.Properties.AutoHeight = False
        Me.edColli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edColli.Properties.MaxLength = 65536
        Me.edColli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edColli.Size = New System.Drawing.Size(100, 20)
        Me.edColli.TabIndex = 8
        '
        'cbUnmisColli
        '
        Me.cbUnmisColli.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbUnmisColli.DataSource = Nothing
        Me.cbUnmisColli.DisplayMember = ""
        Me.cbUnmisColli.Enabled = False
        Me.cbUnmisColli.Location = New System.Drawing.Point(74, 3)
        Me.cbUnmisColli.Name = "cbUnmisColli"
        Me.cbUnmisColli.NTSDbField = ""
        Me.cbUnmisColli.Properties.AutoHeight = False
        Me.cbUnmisColli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbUnmisColli.Properties.DropDownRows = 30
        Me.cbUnmisColli.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbUnmisColli.SelectedValue = ""
        Me.cbUnmisColli.Size = New System.Drawing.Size(60, 20)
        Me.cbUnmisColli.TabIndex = 38
        Me.cbUnmisColli.ValueMember = ""
        '
        'lbFase
        '
        Me.lbFase.AutoSize = True
        Me.lbFase.BackColor = System.Drawing.Color.Transparent
        Me.lbFase.Location = New System.Drawing.Point(3, 6)
        Me.lbFase.Name = "lbFase"
        Me.lbFase.NTSDbField = ""
        Me.lbFase.Size = New System.Drawing.Size(30, 13)
        Me.lbFase.TabIndex = 10
        Me.lbFase.Text = "Fase"
        Me.lbFase.Tooltip = ""
        Me.lbFase.UseMnemonic = False
        '
        'edDataConsegna
        '
        Me.edDataConsegna.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDataConsegna.Location = New System.Drawing.Point(416, 143)
        Me.edDataConsegna.Name = "edDataConsegna"
        Me.edDataConsegna.NTSDbField = ""
        Me.edDataConsegna.NTSForzaVisZoom = False
        Me.edDataConsegna.NTSOldValue = ""
        Me.edDataConsegna.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataConsegna.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataConsegna.Properties.AutoHeight = False
        Me.edDataConsegna.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataConsegna.Properties.MaxLength = 65536
        Me.edDataConsegna.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataConsegna.Size = New System.Drawing.Size(100, 20)
        Me.edDataConsegna.TabIndex = 11
        '
        'cmdTaglie
        '
        Me.cmdTaglie.Enabled = False
        Me.cmdTaglie.Image = CType(resources.GetObject("cmdTaglie.Image"), System.Drawing.Image)
        Me.cmdTaglie.ImagePath = ""
        Me.cmdTaglie.ImageText = ""
        Me.cmdTaglie.Location = New System.Drawing.Point(246, 54)
        Me.cmdTaglie.Name = "cmdTaglie"
        Me.cmdTaglie.NTSContextMenu = Nothing
        Me.cmdTaglie.Size = New System.Drawing.Size(30, 24)
        Me.cmdTaglie.TabIndex = 39
        '
        'edCodCliente
        '
        Me.edCodCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodCliente.Location = New System.Drawing.Point(74, 91)
        Me.edCodCliente.Name = "edCodCliente"
        Me.edCodCliente.NTSDbField = ""
        Me.edCodCliente.NTSFormat = "0"
        Me.edCodCliente.NTSForzaVisZoom = False
        Me.edCodCliente.NTSOldValue = ""
        Me.edCodCliente.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodCliente.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodCliente.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodCliente.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodCliente.Properties.AutoHeight = False
        Me.edCodCliente.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodCliente.Properties.MaxLength = 65536
        Me.edCodCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodCliente.Size = New System.Drawing.Size(107, 20)
        Me.edCodCliente.TabIndex = 8
        '
        'ckUsaLottoStandard
        '
        Me.ckUsaLottoStandard.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckUsaLottoStandard.Location = New System.Drawing.Point(321, 57)
        Me.ckUsaLottoStandard.Name = "ckUsaLottoStandard"
        Me.ckUsaLottoStandard.NTSCheckValue = "S"
        Me.ckUsaLottoStandard.NTSUnCheckValue = "N"
        Me.ckUsaLottoStandard.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckUsaLottoStandard.Properties.Appearance.Options.UseBackColor = True
        Me.ckUsaLottoStandard.Properties.AutoHeight = False
        Me.ckUsaLottoStandard.Properties.Caption = "Usa quantità lotto"
        Me.ckUsaLottoStandard.Size = New System.Drawing.Size(120, 19)
        Me.ckUsaLottoStandard.TabIndex = 8
        '
        'edCommessa
        '
        Me.edCommessa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCommessa.Location = New System.Drawing.Point(74, 143)
        Me.edCommessa.Name = "edCommessa"
        Me.edCommessa.NTSDbField = ""
        Me.edCommessa.NTSFormat = "0"
        Me.edCommessa.NTSForzaVisZoom = False
        Me.edCommessa.NTSOldValue = ""
        Me.edCommessa.Properties.Appearance.Options.UseTextOptions = True
        Me.edCommessa.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCommessa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCommessa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCommessa.Properties.AutoHeight = False
        Me.edCommessa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCommessa.Properties.MaxLength = 65536
        Me.edCommessa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCommessa.Size = New System.Drawing.Size(107, 20)
        Me.edCommessa.TabIndex = 8
        '
        'edLotto
        '
        Me.edLotto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edLotto.Location = New System.Drawing.Point(74, 169)
        Me.edLotto.Name = "edLotto"
        Me.edLotto.NTSDbField = ""
        Me.edLotto.NTSFormat = "0"
        Me.edLotto.NTSForzaVisZoom = False
        Me.edLotto.NTSOldValue = ""
        Me.edLotto.Properties.Appearance.Options.UseTextOptions = True
        Me.edLotto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edLotto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLotto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLotto.Properties.AutoHeight = False
        Me.edLotto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLotto.Properties.MaxLength = 65536
        Me.edLotto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLotto.Size = New System.Drawing.Size(107, 20)
        Me.edLotto.TabIndex = 8
        '
        'edCodiceMagazzino
        '
        Me.edCodiceMagazzino.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodiceMagazzino.Location = New System.Drawing.Point(74, 117)
        Me.edCodiceMagazzino.Name = "edCodiceMagazzino"
        Me.edCodiceMagazzino.NTSDbField = ""
        Me.edCodiceMagazzino.NTSFormat = "0"
        Me.edCodiceMagazzino.NTSForzaVisZoom = False
        Me.edCodiceMagazzino.NTSOldValue = ""
        Me.edCodiceMagazzino.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodiceMagazzino.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodiceMagazzino.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodiceMagazzino.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodiceMagazzino.Properties.AutoHeight = False
        Me.edCodiceMagazzino.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodiceMagazzino.Properties.MaxLength = 65536
        Me.edCodiceMagazzino.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodiceMagazzino.Size = New System.Drawing.Size(107, 20)
        Me.edCodiceMagazzino.TabIndex = 8
        '
        'lbDesCliente
        '
        Me.lbDesCliente.BackColor = System.Drawing.Color.Transparent
        Me.lbDesCliente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesCliente.Location = New System.Drawing.Point(187, 91)
        Me.lbDesCliente.Name = "lbDesCliente"
        Me.lbDesCliente.NTSDbField = ""
        Me.lbDesCliente.Size = New System.Drawing.Size(329, 20)
        Me.lbDesCliente.TabIndex = 9
        Me.lbDesCliente.Tooltip = ""
        Me.lbDesCliente.UseMnemonic = False
        '
        'lbDesUnmisQuant
        '
        Me.lbDesUnmisQuant.BackColor = System.Drawing.Color.Transparent
        Me.lbDesUnmisQuant.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesUnmisQuant.Location = New System.Drawing.Point(74, 56)
        Me.lbDesUnmisQuant.Name = "lbDesUnmisQuant"
        Me.lbDesUnmisQuant.NTSDbField = ""
        Me.lbDesUnmisQuant.Size = New System.Drawing.Size(60, 20)
        Me.lbDesUnmisQuant.TabIndex = 9
        Me.lbDesUnmisQuant.Tooltip = ""
        Me.lbDesUnmisQuant.UseMnemonic = False
        '
        'edQuant
        '
        Me.edQuant.Cursor = System.Windows.Forms.Cursors.Default
        Me.edQuant.Location = New System.Drawing.Point(140, 56)
        Me.edQuant.Name = "edQuant"
        Me.edQuant.NTSDbField = ""
        Me.edQuant.NTSFormat = "0"
        Me.edQuant.NTSForzaVisZoom = False
        Me.edQuant.NTSOldValue = ""
        Me.edQuant.Properties.Appearance.Options.UseTextOptions = True
        Me.edQuant.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edQuant.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edQuant.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edQuant.Properties.AutoHeight = False
        Me.edQuant.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edQuant.Properties.MaxLength = 65536
        Me.edQuant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edQuant.Size = New System.Drawing.Size(100, 20)
        Me.edQuant.TabIndex = 8
        '
        'lbDesMagazzino
        '
        Me.lbDesMagazzino.BackColor = System.Drawing.Color.Transparent
        Me.lbDesMagazzino.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesMagazzino.Location = New System.Drawing.Point(187, 117)
        Me.lbDesMagazzino.Name = "lbDesMagazzino"
        Me.lbDesMagazzino.NTSDbField = ""
        Me.lbDesMagazzino.Size = New System.Drawing.Size(329, 20)
        Me.lbDesMagazzino.TabIndex = 9
        Me.lbDesMagazzino.Tooltip = ""
        Me.lbDesMagazzino.UseMnemonic = False
        '
        'lbCodMagazzino
        '
        Me.lbCodMagazzino.AutoSize = True
        Me.lbCodMagazzino.BackColor = System.Drawing.Color.Transparent
        Me.lbCodMagazzino.Location = New System.Drawing.Point(3, 120)
        Me.lbCodMagazzino.Name = "lbCodMagazzino"
        Me.lbCodMagazzino.NTSDbField = ""
        Me.lbCodMagazzino.Size = New System.Drawing.Size(57, 13)
        Me.lbCodMagazzino.TabIndex = 10
        Me.lbCodMagazzino.Text = "Magazzino"
        Me.lbCodMagazzino.Tooltip = ""
        Me.lbCodMagazzino.UseMnemonic = False
        '
        'lbUnmisQuant
        '
        Me.lbUnmisQuant.AutoSize = True
        Me.lbUnmisQuant.BackColor = System.Drawing.Color.Transparent
        Me.lbUnmisQuant.Location = New System.Drawing.Point(3, 59)
        Me.lbUnmisQuant.Name = "lbUnmisQuant"
        Me.lbUnmisQuant.NTSDbField = ""
        Me.lbUnmisQuant.Size = New System.Drawing.Size(73, 13)
        Me.lbUnmisQuant.TabIndex = 10
        Me.lbUnmisQuant.Text = "Quantità UMP"
        Me.lbUnmisQuant.Tooltip = ""
        Me.lbUnmisQuant.UseMnemonic = False
        '
        'edFase
        '
        Me.edFase.Cursor = System.Windows.Forms.Cursors.Default
        Me.edFase.Enabled = False
        Me.edFase.Location = New System.Drawing.Point(74, 3)
        Me.edFase.Name = "edFase"
        Me.edFase.NTSDbField = ""
        Me.edFase.NTSFormat = "0"
        Me.edFase.NTSForzaVisZoom = False
        Me.edFase.NTSOldValue = ""
        Me.edFase.Properties.Appearance.Options.UseTextOptions = True
        Me.edFase.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edFase.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edFase.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edFase.Properties.AutoHeight = False
        Me.edFase.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edFase.Properties.MaxLength = 65536
        Me.edFase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edFase.Size = New System.Drawing.Size(60, 20)
        Me.edFase.TabIndex = 8
        '
        'lbLotto
        '
        Me.lbLotto.AutoSize = True
        Me.lbLotto.BackColor = System.Drawing.Color.Transparent
        Me.lbLotto.Location = New System.Drawing.Point(3, 172)
        Me.lbLotto.Name = "lbLotto"
        Me.lbLotto.NTSDbField = ""
        Me.lbLotto.Size = New System.Drawing.Size(32, 13)
        Me.lbLotto.TabIndex = 10
        Me.lbLotto.Text = "Lotto"
        Me.lbLotto.Tooltip = ""
        Me.lbLotto.UseMnemonic = False
        '
        'lbDataConsegna
        '
        Me.lbDataConsegna.AutoSize = True
        Me.lbDataConsegna.BackColor = System.Drawing.Color.Transparent
        Me.lbDataConsegna.Location = New System.Drawing.Point(331, 146)
        Me.lbDataConsegna.Name = "lbDataConsegna"
        Me.lbDataConsegna.NTSDbField = ""
        Me.lbDataConsegna.Size = New System.Drawing.Size(79, 13)
        Me.lbDataConsegna.TabIndex = 10
        Me.lbDataConsegna.Text = "Data consegna"
        Me.lbDataConsegna.Tooltip = ""
        Me.lbDataConsegna.UseMnemonic = False
        '
        'lbCommessa
        '
        Me.lbCommessa.AutoSize = True
        Me.lbCommessa.BackColor = System.Drawing.Color.Transparent
        Me.lbCommessa.Location = New System.Drawing.Point(3, 146)
        Me.lbCommessa.Name = "lbCommessa"
        Me.lbCommessa.NTSDbField = ""
        Me.lbCommessa.Size = New System.Drawing.Size(58, 13)
        Me.lbCommessa.TabIndex = 10
        Me.lbCommessa.Text = "Commessa"
        Me.lbCommessa.Tooltip = ""
        Me.lbCommessa.UseMnemonic = False
        '
        'lbCodCliente
        '
        Me.lbCodCliente.AutoSize = True
        Me.lbCodCliente.BackColor = System.Drawing.Color.Transparent
        Me.lbCodCliente.Location = New System.Drawing.Point(3, 94)
        Me.lbCodCliente.Name = "lbCodCliente"
        Me.lbCodCliente.NTSDbField = ""
        Me.lbCodCliente.Size = New System.Drawing.Size(40, 13)
        Me.lbCodCliente.TabIndex = 10
        Me.lbCodCliente.Text = "Cliente"
        Me.lbCodCliente.Tooltip = ""
        Me.lbCodCliente.UseMnemonic = False
        '
        'pnArticolo
        '
        Me.pnArticolo.AllowDrop = True
        Me.pnArticolo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnArticolo.Appearance.Options.UseBackColor = True
        Me.pnArticolo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnArticolo.Controls.Add(Me.cmdUltimo)
        Me.pnArticolo.Controls.Add(Me.cmdPrimo)
        Me.pnArticolo.Controls.Add(Me.edDaCodart)
        Me.pnArticolo.Controls.Add(Me.lbAcodart)
        Me.pnArticolo.Controls.Add(Me.lbDaCodart)
        Me.pnArticolo.Controls.Add(Me.lbAdesart)
        Me.pnArticolo.Controls.Add(Me.lbDaDesart)
        Me.pnArticolo.Controls.Add(Me.edAcodart)
        Me.pnArticolo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnArticolo.Location = New System.Drawing.Point(0, 6)
        Me.pnArticolo.Name = "pnArticolo"
        Me.pnArticolo.NTSActiveTrasparency = True
        Me.pnArticolo.Size = New System.Drawing.Size(578, 53)
        Me.pnArticolo.TabIndex = 41
        Me.pnArticolo.Text = "NtsPanel1"
        '
        'cmdUltimo
        '
        Me.cmdUltimo.ImagePath = ""
        Me.cmdUltimo.ImageText = ""
        Me.cmdUltimo.Location = New System.Drawing.Point(257, 26)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.NTSContextMenu = Nothing
        Me.cmdUltimo.Size = New System.Drawing.Size(18, 24)
        Me.cmdUltimo.TabIndex = 41
        Me.cmdUltimo.Text = "U"
        '
        'cmdPrimo
        '
        Me.cmdPrimo.ImagePath = ""
        Me.cmdPrimo.ImageText = ""
        Me.cmdPrimo.Location = New System.Drawing.Point(257, 0)
        Me.cmdPrimo.Name = "cmdPrimo"
        Me.cmdPrimo.NTSContextMenu = Nothing
        Me.cmdPrimo.Size = New System.Drawing.Size(18, 24)
        Me.cmdPrimo.TabIndex = 40
        Me.cmdPrimo.Text = "P"
        '
        'edDaCodart
        '
        Me.edDaCodart.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaCodart.EditValue = ""
        Me.edDaCodart.Location = New System.Drawing.Point(77, 3)
        Me.edDaCodart.Name = "edDaCodart"
        Me.edDaCodart.NTSDbField = ""
        Me.edDaCodart.NTSForzaVisZoom = False
        Me.edDaCodart.NTSOldValue = ""
        Me.edDaCodart.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaCodart.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaCodart.Properties.AutoHeight = False
        Me.edDaCodart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaCodart.Properties.MaxLength = 65536
        Me.edDaCodart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaCodart.Size = New System.Drawing.Size(179, 20)
        Me.edDaCodart.TabIndex = 37
        '
        'lbAcodart
        '
        Me.lbAcodart.AutoSize = True
        Me.lbAcodart.BackColor = System.Drawing.Color.Transparent
        Me.lbAcodart.Location = New System.Drawing.Point(3, 32)
        Me.lbAcodart.Name = "lbAcodart"
        Me.lbAcodart.NTSDbField = ""
        Me.lbAcodart.Size = New System.Drawing.Size(52, 13)
        Me.lbAcodart.TabIndex = 10
        Me.lbAcodart.Text = "A articolo"
        Me.lbAcodart.Tooltip = ""
        Me.lbAcodart.UseMnemonic = False
        '
        'lbDaCodart
        '
        Me.lbDaCodart.AutoSize = True
        Me.lbDaCodart.BackColor = System.Drawing.Color.Transparent
        Me.lbDaCodart.Location = New System.Drawing.Point(3, 6)
        Me.lbDaCodart.Name = "lbDaCodart"
        Me.lbDaCodart.NTSDbField = ""
        Me.lbDaCodart.Size = New System.Drawing.Size(58, 13)
        Me.lbDaCodart.TabIndex = 10
        Me.lbDaCodart.Text = "Da articolo"
        Me.lbDaCodart.Tooltip = ""
        Me.lbDaCodart.UseMnemonic = False
        '
        'lbAdesart
        '
        Me.lbAdesart.BackColor = System.Drawing.Color.Transparent
        Me.lbAdesart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbAdesart.Location = New System.Drawing.Point(276, 29)
        Me.lbAdesart.Name = "lbAdesart"
        Me.lbAdesart.NTSDbField = ""
        Me.lbAdesart.Size = New System.Drawing.Size(292, 20)
        Me.lbAdesart.TabIndex = 9
        Me.lbAdesart.Tooltip = ""
        Me.lbAdesart.UseMnemonic = False
        '
        'lbDaDesart
        '
        Me.lbDaDesart.BackColor = System.Drawing.Color.Transparent
        Me.lbDaDesart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDaDesart.Location = New System.Drawing.Point(276, 3)
        Me.lbDaDesart.Name = "lbDaDesart"
        Me.lbDaDesart.NTSDbField = ""
        Me.lbDaDesart.Size = New System.Drawing.Size(292, 20)
        Me.lbDaDesart.TabIndex = 9
        Me.lbDaDesart.Tooltip = ""
        Me.lbDaDesart.UseMnemonic = False
        '
        'edAcodart
        '
        Me.edAcodart.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAcodart.Location = New System.Drawing.Point(77, 29)
        Me.edAcodart.Name = "edAcodart"
        Me.edAcodart.NTSDbField = ""
        Me.edAcodart.NTSForzaVisZoom = False
        Me.edAcodart.NTSOldValue = ""
        Me.edAcodart.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAcodart.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAcodart.Properties.AutoHeight = False
        Me.edAcodart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAcodart.Properties.MaxLength = 65536
        Me.edAcodart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAcodart.Size = New System.Drawing.Size(179, 20)
        Me.edAcodart.TabIndex = 37
        '
        'cmdSelezionaArticoli
        '
        Me.cmdSelezionaArticoli.ImagePath = ""
        Me.cmdSelezionaArticoli.ImageText = ""
        Me.cmdSelezionaArticoli.Location = New System.Drawing.Point(584, 6)
        Me.cmdSelezionaArticoli.Name = "cmdSelezionaArticoli"
        Me.cmdSelezionaArticoli.NTSContextMenu = Nothing
        Me.cmdSelezionaArticoli.Size = New System.Drawing.Size(128, 24)
        Me.cmdSelezionaArticoli.TabIndex = 40
        Me.cmdSelezionaArticoli.Text = "Seleziona articoli"
        '
        'ckEscludiArticoliFittizzi
        '
        Me.ckEscludiArticoliFittizzi.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ckEscludiArticoliFittizzi.EditValue = True
        Me.ckEscludiArticoliFittizzi.Location = New System.Drawing.Point(584, 38)
        Me.ckEscludiArticoliFittizzi.Name = "ckEscludiArticoliFittizzi"
        Me.ckEscludiArticoliFittizzi.NTSCheckValue = "S"
        Me.ckEscludiArticoliFittizzi.NTSUnCheckValue = "N"
        Me.ckEscludiArticoliFittizzi.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEscludiArticoliFittizzi.Properties.Appearance.Options.UseBackColor = True
        Me.ckEscludiArticoliFittizzi.Properties.AutoHeight = False
        Me.ckEscludiArticoliFittizzi.Properties.Caption = "Escludi articoli fittizi"
        Me.ckEscludiArticoliFittizzi.Size = New System.Drawing.Size(128, 19)
        Me.ckEscludiArticoliFittizzi.TabIndex = 8
        '
        'fmValorizzazioneMateriali
        '
        Me.fmValorizzazioneMateriali.AllowDrop = True
        Me.fmValorizzazioneMateriali.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmValorizzazioneMateriali.Appearance.Options.UseBackColor = True
        Me.fmValorizzazioneMateriali.Controls.Add(Me.opValMatUltimoCostoOneriAcc)
        Me.fmValorizzazioneMateriali.Controls.Add(Me.ckUsaListiniFornPerMat)
        Me.fmValorizzazioneMateriali.Controls.Add(Me.opValMaterialiCostoStandard)
        Me.fmValorizzazioneMateriali.Controls.Add(Me.opValMaterialiCostoMedio)
        Me.fmValorizzazioneMateriali.Controls.Add(Me.ckUsaListiniFornPerLavo)
        Me.fmValorizzazioneMateriali.Controls.Add(Me.opValMaterialiUltimoCosto)
        Me.fmValorizzazioneMateriali.Controls.Add(Me.opValorizzazioneMaterialiNo)
        Me.fmValorizzazioneMateriali.Controls.Add(Me.edListinoCostoStandard)
        Me.fmValorizzazioneMateriali.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmValorizzazioneMateriali.Location = New System.Drawing.Point(523, 198)
        Me.fmValorizzazioneMateriali.Name = "fmValorizzazioneMateriali"
        Me.fmValorizzazioneMateriali.Size = New System.Drawing.Size(195, 167)
        Me.fmValorizzazioneMateriali.TabIndex = 13
        Me.fmValorizzazioneMateriali.Text = "Valorizzazione materiali:"
        '
        'opValMatUltimoCostoOneriAcc
        '
        Me.opValMatUltimoCostoOneriAcc.Cursor = System.Windows.Forms.Cursors.Default
        Me.opValMatUltimoCostoOneriAcc.Location = New System.Drawing.Point(5, 95)
        Me.opValMatUltimoCostoOneriAcc.Name = "opValMatUltimoCostoOneriAcc"
        Me.opValMatUltimoCostoOneriAcc.NTSCheckValue = "S"
        Me.opValMatUltimoCostoOneriAcc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opValMatUltimoCostoOneriAcc.Properties.Appearance.Options.UseBackColor = True
        Me.opValMatUltimoCostoOneriAcc.Properties.AutoHeight = False
        Me.opValMatUltimoCostoOneriAcc.Properties.Caption = "A ultimo costo con oneri accessori"
        Me.opValMatUltimoCostoOneriAcc.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opValMatUltimoCostoOneriAcc.Size = New System.Drawing.Size(204, 19)
        Me.opValMatUltimoCostoOneriAcc.TabIndex = 0
        '
        'ckUsaListiniFornPerMat
        '
        Me.ckUsaListiniFornPerMat.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckUsaListiniFornPerMat.Location = New System.Drawing.Point(6, 143)
        Me.ckUsaListiniFornPerMat.Name = "ckUsaListiniFornPerMat"
        Me.ckUsaListiniFornPerMat.NTSCheckValue = "S"
        Me.ckUsaListiniFornPerMat.NTSUnCheckValue = "N"
        Me.ckUsaListiniFornPerMat.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckUsaListiniFornPerMat.Properties.Appearance.Options.UseBackColor = True
        Me.ckUsaListiniFornPerMat.Properties.AutoHeight = False
        Me.ckUsaListiniFornPerMat.Properties.Caption = "Usa listini fornitori per materiali"
        Me.ckUsaListiniFornPerMat.Size = New System.Drawing.Size(178, 19)
        Me.ckUsaListiniFornPerMat.TabIndex = 8
        '
        'opValMaterialiCostoStandard
        '
        Me.opValMaterialiCostoStandard.Cursor = System.Windows.Forms.Cursors.Default
        Me.opValMaterialiCostoStandard.Location = New System.Drawing.Point(5, 59)
        Me.opValMaterialiCostoStandard.Name = "opValMaterialiCostoStandard"
        Me.opValMaterialiCostoStandard.NTSCheckValue = "S"
        Me.opValMaterialiCostoStandard.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opValMaterialiCostoStandard.Properties.Appearance.Options.UseBackColor = True
        Me.opValMaterialiCostoStandard.Properties.AutoHeight = False
        Me.opValMaterialiCostoStandard.Properties.Caption = "A costo standard"
        Me.opValMaterialiCostoStandard.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opValMaterialiCostoStandard.Size = New System.Drawing.Size(116, 19)
        Me.opValMaterialiCostoStandard.TabIndex = 0
        '
        'opValMaterialiCostoMedio
        '
        Me.opValMaterialiCostoMedio.Cursor = System.Windows.Forms.Cursors.Default
        Me.opValMaterialiCostoMedio.Location = New System.Drawing.Point(5, 77)
        Me.opValMaterialiCostoMedio.Name = "opValMaterialiCostoMedio"
        Me.opValMaterialiCostoMedio.NTSCheckValue = "S"
        Me.opValMaterialiCostoMedio.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opValMaterialiCostoMedio.Properties.Appearance.Options.UseBackColor = True
        Me.opValMaterialiCostoMedio.Properties.AutoHeight = False
        Me.opValMaterialiCostoMedio.Properties.Caption = "A costo medio"
        Me.opValMaterialiCostoMedio.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opValMaterialiCostoMedio.Size = New System.Drawing.Size(116, 19)
        Me.opValMaterialiCostoMedio.TabIndex = 0
        '
        'ckUsaListiniFornPerLavo
        '
        Me.ckUsaListiniFornPerLavo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckUsaListiniFornPerLavo.Location = New System.Drawing.Point(6, 119)
        Me.ckUsaListiniFornPerLavo.Name = "ckUsaListiniFornPerLavo"
        Me.ckUsaListiniFornPerLavo.NTSCheckValue = "S"
        Me.ckUsaListiniFornPerLavo.NTSUnCheckValue = "N"
        Me.ckUsaListiniFornPerLavo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckUsaListiniFornPerLavo.Properties.Appearance.Options.UseBackColor = True
        Me.ckUsaListiniFornPerLavo.Properties.AutoHeight = False
        Me.ckUsaListiniFornPerLavo.Properties.Caption = "Usa listini fornitori per lavorazioni"
        Me.ckUsaListiniFornPerLavo.Size = New System.Drawing.Size(178, 19)
        Me.ckUsaListiniFornPerLavo.TabIndex = 8
        '
        'opValMaterialiUltimoCosto
        '
        Me.opValMaterialiUltimoCosto.Cursor = System.Windows.Forms.Cursors.Default
        Me.opValMaterialiUltimoCosto.Location = New System.Drawing.Point(5, 41)
        Me.opValMaterialiUltimoCosto.Name = "opValMaterialiUltimoCosto"
        Me.opValMaterialiUltimoCosto.NTSCheckValue = "S"
        Me.opValMaterialiUltimoCosto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opValMaterialiUltimoCosto.Properties.Appearance.Options.UseBackColor = True
        Me.opValMaterialiUltimoCosto.Properties.AutoHeight = False
        Me.opValMaterialiUltimoCosto.Properties.Caption = "A ultimo costo"
        Me.opValMaterialiUltimoCosto.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opValMaterialiUltimoCosto.Size = New System.Drawing.Size(116, 19)
        Me.opValMaterialiUltimoCosto.TabIndex = 0
        '
        'opValorizzazioneMaterialiNo
        '
        Me.opValorizzazioneMaterialiNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.opValorizzazioneMaterialiNo.EditValue = True
        Me.opValorizzazioneMaterialiNo.Location = New System.Drawing.Point(5, 23)
        Me.opValorizzazioneMaterialiNo.Name = "opValorizzazioneMaterialiNo"
        Me.opValorizzazioneMaterialiNo.NTSCheckValue = "S"
        Me.opValorizzazioneMaterialiNo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opValorizzazioneMaterialiNo.Properties.Appearance.Options.UseBackColor = True
        Me.opValorizzazioneMaterialiNo.Properties.AutoHeight = False
        Me.opValorizzazioneMaterialiNo.Properties.Caption = "No"
        Me.opValorizzazioneMaterialiNo.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opValorizzazioneMaterialiNo.Size = New System.Drawing.Size(128, 19)
        Me.opValorizzazioneMaterialiNo.TabIndex = 0
        '
        'edListinoCostoStandard
        '
        Me.edListinoCostoStandard.Cursor = System.Windows.Forms.Cursors.Default
        Me.edListinoCostoStandard.Location = New System.Drawing.Point(127, 58)
        Me.edListinoCostoStandard.Name = "edListinoCostoStandard"
        Me.edListinoCostoStandard.NTSDbField = ""
        Me.edListinoCostoStandard.NTSFormat = "0"
        Me.edListinoCostoStandard.NTSForzaVisZoom = False
        Me.edListinoCostoStandard.NTSOldValue = ""
        Me.edListinoCostoStandard.Properties.Appearance.Options.UseTextOptions = True
        Me.edListinoCostoStandard.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edListinoCostoStandard.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edListinoCostoStandard.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edListinoCostoStandard.Properties.AutoHeight = False
        Me.edListinoCostoStandard.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edListinoCostoStandard.Properties.MaxLength = 65536
        Me.edListinoCostoStandard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edListinoCostoStandard.Size = New System.Drawing.Size(63, 20)
        Me.edListinoCostoStandard.TabIndex = 8
        '
        'fmOpzioniDistinta
        '
        Me.fmOpzioniDistinta.AllowDrop = True
        Me.fmOpzioniDistinta.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmOpzioniDistinta.Appearance.Options.UseBackColor = True
        Me.fmOpzioniDistinta.Controls.Add(Me.ckIgnoraInterruzioneAlbero)
        Me.fmOpzioniDistinta.Controls.Add(Me.edEsplosioneFinoFasciaLivello)
        Me.fmOpzioniDistinta.Controls.Add(Me.ckUsaNumeroLiveloDinamico)
        Me.fmOpzioniDistinta.Controls.Add(Me.ckEsplosioneFinoFasciaLivello)
        Me.fmOpzioniDistinta.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmOpzioniDistinta.Location = New System.Drawing.Point(6, 283)
        Me.fmOpzioniDistinta.Name = "fmOpzioniDistinta"
        Me.fmOpzioniDistinta.Size = New System.Drawing.Size(309, 82)
        Me.fmOpzioniDistinta.TabIndex = 13
        Me.fmOpzioniDistinta.Text = "Opzioni distinta:"
        '
        'ckIgnoraInterruzioneAlbero
        '
        Me.ckIgnoraInterruzioneAlbero.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckIgnoraInterruzioneAlbero.Location = New System.Drawing.Point(5, 23)
        Me.ckIgnoraInterruzioneAlbero.Name = "ckIgnoraInterruzioneAlbero"
        Me.ckIgnoraInterruzioneAlbero.NTSCheckValue = "S"
        Me.ckIgnoraInterruzioneAlbero.NTSUnCheckValue = "N"
        Me.ckIgnoraInterruzioneAlbero.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckIgnoraInterruzioneAlbero.Properties.Appearance.Options.UseBackColor = True
        Me.ckIgnoraInterruzioneAlbero.Properties.AutoHeight = False
        Me.ckIgnoraInterruzioneAlbero.Properties.Caption = "Ignora interruzione albero"
        Me.ckIgnoraInterruzioneAlbero.Size = New System.Drawing.Size(155, 19)
        Me.ckIgnoraInterruzioneAlbero.TabIndex = 8
        '
        'edEsplosioneFinoFasciaLivello
        '
        Me.edEsplosioneFinoFasciaLivello.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEsplosioneFinoFasciaLivello.Location = New System.Drawing.Point(184, 40)
        Me.edEsplosioneFinoFasciaLivello.Name = "edEsplosioneFinoFasciaLivello"
        Me.edEsplosioneFinoFasciaLivello.NTSDbField = ""
        Me.edEsplosioneFinoFasciaLivello.NTSFormat = "0"
        Me.edEsplosioneFinoFasciaLivello.NTSForzaVisZoom = False
        Me.edEsplosioneFinoFasciaLivello.NTSOldValue = ""
        Me.edEsplosioneFinoFasciaLivello.Properties.Appearance.Options.UseTextOptions = True
        Me.edEsplosioneFinoFasciaLivello.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEsplosioneFinoFasciaLivello.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEsplosioneFinoFasciaLivello.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEsplosioneFinoFasciaLivello.Properties.AutoHeight = False
        Me.edEsplosioneFinoFasciaLivello.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEsplosioneFinoFasciaLivello.Properties.MaxLength = 65536
        Me.edEsplosioneFinoFasciaLivello.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEsplosioneFinoFasciaLivello.Size = New System.Drawing.Size(63, 20)
        Me.edEsplosioneFinoFasciaLivello.TabIndex = 8
        '
        'ckUsaNumeroLiveloDinamico
        '
        Me.ckUsaNumeroLiveloDinamico.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckUsaNumeroLiveloDinamico.Location = New System.Drawing.Point(5, 59)
        Me.ckUsaNumeroLiveloDinamico.Name = "ckUsaNumeroLiveloDinamico"
        Me.ckUsaNumeroLiveloDinamico.NTSCheckValue = "S"
        Me.ckUsaNumeroLiveloDinamico.NTSUnCheckValue = "N"
        Me.ckUsaNumeroLiveloDinamico.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckUsaNumeroLiveloDinamico.Properties.Appearance.Options.UseBackColor = True
        Me.ckUsaNumeroLiveloDinamico.Properties.AutoHeight = False
        Me.ckUsaNumeroLiveloDinamico.Properties.Caption = "Usa numero livello dinamico"
        Me.ckUsaNumeroLiveloDinamico.Size = New System.Drawing.Size(155, 19)
        Me.ckUsaNumeroLiveloDinamico.TabIndex = 8
        '
        'ckEsplosioneFinoFasciaLivello
        '
        Me.ckEsplosioneFinoFasciaLivello.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEsplosioneFinoFasciaLivello.EditValue = True
        Me.ckEsplosioneFinoFasciaLivello.Location = New System.Drawing.Point(5, 41)
        Me.ckEsplosioneFinoFasciaLivello.Name = "ckEsplosioneFinoFasciaLivello"
        Me.ckEsplosioneFinoFasciaLivello.NTSCheckValue = "S"
        Me.ckEsplosioneFinoFasciaLivello.NTSUnCheckValue = "N"
        Me.ckEsplosioneFinoFasciaLivello.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEsplosioneFinoFasciaLivello.Properties.Appearance.Options.UseBackColor = True
        Me.ckEsplosioneFinoFasciaLivello.Properties.AutoHeight = False
        Me.ckEsplosioneFinoFasciaLivello.Properties.Caption = "Esplosione fino a fascia di livello"
        Me.ckEsplosioneFinoFasciaLivello.Size = New System.Drawing.Size(173, 19)
        Me.ckEsplosioneFinoFasciaLivello.TabIndex = 8
        '
        'fmTipoOrdinamento
        '
        Me.fmTipoOrdinamento.AllowDrop = True
        Me.fmTipoOrdinamento.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTipoOrdinamento.Appearance.Options.UseBackColor = True
        Me.fmTipoOrdinamento.Controls.Add(Me.opOrdinamentoPerCodiceArticolo)
        Me.fmTipoOrdinamento.Controls.Add(Me.opOrdinamentoPerTipoComponente)
        Me.fmTipoOrdinamento.Controls.Add(Me.opOrdinamentoPerRiga)
        Me.fmTipoOrdinamento.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTipoOrdinamento.Location = New System.Drawing.Point(322, 283)
        Me.fmTipoOrdinamento.Name = "fmTipoOrdinamento"
        Me.fmTipoOrdinamento.Size = New System.Drawing.Size(195, 82)
        Me.fmTipoOrdinamento.TabIndex = 13
        Me.fmTipoOrdinamento.Text = "Tipo di ordinamento:"
        '
        'opOrdinamentoPerCodiceArticolo
        '
        Me.opOrdinamentoPerCodiceArticolo.Cursor = System.Windows.Forms.Cursors.Default
        Me.opOrdinamentoPerCodiceArticolo.Location = New System.Drawing.Point(5, 59)
        Me.opOrdinamentoPerCodiceArticolo.Name = "opOrdinamentoPerCodiceArticolo"
        Me.opOrdinamentoPerCodiceArticolo.NTSCheckValue = "S"
        Me.opOrdinamentoPerCodiceArticolo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opOrdinamentoPerCodiceArticolo.Properties.Appearance.Options.UseBackColor = True
        Me.opOrdinamentoPerCodiceArticolo.Properties.AutoHeight = False
        Me.opOrdinamentoPerCodiceArticolo.Properties.Caption = "Per codice articolo"
        Me.opOrdinamentoPerCodiceArticolo.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opOrdinamentoPerCodiceArticolo.Size = New System.Drawing.Size(133, 19)
        Me.opOrdinamentoPerCodiceArticolo.TabIndex = 0
        '
        'opOrdinamentoPerTipoComponente
        '
        Me.opOrdinamentoPerTipoComponente.Cursor = System.Windows.Forms.Cursors.Default
        Me.opOrdinamentoPerTipoComponente.Location = New System.Drawing.Point(5, 41)
        Me.opOrdinamentoPerTipoComponente.Name = "opOrdinamentoPerTipoComponente"
        Me.opOrdinamentoPerTipoComponente.NTSCheckValue = "S"
        Me.opOrdinamentoPerTipoComponente.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opOrdinamentoPerTipoComponente.Properties.Appearance.Options.UseBackColor = True
        Me.opOrdinamentoPerTipoComponente.Properties.AutoHeight = False
        Me.opOrdinamentoPerTipoComponente.Properties.Caption = "Per tipo componente"
        Me.opOrdinamentoPerTipoComponente.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opOrdinamentoPerTipoComponente.Size = New System.Drawing.Size(133, 19)
        Me.opOrdinamentoPerTipoComponente.TabIndex = 0
        '
        'opOrdinamentoPerRiga
        '
        Me.opOrdinamentoPerRiga.Cursor = System.Windows.Forms.Cursors.Default
        Me.opOrdinamentoPerRiga.EditValue = True
        Me.opOrdinamentoPerRiga.Location = New System.Drawing.Point(5, 23)
        Me.opOrdinamentoPerRiga.Name = "opOrdinamentoPerRiga"
        Me.opOrdinamentoPerRiga.NTSCheckValue = "S"
        Me.opOrdinamentoPerRiga.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opOrdinamentoPerRiga.Properties.Appearance.Options.UseBackColor = True
        Me.opOrdinamentoPerRiga.Properties.AutoHeight = False
        Me.opOrdinamentoPerRiga.Properties.Caption = "Per ordine di riga"
        Me.opOrdinamentoPerRiga.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opOrdinamentoPerRiga.Size = New System.Drawing.Size(133, 19)
        Me.opOrdinamentoPerRiga.TabIndex = 0
        '
        'tabPageAltriDati
        '
        Me.tabPageAltriDati.AllowDrop = True
        Me.tabPageAltriDati.Controls.Add(Me.pnAtriDati)
        Me.tabPageAltriDati.Enable = True
        Me.tabPageAltriDati.Name = "tabPageAltriDati"
        Me.tabPageAltriDati.Size = New System.Drawing.Size(723, 374)
        Me.tabPageAltriDati.Text = "Altri dati"
        '
        'pnAtriDati
        '
        Me.pnAtriDati.AllowDrop = True
        Me.pnAtriDati.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAtriDati.Appearance.Options.UseBackColor = True
        Me.pnAtriDati.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAtriDati.Controls.Add(Me.fmAggiornaListini)
        Me.pnAtriDati.Controls.Add(Me.fmConsideraNellaStampa)
        Me.pnAtriDati.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAtriDati.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAtriDati.Location = New System.Drawing.Point(0, 0)
        Me.pnAtriDati.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnAtriDati.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnAtriDati.Name = "pnAtriDati"
        Me.pnAtriDati.NTSActiveTrasparency = True
        Me.pnAtriDati.Size = New System.Drawing.Size(723, 374)
        Me.pnAtriDati.TabIndex = 0
        Me.pnAtriDati.Text = "NtsPanel1"
        '
        'fmAggiornaListini
        '
        Me.fmAggiornaListini.AllowDrop = True
        Me.fmAggiornaListini.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmAggiornaListini.Appearance.Options.UseBackColor = True
        Me.fmAggiornaListini.Controls.Add(Me.lbDesLavEst)
        Me.fmAggiornaListini.Controls.Add(Me.lbDesLavInt)
        Me.fmAggiornaListini.Controls.Add(Me.lbDesMat)
        Me.fmAggiornaListini.Controls.Add(Me.edAquant)
        Me.fmAggiornaListini.Controls.Add(Me.edCodLavoLavInt)
        Me.fmAggiornaListini.Controls.Add(Me.edCodLavoLavEst)
        Me.fmAggiornaListini.Controls.Add(Me.edCodLavoMat)
        Me.fmAggiornaListini.Controls.Add(Me.edDaquant)
        Me.fmAggiornaListini.Controls.Add(Me.edCodListLavEst)
        Me.fmAggiornaListini.Controls.Add(Me.edCodListLavInt)
        Me.fmAggiornaListini.Controls.Add(Me.edCodListMat)
        Me.fmAggiornaListini.Controls.Add(Me.edCodListPF)
        Me.fmAggiornaListini.Controls.Add(Me.ckAggListPF)
        Me.fmAggiornaListini.Controls.Add(Me.lbAquant)
        Me.fmAggiornaListini.Controls.Add(Me.lbCodLavEst)
        Me.fmAggiornaListini.Controls.Add(Me.lbCodMat)
        Me.fmAggiornaListini.Controls.Add(Me.lbCodLavInt)
        Me.fmAggiornaListini.Controls.Add(Me.lbDaquant)
        Me.fmAggiornaListini.Controls.Add(Me.ckAggListLavEst)
        Me.fmAggiornaListini.Controls.Add(Me.ckAggListLavInt)
        Me.fmAggiornaListini.Controls.Add(Me.ckAggListMat)
        Me.fmAggiornaListini.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmAggiornaListini.Location = New System.Drawing.Point(5, 3)
        Me.fmAggiornaListini.Name = "fmAggiornaListini"
        Me.fmAggiornaListini.Size = New System.Drawing.Size(710, 145)
        Me.fmAggiornaListini.TabIndex = 21
        Me.fmAggiornaListini.Text = "Aggiorna listini:"
        '
        'edAquant
        '
        Me.edAquant.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAquant.Location = New System.Drawing.Point(566, 31)
        Me.edAquant.Name = "edAquant"
        Me.edAquant.NTSDbField = ""
        Me.edAquant.NTSFormat = "0"
        Me.edAquant.NTSForzaVisZoom = False
        Me.edAquant.NTSOldValue = ""
        Me.edAquant.Properties.Appearance.Options.UseTextOptions = True
        Me.edAquant.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAquant.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAquant.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAquant.Properties.AutoHeight = False
        Me.edAquant.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAquant.Properties.MaxLength = 65536
        Me.edAquant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAquant.Size = New System.Drawing.Size(120, 20)
        Me.edAquant.TabIndex = 8
        '
        'edDaquant
        '
        Me.edDaquant.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaquant.Location = New System.Drawing.Point(348, 31)
        Me.edDaquant.Name = "edDaquant"
        Me.edDaquant.NTSDbField = ""
        Me.edDaquant.NTSFormat = "0"
        Me.edDaquant.NTSForzaVisZoom = False
        Me.edDaquant.NTSOldValue = ""
        Me.edDaquant.Properties.Appearance.Options.UseTextOptions = True
        Me.edDaquant.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDaquant.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaquant.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaquant.Properties.AutoHeight = False
        Me.edDaquant.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaquant.Properties.MaxLength = 65536
        Me.edDaquant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaquant.Size = New System.Drawing.Size(120, 20)
        Me.edDaquant.TabIndex = 8
        '
        'edCodListPF
        '
        Me.edCodListPF.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodListPF.Location = New System.Drawing.Point(186, 31)
        Me.edCodListPF.Name = "edCodListPF"
        Me.edCodListPF.NTSDbField = ""
        Me.edCodListPF.NTSFormat = "0"
        Me.edCodListPF.NTSForzaVisZoom = False
        Me.edCodListPF.NTSOldValue = ""
        Me.edCodListPF.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodListPF.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodListPF.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodListPF.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodListPF.Properties.AutoHeight = False
        Me.edCodListPF.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodListPF.Properties.MaxLength = 65536
        Me.edCodListPF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodListPF.Size = New System.Drawing.Size(58, 20)
        Me.edCodListPF.TabIndex = 8
        '
        'ckAggListPF
        '
        Me.ckAggListPF.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAggListPF.Location = New System.Drawing.Point(5, 32)
        Me.ckAggListPF.Name = "ckAggListPF"
        Me.ckAggListPF.NTSCheckValue = "S"
        Me.ckAggListPF.NTSUnCheckValue = "N"
        Me.ckAggListPF.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAggListPF.Properties.Appearance.Options.UseBackColor = True
        Me.ckAggListPF.Properties.AutoHeight = False
        Me.ckAggListPF.Properties.Caption = "Aggiorna costo PF/SL su listino"
        Me.ckAggListPF.Size = New System.Drawing.Size(184, 19)
        Me.ckAggListPF.TabIndex = 7
        '
        'lbAquant
        '
        Me.lbAquant.AutoSize = True
        Me.lbAquant.BackColor = System.Drawing.Color.Transparent
        Me.lbAquant.Location = New System.Drawing.Point(474, 34)
        Me.lbAquant.Name = "lbAquant"
        Me.lbAquant.NTSDbField = ""
        Me.lbAquant.Size = New System.Drawing.Size(86, 13)
        Me.lbAquant.TabIndex = 7
        Me.lbAquant.Text = "a quantità listino"
        Me.lbAquant.Tooltip = ""
        Me.lbAquant.UseMnemonic = False
        '
        'lbCodLavEst
        '
        Me.lbCodLavEst.AutoSize = True
        Me.lbCodLavEst.BackColor = System.Drawing.Color.Transparent
        Me.lbCodLavEst.Location = New System.Drawing.Point(250, 112)
        Me.lbCodLavEst.Name = "lbCodLavEst"
        Me.lbCodLavEst.NTSDbField = ""
        Me.lbCodLavEst.Size = New System.Drawing.Size(86, 13)
        Me.lbCodLavEst.TabIndex = 7
        Me.lbCodLavEst.Text = "cod. lavorazione"
        Me.lbCodLavEst.Tooltip = ""
        Me.lbCodLavEst.UseMnemonic = False
        '
        'lbCodMat
        '
        Me.lbCodMat.AutoSize = True
        Me.lbCodMat.BackColor = System.Drawing.Color.Transparent
        Me.lbCodMat.Location = New System.Drawing.Point(250, 60)
        Me.lbCodMat.Name = "lbCodMat"
        Me.lbCodMat.NTSDbField = ""
        Me.lbCodMat.Size = New System.Drawing.Size(86, 13)
        Me.lbCodMat.TabIndex = 7
        Me.lbCodMat.Text = "cod. lavorazione"
        Me.lbCodMat.Tooltip = ""
        Me.lbCodMat.UseMnemonic = False
        '
        'lbCodLavInt
        '
        Me.lbCodLavInt.AutoSize = True
        Me.lbCodLavInt.BackColor = System.Drawing.Color.Transparent
        Me.lbCodLavInt.Location = New System.Drawing.Point(250, 86)
        Me.lbCodLavInt.Name = "lbCodLavInt"
        Me.lbCodLavInt.NTSDbField = ""
        Me.lbCodLavInt.Size = New System.Drawing.Size(86, 13)
        Me.lbCodLavInt.TabIndex = 7
        Me.lbCodLavInt.Text = "cod. lavorazione"
        Me.lbCodLavInt.Tooltip = ""
        Me.lbCodLavInt.UseMnemonic = False
        '
        'lbDaquant
        '
        Me.lbDaquant.AutoSize = True
        Me.lbDaquant.BackColor = System.Drawing.Color.Transparent
        Me.lbDaquant.Location = New System.Drawing.Point(250, 34)
        Me.lbDaquant.Name = "lbDaquant"
        Me.lbDaquant.NTSDbField = ""
        Me.lbDaquant.Size = New System.Drawing.Size(92, 13)
        Me.lbDaquant.TabIndex = 7
        Me.lbDaquant.Text = "da quantità listino"
        Me.lbDaquant.Tooltip = ""
        Me.lbDaquant.UseMnemonic = False
        '
        'ckAggListLavEst
        '
        Me.ckAggListLavEst.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAggListLavEst.Location = New System.Drawing.Point(5, 110)
        Me.ckAggListLavEst.Name = "ckAggListLavEst"
        Me.ckAggListLavEst.NTSCheckValue = "S"
        Me.ckAggListLavEst.NTSUnCheckValue = "N"
        Me.ckAggListLavEst.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAggListLavEst.Properties.Appearance.Options.UseBackColor = True
        Me.ckAggListLavEst.Properties.AutoHeight = False
        Me.ckAggListLavEst.Properties.Caption = "Aggiorna costo lav. est. su listino"
        Me.ckAggListLavEst.Size = New System.Drawing.Size(184, 19)
        Me.ckAggListLavEst.TabIndex = 7
        '
        'ckAggListLavInt
        '
        Me.ckAggListLavInt.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAggListLavInt.Location = New System.Drawing.Point(5, 84)
        Me.ckAggListLavInt.Name = "ckAggListLavInt"
        Me.ckAggListLavInt.NTSCheckValue = "S"
        Me.ckAggListLavInt.NTSUnCheckValue = "N"
        Me.ckAggListLavInt.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAggListLavInt.Properties.Appearance.Options.UseBackColor = True
        Me.ckAggListLavInt.Properties.AutoHeight = False
        Me.ckAggListLavInt.Properties.Caption = "Aggiorna costo lav. int. su listino"
        Me.ckAggListLavInt.Size = New System.Drawing.Size(184, 19)
        Me.ckAggListLavInt.TabIndex = 7
        '
        'fmConsideraNellaStampa
        '
        Me.fmConsideraNellaStampa.AllowDrop = True
        Me.fmConsideraNellaStampa.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmConsideraNellaStampa.Appearance.Options.UseBackColor = True
        Me.fmConsideraNellaStampa.Controls.Add(Me.lbDesFissi)
        Me.fmConsideraNellaStampa.Controls.Add(Me.lbDesIndInd)
        Me.fmConsideraNellaStampa.Controls.Add(Me.edCodLavoIndInd)
        Me.fmConsideraNellaStampa.Controls.Add(Me.edCodListIndInd)
        Me.fmConsideraNellaStampa.Controls.Add(Me.edCodLavoFissi)
        Me.fmConsideraNellaStampa.Controls.Add(Me.edCodListFissi)
        Me.fmConsideraNellaStampa.Controls.Add(Me.ckConsListIndInd)
        Me.fmConsideraNellaStampa.Controls.Add(Me.ckConsListFissi)
        Me.fmConsideraNellaStampa.Controls.Add(Me.lbCodFissi)
        Me.fmConsideraNellaStampa.Controls.Add(Me.lbCodIndInd)
        Me.fmConsideraNellaStampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmConsideraNellaStampa.Location = New System.Drawing.Point(5, 154)
        Me.fmConsideraNellaStampa.Name = "fmConsideraNellaStampa"
        Me.fmConsideraNellaStampa.Size = New System.Drawing.Size(710, 91)
        Me.fmConsideraNellaStampa.TabIndex = 20
        Me.fmConsideraNellaStampa.Text = "Considera nella stampa:"
        '
        'lbDesFissi
        '
        Me.lbDesFissi.BackColor = System.Drawing.Color.Transparent
        Me.lbDesFissi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesFissi.Location = New System.Drawing.Point(381, 57)
        Me.lbDesFissi.Name = "lbDesFissi"
        Me.lbDesFissi.NTSDbField = ""
        Me.lbDesFissi.Size = New System.Drawing.Size(324, 20)
        Me.lbDesFissi.TabIndex = 19
        Me.lbDesFissi.Tooltip = ""
        Me.lbDesFissi.UseMnemonic = False
        '
        'lbDesIndInd
        '
        Me.lbDesIndInd.BackColor = System.Drawing.Color.Transparent
        Me.lbDesIndInd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesIndInd.Location = New System.Drawing.Point(381, 31)
        Me.lbDesIndInd.Name = "lbDesIndInd"
        Me.lbDesIndInd.NTSDbField = ""
        Me.lbDesIndInd.Size = New System.Drawing.Size(324, 20)
        Me.lbDesIndInd.TabIndex = 18
        Me.lbDesIndInd.Tooltip = ""
        Me.lbDesIndInd.UseMnemonic = False
        '
        'edCodLavoIndInd
        '
        Me.edCodLavoIndInd.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodLavoIndInd.Location = New System.Drawing.Point(308, 31)
        Me.edCodLavoIndInd.Name = "edCodLavoIndInd"
        Me.edCodLavoIndInd.NTSDbField = ""
        Me.edCodLavoIndInd.NTSFormat = "0"
        Me.edCodLavoIndInd.NTSForzaVisZoom = False
        Me.edCodLavoIndInd.NTSOldValue = ""
        Me.edCodLavoIndInd.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodLavoIndInd.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodLavoIndInd.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodLavoIndInd.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodLavoIndInd.Properties.AutoHeight = False
        Me.edCodLavoIndInd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodLavoIndInd.Properties.MaxLength = 65536
        Me.edCodLavoIndInd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodLavoIndInd.Size = New System.Drawing.Size(67, 20)
        Me.edCodLavoIndInd.TabIndex = 17
        '
        'edCodListIndInd
        '
        Me.edCodListIndInd.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodListIndInd.Location = New System.Drawing.Point(151, 31)
        Me.edCodListIndInd.Name = "edCodListIndInd"
        Me.edCodListIndInd.NTSDbField = ""
        Me.edCodListIndInd.NTSFormat = "0"
        Me.edCodListIndInd.NTSForzaVisZoom = False
        Me.edCodListIndInd.NTSOldValue = ""
        Me.edCodListIndInd.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodListIndInd.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodListIndInd.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodListIndInd.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodListIndInd.Properties.AutoHeight = False
        Me.edCodListIndInd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodListIndInd.Properties.MaxLength = 65536
        Me.edCodListIndInd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodListIndInd.Size = New System.Drawing.Size(59, 20)
        Me.edCodListIndInd.TabIndex = 15
        '
        'edCodLavoFissi
        '
        Me.edCodLavoFissi.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodLavoFissi.Location = New System.Drawing.Point(308, 57)
        Me.edCodLavoFissi.Name = "edCodLavoFissi"
        Me.edCodLavoFissi.NTSDbField = ""
        Me.edCodLavoFissi.NTSFormat = "0"
        Me.edCodLavoFissi.NTSForzaVisZoom = False
        Me.edCodLavoFissi.NTSOldValue = ""
        Me.edCodLavoFissi.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodLavoFissi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodLavoFissi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodLavoFissi.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodLavoFissi.Properties.AutoHeight = False
        Me.edCodLavoFissi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodLavoFissi.Properties.MaxLength = 65536
        Me.edCodLavoFissi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodLavoFissi.Size = New System.Drawing.Size(67, 20)
        Me.edCodLavoFissi.TabIndex = 16
        '
        'edCodListFissi
        '
        Me.edCodListFissi.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodListFissi.Location = New System.Drawing.Point(151, 57)
        Me.edCodListFissi.Name = "edCodListFissi"
        Me.edCodListFissi.NTSDbField = ""
        Me.edCodListFissi.NTSFormat = "0"
        Me.edCodListFissi.NTSForzaVisZoom = False
        Me.edCodListFissi.NTSOldValue = ""
        Me.edCodListFissi.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodListFissi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodListFissi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodListFissi.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodListFissi.Properties.AutoHeight = False
        Me.edCodListFissi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodListFissi.Properties.MaxLength = 65536
        Me.edCodListFissi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodListFissi.Size = New System.Drawing.Size(58, 20)
        Me.edCodListFissi.TabIndex = 14
        '
        'ckConsListIndInd
        '
        Me.ckConsListIndInd.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckConsListIndInd.Location = New System.Drawing.Point(5, 33)
        Me.ckConsListIndInd.Name = "ckConsListIndInd"
        Me.ckConsListIndInd.NTSCheckValue = "S"
        Me.ckConsListIndInd.NTSUnCheckValue = "N"
        Me.ckConsListIndInd.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckConsListIndInd.Properties.Appearance.Options.UseBackColor = True
        Me.ckConsListIndInd.Properties.AutoHeight = False
        Me.ckConsListIndInd.Properties.Caption = "Costi indiretti industriali"
        Me.ckConsListIndInd.Size = New System.Drawing.Size(140, 19)
        Me.ckConsListIndInd.TabIndex = 12
        '
        'ckConsListFissi
        '
        Me.ckConsListFissi.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckConsListFissi.Location = New System.Drawing.Point(5, 56)
        Me.ckConsListFissi.Name = "ckConsListFissi"
        Me.ckConsListFissi.NTSCheckValue = "S"
        Me.ckConsListFissi.NTSUnCheckValue = "N"
        Me.ckConsListFissi.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckConsListFissi.Properties.Appearance.Options.UseBackColor = True
        Me.ckConsListFissi.Properties.AutoHeight = False
        Me.ckConsListFissi.Properties.Caption = "Costi fissi"
        Me.ckConsListFissi.Size = New System.Drawing.Size(140, 19)
        Me.ckConsListFissi.TabIndex = 13
        '
        'lbCodFissi
        '
        Me.lbCodFissi.AutoSize = True
        Me.lbCodFissi.BackColor = System.Drawing.Color.Transparent
        Me.lbCodFissi.Location = New System.Drawing.Point(215, 60)
        Me.lbCodFissi.Name = "lbCodFissi"
        Me.lbCodFissi.NTSDbField = ""
        Me.lbCodFissi.Size = New System.Drawing.Size(86, 13)
        Me.lbCodFissi.TabIndex = 10
        Me.lbCodFissi.Text = "cod. lavorazione"
        Me.lbCodFissi.Tooltip = ""
        Me.lbCodFissi.UseMnemonic = False
        '
        'lbCodIndInd
        '
        Me.lbCodIndInd.AutoSize = True
        Me.lbCodIndInd.BackColor = System.Drawing.Color.Transparent
        Me.lbCodIndInd.Location = New System.Drawing.Point(216, 34)
        Me.lbCodIndInd.Name = "lbCodIndInd"
        Me.lbCodIndInd.NTSDbField = ""
        Me.lbCodIndInd.Size = New System.Drawing.Size(86, 13)
        Me.lbCodIndInd.TabIndex = 11
        Me.lbCodIndInd.Text = "cod. lavorazione"
        Me.lbCodIndInd.Tooltip = ""
        Me.lbCodIndInd.UseMnemonic = False
        '
        'FRMDBSTDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6, 13)
        Me.ClientSize = New System.Drawing.Size(732, 434)
        Me.Controls.Add(Me.pnStdb)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FRMDBSTDB"
        Me.Text = "STAMPA / VISUALIZZAZIONE DISTINTA BASE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodLavoMat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataValidita.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmConsidera, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmConsidera.ResumeLayout(False)
        Me.fmConsidera.PerformLayout()
        CType(Me.opConsideraSoloLavorazioni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opConsideraSoloMateriali.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opConsideraMaterialiLavo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckConsMatFornitiDaTerzista.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodListMat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodLavoLavEst.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodListLavEst.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodLavoLavInt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodListLavInt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckAggListMat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnStdb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnStdb.ResumeLayout(False)
        CType(Me.tsStdb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsStdb.ResumeLayout(False)
        Me.tabPageDatiPrincipali.ResumeLayout(False)
        CType(Me.pnDatiPrincipali, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDatiPrincipali.ResumeLayout(False)
        Me.pnDatiPrincipali.PerformLayout()
        CType(Me.ckEscludiArticoliBuy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFiltri.ResumeLayout(False)
        Me.pnFiltri.PerformLayout()
        CType(Me.pnColliMisure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnColliMisure.ResumeLayout(False)
        Me.pnColliMisure.PerformLayout()
        CType(Me.edMisura3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edMisura2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edMisura1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edColli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbUnmisColli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataConsegna.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodCliente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckUsaLottoStandard.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCommessa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLotto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodiceMagazzino.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edQuant.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edFase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnArticolo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnArticolo.ResumeLayout(False)
        Me.pnArticolo.PerformLayout()
        CType(Me.edDaCodart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAcodart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEscludiArticoliFittizzi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmValorizzazioneMateriali, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmValorizzazioneMateriali.ResumeLayout(False)
        Me.fmValorizzazioneMateriali.PerformLayout()
        CType(Me.opValMatUltimoCostoOneriAcc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckUsaListiniFornPerMat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opValMaterialiCostoStandard.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opValMaterialiCostoMedio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckUsaListiniFornPerLavo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opValMaterialiUltimoCosto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opValorizzazioneMaterialiNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edListinoCostoStandard.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmOpzioniDistinta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmOpzioniDistinta.ResumeLayout(False)
        Me.fmOpzioniDistinta.PerformLayout()
        CType(Me.ckIgnoraInterruzioneAlbero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEsplosioneFinoFasciaLivello.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckUsaNumeroLiveloDinamico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEsplosioneFinoFasciaLivello.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmTipoOrdinamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTipoOrdinamento.ResumeLayout(False)
        Me.fmTipoOrdinamento.PerformLayout()
        CType(Me.opOrdinamentoPerCodiceArticolo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opOrdinamentoPerTipoComponente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opOrdinamentoPerRiga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageAltriDati.ResumeLayout(False)
        CType(Me.pnAtriDati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAtriDati.ResumeLayout(False)
        CType(Me.fmAggiornaListini, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmAggiornaListini.ResumeLayout(False)
        Me.fmAggiornaListini.PerformLayout()
        CType(Me.edAquant.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaquant.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodListPF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckAggListPF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckAggListLavEst.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckAggListLavInt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmConsideraNellaStampa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmConsideraNellaStampa.ResumeLayout(False)
        Me.fmConsideraNellaStampa.PerformLayout()
        CType(Me.edCodLavoIndInd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodListIndInd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodLavoFissi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodListFissi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckConsListIndInd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckConsListFissi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
