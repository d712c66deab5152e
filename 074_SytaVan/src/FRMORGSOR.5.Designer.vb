Partial Class FRMORGSOR
    Inherits FRM__CHIL

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public Overridable Sub InitializeComponent()
        '
        components = New System.ComponentModel.Container
        pnTestataTop = New NTSPanel
        pnTestataClforn = New NTSPanel
        ceColl = New NTSXXCOLL
        ckLayout = New NTSCheckBox
        lbet_datdoc = New NTSLabel
        lbXx_coddest = New NTSLabel
        edet_datdoc = New NTSTextBoxData
        lbEt_coddest = New NTSLabel
        lbXx_conto = New NTSLabel
        edEt_coddest = New NTSTextBoxNum
        lbEt_conto = New NTSLabel
        edEt_conto = New NTSTextBoxNum
        fmDocumento = New NTSGroupBox
        edAnnoDoc = New NTSTextBoxNum
        cbTipoDoc = New NTSComboBox
        edSerieDoc = New NTSTextBoxStr
        edNumDoc = New NTSTextBoxNum
        TabPage4 = New NTSTabPage
        pnPage4 = New NTSPanel
        edEt_note = New NTSMemoBox
        pnNoteVarie = New NTSPanel
        cmdCastelletti = New NTSButton
        cmdModifScad = New NTSButton
        lbNote = New NTSLabel
        fmPa = New NTSGroupBox
        edEt_riferimpa = New NTSTextBoxStr
        lbEt_riferimpa = New NTSLabel
        edEt_cig = New NTSTextBoxStr
        edEt_cup = New NTSTextBoxStr
        lbEt_cig = New NTSLabel
        lbEt_cup = New NTSLabel
        TabPage3 = New NTSTabPage
        pnPage3 = New NTSPanel
        lbEt_codchia = New NTSLabel
        lbXx_codcfam = New NTSLabel
        lbEt_codattp = New NTSLabel
        edEt_codcfam = New NTSTextBoxStr
        lbEt_codcfam = New NTSLabel
        lbEt_codattpLabel = New NTSLabel
        lbEt_codchiaLabel = New NTSLabel
        fmTco = New NTSGroupBox
        lbXx_codstag = New NTSLabel
        lbEt_codstag = New NTSLabel
        edEt_annotco = New NTSTextBoxNum
        edEt_codstag = New NTSTextBoxNum
        lbEt_annotco = New NTSLabel
        fmProvvigioni = New NTSGroupBox
        lbXx_codagen2 = New NTSLabel
        edEt_codagen2 = New NTSTextBoxNum
        lbEt_codagen2 = New NTSLabel
        edEt_totprov2 = New NTSTextBoxNum
        edEt_totprov = New NTSTextBoxNum
        lbEt_totprov = New NTSLabel
        edEt_impprov = New NTSTextBoxNum
        lbEt_impprov = New NTSLabel
        fmPartita = New NTSGroupBox
        lbEt_datpar = New NTSLabel
        edEt_datpar = New NTSTextBoxData
        edEt_numpar = New NTSTextBoxNum
        lbEt_numpar = New NTSLabel
        edEt_alfpar = New NTSTextBoxStr
        lbEt_annpar = New NTSLabel
        edEt_annpar = New NTSTextBoxNum
        fmTrasporto = New NTSGroupBox
        lbXx_totquant = New NTSLabel
        lbEt_acuradi = New NTSLabel
        edEt_aspetto = New NTSTextBoxStr
        edEt_pesonetto = New NTSTextBoxNum
        lbPesoNettoLordo = New NTSLabel
        edEt_peso = New NTSTextBoxNum
        edEt_totcoll = New NTSTextBoxNum
        lbEt_totcoll = New NTSLabel
        lbXx_porto = New NTSLabel
        edEt_porto = New NTSTextBoxStr
        lbEt_porto = New NTSLabel
        cbEt_acuradi = New NTSComboBox
        lbXx_vettor2 = New NTSLabel
        edEt_vettor2 = New NTSTextBoxNum
        lbEt_vettor2 = New NTSLabel
        lbXx_coddest2 = New NTSLabel
        edEt_coddest2 = New NTSTextBoxNum
        lbEt_coddest2 = New NTSLabel
        edEt_codaspe = New NTSTextBoxNum
        lbEt_codaspe = New NTSLabel
        lbXx_caustra = New NTSLabel
        edEt_caustra = New NTSTextBoxNum
        lbEt_caustra = New NTSLabel
        fmSpese = New NTSGroupBox
        lbRiga2 = New NTSLabel
        lbRiga1 = New NTSLabel
        edTotalev = New NTSTextBoxNum
        edTotale = New NTSTextBoxNum
        lbTotale = New NTSLabel
        edResiduo = New NTSTextBoxNum
        lbRimanenza = New NTSLabel
        edResiduov = New NTSTextBoxNum
        edEt_abbuono = New NTSTextBoxNum
        lbAbbuono = New NTSLabel
        edEt_pagato = New NTSTextBoxNum
        lbIncassato = New NTSLabel
        edEt_abbuonov = New NTSTextBoxNum
        edEt_totomag = New NTSTextBoxNum
        lbOmaggi = New NTSLabel
        lbValuta = New NTSLabel
        edEt_speaccv = New NTSTextBoxNum
        edEt_totdoc = New NTSTextBoxNum
        edEt_pagatov = New NTSTextBoxNum
        lbDocumento = New NTSLabel
        edEt_speimbv = New NTSTextBoxNum
        edTotIva = New NTSTextBoxNum
        edEt_speincv = New NTSTextBoxNum
        lbImposta = New NTSLabel
        edEt_bolliv = New NTSTextBoxNum
        edTotImponib = New NTSTextBoxNum
        edEt_totomagv = New NTSTextBoxNum
        lbImponibile = New NTSLabel
        edEt_totmercev = New NTSTextBoxNum
        edTotSpese = New NTSTextBoxNum
        edTotSpesev = New NTSTextBoxNum
        lbSpese = New NTSLabel
        edTotImponibv = New NTSTextBoxNum
        edEt_totmerce = New NTSTextBoxNum
        edEt_totdocv = New NTSTextBoxNum
        lbNetto = New NTSLabel
        edTotIvav = New NTSTextBoxNum
        edEt_bolli = New NTSTextBoxNum
        lbBolli = New NTSLabel
        edEt_speinc = New NTSTextBoxNum
        lbIncasso = New NTSLabel
        edEt_speimb = New NTSTextBoxNum
        lbImballo = New NTSLabel
        lbEur = New NTSLabel
        edEt_speacc = New NTSTextBoxNum
        lbTrasporto = New NTSLabel
        TabPage2 = New NTSTabPage
        pnGriglia = New NTSPanel
        grRighe = New NTSGrid
        grvRighe = New NTSGridView
        xxo_prznet = New NTSGridColumn
        xx_sel = New NTSGridColumn
        ec_riga = New NTSGridColumn
        ec_matric = New NTSGridColumn
        ec_codart = New NTSGridColumn
        ec_descr = New NTSGridColumn
        ec_desint = New NTSGridColumn
        ec_unmis = New NTSGridColumn
        ec_colli = New NTSGridColumn
        ec_colpre = New NTSGridColumn
        ec_coleva = New NTSGridColumn
        ec_ump = New NTSGridColumn
        ec_quant = New NTSGridColumn
        xxo_qtadaass = New NTSGridColumn
        xxo_flevasass = New NTSGridColumn
        ec_quapre = New NTSGridColumn
        ec_quaeva = New NTSGridColumn
        ec_flevapre = New NTSGridColumn
        ec_flevas = New NTSGridColumn
        ec_preziva = New NTSGridColumn
        ec_prezvalc = New NTSGridColumn
        ec_prezzo = New NTSGridColumn
        ec_scont1 = New NTSGridColumn
        ec_scont2 = New NTSGridColumn
        ec_scont3 = New NTSGridColumn
        ec_scont4 = New NTSGridColumn
        ec_scont5 = New NTSGridColumn
        ec_scont6 = New NTSGridColumn
        ec_scontp = New NTSGridColumn
        ec_magaz = New NTSGridColumn
        xxo_magaz = New NTSGridColumn
        ec_datcons = New NTSGridColumn
        ec_confermato = New NTSGridColumn
        ec_rilasciato = New NTSGridColumn
        ec_aperto = New NTSGridColumn
        ec_ricimp = New NTSGridColumn
        ec_provv = New NTSGridColumn
        ec_vprovv = New NTSGridColumn
        ec_provv2 = New NTSGridColumn
        ec_vprovv2 = New NTSGridColumn
        ec_controp = New NTSGridColumn
        xxo_controp = New NTSGridColumn
        ec_codiva = New NTSGridColumn
        xxo_codiva = New NTSGridColumn
        ec_stasino = New NTSGridColumn
        ec_codcfam = New NTSGridColumn
        xxo_codcfam = New NTSGridColumn
        ec_commeca = New NTSGridColumn
        xxo_commeca = New NTSGridColumn
        ec_subcommeca = New NTSGridColumn
        xxo_lottox = New NTSGridColumn
        ec_codcena = New NTSGridColumn
        xxo_codcena = New NTSGridColumn
        ec_note = New NTSGridColumn
        ec_magaz2 = New NTSGridColumn
        xxo_magaz2 = New NTSGridColumn
        ec_valore = New NTSGridColumn
        ec_contocontr = New NTSGridColumn
        xxo_contocon = New NTSGridColumn
        ec_datconsor = New NTSGridColumn
        ec_codclie = New NTSGridColumn
        xxo_codclie = New NTSGridColumn
        ec_misura1 = New NTSGridColumn
        ec_misura2 = New NTSGridColumn
        ec_misura3 = New NTSGridColumn
        xxo_codarfo = New NTSGridColumn
        ec_perqta = New NTSGridColumn
        ec_valoremm = New NTSGridColumn
        ec_flkit = New NTSGridColumn
        ec_ktriga = New NTSGridColumn
        ec_oatipo = New NTSGridColumn
        ec_oaanno = New NTSGridColumn
        ec_oaserie = New NTSGridColumn
        ec_oanum = New NTSGridColumn
        ec_oariga = New NTSGridColumn
        ec_oaqtadis = New NTSGridColumn
        ec_oacoldis = New NTSGridColumn
        ec_oavaldis = New NTSGridColumn
        ec_oasalcon = New NTSGridColumn
        ec_umprz = New NTSGridColumn
        ec_fase = New NTSGridColumn
        xxo_fase = New NTSGridColumn
        ec_codlavo = New NTSGridColumn
        xxo_codlavo = New NTSGridColumn
        ec_pmtaskid = New NTSGridColumn
        xxo_pmtaskid = New NTSGridColumn
        xxo_pmqtares = New NTSGridColumn
        xxo_pmqtarim = New NTSGridColumn
        xxo_pmvalres = New NTSGridColumn
        xxo_pmvalrim = New NTSGridColumn
        ec_pmsalcon = New NTSGridColumn
        xxo_pmqtadisda = New NTSGridColumn
        xxo_pmvaldisda = New NTSGridColumn
        xxo_darave = New NTSGridColumn
        ec_ubicaz = New NTSGridColumn
        xxo_codtagl = New NTSGridColumn
        ec_flprznet = New NTSGridColumn
        ec_oqtipo = New NTSGridColumn
        ec_oqanno = New NTSGridColumn
        ec_oqserie = New NTSGridColumn
        ec_oqnum = New NTSGridColumn
        ec_oqvers = New NTSGridColumn
        ec_oqriga = New NTSGridColumn
        ec_oqsalcon = New NTSGridColumn
        ec_codtpro = New NTSGridColumn
        xxo_codtpro = New NTSGridColumn
        ec_datini = New NTSGridColumn
        ec_datfin = New NTSGridColumn
        ec_coddivi = New NTSGridColumn
        xxo_coddivi = New NTSGridColumn
        xxo_codalt = New NTSGridColumn
        ec_flprzmod = New NTSGridColumn
        ec_flsc1mod = New NTSGridColumn
        ec_flsc2mod = New NTSGridColumn
        ec_flsc3mod = New NTSGridColumn
        ec_flsc4mod = New NTSGridColumn
        ec_flsc5mod = New NTSGridColumn
        ec_flsc6mod = New NTSGridColumn
        ec_flprov1mod = New NTSGridColumn
        ec_flprov2mod = New NTSGridColumn
        ec_codrepr1 = New NTSGridColumn
        ec_codrepr2 = New NTSGridColumn
        ec_codrepr3 = New NTSGridColumn
        ec_codrepr4 = New NTSGridColumn
        ec_codrepr5 = New NTSGridColumn
        ec_codrepr6 = New NTSGridColumn
        ec_codrepr1out = New NTSGridColumn
        ec_codrepr2out = New NTSGridColumn
        ec_codrepr3out = New NTSGridColumn
        ec_codrepr4out = New NTSGridColumn
        ec_codrepr5out = New NTSGridColumn
        ec_codrepr6out = New NTSGridColumn
        ec_tiporiga = New NTSGridColumn
        ec_scpercdiff = New NTSGridColumn
        ec_prov1percdiff = New NTSGridColumn
        ec_prov2percdiff = New NTSGridColumn
        xxo_valoreiva = New NTSGridColumn
        xxo_percricarico = New NTSGridColumn
        xxo_percmargine = New NTSGridColumn
        xxo_marginevalore = New NTSGridColumn
        pnTCO = New NTSPanel
        grTco = New NTSGrid
        grvTco = New NTSGridView
        ec_quant01 = New NTSGridColumn
        ec_quant02 = New NTSGridColumn
        ec_quant03 = New NTSGridColumn
        ec_quant04 = New NTSGridColumn
        ec_quant05 = New NTSGridColumn
        ec_quant06 = New NTSGridColumn
        ec_quant07 = New NTSGridColumn
        ec_quant08 = New NTSGridColumn
        ec_quant09 = New NTSGridColumn
        ec_quant10 = New NTSGridColumn
        ec_quant11 = New NTSGridColumn
        ec_quant12 = New NTSGridColumn
        ec_quant13 = New NTSGridColumn
        ec_quant14 = New NTSGridColumn
        ec_quant15 = New NTSGridColumn
        ec_quant16 = New NTSGridColumn
        ec_quant17 = New NTSGridColumn
        ec_quant18 = New NTSGridColumn
        ec_quant19 = New NTSGridColumn
        ec_quant20 = New NTSGridColumn
        ec_quant21 = New NTSGridColumn
        ec_quant22 = New NTSGridColumn
        ec_quant23 = New NTSGridColumn
        ec_quant24 = New NTSGridColumn
        pnCorpo = New NTSPanel
        lbSconto = New NTSLabel
        edSconto = New NTSTextBoxNum
        edUltCost = New NTSTextBoxNum
        edPreList = New NTSTextBoxNum
        edOrdinato = New NTSTextBoxNum
        edDispNetta = New NTSTextBoxNum
        edImpegnato = New NTSTextBoxNum
        lbOrdinImpegn = New NTSLabel
        edDispon = New NTSTextBoxNum
        lbDispon = New NTSLabel
        lbPreList = New NTSLabel
        TabPage1 = New NTSTabPage
        pnTestataDx = New NTSPanel
        lbXx_vettor = New NTSLabel
        edEt_cambio = New NTSTextBoxNum
        edEt_vettor = New NTSTextBoxNum
        lbXx_valuta = New NTSLabel
        edEt_valuta = New NTSTextBoxNum
        lbEt_valuta = New NTSLabel
        lbEt_datcons = New NTSLabel
        lbXx_codpaga = New NTSLabel
        edEt_scont2 = New NTSTextBoxNum
        edEt_scont1 = New NTSTextBoxNum
        edEt_datapag = New NTSTextBoxData
        edEt_scopag = New NTSTextBoxNum
        edEt_codpaga = New NTSTextBoxNum
        lbEt_vettor = New NTSLabel
        edEt_listino = New NTSTextBoxNum
        fmCa = New NTSGroupBox
        lbXx_codcli = New NTSLabel
        edEt_codcli = New NTSTextBoxNum
        lbEt_codcli = New NTSLabel
        lbXx_coddivi = New NTSLabel
        edEt_coddivi = New NTSTextBoxNum
        lbEt_coddivi = New NTSLabel
        edEt_subcommeca = New NTSTextBoxStr
        lbXx_commeca = New NTSLabel
        lbXx_codcena = New NTSLabel
        edEt_codcena = New NTSTextBoxNum
        edEt_commeca = New NTSTextBoxNum
        lbEt_codcena = New NTSLabel
        lbEt_commeca = New NTSLabel
        lbScontiTesta = New NTSLabel
        edEt_datcons = New NTSTextBoxData
        fmBanca = New NTSGroupBox
        lbXx_codbanc = New NTSLabel
        edEt_codbanc = New NTSTextBoxNum
        lbEt_codbanc = New NTSLabel
        edEt_banc2 = New NTSTextBoxStr
        edEt_banc1 = New NTSTextBoxStr
        edEt_cab = New NTSTextBoxNum
        edEt_abi = New NTSTextBoxNum
        lbEt_cab = New NTSLabel
        lbEt_abi = New NTSLabel
        lbEt_datapag = New NTSLabel
        lbEt_scopag = New NTSLabel
        lbEt_codpaga = New NTSLabel
        lbEt_listino = New NTSLabel
        pnTestataSx = New NTSPanel
        lbXx_organig = New NTSLabel
        edEt_organig = New NTSTextBoxNum
        lbReferente = New NTSLabel
        lbXx_contfatt = New NTSLabel
        edEt_contfatt = New NTSTextBoxNum
        ckEt_flstam = New NTSCheckBox
        cbEt_blocco = New NTSComboBox
        lbEt_contfatt = New NTSLabel
        lbXx_controp = New NTSLabel
        lbEt_controp = New NTSLabel
        edEt_controp = New NTSTextBoxNum
        lbXx_magimp = New NTSLabel
        lbXx_magaz2 = New NTSLabel
        edEt_magimp = New NTSTextBoxNum
        edEt_magaz2 = New NTSTextBoxNum
        lbEt_magimp = New NTSLabel
        lbEt_magaz2 = New NTSLabel
        fmStato = New NTSGroupBox
        ckEt_sospeso = New NTSCheckBox
        ckEt_aperto = New NTSCheckBox
        ckEt_rilasciato = New NTSCheckBox
        ckEt_flevas = New NTSCheckBox
        ckEt_confermato = New NTSCheckBox
        ckEt_soloasa = New NTSCheckBox
        ckEt_flboll = New NTSCheckBox
        ckEt_flspinc = New NTSCheckBox
        ckEt_scorpo = New NTSCheckBox
        edEt_riferim = New NTSTextBoxStr
        lbXx_codese = New NTSLabel
        lbXx_magaz = New NTSLabel
        edEt_codese = New NTSTextBoxNum
        edEt_magaz = New NTSTextBoxNum
        lbXx_codagen = New NTSLabel
        lbXx_tipobf = New NTSLabel
        edEt_codagen = New NTSTextBoxNum
        edEt_tipobf = New NTSTextBoxNum
        lbEt_riferim = New NTSLabel
        lbEt_codese = New NTSLabel
        lbEt_magaz = New NTSLabel
        lbEt_codagen = New NTSLabel
        lbEt_tipobf = New NTSLabel
        tsGsor = New NTSTabControl
        tpContratti = New NTSTabPage
        pnContratti = New NTSPanel
        fmContratti = New NTSGroupBox
        edEt_codtes = New NTSTextBoxNum
        lbEt_codtes = New NTSLabel
        pnPromoData = New NTSPanel
        lbEt_datpromo = New NTSLabel
        edEt_datpromo = New NTSTextBoxData
        lbEt_orprom = New NTSLabel
        edEt_orpromo = New NTSTextBoxNum
        cmdCaricaContratti = New NTSButton
        cmdCancContratto6 = New NTSButton
        lbEt_codtes2 = New NTSLabel
        cmdCancContratto5 = New NTSButton
        lbEt_codtes3 = New NTSLabel
        cmdCancContratto4 = New NTSButton
        lbEt_codtes4 = New NTSLabel
        cmdCancContratto3 = New NTSButton
        lbEt_codtes5 = New NTSLabel
        cmdCancContratto2 = New NTSButton
        lbEt_codtes6 = New NTSLabel
        cmdCancContratto1 = New NTSButton
        edEt_codtes2 = New NTSTextBoxNum
        edEt_codtes3 = New NTSTextBoxNum
        edEt_codtes4 = New NTSTextBoxNum
        edEt_codtes5 = New NTSTextBoxNum
        lbXx_codtes6 = New NTSLabel
        edEt_codtes6 = New NTSTextBoxNum
        lbXx_codtes5 = New NTSLabel
        lbXx_codtes = New NTSLabel
        lbXx_codtes4 = New NTSLabel
        lbXx_codtes2 = New NTSLabel
        lbXx_codtes3 = New NTSLabel
        fmPromozioni = New NTSGroupBox
        grPromo = New NTSGrid
        grvPromo = New NTSGridView
        tb_codrepr = New NTSGridColumn
        tb_desrepr = New NTSGridColumn
        xx_contratto = New NTSGridColumn
        xx_prior = New NTSGridColumn
        pnPromoPulsanti = New NTSPanel
        cmdAnnullaPromo = New NTSButton
        cmdApplicaPromo = New NTSButton
        NtsBarManager1 = New NTSBarManager
        tlbMain = New NTSBar
        tlbNuovo = New NTSBarButtonItem
        tlbApri = New NTSBarButtonItem
        tlbSalva = New NTSBarButtonItem
        tlbRipristina = New NTSBarButtonItem
        tlbCancella = New NTSBarButtonItem
        tlbZoom = New NTSBarButtonItem
        tlbApriDocPrec = New NTSBarButtonItem
        tlbApriDocSucc = New NTSBarButtonItem
        tlbRecordCancella = New NTSBarButtonItem
        tlbRecordRipristina = New NTSBarButtonItem
        tlbSelOFA = New NTSBarButtonItem
        tlbSelOfferta = New NTSBarButtonItem
        tlbDettaglioTCO = New NTSBarButtonItem
        tlbMnuFile = New NTSBarSubItem
        tlbNuovoOrdineDaPrec = New NTSBarButtonItem
        tlbDatiContabiliSintetici = New NTSBarButtonItem
        tlbModifNumOrd = New NTSBarMenuItem
        tlbRicalcPrzScnPro = New NTSBarButtonItem
        tlbZoomBanche = New NTSBarMenuItem
        tlbVisDettTCO = New NTSBarMenuItem
        tlbGenNumComm = New NTSBarMenuItem
        tlbApriChiamata = New NTSBarMenuItem
        tlbOggettiAssociati = New NTSBarMenuItem
        tlbNavigazDoc = New NTSBarMenuItem
        tlbSchedatrasporto = New NTSBarMenuItem
        tlbEmail = New NTSBarButtonItem
        tlbSkype = New NTSBarButtonItem
        tlbMnuRecord = New NTSBarSubItem
        tlbPrecMov = New NTSBarMenuItem
        tlbPrecOrd = New NTSBarMenuItem
        tlbImpCollegati = New NTSBarMenuItem
        tlbLavCollegate = New NTSBarMenuItem
        tlbSeleziona = New NTSBarSubItem
        tlbSelezDaTerm = New NTSBarMenuItem
        tlbDaLista = New NTSBarButtonItem
        tlbInsRigheDaFigliDB = New NTSBarMenuItem
        tlbImport = New NTSBarButtonItem
        tlbExport = New NTSBarButtonItem
        tlbSelectDeselect = New NTSBarButtonItem
        tlbSelezArtAcc = New NTSBarMenuItem
        tlbSelezArtSucc = New NTSBarMenuItem
        tlbSelezLottoUbicaz = New NTSBarMenuItem
        tlbApriDocCollegati = New NTSBarSubItem
        tlbApriOrdineCollegato = New NTSBarMenuItem
        tlbApriOffertaCollegata = New NTSBarMenuItem
        tlbApriDB = New NTSBarMenuItem
        tlbApriConfiguratore = New NTSBarMenuItem
        tlbNoteRiga = New NTSBarMenuItem
        tlbZoomRigheOff = New NTSBarMenuItem
        tlbCopiaRiga = New NTSBarMenuItem
        tlbIncollaRiga = New NTSBarMenuItem
        tlbInsRiga = New NTSBarMenuItem
        tlbDettQtaDate = New NTSBarMenuItem
        tlbVisDispComm = New NTSBarMenuItem
        tlbVisDispVariante = New NTSBarMenuItem
        tlbVisDettEvasione = New NTSBarMenuItem
        tlbNavigazMrp = New NTSBarMenuItem
        tlbRicalcolaColliQta = New NTSBarMenuItem
        tlbRicalcolaListini = New NTSBarMenuItem
        tlbSalvaCondPart = New NTSBarMenuItem
        tlbCancRigheSel = New NTSBarMenuItem
        tlbOggettiAssociatiRiga = New NTSBarMenuItem
        tlbStrumenti = New NTSBarSubItem
        tlbCambioDitta = New NTSBarMenuItem
        tlbStampaEtichetteRiga = New NTSBarButtonItem
        tlbStampaEtichetteFinale = New NTSBarMenuItem
        tlbImpostaFileTerm = New NTSBarMenuItem
        tlbRicaricaGreg = New NTSBarMenuItem
        tlbSalvanuovo = New NTSBarMenuItem
        tlbRiapriDopoSalva = New NTSBarMenuItem
        tlbOrdinaRighe = New NTSBarSubItem
        tlbOrdinaRigheRiga = New NTSBarButtonItem
        tlbOrdinaRigheCodiceArticolo = New NTSBarButtonItem
        tlbOrdinaRigheDescrizione = New NTSBarButtonItem
        tlbOrdinaRigheCommessa = New NTSBarButtonItem
        tlbRiordinarighe = New NTSBarMenuItem
        tlbPersVend = New NTSBarMenuItem
        tlbPersAcq = New NTSBarMenuItem
        tlbNumerazioni = New NTSBarMenuItem
        tlbTabBolli = New NTSBarMenuItem
        tlbImpostaStampante = New NTSBarButtonItem
        tlbStampa = New NTSBarButtonItem
        tlbStampaVideo = New NTSBarButtonItem
        tlbStampaWord = New NTSBarButtonItem
        tlbStampaPdf = New NTSBarButtonItem
        tlbGuida = New NTSBarButtonItem
        tlbEsci = New NTSBarButtonItem
        barDockControlTop = New DevExpress.XtraBars.BarDockControl
        barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        barDockControlRight = New DevExpress.XtraBars.BarDockControl
        CType(dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(pnTestataTop, System.ComponentModel.ISupportInitialize).BeginInit()
        pnTestataTop.SuspendLayout()
        CType(pnTestataClforn, System.ComponentModel.ISupportInitialize).BeginInit()
        pnTestataClforn.SuspendLayout()
        CType(ckLayout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edet_datdoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_coddest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_conto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(fmDocumento, System.ComponentModel.ISupportInitialize).BeginInit()
        fmDocumento.SuspendLayout()
        CType(edAnnoDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cbTipoDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edSerieDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edNumDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        TabPage4.SuspendLayout()
        CType(pnPage4, System.ComponentModel.ISupportInitialize).BeginInit()
        pnPage4.SuspendLayout()
        CType(edEt_note.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(pnNoteVarie, System.ComponentModel.ISupportInitialize).BeginInit()
        pnNoteVarie.SuspendLayout()
        CType(fmPa, System.ComponentModel.ISupportInitialize).BeginInit()
        fmPa.SuspendLayout()
        CType(edEt_riferimpa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_cig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_cup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        TabPage3.SuspendLayout()
        CType(pnPage3, System.ComponentModel.ISupportInitialize).BeginInit()
        pnPage3.SuspendLayout()
        CType(edEt_codcfam.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(fmTco, System.ComponentModel.ISupportInitialize).BeginInit()
        fmTco.SuspendLayout()
        CType(edEt_annotco.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_codstag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(fmProvvigioni, System.ComponentModel.ISupportInitialize).BeginInit()
        fmProvvigioni.SuspendLayout()
        CType(edEt_codagen2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_totprov2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_totprov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_impprov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(fmPartita, System.ComponentModel.ISupportInitialize).BeginInit()
        fmPartita.SuspendLayout()
        CType(edEt_datpar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_numpar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_alfpar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_annpar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(fmTrasporto, System.ComponentModel.ISupportInitialize).BeginInit()
        fmTrasporto.SuspendLayout()
        CType(edEt_aspetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_pesonetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_peso.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_totcoll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_porto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cbEt_acuradi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_vettor2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_coddest2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_codaspe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_caustra.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(fmSpese, System.ComponentModel.ISupportInitialize).BeginInit()
        fmSpese.SuspendLayout()
        CType(edTotalev.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edTotale.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edResiduo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edResiduov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_abbuono.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_pagato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_abbuonov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_totomag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_speaccv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_totdoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_pagatov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_speimbv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edTotIva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_speincv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_bolliv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edTotImponib.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_totomagv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_totmercev.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edTotSpese.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edTotSpesev.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edTotImponibv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_totmerce.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_totdocv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edTotIvav.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_bolli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_speinc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_speimb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_speacc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        TabPage2.SuspendLayout()
        CType(pnGriglia, System.ComponentModel.ISupportInitialize).BeginInit()
        pnGriglia.SuspendLayout()
        CType(grRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(grvRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(pnTCO, System.ComponentModel.ISupportInitialize).BeginInit()
        pnTCO.SuspendLayout()
        CType(grTco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(grvTco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(pnCorpo, System.ComponentModel.ISupportInitialize).BeginInit()
        pnCorpo.SuspendLayout()
        CType(edSconto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edUltCost.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edPreList.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edOrdinato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edDispNetta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edImpegnato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edDispon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        TabPage1.SuspendLayout()
        CType(pnTestataDx, System.ComponentModel.ISupportInitialize).BeginInit()
        pnTestataDx.SuspendLayout()
        CType(edEt_cambio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_vettor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_valuta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_scont2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_scont1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_datapag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_scopag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_codpaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_listino.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(fmCa, System.ComponentModel.ISupportInitialize).BeginInit()
        fmCa.SuspendLayout()
        CType(edEt_codcli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_coddivi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_subcommeca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_codcena.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_commeca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_datcons.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(fmBanca, System.ComponentModel.ISupportInitialize).BeginInit()
        fmBanca.SuspendLayout()
        CType(edEt_codbanc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_banc2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_banc1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_cab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_abi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(pnTestataSx, System.ComponentModel.ISupportInitialize).BeginInit()
        pnTestataSx.SuspendLayout()
        CType(edEt_organig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_contfatt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ckEt_flstam.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cbEt_blocco.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_controp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_magimp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_magaz2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(fmStato, System.ComponentModel.ISupportInitialize).BeginInit()
        fmStato.SuspendLayout()
        CType(ckEt_sospeso.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ckEt_aperto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ckEt_rilasciato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ckEt_flevas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ckEt_confermato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ckEt_soloasa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ckEt_flboll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ckEt_flspinc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ckEt_scorpo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_riferim.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_codese.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_magaz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_codagen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_tipobf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(tsGsor, System.ComponentModel.ISupportInitialize).BeginInit()
        tsGsor.SuspendLayout()
        tpContratti.SuspendLayout()
        CType(pnContratti, System.ComponentModel.ISupportInitialize).BeginInit()
        pnContratti.SuspendLayout()
        CType(fmContratti, System.ComponentModel.ISupportInitialize).BeginInit()
        fmContratti.SuspendLayout()
        CType(edEt_codtes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(pnPromoData, System.ComponentModel.ISupportInitialize).BeginInit()
        pnPromoData.SuspendLayout()
        CType(edEt_datpromo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_orpromo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_codtes2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_codtes3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_codtes4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_codtes5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(edEt_codtes6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(fmPromozioni, System.ComponentModel.ISupportInitialize).BeginInit()
        fmPromozioni.SuspendLayout()
        CType(grPromo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(grvPromo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(pnPromoPulsanti, System.ComponentModel.ISupportInitialize).BeginInit()
        pnPromoPulsanti.SuspendLayout()
        CType(NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'pnTestataTop
        '
        Me.pnTestataTop.AllowDrop = True
        Me.pnTestataTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTestataTop.Appearance.Options.UseBackColor = True
        Me.pnTestataTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTestataTop.Controls.Add(Me.pnTestataClforn)
        Me.pnTestataTop.Controls.Add(Me.fmDocumento)
        Me.pnTestataTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTestataTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTestataTop.Location = New System.Drawing.Point(0, 30)
        Me.pnTestataTop.Name = "pnTestataTop"
        Me.pnTestataTop.NTSActiveTrasparency = True
        Me.pnTestataTop.Size = New System.Drawing.Size(747, 86)
        Me.pnTestataTop.TabIndex = 41
        '
        'pnTestataClforn
        '
        Me.pnTestataClforn.AllowDrop = True
        Me.pnTestataClforn.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTestataClforn.Appearance.Options.UseBackColor = True
        Me.pnTestataClforn.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTestataClforn.Controls.Add(Me.ceColl)
        Me.pnTestataClforn.Controls.Add(Me.ckLayout)
        Me.pnTestataClforn.Controls.Add(Me.lbet_datdoc)
        Me.pnTestataClforn.Controls.Add(Me.lbXx_coddest)
        Me.pnTestataClforn.Controls.Add(Me.edet_datdoc)
        Me.pnTestataClforn.Controls.Add(Me.lbEt_coddest)
        Me.pnTestataClforn.Controls.Add(Me.lbXx_conto)
        Me.pnTestataClforn.Controls.Add(Me.edEt_coddest)
        Me.pnTestataClforn.Controls.Add(Me.lbEt_conto)
        Me.pnTestataClforn.Controls.Add(Me.edEt_conto)
        Me.pnTestataClforn.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTestataClforn.Location = New System.Drawing.Point(221, 1)
        Me.pnTestataClforn.Name = "pnTestataClforn"
        Me.pnTestataClforn.NTSActiveTrasparency = True
        Me.pnTestataClforn.Size = New System.Drawing.Size(526, 85)
        Me.pnTestataClforn.TabIndex = 48
        '
        'ceColl
        '
        Me.ceColl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ceColl.Location = New System.Drawing.Point(424, 9)
        Me.ceColl.Name = "ceColl"
        Me.ceColl.Size = New System.Drawing.Size(97, 22)
        Me.ceColl.strNomeCampo = ""
        Me.ceColl.TabIndex = 84
        Me.ceColl.Visible = False
        '
        'ckLayout
        '
        Me.ckLayout.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckLayout.Location = New System.Drawing.Point(467, 60)
        Me.ckLayout.Name = "ckLayout"
        Me.ckLayout.NTSCheckValue = "S"
        Me.ckLayout.NTSUnCheckValue = "N"
        Me.ckLayout.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckLayout.Properties.Appearance.Options.UseBackColor = True
        Me.ckLayout.Properties.AutoHeight = False
        Me.ckLayout.Properties.Caption = "Layout"
        Me.ckLayout.Size = New System.Drawing.Size(59, 19)
        Me.ckLayout.TabIndex = 83
        Me.ckLayout.TabStop = False
        '
        'lbet_datdoc
        '
        Me.lbet_datdoc.AutoSize = True
        Me.lbet_datdoc.BackColor = System.Drawing.Color.Transparent
        Me.lbet_datdoc.Location = New System.Drawing.Point(7, 10)
        Me.lbet_datdoc.Name = "lbet_datdoc"
        Me.lbet_datdoc.NTSDbField = ""
        Me.lbet_datdoc.Size = New System.Drawing.Size(30, 13)
        Me.lbet_datdoc.TabIndex = 5
        Me.lbet_datdoc.Text = "Data"
        Me.lbet_datdoc.Tooltip = ""
        Me.lbet_datdoc.UseMnemonic = False
        '
        'lbXx_coddest
        '
        Me.lbXx_coddest.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_coddest.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_coddest.Location = New System.Drawing.Point(151, 59)
        Me.lbXx_coddest.Name = "lbXx_coddest"
        Me.lbXx_coddest.NTSDbField = ""
        Me.lbXx_coddest.Size = New System.Drawing.Size(316, 20)
        Me.lbXx_coddest.TabIndex = 47
        Me.lbXx_coddest.Tooltip = ""
        Me.lbXx_coddest.UseMnemonic = False
        '
        'edet_datdoc
        '
        Me.edet_datdoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edet_datdoc.EditValue = "01/01/2008"
        Me.edet_datdoc.Location = New System.Drawing.Point(60, 7)
        Me.edet_datdoc.Name = "edet_datdoc"
        Me.edet_datdoc.NTSDbField = ""
        Me.edet_datdoc.NTSForzaVisZoom = False
        Me.edet_datdoc.NTSOldValue = ""
        Me.edet_datdoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edet_datdoc.Properties.Appearance.Options.UseBackColor = True
        Me.edet_datdoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edet_datdoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edet_datdoc.Properties.AutoHeight = False
        Me.edet_datdoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edet_datdoc.Properties.MaxLength = 65536
        Me.edet_datdoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edet_datdoc.Size = New System.Drawing.Size(90, 20)
        Me.edet_datdoc.TabIndex = 6
        '
        'lbEt_coddest
        '
        Me.lbEt_coddest.AutoSize = True
        Me.lbEt_coddest.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_coddest.Location = New System.Drawing.Point(7, 62)
        Me.lbEt_coddest.Name = "lbEt_coddest"
        Me.lbEt_coddest.NTSDbField = ""
        Me.lbEt_coddest.Size = New System.Drawing.Size(52, 13)
        Me.lbEt_coddest.TabIndex = 46
        Me.lbEt_coddest.Text = "Destinaz."
        Me.lbEt_coddest.Tooltip = ""
        Me.lbEt_coddest.UseMnemonic = False
        '
        'lbXx_conto
        '
        Me.lbXx_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_conto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
        InitializeComponentPart8()
        InitializeComponentPart9()
        InitializeComponentPart10()
        InitializeComponentPart11()
        InitializeComponentPart12()
        InitializeComponentPart13()
        InitializeComponentPart14()
        InitializeComponentPart15()
        InitializeComponentPart16()

    End Sub
End Class
