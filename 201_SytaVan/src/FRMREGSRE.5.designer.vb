Partial Class FRMREGSRE
    Inherits SytaVan.FRM__CHIL

    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMREGSRE))
        Me.pnTool = New SytaVan.NTSPanel
        Me.cmdGuida = New SytaVan.NTSButton
        Me.cmdEvadi = New SytaVan.NTSButton
        Me.cmdTestata = New SytaVan.NTSButton
        Me.cmdZoom = New SytaVan.NTSButton
        Me.cmdStrumenti = New SytaVan.NTSButton
        Me.cmdCancella = New SytaVan.NTSButton
        Me.cmdRipristina = New SytaVan.NTSButton
        Me.cmdEsci = New SytaVan.NTSButton
        Me.cmdSospendi = New SytaVan.NTSButton
        Me.cmdApri = New SytaVan.NTSButton
        Me.pnInfo = New SytaVan.NTSPanel
        Me.pnClie = New SytaVan.NTSPanel
        Me.fmInfoAggiuntiveClie = New SytaVan.NTSGroupBox
        Me.pnInfoAggSpecifico = New SytaVan.NTSPanel
        Me.edNoteClie = New SytaVan.NTSMemoBox
        Me.cmdPrecAcquisti = New SytaVan.NTSButton
        Me.lbXx_coddest = New SytaVan.NTSLabel
        Me.lbEt_coddest = New SytaVan.NTSLabel
        Me.edEt_coddest = New SytaVan.NTSTextBoxNum
        Me.pnInfoAggGenerico = New SytaVan.NTSPanel
        Me.lbCapCittaProv = New SytaVan.NTSLabel
        Me.lbCodFisPiva = New SytaVan.NTSLabel
        Me.lbVia = New SytaVan.NTSLabel
        Me.edEt_ancodfis = New SytaVan.NTSTextBoxStr
        Me.edEt_anprov = New SytaVan.NTSTextBoxStr
        Me.edEt_ancitta = New SytaVan.NTSTextBoxStr
        Me.edEt_ancap = New SytaVan.NTSTextBoxNum
        Me.edEt_anindir = New SytaVan.NTSTextBoxStr
        Me.fmClie = New SytaVan.NTSGroupBox
        Me.cmdVendite = New SytaVan.NTSButton
        Me.cmdTessera = New SytaVan.NTSButton
        Me.pnClieGenericoInfo = New SytaVan.NTSPanel
        Me.edEt_andescr1 = New SytaVan.NTSTextBoxStr
        Me.lbDescr2 = New SytaVan.NTSLabel
        Me.edEt_andescr2 = New SytaVan.NTSTextBoxStr
        Me.lbDescr1 = New SytaVan.NTSLabel
        Me.lbClieGenericoInfo = New SytaVan.NTSLabel
        Me.lbPunti = New SytaVan.NTSLabel
        Me.lbInfoClie = New SytaVan.NTSLabel
        Me.lbDescPunti = New SytaVan.NTSLabel
        Me.lbDescClie = New SytaVan.NTSLabel
        Me.cmdPremi = New SytaVan.NTSButton
        Me.edEt_conto = New SytaVan.NTSTextBoxStr
        Me.lbClie = New SytaVan.NTSLabel
        Me.pnTotali = New SytaVan.NTSPanel
        Me.lbXx_calcresitot = New SytaVan.NTSLabel
        Me.lbXx_calcqtatot = New SytaVan.NTSLabel
        Me.lbCalcResi = New SytaVan.NTSLabel
        Me.lbCalcQta = New SytaVan.NTSLabel
        Me.lbXx_totiva = New SytaVan.NTSLabel
        Me.lbXx_totimpon = New SytaVan.NTSLabel
        Me.lbDescTotiva = New SytaVan.NTSLabel
        Me.lbDescTotimpon = New SytaVan.NTSLabel
        Me.lbXx_dapagare = New SytaVan.NTSLabel
        Me.lbNotAvailable = New SytaVan.NTSLabel
        Me.cmdTotale = New SytaVan.NTSButton
        Me.pnGrid = New SytaVan.NTSPanel
        Me.pnRighe = New SytaVan.NTSPanel
        Me.grRighe = New SytaVan.NTSGrid
        Me.grvRighe = New SytaVan.NTSGridView
        Me.ec_riga = New SytaVan.NTSGridColumn
        Me.ec_matric = New SytaVan.NTSGridColumn
        Me.ec_codart = New SytaVan.NTSGridColumn
        Me.ec_descr = New SytaVan.NTSGridColumn
        Me.ec_unmis = New SytaVan.NTSGridColumn
        Me.ec_colli = New SytaVan.NTSGridColumn
        Me.ec_ump = New SytaVan.NTSGridColumn
        Me.ec_quant = New SytaVan.NTSGridColumn
        Me.ec_prezzo = New SytaVan.NTSGridColumn
        Me.ec_preziva = New SytaVan.NTSGridColumn
        Me.ec_prelist = New SytaVan.NTSGridColumn
        Me.ec_valore = New SytaVan.NTSGridColumn
        Me.ec_scont1 = New SytaVan.NTSGridColumn
        Me.ec_scont2 = New SytaVan.NTSGridColumn
        Me.ec_scont3 = New SytaVan.NTSGridColumn
        Me.ec_scont4 = New SytaVan.NTSGridColumn
        Me.ec_scont5 = New SytaVan.NTSGridColumn
        Me.ec_scont6 = New SytaVan.NTSGridColumn
        Me.ec_scontv = New SytaVan.NTSGridColumn
        Me.ec_scontp = New SytaVan.NTSGridColumn
        Me.xxo_valoreiva = New SytaVan.NTSGridColumn
        Me.ec_codiva = New SytaVan.NTSGridColumn
        Me.xxo_codiva = New SytaVan.NTSGridColumn
        Me.ec_nmatric = New SytaVan.NTSGridColumn
        Me.ec_commeca = New SytaVan.NTSGridColumn
        Me.xxo_commeca = New SytaVan.NTSGridColumn
        Me.ec_subcommeca = New SytaVan.NTSGridColumn
        Me.ec_codcfam = New SytaVan.NTSGridColumn
        Me.xxo_codcfam = New SytaVan.NTSGridColumn
        Me.xxo_lottox = New SytaVan.NTSGridColumn
        Me.ec_magaz = New SytaVan.NTSGridColumn
        Me.xxo_magaz = New SytaVan.NTSGridColumn
        Me.ec_magaz2 = New SytaVan.NTSGridColumn
        Me.xxo_magaz2 = New SytaVan.NTSGridColumn
        Me.ec_causale = New SytaVan.NTSGridColumn
        Me.xxo_causale = New SytaVan.NTSGridColumn
        Me.ec_causale2 = New SytaVan.NTSGridColumn
        Me.xxo_causale2 = New SytaVan.NTSGridColumn
        Me.ec_controp = New SytaVan.NTSGridColumn
        Me.xxo_controp = New SytaVan.NTSGridColumn
        Me.ec_provv = New SytaVan.NTSGridColumn
        Me.ec_flstat = New SytaVan.NTSGridColumn
        Me.ec_ortipo = New SytaVan.NTSGridColumn
        Me.ec_oranno = New SytaVan.NTSGridColumn
        Me.ec_orserie = New SytaVan.NTSGridColumn
        Me.ec_ornum = New SytaVan.NTSGridColumn
        Me.ec_orriga = New SytaVan.NTSGridColumn
        Me.ec_stasino = New SytaVan.NTSGridColumn
        Me.ec_codnomc = New SytaVan.NTSGridColumn
        Me.ec_massakg = New SytaVan.NTSGridColumn
        Me.ec_massaum2 = New SytaVan.NTSGridColumn
        Me.ec_valstat = New SytaVan.NTSGridColumn
        Me.ec_proorig = New SytaVan.NTSGridColumn
        Me.ec_provv2 = New SytaVan.NTSGridColumn
        Me.ec_percvst = New SytaVan.NTSGridColumn
        Me.ec_qtadisimp = New SytaVan.NTSGridColumn
        Me.ec_coldisimp = New SytaVan.NTSGridColumn
        Me.ec_valdisimp = New SytaVan.NTSGridColumn
        Me.ec_contocontr = New SytaVan.NTSGridColumn
        Me.ec_codcena = New SytaVan.NTSGridColumn
        Me.xxo_codcena = New SytaVan.NTSGridColumn
        Me.ec_desint = New SytaVan.NTSGridColumn
        Me.ec_vprovv = New SytaVan.NTSGridColumn
        Me.ec_vprovv2 = New SytaVan.NTSGridColumn
        Me.ec_note = New SytaVan.NTSGridColumn
        Me.ec_codclie = New SytaVan.NTSGridColumn
        Me.xxo_codclie = New SytaVan.NTSGridColumn
        Me.ec_misura1 = New SytaVan.NTSGridColumn
        Me.ec_misura2 = New SytaVan.NTSGridColumn
        Me.ec_misura3 = New SytaVan.NTSGridColumn
        Me.ec_perqta = New SytaVan.NTSGridColumn
        Me.ec_flkit = New SytaVan.NTSGridColumn
        Me.ec_ktriga = New SytaVan.NTSGridColumn
        Me.ec_datini = New SytaVan.NTSGridColumn
        Me.ec_datfin = New SytaVan.NTSGridColumn
        Me.ec_flprznet = New SytaVan.NTSGridColumn
        Me.ec_umprz = New SytaVan.NTSGridColumn
        Me.ec_qtap = New SytaVan.NTSGridColumn
        Me.ec_przp = New SytaVan.NTSGridColumn
        Me.ec_przpiva = New SytaVan.NTSGridColumn
        Me.ec_fase = New SytaVan.NTSGridColumn
        Me.xxo_fase = New SytaVan.NTSGridColumn
        Me.ec_ubicaz = New SytaVan.NTSGridColumn
        Me.ec_tctaglia = New SytaVan.NTSGridColumn
        Me.ec_tcindtagl = New SytaVan.NTSGridColumn
        Me.ec_coddivi = New SytaVan.NTSGridColumn
        Me.xxo_coddivi = New SytaVan.NTSGridColumn
        Me.ec_codrepc = New SytaVan.NTSGridColumn
        Me.ec_opnome = New SytaVan.NTSGridColumn
        Me.ec_codrepr1 = New SytaVan.NTSGridColumn
        Me.ec_codrepr2 = New SytaVan.NTSGridColumn
        Me.ec_codrepr3 = New SytaVan.NTSGridColumn
        Me.ec_codrepr4 = New SytaVan.NTSGridColumn
        Me.ec_codrepr5 = New SytaVan.NTSGridColumn
        Me.ec_codrepr6 = New SytaVan.NTSGridColumn
        Me.ec_codtpro = New SytaVan.NTSGridColumn
        Me.xxo_codtpro = New SytaVan.NTSGridColumn
        Me.ec_flevas = New SytaVan.NTSGridColumn
        Me.ec_quaeva = New SytaVan.NTSGridColumn
        Me.ec_coleva = New SytaVan.NTSGridColumn
        Me.xxo_prznet = New SytaVan.NTSGridColumn
        Me.xxo_art62 = New SytaVan.NTSGridColumn
        Me.ec_codrepr1out = New SytaVan.NTSGridColumn
        Me.ec_codrepr2out = New SytaVan.NTSGridColumn
        Me.ec_codrepr3out = New SytaVan.NTSGridColumn
        Me.ec_codrepr4out = New SytaVan.NTSGridColumn
        Me.ec_codrepr5out = New SytaVan.NTSGridColumn
        Me.ec_codrepr6out = New SytaVan.NTSGridColumn
        Me.ec_tiporiga = New SytaVan.NTSGridColumn
        Me.ec_flprzmod = New SytaVan.NTSGridColumn
        Me.ec_flsc1mod = New SytaVan.NTSGridColumn
        Me.ec_flsc2mod = New SytaVan.NTSGridColumn
        Me.ec_flsc3mod = New SytaVan.NTSGridColumn
        Me.ec_flsc4mod = New SytaVan.NTSGridColumn
        Me.ec_flsc5mod = New SytaVan.NTSGridColumn
        Me.ec_flsc6mod = New SytaVan.NTSGridColumn
        Me.ec_flprov1mod = New SytaVan.NTSGridColumn
        Me.ec_flprov2mod = New SytaVan.NTSGridColumn
        Me.ec_salcon = New SytaVan.NTSGridColumn
        Me.xxo_comanda = New SytaVan.NTSGridColumn
        Me.xxo_prezzo = New SytaVan.NTSGridColumn
        Me.xxo_prezzoivato = New SytaVan.NTSGridColumn
        Me.xxo_percricarico = New SytaVan.NTSGridColumn
        Me.xxo_percmargine = New SytaVan.NTSGridColumn
        Me.xxo_marginevalore = New SytaVan.NTSGridColumn
        Me.pnBar2 = New SytaVan.NTSPanel
        Me.cmdBar215 = New SytaVan.NTSButton
        Me.cmdBar201 = New SytaVan.NTSButton
        Me.cmdBar209 = New SytaVan.NTSButton
        Me.cmdBar202 = New SytaVan.NTSButton
        Me.cmdBar214 = New SytaVan.NTSButton
        Me.cmdBar203 = New SytaVan.NTSButton
        Me.cmdBar208 = New SytaVan.NTSButton
        Me.cmdBar204 = New SytaVan.NTSButton
        Me.cmdBar213 = New SytaVan.NTSButton
        Me.cmdBar210 = New SytaVan.NTSButton
        Me.cmdBar207 = New SytaVan.NTSButton
        Me.cmdBar205 = New SytaVan.NTSButton
        Me.cmdBar212 = New SytaVan.NTSButton
        Me.cmdBar211 = New SytaVan.NTSButton
        Me.cmdBar206 = New SytaVan.NTSButton
        Me.pnBar1 = New SytaVan.NTSPanel
        Me.cmdBar115 = New SytaVan.NTSButton
        Me.cmdBar101 = New SytaVan.NTSButton
        Me.cmdBar109 = New SytaVan.NTSButton
        Me.cmdBar102 = New SytaVan.NTSButton
        Me.cmdBar114 = New SytaVan.NTSButton
        Me.cmdBar103 = New SytaVan.NTSButton
        Me.cmdBar108 = New SytaVan.NTSButton
        Me.cmdBar104 = New SytaVan.NTSButton
        Me.cmdBar113 = New SytaVan.NTSButton
        Me.cmdBar110 = New SytaVan.NTSButton
        Me.cmdBar107 = New SytaVan.NTSButton
        Me.cmdBar105 = New SytaVan.NTSButton
        Me.cmdBar112 = New SytaVan.NTSButton
        Me.cmdBar111 = New SytaVan.NTSButton
        Me.cmdBar106 = New SytaVan.NTSButton
        Me.pnProgressivi = New SytaVan.NTSPanel
        Me.lbEsistenza = New SytaVan.NTSLabel
        Me.edEsistenza = New SytaVan.NTSTextBoxNum
        Me.lbImpegnato = New SytaVan.NTSLabel
        Me.edImpegnato = New SytaVan.NTSTextBoxNum
        Me.lbOrdinato = New SytaVan.NTSLabel
        Me.edOrdinato = New SytaVan.NTSTextBoxNum
        Me.lbDisponib = New SytaVan.NTSLabel
        Me.edDisponib = New SytaVan.NTSTextBoxNum
        Me.lbDispNetta = New SytaVan.NTSLabel
        Me.edDispNetta = New SytaVan.NTSTextBoxNum
        Me.pnTastierino = New SytaVan.NTSPanel
        Me.pnDettaglioPromo = New SytaVan.NTSPanel
        Me.cmdPromo = New SytaVan.NTSButton
        Me.fmDettaglio = New SytaVan.NTSGroupBox
        Me.edInfoPromoRich = New SytaVan.NTSRichTextBox
        Me.pnPulsantiTastierino = New SytaVan.NTSPanel
        Me.pnRegistratore = New SytaVan.NTSPanel
        Me.cmdROk = New SytaVan.NTSButton
        Me.lbComandi = New SytaVan.NTSLabel
        Me.cmdRC = New SytaVan.NTSButton
        Me.cmdR1 = New SytaVan.NTSButton
        Me.cmdR2 = New SytaVan.NTSButton
        Me.cmdR3 = New SytaVan.NTSButton
        Me.cmdR4 = New SytaVan.NTSButton
        Me.cmdRX = New SytaVan.NTSButton
        Me.cmdR5 = New SytaVan.NTSButton
        Me.cmdRMagg = New SytaVan.NTSButton
        Me.cmdR6 = New SytaVan.NTSButton
        Me.cmdRAbbuono = New SytaVan.NTSButton
        Me.cmdR7 = New SytaVan.NTSButton
        Me.cmdRSconto = New SytaVan.NTSButton
        Me.cmdR8 = New SytaVan.NTSButton
        Me.cmdR00 = New SytaVan.NTSButton
        Me.cmdR9 = New SytaVan.NTSButton
        Me.cmdR0 = New SytaVan.NTSButton
        Me.cmdRPunto = New SytaVan.NTSButton
        Me.cmd1 = New SytaVan.NTSButton
        Me.cmd2 = New SytaVan.NTSButton
        Me.cmd3 = New SytaVan.NTSButton
        Me.cmd4 = New SytaVan.NTSButton
        Me.cmdC = New SytaVan.NTSButton
        Me.cmd5 = New SytaVan.NTSButton
        Me.cmdScn = New SytaVan.NTSButton
        Me.cmd6 = New SytaVan.NTSButton
        Me.cmdX = New SytaVan.NTSButton
        Me.cmd7 = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        Me.cmd8 = New SytaVan.NTSButton
        Me.cmd00 = New SytaVan.NTSButton
        Me.cmd9 = New SytaVan.NTSButton
        Me.cmd0 = New SytaVan.NTSButton
        Me.cmdPunto = New SytaVan.NTSButton
        Me.edInfoPromo = New SytaVan.NTSMemoBox
        Me.pnArti = New SytaVan.NTSPanel
        Me.pnQtaScn = New SytaVan.NTSPanel
        Me.lbEt_serie = New SytaVan.NTSLabel
        Me.lbEt_anno = New SytaVan.NTSLabel
        Me.pnInserimentoDati = New SytaVan.NTSPanel
        Me.pnInserimentoDatiFill = New SytaVan.NTSPanel
        Me.pnZoomGrafico = New SytaVan.NTSPanel
        Me.cmdZoomGrafico = New SytaVan.NTSButton
        Me.pnArtico = New SytaVan.NTSPanel
        Me.edCodart = New SytaVan.NTSTextBoxStr
        Me.lbArticolo = New SytaVan.NTSLabel
        Me.edAbbuono = New SytaVan.NTSTextBoxNum
        Me.edQuant = New SytaVan.NTSTextBoxNum
        Me.lbAbbuono = New SytaVan.NTSLabel
        Me.edSconto = New SytaVan.NTSTextBoxNum
        Me.edPrezzo = New SytaVan.NTSTextBoxNum
        Me.lbQuant = New SytaVan.NTSLabel
        Me.lbSconto = New SytaVan.NTSLabel
        Me.lbPrezzo = New SytaVan.NTSLabel
        Me.pnInserimentoDatiRight = New SytaVan.NTSPanel
        Me.cmdAttivaGiftCard = New SytaVan.NTSButton
        Me.pnInserimentoDatiLeft = New SytaVan.NTSPanel
        Me.cmdAttivaArticolo = New SytaVan.NTSButton
        Me.lbN = New SytaVan.NTSLabel
        Me.lbXx_tipork = New SytaVan.NTSLabel
        Me.lbEt_numcom = New SytaVan.NTSLabel
        Me.pnBottom = New SytaVan.NTSPanel
        Me.pnFunc = New SytaVan.NTSPanel
        Me.cmdFunc07 = New SytaVan.NTSButton
        Me.cmdFunc06 = New SytaVan.NTSButton
        Me.cmdFunc10 = New SytaVan.NTSButton
        Me.cmdFunc05 = New SytaVan.NTSButton
        Me.cmdFunc09 = New SytaVan.NTSButton
        Me.cmdFunc03 = New SytaVan.NTSButton
        Me.cmdFunc04 = New SytaVan.NTSButton
        Me.cmdFunc08 = New SytaVan.NTSButton
        Me.cmdFunc02 = New SytaVan.NTSButton
        Me.cmdFunc01 = New SytaVan.NTSButton
        Me.cmdApriCassetto = New SytaVan.NTSButton
        Me.cmdDettaglio = New SytaVan.NTSButton
        Me.cmdTastiera = New SytaVan.NTSButton
        Me.cmdReso = New SytaVan.NTSButton
        Me.cmdDx = New SytaVan.NTSButton
        Me.cmdGiu = New SytaVan.NTSButton
        Me.cmdSu = New SytaVan.NTSButton
        Me.cmdSx = New SytaVan.NTSButton
        Me.cmdSubtotale = New SytaVan.NTSButton
        Me.cmdDifetto = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTool, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTool.SuspendLayout()
        CType(Me.pnInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInfo.SuspendLayout()
        CType(Me.pnClie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnClie.SuspendLayout()
        CType(Me.fmInfoAggiuntiveClie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmInfoAggiuntiveClie.SuspendLayout()
        CType(Me.pnInfoAggSpecifico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInfoAggSpecifico.SuspendLayout()
        CType(Me.edNoteClie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_coddest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnInfoAggGenerico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInfoAggGenerico.SuspendLayout()
        CType(Me.edEt_ancodfis.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_anprov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_ancitta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_ancap.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_anindir.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmClie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmClie.SuspendLayout()
        CType(Me.pnClieGenericoInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnClieGenericoInfo.SuspendLayout()
        CType(Me.edEt_andescr1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_andescr2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_conto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTotali, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTotali.SuspendLayout()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGrid.SuspendLayout()
        CType(Me.pnRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRighe.SuspendLayout()
        CType(Me.grRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBar2.SuspendLayout()
        CType(Me.pnBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBar1.SuspendLayout()
        CType(Me.pnProgressivi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnProgressivi.SuspendLayout()
        CType(Me.edEsistenza.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edImpegnato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOrdinato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDisponib.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDispNetta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTastierino, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTastierino.SuspendLayout()
        CType(Me.pnDettaglioPromo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDettaglioPromo.SuspendLayout()
        CType(Me.fmDettaglio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDettaglio.SuspendLayout()
        CType(Me.pnPulsantiTastierino, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPulsantiTastierino.SuspendLayout()
        CType(Me.pnRegistratore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRegistratore.SuspendLayout()
        CType(Me.edInfoPromo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnArti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnArti.SuspendLayout()
        CType(Me.pnQtaScn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnQtaScn.SuspendLayout()
        CType(Me.pnInserimentoDati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInserimentoDati.SuspendLayout()
        CType(Me.pnInserimentoDatiFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInserimentoDatiFill.SuspendLayout()
        CType(Me.pnZoomGrafico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnZoomGrafico.SuspendLayout()
        CType(Me.pnArtico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnArtico.SuspendLayout()
        CType(Me.edCodart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAbbuono.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edQuant.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSconto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPrezzo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnInserimentoDatiRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInserimentoDatiRight.SuspendLayout()
        CType(Me.pnInserimentoDatiLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInserimentoDatiLeft.SuspendLayout()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
        CType(Me.pnFunc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFunc.SuspendLayout()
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
        'pnTool
        '
        Me.pnTool.AllowDrop = True
        Me.pnTool.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTool.Appearance.Options.UseBackColor = True
        Me.pnTool.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTool.Controls.Add(Me.cmdGuida)
        Me.pnTool.Controls.Add(Me.cmdEvadi)
        Me.pnTool.Controls.Add(Me.cmdTestata)
        Me.pnTool.Controls.Add(Me.cmdZoom)
        Me.pnTool.Controls.Add(Me.cmdStrumenti)
        Me.pnTool.Controls.Add(Me.cmdCancella)
        Me.pnTool.Controls.Add(Me.cmdRipristina)
        Me.pnTool.Controls.Add(Me.cmdEsci)
        Me.pnTool.Controls.Add(Me.cmdSospendi)
        Me.pnTool.Controls.Add(Me.cmdApri)
        Me.pnTool.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTool.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTool.Location = New System.Drawing.Point(0, 0)
        Me.pnTool.Name = "pnTool"
        Me.pnTool.NTSActiveTrasparency = True
        Me.pnTool.Size = New System.Drawing.Size(792, 68)
        Me.pnTool.TabIndex = 0
        Me.pnTool.Text = "SolnonexPanel1"
        '
        'cmdGuida
        '
        Me.cmdGuida.AllowFocus = False
        Me.cmdGuida.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGuida.Appearance.Options.UseTextOptions = True
        Me.cmdGuida.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdGuida.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdGuida.Image = CType(resources.GetObject("cmdGuida.Image"), System.Drawing.Image)
        Me.cmdGuida.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdGuida.ImagePath = ""
        Me.cmdGuida.ImageText = "Guida"
        Me.cmdGuida.Location = New System.Drawing.Point(645, 4)
        Me.cmdGuida.Name = "cmdGuida"
        Me.cmdGuida.NTSContextMenu = Nothing
        Me.cmdGuida.Size = New System.Drawing.Size(70, 60)
        Me.cmdGuida.TabIndex = 11
        Me.cmdGuida.TabStop = False
        Me.cmdGuida.Text = "Guida"
        '
        'cmdEvadi
        '
        Me.cmdEvadi.AllowFocus = False
        Me.cmdEvadi.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdEvadi.Appearance.Options.UseTextOptions = True
        Me.cmdEvadi.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEvadi.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdEvadi.Image = CType(resources.GetObject("cmdEvadi.Image"), System.Drawing.Image)
        Me.cmdEvadi.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEvadi.ImagePath = ""
        Me.cmdEvadi.ImageText = "Evadi"
        Me.cmdEvadi.Location = New System.Drawing.Point(448, 4)
        Me.cmdEvadi.Name = "cmdEvadi"
        Me.cmdEvadi.NTSContextMenu = Nothing
        Me.cmdEvadi.Size = New System.Drawing.Size(70, 60)
        Me.cmdEvadi.TabIndex = 10
        Me.cmdEvadi.TabStop = False
        Me.cmdEvadi.Text = "Evadi"
        '
        'cmdTestata
        '
        Me.cmdTestata.AllowFocus = False
        Me.cmdTestata.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdTestata.Appearance.Options.UseTextOptions = True
        Me.cmdTestata.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdTestata.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdTestata.Image = CType(resources.GetObject("cmdTestata.Image"), System.Drawing.Image)
        Me.cmdTestata.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdTestata.ImagePath = ""
        Me.cmdTestata.ImageText = "Dati testata"
        Me.cmdTestata.Location = New System.Drawing.Point(372, 4)
        Me.cmdTestata.Name = "cmdTestata"
        Me.cmdTestata.NTSContextMenu = Nothing
        Me.cmdTestata.Size = New System.Drawing.Size(70, 60)
        Me.cmdTestata.TabIndex = 3
        Me.cmdTestata.TabStop = False
        Me.cmdTestata.Text = "Dati testata"
        '
        'cmdZoom
        '
        Me.cmdZoom.AllowFocus = False
        Me.cmdZoom.Appearance.Options.UseTextOptions = True
        Me.cmdZoom.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdZoom.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdZoom.Image = CType(resources.GetObject("cmdZoom.Image"), System.Drawing.Image)
        Me.cmdZoom.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdZoom.ImagePath = ""
        Me.cmdZoom.ImageText = "Zoom"
        Me.cmdZoom.Location = New System.Drawing.Point(295, 4)
        Me.cmdZoom.Name = "cmdZoom"
        Me.cmdZoom.NTSContextMenu = Nothing
        Me.cmdZoom.Size = New System.Drawing.Size(70, 60)
        Me.cmdZoom.TabIndex = 9
        Me.cmdZoom.TabStop = False
        Me.cmdZoom.Text = "Zoom"
        '
        'cmdStrumenti
        '
        Me.cmdStrumenti.AllowFocus = False
        Me.cmdStrumenti.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdStrumenti.Appearance.Options.UseTextOptions = True
        Me.cmdStrumenti.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdStrumenti.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdStrumenti.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cmdStrumenti.Image = CType(resources.GetObject("cmdStrumenti.Image"), System.Drawing.Image)
        Me.cmdStrumenti.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdStrumenti.ImagePath = ""
        Me.cmdStrumenti.ImageText = "Strumenti"
        Me.cmdStrumenti.Location = New System.Drawing.Point(524, 4)
        Me.cmdStrumenti.Name = "cmdStrumenti"
        Me.cmdStrumenti.NTSContextMenu = Nothing
        Me.cmdStrumenti.Size = New System.Drawing.Size(70, 60)
        Me.cmdStrumenti.TabIndex = 7
        Me.cmdStrumenti.TabStop = False
        Me.cmdStrumenti.Text = "Strumenti"
        '
        'cmdCancella
        '
        Me.cmdCancella.AllowFocus = False
        Me.cmdCancella.Appearance.Options.UseTextOptions = True
        Me.cmdCancella.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCancella.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdCancella.Image = CType(resources.GetObject("cmdCancella.Image"), System.Drawing.Image)
        Me.cmdCancella.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCancella.ImagePath = ""
        Me.cmdCancella.ImageText = "Cancella"
        Me.cmdCancella.Location = New System.Drawing.Point(222, 4)
        Me.cmdCancella.Name = "cmdCancella"
        Me.cmdCancella.NTSContextMenu = Nothing
        Me.cmdCancella.Size = New System.Drawing.Size(70, 60)
        Me.cmdCancella.TabIndex = 5
        Me.cmdCancella.TabStop = False
        Me.cmdCancella.Text = "Cancella"
        '
        'cmdRipristina
        '
        Me.cmdRipristina.AllowFocus = False
        Me.cmdRipristina.Appearance.Options.UseTextOptions = True
        Me.cmdRipristina.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdRipristina.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdRipristina.Image = CType(resources.GetObject("cmdRipristina.Image"), System.Drawing.Image)
        Me.cmdRipristina.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdRipristina.ImagePath = ""
        Me.cmdRipristina.ImageText = "Ripristina"
        Me.cmdRipristina.Location = New System.Drawing.Point(149, 4)
        Me.cmdRipristina.Name = "cmdRipristina"
        Me.cmdRipristina.NTSContextMenu = Nothing
        Me.cmdRipristina.Size = New System.Drawing.Size(70, 60)
        Me.cmdRipristina.TabIndex = 4
        Me.cmdRipristina.TabStop = False
        Me.cmdRipristina.Text = "Ripristina"
        '
        'cmdEsci
        '
        Me.cmdEsci.AllowFocus = False
        Me.cmdEsci.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEsci.Appearance.Options.UseTextOptions = True
        Me.cmdEsci.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdEsci.Image = CType(resources.GetObject("cmdEsci.Image"), System.Drawing.Image)
        Me.cmdEsci.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdEsci.ImagePath = ""
        Me.cmdEsci.ImageText = "Esci"
        Me.cmdEsci.Location = New System.Drawing.Point(717, 4)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.NTSContextMenu = Nothing
        Me.cmdEsci.Size = New System.Drawing.Size(70, 60)
        Me.cmdEsci.TabIndex = 2
        Me.cmdEsci.TabStop = False
        Me.cmdEsci.Text = "Esci"
        '
        'cmdSospendi
        '
        Me.cmdSospendi.AllowFocus = False
        Me.cmdSospendi.Appearance.Options.UseTextOptions = True
        Me.cmdSospendi.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSospendi.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdSospendi.Image = CType(resources.GetObject("cmdSospendi.Image"), System.Drawing.Image)
        Me.cmdSospendi.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSospendi.ImagePath = ""
        Me.cmdSospendi.ImageText = "Sospendi"
        Me.cmdSospendi.Location = New System.Drawing.Point(76, 4)
        Me.cmdSospendi.Name = "cmdSospendi"
        Me.cmdSospendi.NTSContextMenu = Nothing
        Me.cmdSospendi.Size = New System.Drawing.Size(70, 60)
        Me.cmdSospendi.TabIndex = 1
        Me.cmdSospendi.TabStop = False
        Me.cmdSospendi.Text = "Sospendi"
        '
        'cmdApri
        '
        Me.cmdApri.AllowFocus = False
        Me.cmdApri.Appearance.Options.UseTextOptions = True
        Me.cmdApri.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdApri.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdApri.Image = CType(resources.GetObject("cmdApri.Image"), System.Drawing.Image)
        Me.cmdApri.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdApri.ImagePath = ""
        Me.cmdApri.ImageText = "Apri"
        Me.cmdApri.Location = New System.Drawing.Point(3, 4)
        Me.cmdApri.Name = "cmdApri"
        Me.cmdApri.NTSContextMenu = Nothing
        Me.cmdApri.Size = New System.Drawing.Size(70, 60)
        Me.cmdApri.TabIndex = 0
        Me.cmdApri.TabStop = False
        Me.cmdApri.Text = "Apri"
        '
        'pnInfo
        '
        Me.pnInfo.AllowDrop = True
        Me.pnInfo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnInfo.Appearance.Options.UseBackColor = True
        Me.pnInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnInfo.Controls.Add(Me.pnClie)
        Me.pnInfo.Controls.Add(Me.pnTotali)
        Me.pnInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnInfo.Location = New System.Drawing.Point(0, 68)
        Me.pnInfo.Name = "pnInfo"
        Me.pnInfo.NTSActiveTrasparency = True
        Me.pnInfo.Size = New System.Drawing.Size(792, 124)
        Me.pnInfo.TabIndex = 1
        Me.pnInfo.Text = "SolnonexPanel1"
        '
        'pnClie
        '
        Me.pnClie.AllowDrop = True
        Me.pnClie.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnClie.Appearance.Options.UseBackColor = True
        Me.pnClie.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnClie.Controls.Add(Me.fmInfoAggiuntiveClie)
        Me.pnClie.Controls.Add(Me.fmClie)
        Me.pnClie.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnClie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnClie.Location = New System.Drawing.Point(0, 0)
        Me.pnClie.Name = "pnClie"
        Me.pnClie.NTSActiveTrasparency = True
        Me.pnClie.Size = New System.Drawing.Size(586, 124)
        Me.pnClie.TabIndex = 0
        Me.pnClie.Text = "SolnonexPanel1"
        '
        'fmInfoAggiuntiveClie
        '
        Me.fmInfoAggiuntiveClie.AllowDrop = True
        Me.fmInfoAggiuntiveClie.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fmInfoAggiuntiveClie.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmInfoAggiuntiveClie.Appearance.Options.UseBackColor = True
        Me.fmInfoAggiuntiveClie.Controls.Add(Me.pnInfoAggSpecifico)
        Me.fmInfoAggiuntiveClie.Controls.Add(Me.pnInfoAggGenerico)
        Me.fmInfoAggiuntiveClie.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmInfoAggiuntiveClie.Location = New System.Drawing.Point(363, 2)
        Me.fmInfoAggiuntiveClie.Name = "fmInfoAggiuntiveClie"
        Me.fmInfoAggiuntiveClie.Size = New System.Drawing.Size(221, 119)
        Me.fmInfoAggiuntiveClie.TabIndex = 10
        Me.fmInfoAggiuntiveClie.Text = "Infomazioni aggiuntive sul cliente"
        '
        'pnInfoAggSpecifico
        '
        Me.pnInfoAggSpecifico.AllowDrop = True
        Me.pnInfoAggSpecifico.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnInfoAggSpecifico.Appearance.Options.UseBackColor = True
        Me.pnInfoAggSpecifico.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnInfoAggSpecifico.Controls.Add(Me.edNoteClie)
        Me.pnInfoAggSpecifico.Controls.Add(Me.cmdPrecAcquisti)
        Me.pnInfoAggSpecifico.Controls.Add(Me.lbXx_coddest)
        Me.pnInfoAggSpecifico.Controls.Add(Me.lbEt_coddest)
        Me.pnInfoAggSpecifico.Controls.Add(Me.edEt_coddest)
        Me.pnInfoAggSpecifico.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnInfoAggSpecifico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnInfoAggSpecifico.Location = New System.Drawing.Point(2, 20)
        Me.pnInfoAggSpecifico.Name = "pnInfoAggSpecifico"
        Me.pnInfoAggSpecifico.NTSActiveTrasparency = True
        Me.pnInfoAggSpecifico.Size = New System.Drawing.Size(217, 97)
        Me.pnInfoAggSpecifico.TabIndex = 1
        Me.pnInfoAggSpecifico.Text = "SolnonexPanel1"
        '
        'edNoteClie
        '
        Me.edNoteClie.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edNoteClie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNoteClie.Location = New System.Drawing.Point(2, 2)
        Me.edNoteClie.Name = "edNoteClie"
        Me.edNoteClie.NTSDbField = ""
        Me.edNoteClie.Properties.ReadOnly = True
        Me.edNoteClie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNoteClie.Size = New System.Drawing.Size(132, 61)
        Me.edNoteClie.TabIndex = 52
        '
        'cmdPrecAcquisti
        '
        Me.cmdPrecAcquisti.AllowFocus = False
        Me.cmdPrecAcquisti.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrecAcquisti.Appearance.Options.UseTextOptions = True
        Me.cmdPrecAcquisti.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdPrecAcquisti.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdPrecAcquisti.Image = CType(resources.GetObject("cmdPrecAcquisti.Image"), System.Drawing.Image)
        Me.cmdPrecAcquisti.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdPrecAcquisti.ImagePath = ""
        Me.cmdPrecAcquisti.ImageText = "Storico acquisti"
        Me.cmdPrecAcquisti.Location = New System.Drawing.Point(135, 2)
        Me.cmdPrecAcquisti.Name = "cmdPrecAcquisti"
        Me.cmdPrecAcquisti.NTSContextMenu = Nothing
        Me.cmdPrecAcquisti.Size = New System.Drawing.Size(80, 61)
        Me.cmdPrecAcquisti.TabIndex = 51
        Me.cmdPrecAcquisti.Text = "Storico acquisti"
        '
        'lbXx_coddest
        '
        Me.lbXx_coddest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_coddest.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_coddest.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_coddest.Location = New System.Drawing.Point(92, 65)
        Me.lbXx_coddest.Name = "lbXx_coddest"
        Me.lbXx_coddest.NTSDbField = ""
        Me.lbXx_coddest.Size = New System.Drawing.Size(122, 28)
        Me.lbXx_coddest.TabIndex = 50
        Me.lbXx_coddest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbXx_coddest.Tooltip = ""
        Me.lbXx_coddest.UseMnemonic = False
        '
        'lbEt_coddest
        '
        Me.lbEt_coddest.AutoSize = True
        Me.lbEt_coddest.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_coddest.Location = New System.Drawing.Point(2, 72)
        Me.lbEt_coddest.Name = "lbEt_coddest"
        Me.lbEt_coddest.NTSDbField = ""
        Me.lbEt_coddest.Size = New System.Drawing.Size(33, 13)
        Me.lbEt_coddest.TabIndex = 49
        Me.lbEt_coddest.Text = "Dest."
        Me.lbEt_coddest.Tooltip = ""
        Me.lbEt_coddest.UseMnemonic = False
        '
        'edEt_coddest
        '
        Me.edEt_coddest.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_coddest.EditValue = "0"
        Me.edEt_coddest.Location = New System.Drawing.Point(36, 65)
        Me.edEt_coddest.Name = "edEt_coddest"
        Me.edEt_coddest.NTSDbField = ""
        Me.edEt_coddest.NTSFormat = "0"
        Me.edEt_coddest.NTSForzaVisZoom = False
        Me.edEt_coddest.NTSOldValue = ""
        Me.edEt_coddest.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEt_coddest.Properties.Appearance.Options.UseBackColor = True
        Me.edEt_coddest.Properties.Appearance.Options.UseTextOptions = True
        Me.edEt_coddest.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEt_coddest.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEt_coddest.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEt_coddest.Properties.AutoHeight = False
        Me.edEt_coddest.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEt_coddest.Properties.MaxLength = 65536
        Me.edEt_coddest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEt_coddest.Size = New System.Drawing.Size(54, 28)
        Me.edEt_coddest.TabIndex = 48
        '
        'pnInfoAggGenerico
        '
        Me.pnInfoAggGenerico.AllowDrop = True
        Me.pnInfoAggGenerico.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnInfoAggGenerico.Appearance.Options.UseBackColor = True
        Me.pnInfoAggGenerico.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnInfoAggGenerico.Controls.Add(Me.lbCapCittaProv)
        Me.pnInfoAggGenerico.Controls.Add(Me.lbCodFisPiva)
        Me.pnInfoAggGenerico.Controls.Add(Me.lbVia)
        Me.pnInfoAggGenerico.Controls.Add(Me.edEt_ancodfis)
        Me.pnInfoAggGenerico.Controls.Add(Me.edEt_anprov)
        Me.pnInfoAggGenerico.Controls.Add(Me.edEt_ancitta)
        Me.pnInfoAggGenerico.Controls.Add(Me.edEt_ancap)
        Me.pnInfoAggGenerico.Controls.Add(Me.edEt_anindir)
        Me.pnInfoAggGenerico.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnInfoAggGenerico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnInfoAggGenerico.Location = New System.Drawing.Point(2, 20)
        Me.pnInfoAggGenerico.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnInfoAggGenerico.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnInfoAggGenerico.Name = "pnInfoAggGenerico"
        Me.pnInfoAggGenerico.NTSActiveTrasparency = True
        Me.pnInfoAggGenerico.Size = New System.Drawing.Size(217, 97)
        Me.pnInfoAggGenerico.TabIndex = 0
        Me.pnInfoAggGenerico.Text = "SolnonexPanel1"
        '
        'lbCapCittaProv
        '
        Me.lbCapCittaProv.AutoSize = True
        Me.lbCapCittaProv.BackColor = System.Drawing.Color.Transparent
        Me.lbCapCittaProv.Location = New System.Drawing.Point(1, 42)
        Me.lbCapCittaProv.Name = "lbCapCittaProv"
        Me.lbCapCittaProv.NTSDbField = ""
        Me.lbCapCittaProv.Size = New System.Drawing.Size(77, 13)
        Me.lbCapCittaProv.TabIndex = 7
        Me.lbCapCittaProv.Text = "Cap\città\prov"
        Me.lbCapCittaProv.Tooltip = ""
        Me.lbCapCittaProv.UseMnemonic = False
        '
        'lbCodFisPiva
        '
        Me.lbCodFisPiva.AutoSize = True
        Me.lbCodFisPiva.BackColor = System.Drawing.Color.Transparent
        Me.lbCodFisPiva.Location = New System.Drawing.Point(2, 72)
        Me.lbCodFisPiva.Name = "lbCodFisPiva"
        Me.lbCodFisPiva.NTSDbField = ""
        Me.lbCodFisPiva.Size = New System.Drawing.Size(75, 13)
        Me.lbCodFisPiva.TabIndex = 6
        Me.lbCodFisPiva.Text = "Cod.fis.\P.Iva"
        Me.lbCodFisPiva.Tooltip = ""
        Me.lbCodFisPiva.UseMnemonic = False
        '
        'lbVia
        '
        Me.lbVia.AutoSize = True
        Me.lbVia.BackColor = System.Drawing.Color.Transparent
        Me.lbVia.Location = New System.Drawing.Point(3, 9)
        Me.lbVia.Name = "lbVia"
        Me.lbVia.NTSDbField = ""
        Me.lbVia.Size = New System.Drawing.Size(21, 13)
        Me.lbVia.TabIndex = 5
        Me.lbVia.Text = "Via"
        Me.lbVia.Tooltip = ""
        Me.lbVia.UseMnemonic = False
        '
        'edEt_ancodfis
        '
        Me.edEt_ancodfis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edEt_ancodfis.Cursor = System.Windows.Forms.Cursors.Default
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
        Me.InitializeComponentPart6()
        Me.InitializeComponentPart7()
        Me.InitializeComponentPart8()
        Me.InitializeComponentPart9()
    End Sub

End Class
