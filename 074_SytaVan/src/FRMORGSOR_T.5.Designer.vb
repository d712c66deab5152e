Partial Class FRMORGSOR_T
    Inherits FRM__CHIL 
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnTestataTop = New SytaVan.NTSPanel
        Me.ceColl = New SytaVan.NTSXXCOLB
        Me.lbOfferta = New SytaVan.NTSLabel
        Me.edNumDoc = New SytaVan.NTSTextBoxNum
        Me.edSerieDoc = New SytaVan.NTSTextBoxStr
        Me.edAnnoDoc = New SytaVan.NTSTextBoxNum
        Me.cbTipoDoc = New SytaVan.NTSComboBox
        Me.lbet_datdoc = New SytaVan.NTSLabel
        Me.lbXx_coddest = New SytaVan.NTSLabel
        Me.edet_datdoc = New SytaVan.NTSTextBoxData
        Me.lbEt_coddest = New SytaVan.NTSLabel
        Me.lbXx_conto = New SytaVan.NTSLabel
        Me.edEt_coddest = New SytaVan.NTSTextBoxNum
        Me.lbEt_conto = New SytaVan.NTSLabel
        Me.edEt_conto = New SytaVan.NTSTextBoxNum
        Me.TabPage4 = New SytaVan.NTSTabPage
        Me.pnPage4 = New SytaVan.NTSPanel
        Me.edEt_note = New SytaVan.NTSMemoBox
        Me.TabPage3 = New SytaVan.NTSTabPage
        Me.pnPage3 = New SytaVan.NTSPanel
        Me.pnPiedeTotali = New SytaVan.NTSPanel
        Me.lbEur1 = New SytaVan.NTSLabel
        Me.lbValuta1 = New SytaVan.NTSLabel
        Me.lbRiga2 = New SytaVan.NTSLabel
        Me.edEt_speaccv = New SytaVan.NTSTextBoxNum
        Me.edTotalev = New SytaVan.NTSTextBoxNum
        Me.lbRiga1 = New SytaVan.NTSLabel
        Me.edTotale = New SytaVan.NTSTextBoxNum
        Me.lbTrasporto = New SytaVan.NTSLabel
        Me.lbTotale = New SytaVan.NTSLabel
        Me.edEt_speacc = New SytaVan.NTSTextBoxNum
        Me.edResiduo = New SytaVan.NTSTextBoxNum
        Me.lbRimanenza = New SytaVan.NTSLabel
        Me.lbImballo = New SytaVan.NTSLabel
        Me.edResiduov = New SytaVan.NTSTextBoxNum
        Me.edEt_speimb = New SytaVan.NTSTextBoxNum
        Me.edEt_abbuono = New SytaVan.NTSTextBoxNum
        Me.lbIncasso = New SytaVan.NTSLabel
        Me.lbAbbuono = New SytaVan.NTSLabel
        Me.edEt_speinc = New SytaVan.NTSTextBoxNum
        Me.edEt_pagato = New SytaVan.NTSTextBoxNum
        Me.lbBolli = New SytaVan.NTSLabel
        Me.lbIncassato = New SytaVan.NTSLabel
        Me.edEt_bolli = New SytaVan.NTSTextBoxNum
        Me.edEt_abbuonov = New SytaVan.NTSTextBoxNum
        Me.lbNetto = New SytaVan.NTSLabel
        Me.edEt_totomag = New SytaVan.NTSTextBoxNum
        Me.edEt_totmerce = New SytaVan.NTSTextBoxNum
        Me.lbOmaggi = New SytaVan.NTSLabel
        Me.edEt_totmercev = New SytaVan.NTSTextBoxNum
        Me.edEt_totdoc = New SytaVan.NTSTextBoxNum
        Me.edEt_bolliv = New SytaVan.NTSTextBoxNum
        Me.edEt_pagatov = New SytaVan.NTSTextBoxNum
        Me.lbValuta = New SytaVan.NTSLabel
        Me.lbDocumento = New SytaVan.NTSLabel
        Me.edEt_speincv = New SytaVan.NTSTextBoxNum
        Me.edEt_totomagv = New SytaVan.NTSTextBoxNum
        Me.edEt_speimbv = New SytaVan.NTSTextBoxNum
        Me.edEt_totdocv = New SytaVan.NTSTextBoxNum
        Me.edTotIva = New SytaVan.NTSTextBoxNum
        Me.lbImposta = New SytaVan.NTSLabel
        Me.lbEur = New SytaVan.NTSLabel
        Me.edTotImponib = New SytaVan.NTSTextBoxNum
        Me.edTotIvav = New SytaVan.NTSTextBoxNum
        Me.edTotImponibv = New SytaVan.NTSTextBoxNum
        Me.lbImponibile = New SytaVan.NTSLabel
        Me.lbSpese = New SytaVan.NTSLabel
        Me.edTotSpese = New SytaVan.NTSTextBoxNum
        Me.edTotSpesev = New SytaVan.NTSTextBoxNum
        Me.pnPiedeAltro = New SytaVan.NTSPanel
        Me.fmPartita = New SytaVan.NTSGroupBox
        Me.lbEt_datpar = New SytaVan.NTSLabel
        Me.edEt_datpar = New SytaVan.NTSTextBoxData
        Me.edEt_numpar = New SytaVan.NTSTextBoxNum
        Me.lbEt_numpar = New SytaVan.NTSLabel
        Me.edEt_alfpar = New SytaVan.NTSTextBoxStr
        Me.lbEt_annpar = New SytaVan.NTSLabel
        Me.edEt_annpar = New SytaVan.NTSTextBoxNum
        Me.lbEt_codchia = New SytaVan.NTSLabel
        Me.fmTco = New SytaVan.NTSGroupBox
        Me.lbXx_codstag = New SytaVan.NTSLabel
        Me.lbEt_codstag = New SytaVan.NTSLabel
        Me.edEt_annotco = New SytaVan.NTSTextBoxNum
        Me.edEt_codstag = New SytaVan.NTSTextBoxNum
        Me.lbEt_annotco = New SytaVan.NTSLabel
        Me.fmProvvigioni = New SytaVan.NTSGroupBox
        Me.lbXx_codagen2 = New SytaVan.NTSLabel
        Me.edEt_codagen2 = New SytaVan.NTSTextBoxNum
        Me.lbEt_codagen2 = New SytaVan.NTSLabel
        Me.edEt_totprov2 = New SytaVan.NTSTextBoxNum
        Me.edEt_totprov = New SytaVan.NTSTextBoxNum
        Me.lbEt_totprov = New SytaVan.NTSLabel
        Me.edEt_impprov = New SytaVan.NTSTextBoxNum
        Me.lbEt_impprov = New SytaVan.NTSLabel
        Me.lbEt_codchiaLabel = New SytaVan.NTSLabel
        Me.lbXx_codcfam = New SytaVan.NTSLabel
        Me.lbEt_codattpLabel = New SytaVan.NTSLabel
        Me.lbEt_codattp = New SytaVan.NTSLabel
        Me.lbEt_codcfam = New SytaVan.NTSLabel
        Me.edEt_codcfam = New SytaVan.NTSTextBoxStr
        Me.pnPiedeTrasporto = New SytaVan.NTSPanel
        Me.lbXx_totquant = New SytaVan.NTSLabel
        Me.edEt_caustra = New SytaVan.NTSTextBoxNum
        Me.lbEt_acuradi = New SytaVan.NTSLabel
        Me.lbEt_caustra = New SytaVan.NTSLabel
        Me.edEt_aspetto = New SytaVan.NTSTextBoxStr
        Me.lbXx_caustra = New SytaVan.NTSLabel
        Me.edEt_pesonetto = New SytaVan.NTSTextBoxNum
        Me.lbEt_codaspe = New SytaVan.NTSLabel
        Me.lbPesoNettoLordo = New SytaVan.NTSLabel
        Me.edEt_codaspe = New SytaVan.NTSTextBoxNum
        Me.edEt_peso = New SytaVan.NTSTextBoxNum
        Me.lbEt_coddest2 = New SytaVan.NTSLabel
        Me.edEt_totcoll = New SytaVan.NTSTextBoxNum
        Me.edEt_coddest2 = New SytaVan.NTSTextBoxNum
        Me.lbEt_totcoll = New SytaVan.NTSLabel
        Me.lbXx_coddest2 = New SytaVan.NTSLabel
        Me.lbXx_porto = New SytaVan.NTSLabel
        Me.lbEt_vettor2 = New SytaVan.NTSLabel
        Me.edEt_porto = New SytaVan.NTSTextBoxStr
        Me.edEt_vettor2 = New SytaVan.NTSTextBoxNum
        Me.lbEt_porto = New SytaVan.NTSLabel
        Me.lbXx_vettor2 = New SytaVan.NTSLabel
        Me.cbEt_acuradi = New SytaVan.NTSComboBox
        Me.pnPiedeSx = New SytaVan.NTSPanel
        Me.cmdPiedeAltro = New SytaVan.NTSButton
        Me.cmdPiedeTrasporto = New SytaVan.NTSButton
        Me.cmdPiedeTotali = New SytaVan.NTSButton
        Me.TabPage2 = New SytaVan.NTSTabPage
        Me.pnGriglia = New SytaVan.NTSPanel
        Me.grRighe = New SytaVan.NTSGrid
        Me.grvRighe = New SytaVan.NTSGridView
        Me.xxo_prznet = New SytaVan.NTSGridColumn
        Me.xx_sel = New SytaVan.NTSGridColumn
        Me.ec_riga = New SytaVan.NTSGridColumn
        Me.ec_matric = New SytaVan.NTSGridColumn
        Me.ec_codart = New SytaVan.NTSGridColumn
        Me.ec_descr = New SytaVan.NTSGridColumn
        Me.ec_desint = New SytaVan.NTSGridColumn
        Me.ec_unmis = New SytaVan.NTSGridColumn
        Me.ec_colli = New SytaVan.NTSGridColumn
        Me.ec_colpre = New SytaVan.NTSGridColumn
        Me.ec_coleva = New SytaVan.NTSGridColumn
        Me.ec_ump = New SytaVan.NTSGridColumn
        Me.ec_quant = New SytaVan.NTSGridColumn
        Me.xxo_qtadaass = New SytaVan.NTSGridColumn
        Me.xxo_flevasass = New SytaVan.NTSGridColumn
        Me.ec_quapre = New SytaVan.NTSGridColumn
        Me.ec_quaeva = New SytaVan.NTSGridColumn
        Me.ec_flevapre = New SytaVan.NTSGridColumn
        Me.ec_flevas = New SytaVan.NTSGridColumn
        Me.ec_preziva = New SytaVan.NTSGridColumn
        Me.ec_prezvalc = New SytaVan.NTSGridColumn
        Me.ec_prezzo = New SytaVan.NTSGridColumn
        Me.ec_scont1 = New SytaVan.NTSGridColumn
        Me.ec_scont2 = New SytaVan.NTSGridColumn
        Me.ec_scont3 = New SytaVan.NTSGridColumn
        Me.ec_scont4 = New SytaVan.NTSGridColumn
        Me.ec_scont5 = New SytaVan.NTSGridColumn
        Me.ec_scont6 = New SytaVan.NTSGridColumn
        Me.ec_scontp = New SytaVan.NTSGridColumn
        Me.ec_magaz = New SytaVan.NTSGridColumn
        Me.xxo_magaz = New SytaVan.NTSGridColumn
        Me.ec_datcons = New SytaVan.NTSGridColumn
        Me.ec_confermato = New SytaVan.NTSGridColumn
        Me.ec_rilasciato = New SytaVan.NTSGridColumn
        Me.ec_aperto = New SytaVan.NTSGridColumn
        Me.ec_ricimp = New SytaVan.NTSGridColumn
        Me.ec_provv = New SytaVan.NTSGridColumn
        Me.ec_vprovv = New SytaVan.NTSGridColumn
        Me.ec_provv2 = New SytaVan.NTSGridColumn
        Me.ec_vprovv2 = New SytaVan.NTSGridColumn
        Me.ec_controp = New SytaVan.NTSGridColumn
        Me.xxo_controp = New SytaVan.NTSGridColumn
        Me.ec_codiva = New SytaVan.NTSGridColumn
        Me.xxo_codiva = New SytaVan.NTSGridColumn
        Me.ec_stasino = New SytaVan.NTSGridColumn
        Me.ec_codcfam = New SytaVan.NTSGridColumn
        Me.xxo_codcfam = New SytaVan.NTSGridColumn
        Me.ec_commeca = New SytaVan.NTSGridColumn
        Me.xxo_commeca = New SytaVan.NTSGridColumn
        Me.ec_subcommeca = New SytaVan.NTSGridColumn
        Me.xxo_lottox = New SytaVan.NTSGridColumn
        Me.ec_codcena = New SytaVan.NTSGridColumn
        Me.xxo_codcena = New SytaVan.NTSGridColumn
        Me.ec_note = New SytaVan.NTSGridColumn
        Me.ec_magaz2 = New SytaVan.NTSGridColumn
        Me.xxo_magaz2 = New SytaVan.NTSGridColumn
        Me.ec_valore = New SytaVan.NTSGridColumn
        Me.ec_contocontr = New SytaVan.NTSGridColumn
        Me.xxo_contocon = New SytaVan.NTSGridColumn
        Me.ec_datconsor = New SytaVan.NTSGridColumn
        Me.ec_codclie = New SytaVan.NTSGridColumn
        Me.xxo_codclie = New SytaVan.NTSGridColumn
        Me.ec_misura1 = New SytaVan.NTSGridColumn
        Me.ec_misura2 = New SytaVan.NTSGridColumn
        Me.ec_misura3 = New SytaVan.NTSGridColumn
        Me.xxo_codarfo = New SytaVan.NTSGridColumn
        Me.ec_perqta = New SytaVan.NTSGridColumn
        Me.ec_valoremm = New SytaVan.NTSGridColumn
        Me.ec_flkit = New SytaVan.NTSGridColumn
        Me.ec_ktriga = New SytaVan.NTSGridColumn
        Me.ec_oatipo = New SytaVan.NTSGridColumn
        Me.ec_oaanno = New SytaVan.NTSGridColumn
        Me.ec_oaserie = New SytaVan.NTSGridColumn
        Me.ec_oanum = New SytaVan.NTSGridColumn
        Me.ec_oariga = New SytaVan.NTSGridColumn
        Me.ec_oaqtadis = New SytaVan.NTSGridColumn
        Me.ec_oacoldis = New SytaVan.NTSGridColumn
        Me.ec_oavaldis = New SytaVan.NTSGridColumn
        Me.ec_oasalcon = New SytaVan.NTSGridColumn
        Me.ec_umprz = New SytaVan.NTSGridColumn
        Me.ec_fase = New SytaVan.NTSGridColumn
        Me.xxo_fase = New SytaVan.NTSGridColumn
        Me.ec_codlavo = New SytaVan.NTSGridColumn
        Me.xxo_codlavo = New SytaVan.NTSGridColumn
        Me.ec_pmtaskid = New SytaVan.NTSGridColumn
        Me.xxo_pmtaskid = New SytaVan.NTSGridColumn
        Me.xxo_pmqtares = New SytaVan.NTSGridColumn
        Me.xxo_pmqtarim = New SytaVan.NTSGridColumn
        Me.xxo_pmvalres = New SytaVan.NTSGridColumn
        Me.xxo_pmvalrim = New SytaVan.NTSGridColumn
        Me.ec_pmsalcon = New SytaVan.NTSGridColumn
        Me.xxo_pmqtadisda = New SytaVan.NTSGridColumn
        Me.xxo_pmvaldisda = New SytaVan.NTSGridColumn
        Me.xxo_darave = New SytaVan.NTSGridColumn
        Me.ec_ubicaz = New SytaVan.NTSGridColumn
        Me.xxo_codtagl = New SytaVan.NTSGridColumn
        Me.ec_flprznet = New SytaVan.NTSGridColumn
        Me.ec_oqtipo = New SytaVan.NTSGridColumn
        Me.ec_oqanno = New SytaVan.NTSGridColumn
        Me.ec_oqserie = New SytaVan.NTSGridColumn
        Me.ec_oqnum = New SytaVan.NTSGridColumn
        Me.ec_oqvers = New SytaVan.NTSGridColumn
        Me.ec_oqriga = New SytaVan.NTSGridColumn
        Me.ec_oqsalcon = New SytaVan.NTSGridColumn
        Me.ec_codtpro = New SytaVan.NTSGridColumn
        Me.xxo_codtpro = New SytaVan.NTSGridColumn
        Me.ec_datini = New SytaVan.NTSGridColumn
        Me.ec_datfin = New SytaVan.NTSGridColumn
        Me.ec_coddivi = New SytaVan.NTSGridColumn
        Me.xxo_coddivi = New SytaVan.NTSGridColumn
        Me.xxo_codalt = New SytaVan.NTSGridColumn
        Me.ec_flprzmod = New SytaVan.NTSGridColumn
        Me.ec_flsc1mod = New SytaVan.NTSGridColumn
        Me.ec_flsc2mod = New SytaVan.NTSGridColumn
        Me.ec_flsc3mod = New SytaVan.NTSGridColumn
        Me.ec_flsc4mod = New SytaVan.NTSGridColumn
        Me.ec_flsc5mod = New SytaVan.NTSGridColumn
        Me.ec_flsc6mod = New SytaVan.NTSGridColumn
        Me.ec_flprov1mod = New SytaVan.NTSGridColumn
        Me.ec_flprov2mod = New SytaVan.NTSGridColumn
        Me.ec_codrepr1 = New SytaVan.NTSGridColumn
        Me.ec_codrepr2 = New SytaVan.NTSGridColumn
        Me.ec_codrepr3 = New SytaVan.NTSGridColumn
        Me.ec_codrepr4 = New SytaVan.NTSGridColumn
        Me.ec_codrepr5 = New SytaVan.NTSGridColumn
        Me.ec_codrepr6 = New SytaVan.NTSGridColumn
        Me.ec_codrepr1out = New SytaVan.NTSGridColumn
        Me.ec_codrepr2out = New SytaVan.NTSGridColumn
        Me.ec_codrepr3out = New SytaVan.NTSGridColumn
        Me.ec_codrepr4out = New SytaVan.NTSGridColumn
        Me.ec_codrepr5out = New SytaVan.NTSGridColumn
        Me.ec_codrepr6out = New SytaVan.NTSGridColumn
        Me.ec_tiporiga = New SytaVan.NTSGridColumn
        Me.ec_scpercdiff = New SytaVan.NTSGridColumn
        Me.ec_prov1percdiff = New SytaVan.NTSGridColumn
        Me.ec_prov2percdiff = New SytaVan.NTSGridColumn
        Me.xxo_valoreiva = New SytaVan.NTSGridColumn
        Me.xxo_percricarico = New SytaVan.NTSGridColumn
        Me.xxo_percmargine = New SytaVan.NTSGridColumn
        Me.xxo_marginevalore = New SytaVan.NTSGridColumn
        Me.pnTCO = New SytaVan.NTSPanel
        Me.grTco = New SytaVan.NTSGrid
        Me.grvTco = New SytaVan.NTSGridView
        Me.ec_quant01 = New SytaVan.NTSGridColumn
        Me.ec_quant02 = New SytaVan.NTSGridColumn
        Me.ec_quant03 = New SytaVan.NTSGridColumn
        Me.ec_quant04 = New SytaVan.NTSGridColumn
        Me.ec_quant05 = New SytaVan.NTSGridColumn
        Me.ec_quant06 = New SytaVan.NTSGridColumn
        Me.ec_quant07 = New SytaVan.NTSGridColumn
        Me.ec_quant08 = New SytaVan.NTSGridColumn
        Me.ec_quant09 = New SytaVan.NTSGridColumn
        Me.ec_quant10 = New SytaVan.NTSGridColumn
        Me.ec_quant11 = New SytaVan.NTSGridColumn
        Me.ec_quant12 = New SytaVan.NTSGridColumn
        Me.ec_quant13 = New SytaVan.NTSGridColumn
        Me.ec_quant14 = New SytaVan.NTSGridColumn
        Me.ec_quant15 = New SytaVan.NTSGridColumn
        Me.ec_quant16 = New SytaVan.NTSGridColumn
        Me.ec_quant17 = New SytaVan.NTSGridColumn
        Me.ec_quant18 = New SytaVan.NTSGridColumn
        Me.ec_quant19 = New SytaVan.NTSGridColumn
        Me.ec_quant20 = New SytaVan.NTSGridColumn
        Me.ec_quant21 = New SytaVan.NTSGridColumn
        Me.ec_quant22 = New SytaVan.NTSGridColumn
        Me.ec_quant23 = New SytaVan.NTSGridColumn
        Me.ec_quant24 = New SytaVan.NTSGridColumn
        Me.pnCorpo = New SytaVan.NTSPanel
        Me.lbSconto = New SytaVan.NTSLabel
        Me.edSconto = New SytaVan.NTSTextBoxNum
        Me.edUltCost = New SytaVan.NTSTextBoxNum
        Me.edPreList = New SytaVan.NTSTextBoxNum
        Me.edOrdinato = New SytaVan.NTSTextBoxNum
        Me.edDispNetta = New SytaVan.NTSTextBoxNum
        Me.edImpegnato = New SytaVan.NTSTextBoxNum
        Me.lbOrdinImpegn = New SytaVan.NTSLabel
        Me.edDispon = New SytaVan.NTSTextBoxNum
        Me.lbDispon = New SytaVan.NTSLabel
        Me.lbPreList = New SytaVan.NTSLabel
        Me.TabPage1 = New SytaVan.NTSTabPage
        Me.pnTestataDx = New SytaVan.NTSPanel
        Me.pnDatiTesta2 = New SytaVan.NTSPanel
        Me.ckEt_rilasciato = New SytaVan.NTSCheckBox
        Me.ckEt_aperto = New SytaVan.NTSCheckBox
        Me.ckEt_scorpo = New SytaVan.NTSCheckBox
        Me.ckEt_flspinc = New SytaVan.NTSCheckBox
        Me.ckEt_flboll = New SytaVan.NTSCheckBox
        Me.ckEt_soloasa = New SytaVan.NTSCheckBox
        Me.edEt_datcons = New SytaVan.NTSTextBoxData
        Me.lbEt_datcons = New SytaVan.NTSLabel
        Me.edEt_magaz = New SytaVan.NTSTextBoxNum
        Me.lbEt_magaz = New SytaVan.NTSLabel
        Me.lbXx_magaz = New SytaVan.NTSLabel
        Me.lbEt_magaz2 = New SytaVan.NTSLabel
        Me.lbEt_magimp = New SytaVan.NTSLabel
        Me.lbXx_codpaga = New SytaVan.NTSLabel
        Me.edEt_magaz2 = New SytaVan.NTSTextBoxNum
        Me.edEt_scont2 = New SytaVan.NTSTextBoxNum
        Me.edEt_magimp = New SytaVan.NTSTextBoxNum
        Me.edEt_scont1 = New SytaVan.NTSTextBoxNum
        Me.lbXx_magaz2 = New SytaVan.NTSLabel
        Me.edEt_datapag = New SytaVan.NTSTextBoxData
        Me.lbXx_magimp = New SytaVan.NTSLabel
        Me.edEt_scopag = New SytaVan.NTSTextBoxNum
        Me.edEt_listino = New SytaVan.NTSTextBoxNum
        Me.edEt_codpaga = New SytaVan.NTSTextBoxNum
        Me.lbEt_listino = New SytaVan.NTSLabel
        Me.lbEt_codpaga = New SytaVan.NTSLabel
        Me.lbEt_scopag = New SytaVan.NTSLabel
        Me.lbEt_datapag = New SytaVan.NTSLabel
        Me.lbScontiTesta = New SytaVan.NTSLabel
        Me.pnDatiTesta4 = New SytaVan.NTSPanel
        Me.fmPa = New SytaVan.NTSGroupBox
        Me.edEt_riferimpa = New SytaVan.NTSTextBoxStr
        Me.lbEt_riferimpa = New SytaVan.NTSLabel
        Me.edEt_cig = New SytaVan.NTSTextBoxStr
        Me.edEt_cup = New SytaVan.NTSTextBoxStr
        Me.lbEt_cig = New SytaVan.NTSLabel
        Me.lbEt_cup = New SytaVan.NTSLabel
        Me.edEt_valuta = New SytaVan.NTSTextBoxNum
        Me.edEt_cambio = New SytaVan.NTSTextBoxNum
        Me.lbXx_valuta = New SytaVan.NTSLabel
        Me.lbEt_valuta = New SytaVan.NTSLabel
        Me.lbXx_vettor = New SytaVan.NTSLabel
        Me.lbXx_contfatt = New SytaVan.NTSLabel
        Me.lbEt_vettor = New SytaVan.NTSLabel
        Me.edEt_contfatt = New SytaVan.NTSTextBoxNum
        Me.lbEt_contfatt = New SytaVan.NTSLabel
        Me.edEt_vettor = New SytaVan.NTSTextBoxNum
        Me.lbXx_controp = New SytaVan.NTSLabel
        Me.lbXx_codese = New SytaVan.NTSLabel
        Me.lbEt_controp = New SytaVan.NTSLabel
        Me.lbEt_codese = New SytaVan.NTSLabel
        Me.edEt_controp = New SytaVan.NTSTextBoxNum
        Me.edEt_codese = New SytaVan.NTSTextBoxNum
        Me.pnDatiTesta1 = New SytaVan.NTSPanel
        Me.lbXx_organig = New SytaVan.NTSLabel
        Me.edEt_organig = New SytaVan.NTSTextBoxNum
        Me.lbReferente = New SytaVan.NTSLabel
        Me.ckEt_sospeso = New SytaVan.NTSCheckBox
        Me.ckEt_confermato = New SytaVan.NTSCheckBox
        Me.ckEt_flevas = New SytaVan.NTSCheckBox
        Me.lbXx_tipobf = New SytaVan.NTSLabel
        Me.ckEt_flstam = New SytaVan.NTSCheckBox
        Me.lbEt_tipobf = New SytaVan.NTSLabel
        Me.edEt_tipobf = New SytaVan.NTSTextBoxNum
        Me.cbEt_blocco = New SytaVan.NTSComboBox
        Me.edEt_riferim = New SytaVan.NTSTextBoxStr
        Me.lbEt_riferim = New SytaVan.NTSLabel
        Me.lbXx_codagen = New SytaVan.NTSLabel
        Me.lbEt_codagen = New SytaVan.NTSLabel
        Me.edEt_codagen = New SytaVan.NTSTextBoxNum
        Me.pnDatiTesta3 = New SytaVan.NTSPanel
        Me.fmBanca = New SytaVan.NTSGroupBox
        Me.lbXx_codbanc = New SytaVan.NTSLabel
        Me.edEt_codbanc = New SytaVan.NTSTextBoxNum
        Me.lbEt_codbanc = New SytaVan.NTSLabel
        Me.edEt_banc2 = New SytaVan.NTSTextBoxStr
        Me.edEt_banc1 = New SytaVan.NTSTextBoxStr
        Me.edEt_cab = New SytaVan.NTSTextBoxNum
        Me.edEt_abi = New SytaVan.NTSTextBoxNum
        Me.lbEt_cab = New SytaVan.NTSLabel
        Me.lbEt_abi = New SytaVan.NTSLabel
        Me.fmCa = New SytaVan.NTSGroupBox
        Me.lbXx_codcli = New SytaVan.NTSLabel
        Me.edEt_codcli = New SytaVan.NTSTextBoxNum
        Me.lbEt_codcli = New SytaVan.NTSLabel
        Me.lbXx_coddivi = New SytaVan.NTSLabel
        Me.edEt_coddivi = New SytaVan.NTSTextBoxNum
        Me.lbEt_coddivi = New SytaVan.NTSLabel
        Me.edEt_subcommeca = New SytaVan.NTSTextBoxStr
        Me.lbXx_commeca = New SytaVan.NTSLabel
        Me.lbXx_codcena = New SytaVan.NTSLabel
        Me.edEt_codcena = New SytaVan.NTSTextBoxNum
        Me.edEt_commeca = New SytaVan.NTSTextBoxNum
        Me.lbEt_codcena = New SytaVan.NTSLabel
        Me.lbEt_commeca = New SytaVan.NTSLabel
        Me.pnTestataSx = New SytaVan.NTSPanel
        Me.cmdSitcli = New SytaVan.NTSButton
        Me.cmdDatiTesta4 = New SytaVan.NTSButton
        Me.cmdDatiTesta3 = New SytaVan.NTSButton
        Me.cmdDatiTesta2 = New SytaVan.NTSButton
        Me.cmdDatiTesta1 = New SytaVan.NTSButton
        Me.tsGsor = New SytaVan.NTSTabControl
        Me.tpContratti = New SytaVan.NTSTabPage
        Me.pnContratti = New SytaVan.NTSPanel
        Me.fmContratti = New SytaVan.NTSGroupBox
        Me.edEt_codtes = New SytaVan.NTSTextBoxNum
        Me.lbEt_codtes = New SytaVan.NTSLabel
        Me.pnPromoData = New SytaVan.NTSPanel
        Me.lbEt_datpromo = New SytaVan.NTSLabel
        Me.edEt_datpromo = New SytaVan.NTSTextBoxData
        Me.lbEt_orprom = New SytaVan.NTSLabel
        Me.edEt_orpromo = New SytaVan.NTSTextBoxNum
        Me.cmdCaricaContratti = New SytaVan.NTSButton
        Me.cmdCancContratto6 = New SytaVan.NTSButton
        Me.lbEt_codtes2 = New SytaVan.NTSLabel
        Me.cmdCancContratto5 = New SytaVan.NTSButton
        Me.lbEt_codtes3 = New SytaVan.NTSLabel
        Me.cmdCancContratto4 = New SytaVan.NTSButton
        Me.lbEt_codtes4 = New SytaVan.NTSLabel
        Me.cmdCancContratto3 = New SytaVan.NTSButton
        Me.lbEt_codtes5 = New SytaVan.NTSLabel
        Me.cmdCancContratto2 = New SytaVan.NTSButton
        Me.lbEt_codtes6 = New SytaVan.NTSLabel
        Me.cmdCancContratto1 = New SytaVan.NTSButton
        Me.edEt_codtes2 = New SytaVan.NTSTextBoxNum
        Me.edEt_codtes3 = New SytaVan.NTSTextBoxNum
        Me.edEt_codtes4 = New SytaVan.NTSTextBoxNum
        Me.edEt_codtes5 = New SytaVan.NTSTextBoxNum
        Me.lbXx_codtes6 = New SytaVan.NTSLabel
        Me.edEt_codtes6 = New SytaVan.NTSTextBoxNum
        Me.lbXx_codtes5 = New SytaVan.NTSLabel
        Me.lbXx_codtes = New SytaVan.NTSLabel
        Me.lbXx_codtes4 = New SytaVan.NTSLabel
        Me.lbXx_codtes2 = New SytaVan.NTSLabel
        Me.lbXx_codtes3 = New SytaVan.NTSLabel
        Me.fmPromozioni = New SytaVan.NTSGroupBox
        Me.grPromo = New SytaVan.NTSGrid
        Me.grvPromo = New SytaVan.NTSGridView
        Me.tb_codrepr = New SytaVan.NTSGridColumn
        Me.tb_desrepr = New SytaVan.NTSGridColumn
        Me.xx_contratto = New SytaVan.NTSGridColumn
        Me.xx_prior = New SytaVan.NTSGridColumn
        Me.pnPromoPulsanti = New SytaVan.NTSPanel
        Me.cmdAnnullaPromo = New SytaVan.NTSButton
        Me.cmdApplicaPromo = New SytaVan.NTSButton
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbApri = New SytaVan.NTSBarButtonItem
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbCancella = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbApriDocPrec = New SytaVan.NTSBarButtonItem
        Me.tlbApriDocSucc = New SytaVan.NTSBarButtonItem
        Me.tlbRecordCancella = New SytaVan.NTSBarButtonItem
        Me.tlbRecordRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbSelOfferta = New SytaVan.NTSBarButtonItem
        Me.tlbDettaglioTCO = New SytaVan.NTSBarButtonItem
        Me.tlbMnuFile = New SytaVan.NTSBarSubItem
        Me.tlbNuovoOrdineDaPrec = New SytaVan.NTSBarButtonItem
        Me.tlbDatiContabiliSintetici = New SytaVan.NTSBarButtonItem
        Me.tlbModifNumOrd = New SytaVan.NTSBarMenuItem
        Me.tlbRicalcPrzScnPro = New SytaVan.NTSBarButtonItem
        Me.tlbZoomBanche = New SytaVan.NTSBarMenuItem
        Me.tlbVisDettTCO = New SytaVan.NTSBarMenuItem
        Me.tlbGenNumComm = New SytaVan.NTSBarMenuItem
        Me.tlbApriChiamata = New SytaVan.NTSBarMenuItem
        Me.tlbOggettiAssociati = New SytaVan.NTSBarMenuItem
        Me.tlbNavigazDoc = New SytaVan.NTSBarMenuItem
        Me.tlbSchedatrasporto = New SytaVan.NTSBarMenuItem
        Me.tlbEmail = New SytaVan.NTSBarButtonItem
        Me.tlbSkype = New SytaVan.NTSBarButtonItem
        Me.tlbMnuRecord = New SytaVan.NTSBarSubItem
        Me.tlbPrecMov = New SytaVan.NTSBarMenuItem
        Me.tlbPrecOrd = New SytaVan.NTSBarMenuItem
        Me.tlbImpCollegati = New SytaVan.NTSBarMenuItem
        Me.tlbLavCollegate = New SytaVan.NTSBarMenuItem
        Me.tlbSeleziona = New SytaVan.NTSBarSubItem
        Me.tlbSelOFA = New SytaVan.NTSBarButtonItem
        Me.tlbSelezDaTerm = New SytaVan.NTSBarMenuItem
        Me.tlbDaLista = New SytaVan.NTSBarButtonItem
        Me.tlbInsRigheDaFigliDB = New SytaVan.NTSBarMenuItem
        Me.tlbImport = New SytaVan.NTSBarButtonItem
        Me.tlbExport = New SytaVan.NTSBarButtonItem
        Me.tlbSelectDeselect = New SytaVan.NTSBarButtonItem
        Me.tlbSelezArtAcc = New SytaVan.NTSBarMenuItem
        Me.tlbSelezArtSucc = New SytaVan.NTSBarMenuItem
        Me.tlbSelezLottoUbicaz = New SytaVan.NTSBarMenuItem
        Me.tlbApriDocCollegati = New SytaVan.NTSBarSubItem
        Me.tlbApriOrdineCollegato = New SytaVan.NTSBarMenuItem
        Me.tlbApriOffertaCollegata = New SytaVan.NTSBarMenuItem
        Me.tlbApriDB = New SytaVan.NTSBarMenuItem
        Me.tlbApriConfiguratore = New SytaVan.NTSBarMenuItem
        Me.tlbNoteRiga = New SytaVan.NTSBarMenuItem
        Me.tlbZoomRigheOff = New SytaVan.NTSBarMenuItem
        Me.tlbCopiaRiga = New SytaVan.NTSBarMenuItem
        Me.tlbIncollaRiga = New SytaVan.NTSBarMenuItem
        Me.tlbInsRiga = New SytaVan.NTSBarMenuItem
        Me.tlbDettQtaDate = New SytaVan.NTSBarMenuItem
        Me.tlbVisDispComm = New SytaVan.NTSBarMenuItem
        Me.tlbVisDispVariante = New SytaVan.NTSBarMenuItem
        Me.tlbVisDettEvasione = New SytaVan.NTSBarMenuItem
        Me.tlbNavigazMrp = New SytaVan.NTSBarMenuItem
        Me.tlbRicalcolaColliQta = New SytaVan.NTSBarMenuItem
        Me.tlbRicalcolaListini = New SytaVan.NTSBarMenuItem
        Me.tlbSalvaCondPart = New SytaVan.NTSBarMenuItem
        Me.tlbCancRigheSel = New SytaVan.NTSBarMenuItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbCambioDitta = New SytaVan.NTSBarMenuItem
        Me.tlbStampaEtichetteRiga = New SytaVan.NTSBarButtonItem
        Me.tlbStampaEtichetteFinale = New SytaVan.NTSBarMenuItem
        Me.tlbImpostaFileTerm = New SytaVan.NTSBarMenuItem
        Me.tlbRicaricaGreg = New SytaVan.NTSBarMenuItem
        Me.tlbSalvanuovo = New SytaVan.NTSBarMenuItem
        Me.tlbRiapriDopoSalva = New SytaVan.NTSBarMenuItem
        Me.tlbOrdinaRighe = New SytaVan.NTSBarSubItem
        Me.tlbOrdinaRigheRiga = New SytaVan.NTSBarButtonItem
        Me.tlbOrdinaRigheCodiceArticolo = New SytaVan.NTSBarButtonItem
        Me.tlbOrdinaRigheDescrizione = New SytaVan.NTSBarButtonItem
        Me.tlbOrdinaRigheCommessa = New SytaVan.NTSBarButtonItem
        Me.tlbRiordinarighe = New SytaVan.NTSBarMenuItem
        Me.tlbPersVend = New SytaVan.NTSBarMenuItem
        Me.tlbPersAcq = New SytaVan.NTSBarMenuItem
        Me.tlbNumerazioni = New SytaVan.NTSBarMenuItem
        Me.tlbTabBolli = New SytaVan.NTSBarMenuItem
        Me.tlbStampa = New SytaVan.NTSBarButtonItem
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem
        Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem
        Me.tlbStampaWord = New SytaVan.NTSBarButtonItem
        Me.tlbStampaPdf = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTestataTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTestataTop.SuspendLayout()
        CType(Me.edNumDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSerieDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnnoDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipoDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edet_datdoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_coddest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_conto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.pnPage4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPage4.SuspendLayout()
        CType(Me.edEt_note.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.pnPage3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPage3.SuspendLayout()
        CType(Me.pnPiedeTotali, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPiedeTotali.SuspendLayout()
        CType(Me.edEt_speaccv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTotalev.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTotale.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_speacc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edResiduo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edResiduov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_speimb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_abbuono.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_speinc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_pagato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_bolli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_abbuonov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_totomag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_totmerce.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_totmercev.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_totdoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_bolliv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_pagatov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_speincv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_totomagv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_speimbv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_totdocv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTotIva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTotImponib.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTotIvav.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTotImponibv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTotSpese.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTotSpesev.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnPiedeAltro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPiedeAltro.SuspendLayout()
        CType(Me.fmPartita, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmPartita.SuspendLayout()
        CType(Me.edEt_datpar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_numpar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_alfpar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_annpar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmTco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTco.SuspendLayout()
        CType(Me.edEt_annotco.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codstag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmProvvigioni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmProvvigioni.SuspendLayout()
        CType(Me.edEt_codagen2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_totprov2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_totprov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_impprov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codcfam.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnPiedeTrasporto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPiedeTrasporto.SuspendLayout()
        CType(Me.edEt_caustra.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_aspetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_pesonetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codaspe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_peso.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_totcoll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_coddest2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_porto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_vettor2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEt_acuradi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnPiedeSx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPiedeSx.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGriglia.SuspendLayout()
        CType(Me.grRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTCO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTCO.SuspendLayout()
        CType(Me.grTco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvTco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCorpo.SuspendLayout()
        CType(Me.edSconto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edUltCost.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPreList.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOrdinato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDispNetta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edImpegnato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDispon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        CType(Me.pnTestataDx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTestataDx.SuspendLayout()
        CType(Me.pnDatiTesta2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDatiTesta2.SuspendLayout()
        CType(Me.ckEt_rilasciato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEt_aperto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEt_scorpo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEt_flspinc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEt_flboll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEt_soloasa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_datcons.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_magaz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_magaz2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_scont2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_magimp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_scont1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_datapag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_scopag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_listino.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codpaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDatiTesta4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDatiTesta4.SuspendLayout()
        CType(Me.fmPa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmPa.SuspendLayout()
        CType(Me.edEt_riferimpa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_cig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_cup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_valuta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_cambio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_contfatt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_vettor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_controp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codese.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDatiTesta1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDatiTesta1.SuspendLayout()
        CType(Me.edEt_organig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEt_sospeso.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEt_confermato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEt_flevas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEt_flstam.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_tipobf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEt_blocco.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_riferim.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codagen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDatiTesta3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDatiTesta3.SuspendLayout()
        CType(Me.fmBanca, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmBanca.SuspendLayout()
        CType(Me.edEt_codbanc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_banc2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_banc1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_cab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_abi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmCa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmCa.SuspendLayout()
        CType(Me.edEt_codcli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_coddivi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_subcommeca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codcena.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_commeca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTestataSx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTestataSx.SuspendLayout()
        CType(Me.tsGsor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsGsor.SuspendLayout()
        Me.tpContratti.SuspendLayout()
        CType(Me.pnContratti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnContratti.SuspendLayout()
        CType(Me.fmContratti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmContratti.SuspendLayout()
        CType(Me.edEt_codtes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnPromoData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPromoData.SuspendLayout()
        CType(Me.edEt_datpromo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_orpromo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codtes2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codtes3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codtes4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codtes5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codtes6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmPromozioni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmPromozioni.SuspendLayout()
        CType(Me.grPromo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvPromo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnPromoPulsanti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPromoPulsanti.SuspendLayout()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pnTestataTop.Controls.Add(Me.ceColl)
        Me.pnTestataTop.Controls.Add(Me.lbOfferta)
        Me.pnTestataTop.Controls.Add(Me.edNumDoc)
        Me.pnTestataTop.Controls.Add(Me.edSerieDoc)
        Me.pnTestataTop.Controls.Add(Me.edAnnoDoc)
        Me.pnTestataTop.Controls.Add(Me.cbTipoDoc)
        Me.pnTestataTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTestataTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTestataTop.Location = New System.Drawing.Point(0, 30)
        Me.pnTestataTop.Name = "pnTestataTop"
        Me.pnTestataTop.NTSActiveTrasparency = True
        Me.pnTestataTop.Size = New System.Drawing.Size(731, 31)
        Me.pnTestataTop.TabIndex = 41
        '
        'ceColl
        '
        Me.ceColl.cmdApri = Nothing
        Me.ceColl.cmdNuovo = Nothing
        Me.ceColl.lbCounter = Nothing
        Me.ceColl.lbPost = Nothing
        Me.ceColl.Location = New System.Drawing.Point(614, 3)
        Me.ceColl.Name = "ceColl"
        Me.ceColl.pnAll = Nothing
        Me.ceColl.Size = New System.Drawing.Size(117, 28)
        Me.ceColl.strNomeCampo = ""
        Me.ceColl.TabIndex = 85
        Me.ceColl.Visible = False
        '
        'lbOfferta
        '
        Me.lbOfferta.AutoSize = True
        Me.lbOfferta.BackColor = System.Drawing.Color.Transparent
        Me.lbOfferta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbOfferta.Location = New System.Drawing.Point(8, 9)
        Me.lbOfferta.Name = "lbOfferta"
        Me.lbOfferta.NTSDbField = ""
        Me.lbOfferta.Size = New System.Drawing.Size(191, 13)
        Me.lbOfferta.TabIndex = 84
        Me.lbOfferta.Text = "Tipo ordine / Anno / serie / num."
        Me.lbOfferta.Tooltip = ""
        Me.lbOfferta.UseMnemonic = False
        '
        'edNumDoc
        '
        Me.edNumDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumDoc.EditValue = "0"
        Me.edNumDoc.Location = New System.Drawing.Point(525, 6)
        Me.edNumDoc.Name = "edNumDoc"
        Me.edNumDoc.NTSDbField = ""
        Me.edNumDoc.NTSFormat = "0"
        Me.edNumDoc.NTSForzaVisZoom = False
        Me.edNumDoc.NTSOldValue = ""
        Me.edNumDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edNumDoc.Properties.Appearance.Options.UseBackColor = True
        Me.edNumDoc.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumDoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumDoc.Properties.AutoHeight = False
        Me.edNumDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNumDoc.Properties.MaxLength = 65536
        Me.edNumDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumDoc.Size = New System.Drawing.Size(80, 20)
        Me.edNumDoc.TabIndex = 4
        '
        'edSerieDoc
        '
        Me.edSerieDoc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edSerieDoc.EditValue = " "
        Me.edSerieDoc.Location = New System.Drawing.Point(474, 6)
        Me.edSerieDoc.Name = "edSerieDoc"
        Me.edSerieDoc.NTSDbField = ""
        Me.edSerieDoc.NTSForzaVisZoom = False
        Me.edSerieDoc.NTSOldValue = " "
        Me.edSerieDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edSerieDoc.Properties.Appearance.Options.UseBackColor = True
        Me.edSerieDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edSerieDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edSerieDoc.Properties.AutoHeight = False
        Me.edSerieDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edSerieDoc.Properties.MaxLength = 65536
        Me.edSerieDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edSerieDoc.Size = New System.Drawing.Size(45, 20)
        Me.edSerieDoc.TabIndex = 2
        '
        'edAnnoDoc
        '
        Me.edAnnoDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnnoDoc.EditValue = "2008"
        Me.edAnnoDoc.Location = New System.Drawing.Point(413, 6)
        Me.edAnnoDoc.Name = "edAnnoDoc"
        Me.edAnnoDoc.NTSDbField = ""
        Me.edAnnoDoc.NTSFormat = "0"
        Me.edAnnoDoc.NTSForzaVisZoom = False
        Me.edAnnoDoc.NTSOldValue = "2008"
        Me.edAnnoDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edAnnoDoc.Properties.Appearance.Options.UseBackColor = True
        Me.edAnnoDoc.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnnoDoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Call Me.InitializeComponentPart2()
        Call Me.InitializeComponentPart3()
        Call Me.InitializeComponentPart4()
        Call Me.InitializeComponentPart5()
        Call Me.InitializeComponentPart6()
        Call Me.InitializeComponentPart7()
        Call Me.InitializeComponentPart8()
        Call Me.InitializeComponentPart9()
        Call Me.InitializeComponentPart10()
        Call Me.InitializeComponentPart11()
        Call Me.InitializeComponentPart12()
        Call Me.InitializeComponentPart13()
        Call Me.InitializeComponentPart14()
        Call Me.InitializeComponentPart15()
        Call Me.InitializeComponentPart16()
    End Sub
End Class
