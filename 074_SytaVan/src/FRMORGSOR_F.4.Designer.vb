Imports SytaVan.CL__STD
Imports SytaVan.CLADOC
Imports SytaVan.CLSDocumento
Partial Class FRMORGSOR_F
    Inherits SytaVan.FRM__CHIL

    'Attenzione: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows form.  
    'Non modificarla nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnTestataTop = New SytaVan.NTSPanel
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
        Me.pnPiedeTrasporto = New SytaVan.NTSPanel
        Me.fmPa = New SytaVan.NTSGroupBox
        Me.edEt_riferimpa = New SytaVan.NTSTextBoxStr
        Me.lbEt_riferimpa = New SytaVan.NTSLabel
        Me.edEt_cig = New SytaVan.NTSTextBoxStr
        Me.edEt_cup = New SytaVan.NTSTextBoxStr
        Me.lbEt_cig = New SytaVan.NTSLabel
        Me.lbEt_cup = New SytaVan.NTSLabel
        Me.lbXx_vettor = New SytaVan.NTSLabel
        Me.fmProvvigioni = New SytaVan.NTSGroupBox
        Me.edEt_totprov = New SytaVan.NTSTextBoxNum
        Me.lbEt_totprov = New SytaVan.NTSLabel
        Me.edEt_impprov = New SytaVan.NTSTextBoxNum
        Me.lbEt_impprov = New SytaVan.NTSLabel
        Me.lbEt_vettor = New SytaVan.NTSLabel
        Me.edEt_vettor = New SytaVan.NTSTextBoxNum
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
        Me.cmdPiedeTrasporto = New SytaVan.NTSButton
        Me.cmdPiedeTotali = New SytaVan.NTSButton
        Me.TabPage2 = New SytaVan.NTSTabPage
        Me.pnGriglia = New SytaVan.NTSPanel
        Me.grRighe = New SytaVan.NTSGrid
        Me.grvRighe = New SytaVan.NTSGridView
        Me.xxo_percricarico = New SytaVan.NTSGridColumn
        Me.xxo_percmargine = New SytaVan.NTSGridColumn
        Me.xxo_marginevalore = New SytaVan.NTSGridColumn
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
        Me.xxo_valoreiva = New SytaVan.NTSGridColumn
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
        Me.edEt_valuta = New SytaVan.NTSTextBoxNum
        Me.edEt_cambio = New SytaVan.NTSTextBoxNum
        Me.lbXx_valuta = New SytaVan.NTSLabel
        Me.lbEt_valuta = New SytaVan.NTSLabel
        Me.lbXx_controp = New SytaVan.NTSLabel
        Me.lbXx_codese = New SytaVan.NTSLabel
        Me.lbEt_controp = New SytaVan.NTSLabel
        Me.lbEt_codese = New SytaVan.NTSLabel
        Me.edEt_controp = New SytaVan.NTSTextBoxNum
        Me.edEt_codese = New SytaVan.NTSTextBoxNum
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
        Me.fmOpzioni = New SytaVan.NTSGroupBox
        Me.ckEt_scorpo = New SytaVan.NTSCheckBox
        Me.ckEt_flspinc = New SytaVan.NTSCheckBox
        Me.ckEt_flboll = New SytaVan.NTSCheckBox
        Me.edEt_datcons = New SytaVan.NTSTextBoxData
        Me.lbEt_datcons = New SytaVan.NTSLabel
        Me.edEt_magaz = New SytaVan.NTSTextBoxNum
        Me.lbEt_magaz = New SytaVan.NTSLabel
        Me.lbXx_magaz = New SytaVan.NTSLabel
        Me.lbEt_magaz2 = New SytaVan.NTSLabel
        Me.lbXx_codpaga = New SytaVan.NTSLabel
        Me.edEt_magaz2 = New SytaVan.NTSTextBoxNum
        Me.edEt_scont2 = New SytaVan.NTSTextBoxNum
        Me.edEt_scont1 = New SytaVan.NTSTextBoxNum
        Me.lbXx_magaz2 = New SytaVan.NTSLabel
        Me.edEt_datapag = New SytaVan.NTSTextBoxData
        Me.edEt_scopag = New SytaVan.NTSTextBoxNum
        Me.edEt_listino = New SytaVan.NTSTextBoxNum
        Me.edEt_codpaga = New SytaVan.NTSTextBoxNum
        Me.lbEt_listino = New SytaVan.NTSLabel
        Me.lbEt_codpaga = New SytaVan.NTSLabel
        Me.lbEt_scopag = New SytaVan.NTSLabel
        Me.lbEt_datapag = New SytaVan.NTSLabel
        Me.lbScontiTesta = New SytaVan.NTSLabel
        Me.pnDatiTesta1 = New SytaVan.NTSPanel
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
        Me.pnTestataSx = New SytaVan.NTSPanel
        Me.cmdDatiTesta2 = New SytaVan.NTSButton
        Me.cmdDatiTesta1 = New SytaVan.NTSButton
        Me.tsGsor = New SytaVan.NTSTabControl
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
        Me.tlbMnuFile = New SytaVan.NTSBarSubItem
        Me.tlbNuovoOrdineDaPrec = New SytaVan.NTSBarButtonItem
        Me.tlbDatiContabiliSintetici = New SytaVan.NTSBarButtonItem
        Me.tlbNavigazDoc = New SytaVan.NTSBarMenuItem
        Me.tlbRicalcPrzScnPro = New SytaVan.NTSBarButtonItem
        Me.tlbSchedatrasporto = New SytaVan.NTSBarMenuItem
        Me.tlbMnuRecord = New SytaVan.NTSBarSubItem
        Me.tlbPrecMov = New SytaVan.NTSBarMenuItem
        Me.tlbPrecOrd = New SytaVan.NTSBarMenuItem
        Me.tlbImpCollegati = New SytaVan.NTSBarMenuItem
        Me.tlbLavCollegate = New SytaVan.NTSBarMenuItem
        Me.tlbSeleziona = New SytaVan.NTSBarSubItem
        Me.tlbSelezDaTerm = New SytaVan.NTSBarMenuItem
        Me.tlbDaLista = New SytaVan.NTSBarButtonItem
        Me.tlbImport = New SytaVan.NTSBarButtonItem
        Me.tlbExport = New SytaVan.NTSBarButtonItem
        Me.tlbSelectDeselect = New SytaVan.NTSBarButtonItem
        Me.tlbNoteRiga = New SytaVan.NTSBarMenuItem
        Me.tlbCopiaRiga = New SytaVan.NTSBarMenuItem
        Me.tlbIncollaRiga = New SytaVan.NTSBarMenuItem
        Me.tlbInsRiga = New SytaVan.NTSBarMenuItem
        Me.tlbVisDettEvasione = New SytaVan.NTSBarMenuItem
        Me.tlbRicalcolaColliQta = New SytaVan.NTSBarMenuItem
        Me.tlbSalvaCondPart = New SytaVan.NTSBarMenuItem
        Me.tlbCancRigheSel = New SytaVan.NTSBarMenuItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbStampaEtichetteRiga = New SytaVan.NTSBarButtonItem
        Me.tlbStampaEtichetteFinale = New SytaVan.NTSBarMenuItem
        Me.tlbImpostaFileTerm = New SytaVan.NTSBarMenuItem
        Me.tlbSalvanuovo = New SytaVan.NTSBarMenuItem
        Me.tlbRiapriDopoSalva = New SytaVan.NTSBarMenuItem
        Me.tlbOrdinaRighe = New SytaVan.NTSBarSubItem
        Me.tlbOrdinaRigheRiga = New SytaVan.NTSBarButtonItem
        Me.tlbOrdinaRigheCodiceArticolo = New SytaVan.NTSBarButtonItem
        Me.tlbOrdinaRigheDescrizione = New SytaVan.NTSBarButtonItem
        Me.tlbRiordinarighe = New SytaVan.NTSBarMenuItem
        Me.tlbNumerazioni = New SytaVan.NTSBarMenuItem
        Me.tlbTabBolli = New SytaVan.NTSBarMenuItem
        Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem
        Me.tlbStampaWord = New SytaVan.NTSBarButtonItem
        Me.tlbStampaPdf = New SytaVan.NTSBarButtonItem
        Me.tlbStampa = New SytaVan.NTSBarButtonItem
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.tlbApriConfiguratore = New SytaVan.NTSBarMenuItem
        Me.tlbApriDB = New SytaVan.NTSBarMenuItem
        Me.tlbApriOrdineCollegato = New SytaVan.NTSBarMenuItem
        Me.tlbApriOffertaCollegata = New SytaVan.NTSBarMenuItem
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
        CType(Me.pnPiedeTrasporto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPiedeTrasporto.SuspendLayout()
        CType(Me.fmPa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmPa.SuspendLayout()
        CType(Me.edEt_riferimpa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_cig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_cup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmProvvigioni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmProvvigioni.SuspendLayout()
        CType(Me.edEt_totprov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_impprov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_vettor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.edEt_valuta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_cambio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_controp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codese.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmBanca, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmBanca.SuspendLayout()
        CType(Me.edEt_codbanc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_banc2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_banc1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_cab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_abi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmOpzioni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmOpzioni.SuspendLayout()
        CType(Me.ckEt_scorpo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEt_flspinc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEt_flboll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_datcons.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_magaz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_magaz2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_scont2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_scont1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_datapag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_scopag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_listino.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codpaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDatiTesta1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDatiTesta1.SuspendLayout()
        CType(Me.ckEt_flevas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEt_flstam.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_tipobf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEt_blocco.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_riferim.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codagen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTestataSx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTestataSx.SuspendLayout()
        CType(Me.tsGsor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsGsor.SuspendLayout()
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
        'lbOfferta
        '
        Me.lbOfferta.AutoSize = True
        Me.lbOfferta.BackColor = System.Drawing.Color.Transparent
        Me.lbOfferta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbOfferta.Location = New System.Drawing.Point(8, 9)
        Me.lbOfferta.Name = "lbOfferta"
        Me.lbOfferta.NTSDbField = ""
        Me.lbOfferta.Size = New System.Drawing.Size(207, 13)
        Me.lbOfferta.TabIndex = 84
        Me.lbOfferta.Text = "Tipo ordine / Anno / serie / numero"
        Me.lbOfferta.Tooltip = ""
        Me.lbOfferta.UseMnemonic = False
        '
        'edNumDoc
        '
        Me.edNumDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumDoc.EditValue = "0"
        Me.edNumDoc.Location = New System.Drawing.Point(539, 6)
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
        Me.edSerieDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edSerieDoc.EditValue = " "
        Me.edSerieDoc.Location = New System.Drawing.Point(488, 6)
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
        Me.edAnnoDoc.Location = New System.Drawing.Point(427, 6)
        Me.edAnnoDoc.Name = "edAnnoDoc"
        Me.edAnnoDoc.NTSDbField = ""
        Me.edAnnoDoc.NTSFormat = "0"
        Me.edAnnoDoc.NTSForzaVisZoom = False
        Me.edAnnoDoc.NTSOldValue = "2008"
        Me.edAnnoDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edAnnoDoc.Properties.Appearance.Options.UseBackColor = True
        Me.edAnnoDoc.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnnoDoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnnoDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnnoDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnnoDoc.Properties.AutoHeight = False
        Me.edAnnoDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnnoDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnnoDoc.Size = New System.Drawing.Size(54, 20)
        Me.edAnnoDoc.TabIndex = 42
        '
        'cbTipoDoc
        '
        Me.cbTipoDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipoDoc.DataSource = Nothing
        Me.cbTipoDoc.DisplayMember = ""
        Me.cbTipoDoc.Location = New System.Drawing.Point(228, 6)
        Me.cbTipoDoc.Name = "cbTipoDoc"
        Me.cbTipoDoc.NTSDbField = ""
        Me.cbTipoDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTipoDoc.Properties.Appearance.Options.UseBackColor = True
        Me.cbTipoDoc.Properties.AutoHeight = False
        Me.cbTipoDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipoDoc.Properties.DropDownRows = 30
        Me.cbTipoDoc.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbTipoDoc.SelectedValue = ""
        Me.cbTipoDoc.Size = New System.Drawing.Size(191, 20)
        Me.cbTipoDoc.TabIndex = 0
        Me.cbTipoDoc.ValueMember = ""
        '
        'lbet_datdoc
        '
        Me.lbet_datdoc.AutoSize = True
        Me.lbet_datdoc.BackColor = System.Drawing.Color.Transparent
        Me.lbet_datdoc.Location = New System.Drawing.Point(5, 8)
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
        Me.lbXx_coddest.Location = New System.Drawing.Point(189, 57)
        Me.lbXx_coddest.Name = "lbXx_coddest"
        Me.lbXx_coddest.NTSDbField = ""
        Me.lbXx_coddest.Size = New System.Drawing.Size(374, 22)
        Me.lbXx_coddest.TabIndex = 47
        Me.lbXx_coddest.Tooltip = ""
        Me.lbXx_coddest.UseMnemonic = False
        '
        'edet_datdoc
        '
        Me.edet_datdoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edet_datdoc.EditValue = "01/01/2008"
        Me.edet_datdoc.Location = New System.Drawing.Point(96, 3)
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
        Me.lbEt_coddest.Location = New System.Drawing.Point(5, 60)
        Me.lbEt_coddest.Name = "lbEt_coddest"
        Me.lbEt_coddest.NTSDbField = ""
        Me.lbEt_coddest.Size = New System.Drawing.Size(68, 13)
        Me.lbEt_coddest.TabIndex = 46
        Me.lbEt_coddest.Text = "Destinazione"
        Me.lbEt_coddest.Tooltip = ""
        Me.lbEt_coddest.UseMnemonic = False
        '
        'lbXx_conto
        '
        Me.lbXx_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_conto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_conto.Location = New System.Drawing.Point(189, 3)
        Me.lbXx_conto.Name = "lbXx_conto"
        Me.lbXx_conto.NTSDbField = ""
        Me.lbXx_conto.Size = New System.Drawing.Size(374, 42)
        Me.lbXx_conto.TabIndex = 7
        Me.lbXx_conto.Tooltip = ""
        Me.lbXx_conto.UseMnemonic = False
        '
        'edEt_coddest
        '
        Me.edEt_coddest.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_coddest.EditValue = "0"
        Me.edEt_coddest.Location = New System.Drawing.Point(96, 57)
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
        Me.edEt_coddest.Size = New System.Drawing.Size(90, 20)
        Me.edEt_coddest.TabIndex = 45
        '
        'lbEt_conto
        '
        Me.lbEt_conto.AutoSize = True
        Me.lbEt_conto.BackColor = System.Drawing.Color.Transparent
        Me.lbEt_conto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEt_conto.Location = New System.Drawing.Point(5, 28)
        Me.lbEt_conto.Name = "lbEt_conto"
        Me.lbEt_conto.NTSDbField = ""
        Me.lbEt_conto.Size = New System.Drawing.Size(88, 13)
        Me.lbEt_conto.TabIndex = 43
        Me.lbEt_conto.Text = "Cliente/Fornit."
        Me.lbEt_conto.Tooltip = ""
        Me.lbEt_conto.UseMnemonic = False
        '
        'edEt_conto
        '
        Me.edEt_conto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEt_conto.EditValue = "0"
        Me.edEt_conto.Location = New System.Drawing.Point(96, 25)
        Me.edEt_conto.Name = "edEt_conto"
        Me.edEt_conto.NTSDbField = ""
        Me.edEt_conto.NTSFormat = "0"
        Me.edEt_conto.NTSForzaVisZoom = False
        Me.edEt_conto.NTSOldValue = ""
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
        Me.edEt_conto.Size = New System.Drawing.Size(90, 20)
        Me.edEt_conto.TabIndex = 44
        '
        'TabPage4
        '
        Me.TabPage4.AllowDrop = True
        Me.TabPage4.Controls.Add(Me.pnPage4)
        Me.TabPage4.Enable = True
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(722, 384)
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
        Me.InitializeComponentPart6()
        Me.InitializeComponentPart7()
        Me.InitializeComponentPart8()
        Me.InitializeComponentPart9()
        Me.InitializeComponentPart10()
        Me.InitializeComponentPart11()
    End Sub
End Class
