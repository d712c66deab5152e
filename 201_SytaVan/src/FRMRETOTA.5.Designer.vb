Partial Class FRMRETOTA
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata mediante Progettazione Windows Form.  Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overridable Sub InitializeComponent()
        Me.pnAll = New SytaVan.NTSPanel
        Me.tcPaga = New SytaVan.NTSTabControl
        Me.tpReso = New SytaVan.NTSTabPage
        Me.pnPraticaReso = New SytaVan.NTSPanel
        Me.pnResoDatiReso = New SytaVan.NTSPanel
        Me.fmDatiReso = New SytaVan.NTSGroupBox
        Me.grResi = New SytaVan.NTSGrid
        Me.grvResi = New SytaVan.NTSGridView
        Me.ec_codart = New SytaVan.NTSGridColumn
        Me.ec_descr = New SytaVan.NTSGridColumn
        Me.ec_ump = New SytaVan.NTSGridColumn
        Me.ec_quant = New SytaVan.NTSGridColumn
        Me.ec_note = New SytaVan.NTSGridColumn
        Me.NtsPanel2 = New SytaVan.NTSPanel
        Me.fmResoStampe = New SytaVan.NTSGroupBox
        Me.ckScontrinoStampatoReso = New SytaVan.NTSCheckBox
        Me.ckPrnScontrinoReso = New SytaVan.NTSCheckBox
        Me.ckPrnScreenReso = New SytaVan.NTSCheckBox
        Me.ckPrnDocReso = New SytaVan.NTSCheckBox
        Me.lbXx_scostp_reso = New SytaVan.NTSLabel
        Me.lbBackColorStampeReso = New SytaVan.NTSLabel
        Me.lbResoBarra = New SytaVan.NTSLabel
        Me.lbPr_imponibile = New SytaVan.NTSLabel
        Me.edPr_imposta = New SytaVan.NTSTextBoxNum
        Me.edPr_imponibile = New SytaVan.NTSTextBoxNum
        Me.lbPr_totpratica = New SytaVan.NTSLabel
        Me.lbPr_imposta = New SytaVan.NTSLabel
        Me.edPr_totpratica = New SytaVan.NTSTextBoxNum
        Me.pnDatiResoBottom = New SytaVan.NTSPanel
        Me.cmdGeneraReso = New SytaVan.NTSButton
        Me.cmdResoEsci = New SytaVan.NTSButton
        Me.pnDatiResoTop = New SytaVan.NTSPanel
        Me.edPr_progr = New SytaVan.NTSTextBoxNum
        Me.edPr_datpratica = New SytaVan.NTSTextBoxData
        Me.pnResoOperatore = New SytaVan.NTSPanel
        Me.edResoOperat = New SytaVan.NTSTextBoxStr
        Me.lbResoOperat = New SytaVan.NTSLabel
        Me.lbPr_progr = New SytaVan.NTSLabel
        Me.lbPr_datpratica = New SytaVan.NTSLabel
        Me.pnResoDatiClie = New SytaVan.NTSPanel
        Me.fmDatiClienti = New SytaVan.NTSGroupBox
        Me.edPr_cap = New SytaVan.NTSTextBoxStr
        Me.lbPr_fax = New SytaVan.NTSLabel
        Me.edPr_fax = New SytaVan.NTSTextBoxStr
        Me.lbPr_email = New SytaVan.NTSLabel
        Me.edPr_email = New SytaVan.NTSTextBoxStr
        Me.lbPr_telef = New SytaVan.NTSLabel
        Me.edPr_telef = New SytaVan.NTSTextBoxStr
        Me.lbPr_prov = New SytaVan.NTSLabel
        Me.edPr_prov = New SytaVan.NTSTextBoxStr
        Me.lbPr_citta = New SytaVan.NTSLabel
        Me.lbPr_cap = New SytaVan.NTSLabel
        Me.lbPr_indir = New SytaVan.NTSLabel
        Me.lbPr_pariva = New SytaVan.NTSLabel
        Me.lbPr_codfis = New SytaVan.NTSLabel
        Me.lbPr_ragsoc = New SytaVan.NTSLabel
        Me.lbPr_nome = New SytaVan.NTSLabel
        Me.lbPr_cognome = New SytaVan.NTSLabel
        Me.edPr_codfis = New SytaVan.NTSTextBoxStr
        Me.edPr_cognome = New SytaVan.NTSTextBoxStr
        Me.edPr_nome = New SytaVan.NTSTextBoxStr
        Me.edPr_citta = New SytaVan.NTSTextBoxStr
        Me.edPr_ragsoc = New SytaVan.NTSTextBoxStr
        Me.edPr_indir = New SytaVan.NTSTextBoxStr
        Me.edPr_pariva = New SytaVan.NTSTextBoxStr
        Me.pnTipoPratica = New SytaVan.NTSPanel
        Me.lbXx_barcodebuono = New SytaVan.NTSLabel
        Me.lbBuonoGenerato = New SytaVan.NTSLabel
        Me.opContanti = New SytaVan.NTSRadioButton
        Me.opBuono = New SytaVan.NTSRadioButton
        Me.opTessera = New SytaVan.NTSRadioButton
        Me.tpTotali = New SytaVan.NTSTabPage
        Me.pnFill = New SytaVan.NTSPanel
        Me.pnPrezzi = New SytaVan.NTSPanel
        Me.pnTotali = New SytaVan.NTSPanel
        Me.ckUsaResto = New SytaVan.NTSCheckBox
        Me.edEt_abbuono = New SytaVan.NTSTextBoxNum
        Me.edPercAbbuono = New SytaVan.NTSTextBoxNum
        Me.imgArrow = New SytaVan.NTSPictureBox
        Me.edEt_scopag = New SytaVan.NTSTextBoxNum
        Me.edEt_pagato2 = New SytaVan.NTSTextBoxNum
        Me.cmdSalda = New SytaVan.NTSButton
        Me.lbBarra2 = New SytaVan.NTSLabel
        Me.lbXx_totiva = New SytaVan.NTSLabel
        Me.lbResto = New SytaVan.NTSLabel
        Me.edEt_pagato2v = New SytaVan.NTSTextBoxNum
        Me.edEt_resto = New SytaVan.NTSTextBoxNum
        Me.edXx_totiva = New SytaVan.NTSTextBoxNum
        Me.lbRiga2 = New SytaVan.NTSLabel
        Me.lbEt_scopag = New SytaVan.NTSLabel
        Me.cmdPaga1 = New SytaVan.NTSButton
        Me.lbTotale = New SytaVan.NTSLabel
        Me.edxx_totimpon = New SytaVan.NTSTextBoxNum
        Me.cmdPaga2 = New SytaVan.NTSButton
        Me.edEt_pagato = New SytaVan.NTSTextBoxNum
        Me.edXx_dapagare = New SytaVan.NTSTextBoxNum
        Me.lbAbbuono = New SytaVan.NTSLabel
        Me.cmdConferma = New SytaVan.NTSButton
        Me.lbDaPagare = New SytaVan.NTSLabel
        Me.pnTipoBf = New SytaVan.NTSPanel
        Me.edEt_tipobf = New SytaVan.NTSTextBoxNum
        Me.lbEt_tipobf = New SytaVan.NTSLabel
        Me.lbXx_tipobf = New SytaVan.NTSLabel
        Me.pnOperat = New SytaVan.NTSPanel
        Me.edOperat = New SytaVan.NTSTextBoxStr
        Me.lbOperat = New SytaVan.NTSLabel
        Me.pnTipoDoc = New SytaVan.NTSPanel
        Me.opBollaMov = New SytaVan.NTSRadioButton
        Me.opCorrispettivo = New SytaVan.NTSRadioButton
        Me.opDDT = New SytaVan.NTSRadioButton
        Me.opNotaAcc = New SytaVan.NTSRadioButton
        Me.opImpClie = New SytaVan.NTSRadioButton
        Me.opFattRicFis = New SytaVan.NTSRadioButton
        Me.opPreventivo = New SytaVan.NTSRadioButton
        Me.opFattura = New SytaVan.NTSRadioButton
        Me.opRicFisc = New SytaVan.NTSRadioButton
        Me.pnTastiera = New SytaVan.NTSPanel
        Me.ckGenFattFigurativa = New SytaVan.NTSCheckBox
        Me.ckAcconto = New SytaVan.NTSCheckBox
        Me.cmdTastiera = New SytaVan.NTSButton
        Me.cmdC = New SytaVan.NTSButton
        Me.cmdScn = New SytaVan.NTSButton
        Me.cmdMeno = New SytaVan.NTSButton
        Me.cmdOk = New SytaVan.NTSButton
        Me.cmd00 = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmd0 = New SytaVan.NTSButton
        Me.cmdPunto = New SytaVan.NTSButton
        Me.cmd9 = New SytaVan.NTSButton
        Me.cmd8 = New SytaVan.NTSButton
        Me.cmd7 = New SytaVan.NTSButton
        Me.cmd6 = New SytaVan.NTSButton
        Me.cmd5 = New SytaVan.NTSButton
        Me.cmd4 = New SytaVan.NTSButton
        Me.cmd3 = New SytaVan.NTSButton
        Me.cmd2 = New SytaVan.NTSButton
        Me.cmd1 = New SytaVan.NTSButton
        Me.pnBottomDettDoc = New SytaVan.NTSPanel
        Me.fmStampe = New SytaVan.NTSGroupBox
        Me.ckScontrinoStampato = New SytaVan.NTSCheckBox
        Me.ckPrnNoFisc = New SytaVan.NTSCheckBox
        Me.ckPrnScontrino = New SytaVan.NTSCheckBox
        Me.ckPrnScreen = New SytaVan.NTSCheckBox
        Me.ckPrnDoc = New SytaVan.NTSCheckBox
        Me.lbXx_scostp = New SytaVan.NTSLabel
        Me.lbBackColorStampe = New SytaVan.NTSLabel
        Me.tpInfo = New SytaVan.NTSTabPage
        Me.Panel1 = New SytaVan.NTSPanel
        Me.cmdEsci2 = New SytaVan.NTSButton
        Me.NtsPanel1 = New SytaVan.NTSPanel
        Me.fmTco = New SytaVan.NTSGroupBox
        Me.lbXx_codstag = New SytaVan.NTSLabel
        Me.lbEt_codstag = New SytaVan.NTSLabel
        Me.edEt_annotco = New SytaVan.NTSTextBoxNum
        Me.edEt_codstag = New SytaVan.NTSTextBoxNum
        Me.lbEt_annotco = New SytaVan.NTSLabel
        Me.pnInfo = New SytaVan.NTSPanel
        Me.ckPromoAbil = New SytaVan.NTSCheckBox
        Me.ckEt_soloasa = New SytaVan.NTSCheckBox
        Me.fmBanca = New SytaVan.NTSGroupBox
        Me.edEt_abi = New SytaVan.NTSTextBoxNum
        Me.lbXx_codbanc = New SytaVan.NTSLabel
        Me.lbEt_abi = New SytaVan.NTSLabel
        Me.edEt_codbanc = New SytaVan.NTSTextBoxNum
        Me.lbEt_cab = New SytaVan.NTSLabel
        Me.lbEt_codbanc = New SytaVan.NTSLabel
        Me.edEt_cab = New SytaVan.NTSTextBoxNum
        Me.edEt_banc2 = New SytaVan.NTSTextBoxStr
        Me.edEt_banc1 = New SytaVan.NTSTextBoxStr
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
        Me.ckEt_flevas = New SytaVan.NTSCheckBox
        Me.ckEt_scorpo = New SytaVan.NTSCheckBox
        Me.edSerieDoc = New SytaVan.NTSTextBoxStr
        Me.lbEt_serie = New SytaVan.NTSLabel
        Me.edEt_orpromo = New SytaVan.NTSTextBoxNum
        Me.lbBarra = New SytaVan.NTSLabel
        Me.edEt_datpromo = New SytaVan.NTSTextBoxData
        Me.lbValPromo = New SytaVan.NTSLabel
        Me.edDatDoc = New SytaVan.NTSTextBoxData
        Me.edEt_datcom = New SytaVan.NTSTextBoxData
        Me.lbEt_datcom = New SytaVan.NTSLabel
        Me.lbXx_codagen = New SytaVan.NTSLabel
        Me.lbXx_magaz = New SytaVan.NTSLabel
        Me.lbXx_contfatt = New SytaVan.NTSLabel
        Me.lbXx_controp = New SytaVan.NTSLabel
        Me.lbXx_causale = New SytaVan.NTSLabel
        Me.lbXx_magaz2 = New SytaVan.NTSLabel
        Me.lbXx_codese = New SytaVan.NTSLabel
        Me.lbEt_contfatt = New SytaVan.NTSLabel
        Me.lbEt_codagen = New SytaVan.NTSLabel
        Me.lbEt_codese = New SytaVan.NTSLabel
        Me.lbEt_listino = New SytaVan.NTSLabel
        Me.lbEt_magaz2 = New SytaVan.NTSLabel
        Me.lbEt_controp = New SytaVan.NTSLabel
        Me.lbEt_causale = New SytaVan.NTSLabel
        Me.lbEt_magaz = New SytaVan.NTSLabel
        Me.edEt_magaz2 = New SytaVan.NTSTextBoxNum
        Me.edEt_listino = New SytaVan.NTSTextBoxNum
        Me.edEt_magaz = New SytaVan.NTSTextBoxNum
        Me.edEt_contfatt = New SytaVan.NTSTextBoxNum
        Me.edEt_causale = New SytaVan.NTSTextBoxNum
        Me.edEt_controp = New SytaVan.NTSTextBoxNum
        Me.edEt_codese = New SytaVan.NTSTextBoxNum
        Me.edEt_codagen = New SytaVan.NTSTextBoxNum
        Me.cmdCastelletti = New SytaVan.NTSButton
        Me.cmdScadenze = New SytaVan.NTSButton
        Me.tpTrasporto = New SytaVan.NTSTabPage
        Me.Panel2 = New SytaVan.NTSPanel
        Me.cmdEsciTraspo = New SytaVan.NTSButton
        Me.pnTrasporto = New SytaVan.NTSPanel
        Me.cmdSchedaTrasporto = New SytaVan.NTSButton
        Me.edEt_codaspe = New SytaVan.NTSTextBoxNum
        Me.lbXx_totquant = New SytaVan.NTSLabel
        Me.edEt_oriniz = New SytaVan.NTSTextBoxNum
        Me.edEt_pesonetto = New SytaVan.NTSTextBoxNum
        Me.lbEt_oriniz = New SytaVan.NTSLabel
        Me.lbPesoNettoLordo = New SytaVan.NTSLabel
        Me.edEt_peso = New SytaVan.NTSTextBoxNum
        Me.edEt_totcoll = New SytaVan.NTSTextBoxNum
        Me.lbEt_dtiniz = New SytaVan.NTSLabel
        Me.lbEt_totcoll = New SytaVan.NTSLabel
        Me.ckSovraccollo = New SytaVan.NTSCheckBox
        Me.ckPrzBoll = New SytaVan.NTSCheckBox
        Me.fmIntrastat = New SytaVan.NTSGroupBox
        Me.lbEt_sez3rif = New SytaVan.NTSLabel
        Me.lbEt_protrif = New SytaVan.NTSLabel
        Me.lbEt_sezdogrif = New SytaVan.NTSLabel
        Me.edEt_sez3rif = New SytaVan.NTSTextBoxNum
        Me.edEt_protrif = New SytaVan.NTSTextBoxNum
        Me.edEt_sezdogrif = New SytaVan.NTSTextBoxNum
        Me.edEt_codport = New SytaVan.NTSTextBoxStr
        Me.lbXx_codrsta = New SytaVan.NTSLabel
        Me.edEt_codrsta = New SytaVan.NTSTextBoxNum
        Me.lbEt_codrsta = New SytaVan.NTSLabel
        Me.lbXx_codport = New SytaVan.NTSLabel
        Me.lbEt_codport = New SytaVan.NTSLabel
        Me.lbXx_codntra = New SytaVan.NTSLabel
        Me.edEt_codntra = New SytaVan.NTSTextBoxNum
        Me.lbEt_codntra = New SytaVan.NTSLabel
        Me.fmStato = New SytaVan.NTSGroupBox
        Me.fmAltriDati = New SytaVan.NTSGroupBox
        Me.pnFillDettDoc = New SytaVan.NTSPanel
        Me.ckXx_przbol = New SytaVan.NTSCheckBox
        Me.lbEt_acuradi = New SytaVan.NTSLabel
        Me.lbEt_datcons = New SytaVan.NTSLabel
        Me.cbEt_acuradi = New SytaVan.NTSComboBox
        Me.lbEt_vettor = New SytaVan.NTSLabel
        Me.edEt_aspetto = New SytaVan.NTSTextBoxStr
        Me.edEt_dtiniz = New SytaVan.NTSTextBoxData
        Me.edEt_datcons = New SytaVan.NTSTextBoxData
        Me.lbTc_aspetto = New SytaVan.NTSLabel
        Me.edEt_vettor = New SytaVan.NTSTextBoxNum
        Me.edEt_riferim = New SytaVan.NTSTextBoxStr
        Me.lbXx_vettor = New SytaVan.NTSLabel
        Me.lbEt_riferim = New SytaVan.NTSLabel
        Me.fmSpese = New SytaVan.NTSGroupBox
        Me.edEt_speacc = New SytaVan.NTSTextBoxNum
        Me.edEt_speimb = New SytaVan.NTSTextBoxNum
        Me.edEt_speinc = New SytaVan.NTSTextBoxNum
        Me.edEt_bolli = New SytaVan.NTSTextBoxNum
        Me.lbImballo = New SytaVan.NTSLabel
        Me.lbBolli = New SytaVan.NTSLabel
        Me.lbIncasso = New SytaVan.NTSLabel
        Me.lbTrasporto = New SytaVan.NTSLabel
        Me.ckEt_flboll = New SytaVan.NTSCheckBox
        Me.ckEt_flspinc = New SytaVan.NTSCheckBox
        Me.lbEt_porto = New SytaVan.NTSLabel
        Me.lbXx_porto = New SytaVan.NTSLabel
        Me.edEt_porto = New SytaVan.NTSTextBoxStr
        Me.tpNote = New SytaVan.NTSTabPage
        Me.pnNote = New SytaVan.NTSPanel
        Me.edEt_note = New SytaVan.NTSMemoBox
        Me.pnTop = New SytaVan.NTSPanel
        Me.lbEt_scont2 = New SytaVan.NTSLabel
        Me.lbSpese = New SytaVan.NTSLabel
        Me.edEt_scont2 = New SytaVan.NTSTextBoxNum
        Me.edXx_totspese = New SytaVan.NTSTextBoxNum
        Me.edEt_scont1 = New SytaVan.NTSTextBoxNum
        Me.lbSconto = New SytaVan.NTSLabel
        Me.lbGeneraAcconto = New System.Windows.Forms.Label
        Me.edAccontoOrdine = New SytaVan.NTSTextBoxNum
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAll.SuspendLayout()
        CType(Me.tcPaga, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcPaga.SuspendLayout()
        Me.tpReso.SuspendLayout()
        CType(Me.pnPraticaReso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPraticaReso.SuspendLayout()
        CType(Me.pnResoDatiReso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnResoDatiReso.SuspendLayout()
        CType(Me.fmDatiReso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDatiReso.SuspendLayout()
        CType(Me.grResi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvResi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel2.SuspendLayout()
        CType(Me.fmResoStampe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmResoStampe.SuspendLayout()
        CType(Me.ckScontrinoStampatoReso.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckPrnScontrinoReso.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckPrnScreenReso.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckPrnDocReso.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPr_imposta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPr_imponibile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPr_totpratica.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDatiResoBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDatiResoBottom.SuspendLayout()
        CType(Me.pnDatiResoTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDatiResoTop.SuspendLayout()
        CType(Me.edPr_progr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPr_datpratica.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnResoOperatore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnResoOperatore.SuspendLayout()
        CType(Me.edResoOperat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnResoDatiClie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnResoDatiClie.SuspendLayout()
        CType(Me.fmDatiClienti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDatiClienti.SuspendLayout()
        CType(Me.edPr_cap.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPr_fax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPr_email.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPr_telef.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPr_prov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPr_codfis.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPr_cognome.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPr_nome.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPr_citta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPr_ragsoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPr_indir.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPr_pariva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTipoPratica, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTipoPratica.SuspendLayout()
        CType(Me.opContanti.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opBuono.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opTessera.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpTotali.SuspendLayout()
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFill.SuspendLayout()
        CType(Me.pnPrezzi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPrezzi.SuspendLayout()
        CType(Me.pnTotali, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTotali.SuspendLayout()
        CType(Me.ckUsaResto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_abbuono.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPercAbbuono.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgArrow.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_scopag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_pagato2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_pagato2v.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_resto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edXx_totiva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edxx_totimpon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_pagato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edXx_dapagare.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTipoBf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTipoBf.SuspendLayout()
        CType(Me.edEt_tipobf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnOperat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnOperat.SuspendLayout()
        CType(Me.edOperat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTipoDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTipoDoc.SuspendLayout()
        CType(Me.opBollaMov.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opCorrispettivo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opDDT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opNotaAcc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opImpClie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opFattRicFis.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opPreventivo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opFattura.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opRicFisc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTastiera, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTastiera.SuspendLayout()
        CType(Me.ckGenFattFigurativa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAcconto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBottomDettDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottomDettDoc.SuspendLayout()
        CType(Me.fmStampe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmStampe.SuspendLayout()
        CType(Me.ckScontrinoStampato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckPrnNoFisc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckPrnScontrino.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckPrnScreen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckPrnDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpInfo.SuspendLayout()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel1.SuspendLayout()
        CType(Me.fmTco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTco.SuspendLayout()
        CType(Me.edEt_annotco.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codstag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInfo.SuspendLayout()
        CType(Me.ckPromoAbil.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEt_soloasa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmBanca, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmBanca.SuspendLayout()
        CType(Me.edEt_abi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codbanc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_cab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_banc2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_banc1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmCa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmCa.SuspendLayout()
        CType(Me.edEt_codcli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_coddivi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_subcommeca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codcena.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_commeca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEt_flevas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEt_scorpo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edSerieDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_orpromo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_datpromo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_datcom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_magaz2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_listino.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_magaz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_contfatt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_causale.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_controp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codese.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codagen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpTrasporto.SuspendLayout()
        CType(Me.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.pnTrasporto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTrasporto.SuspendLayout()
        CType(Me.edEt_codaspe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_oriniz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_pesonetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_peso.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_totcoll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckSovraccollo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckPrzBoll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmIntrastat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmIntrastat.SuspendLayout()
        CType(Me.edEt_sez3rif.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_protrif.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_sezdogrif.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codrsta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_codntra.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmStato, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmAltriDati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmAltriDati.SuspendLayout()
        CType(Me.pnFillDettDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckXx_przbol.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEt_acuradi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_aspetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_dtiniz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_datcons.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_vettor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_riferim.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmSpese, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmSpese.SuspendLayout()
        CType(Me.edEt_speacc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_speimb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_speinc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_bolli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEt_flboll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEt_flspinc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_porto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpNote.SuspendLayout()
        CType(Me.pnNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnNote.SuspendLayout()
        CType(Me.edEt_note.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.edEt_scont2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edXx_totspese.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEt_scont1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAccontoOrdine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.frmAuto.Appearance.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'pnAll
        '
        Me.pnAll.AllowDrop = True
        Me.pnAll.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAll.Appearance.Options.UseBackColor = True
        Me.pnAll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAll.Controls.Add(Me.tcPaga)
        Me.pnAll.Controls.Add(Me.pnTop)
        Me.pnAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAll.Location = New System.Drawing.Point(0, 0)
        Me.pnAll.Name = "pnAll"
        Me.pnAll.NTSActiveTrasparency = True
        Me.pnAll.Size = New System.Drawing.Size(734, 447)
        Me.pnAll.TabIndex = 9
        Me.pnAll.Text = "NtsPanel1"
        '
        'tcPaga
        '
        Me.tcPaga.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcPaga.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.tcPaga.Location = New System.Drawing.Point(0, 0)
        Me.tcPaga.Name = "tcPaga"
        Me.tcPaga.SelectedTabPage = Me.tpTotali
        Me.tcPaga.Size = New System.Drawing.Size(734, 447)
        Me.tcPaga.TabIndex = 2
        Me.tcPaga.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpTotali, Me.tpReso, Me.tpInfo, Me.tpTrasporto, Me.tpNote})
        Me.tcPaga.Text = "2"
        '
        'tpReso
        '
        Me.tpReso.AllowDrop = True
        Me.tpReso.Controls.Add(Me.pnPraticaReso)
        Me.tpReso.Enable = True
        Me.tpReso.Name = "tpReso"
        Me.tpReso.Size = New System.Drawing.Size(725, 417)
        Me.tpReso.Text = "Pratica di reso"
        '
        'pnPraticaReso
        '
        Me.pnPraticaReso.AllowDrop = True
        Me.pnPraticaReso.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPraticaReso.Appearance.Options.UseBackColor = True
        Me.pnPraticaReso.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPraticaReso.Controls.Add(Me.pnResoDatiReso)
        Me.pnPraticaReso.Controls.Add(Me.pnResoDatiClie)
        Me.pnPraticaReso.Controls.Add(Me.pnTipoPratica)
        Me.pnPraticaReso.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPraticaReso.Location = New System.Drawing.Point(0, 0)
        Me.pnPraticaReso.Name = "pnPraticaReso"
        Me.pnPraticaReso.NTSActiveTrasparency = True
        Me.pnPraticaReso.Size = New System.Drawing.Size(725, 417)
        Me.pnPraticaReso.TabIndex = 0
        Me.pnPraticaReso.Text = "NtsPanel2"
        '
        'pnResoDatiReso
        '
        Me.pnResoDatiReso.AllowDrop = True
        Me.pnResoDatiReso.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnResoDatiReso.Appearance.Options.UseBackColor = True
        Me.pnResoDatiReso.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnResoDatiReso.Controls.Add(Me.fmDatiReso)
        Me.pnResoDatiReso.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnResoDatiReso.Location = New System.Drawing.Point(244, 47)
        Me.pnResoDatiReso.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnResoDatiReso.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnResoDatiReso.Name = "pnResoDatiReso"
        Me.pnResoDatiReso.NTSActiveTrasparency = True
        Me.pnResoDatiReso.Size = New System.Drawing.Size(481, 370)
        Me.pnResoDatiReso.TabIndex = 123
        Me.pnResoDatiReso.Text = "NtsPanel2"
        '
        'fmDatiReso
        '
        Me.fmDatiReso.AllowDrop = True
        Me.fmDatiReso.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDatiReso.Appearance.Options.UseBackColor = True
        Me.fmDatiReso.Controls.Add(Me.grResi)
        Me.fmDatiReso.Controls.Add(Me.NtsPanel2)
        Me.fmDatiReso.Controls.Add(Me.pnDatiResoBottom)
        Me.fmDatiReso.Controls.Add(Me.pnDatiResoTop)
        Me.fmDatiReso.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fmDatiReso.Location = New System.Drawing.Point(0, 0)
        Me.fmDatiReso.Name = "fmDatiReso"
        Me.fmDatiReso.Size = New System.Drawing.Size(481, 370)
        Me.fmDatiReso.TabIndex = 148
        Me.fmDatiReso.Text = "Dati Reso"
        '
        'grResi
        '
        Me.grResi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grResi.EmbeddedNavigator.Name = ""
        Me.grResi.Location = New System.Drawing.Point(2, 50)
        Me.grResi.MainView = Me.grvResi
        Me.grResi.Name = "grResi"
        Me.grResi.Size = New System.Drawing.Size(477, 143)
        Me.grResi.TabIndex = 161
        Me.grResi.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvResi})
        '
        'grvResi
        '
        Me.grvResi.ActiveFilterEnabled = False
        Me.grvResi.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ec_codart, Me.ec_descr, Me.ec_ump, Me.ec_quant, Me.ec_note})
        Me.grvResi.Enabled = True
        Me.grvResi.GridControl = Me.grResi
        Me.grvResi.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvResi.MinRowHeight = 14
        Me.grvResi.Name = "grvResi"
        Me.grvResi.NTSAllowDelete = True
        Me.grvResi.NTSAllowInsert = True
        Me.grvResi.NTSAllowUpdate = True
        Me.grvResi.NTSMenuContext = Nothing
        Me.grvResi.OptionsCustomization.AllowRowSizing = True
        Me.grvResi.OptionsFilter.AllowFilterEditor = False
        Me.grvResi.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvResi.OptionsNavigation.UseTabKey = False
        Me.grvResi.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvResi.OptionsView.ColumnAutoWidth = False
        Me.grvResi.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvResi.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvResi.OptionsView.ShowGroupPanel = False
        Me.grvResi.RowHeight = 14
        '
        'ec_codart
        '
        Me.ec_codart.AppearanceCell.Options.UseBackColor = True
        Me.ec_codart.AppearanceCell.Options.UseTextOptions = True
        Me.ec_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_codart.Caption = "Articolo"
        Me.ec_codart.Enabled = False
        Me.ec_codart.FieldName = "ec_codart"
        Me.ec_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_codart.Name = "ec_codart"
        Me.ec_codart.NTSRepositoryComboBox = Nothing
        Me.ec_codart.NTSRepositoryItemCheck = Nothing
        Me.ec_codart.NTSRepositoryItemMemo = Nothing
        Me.ec_codart.NTSRepositoryItemText = Nothing
        Me.ec_codart.OptionsColumn.AllowEdit = False
        Me.ec_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_codart.OptionsColumn.ReadOnly = True
        Me.ec_codart.OptionsFilter.AllowFilter = False
        Me.ec_codart.Visible = True
        Me.ec_codart.VisibleIndex = 0
        '
        'ec_descr
        '
        Me.ec_descr.AppearanceCell.Options.UseBackColor = True
        Me.ec_descr.AppearanceCell.Options.UseTextOptions = True
        Me.ec_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_descr.Caption = "Descr. Articolo"
        Me.ec_descr.Enabled = False
        Me.ec_descr.FieldName = "ec_descr"
        Me.ec_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_descr.Name = "ec_descr"
        Me.ec_descr.NTSRepositoryComboBox = Nothing
        Me.ec_descr.NTSRepositoryItemCheck = Nothing
        Me.ec_descr.NTSRepositoryItemMemo = Nothing
        Me.ec_descr.NTSRepositoryItemText = Nothing
        Me.ec_descr.OptionsColumn.AllowEdit = False
        Me.ec_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_descr.OptionsColumn.ReadOnly = True
        Me.ec_descr.OptionsFilter.AllowFilter = False
        Me.ec_descr.Visible = True
        Me.ec_descr.VisibleIndex = 1
        '
        'ec_ump
        '
        Me.ec_ump.AppearanceCell.Options.UseBackColor = True
        Me.ec_ump.AppearanceCell.Options.UseTextOptions = True
        Me.ec_ump.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_ump.Caption = "UMP"
        Me.ec_ump.Enabled = False
        Me.ec_ump.FieldName = "ec_ump"
        Me.ec_ump.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_ump.Name = "ec_ump"
        Me.ec_ump.NTSRepositoryComboBox = Nothing
        Me.ec_ump.NTSRepositoryItemCheck = Nothing
        Me.ec_ump.NTSRepositoryItemMemo = Nothing
        Me.ec_ump.NTSRepositoryItemText = Nothing
        Me.ec_ump.OptionsColumn.AllowEdit = False
        Me.ec_ump.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_ump.OptionsColumn.ReadOnly = True
        Me.ec_ump.OptionsFilter.AllowFilter = False
        Me.ec_ump.Visible = True
        Me.ec_ump.VisibleIndex = 2
        '
        'ec_quant
        '
        Me.ec_quant.AppearanceCell.Options.UseBackColor = True
        Me.ec_quant.AppearanceCell.Options.UseTextOptions = True
        Me.ec_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_quant.Caption = "Quantità"
        Me.ec_quant.Enabled = False
        Me.ec_quant.FieldName = "ec_quant"
        Me.ec_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_quant.Name = "ec_quant"
        Me.ec_quant.NTSRepositoryComboBox = Nothing
        Me.ec_quant.NTSRepositoryItemCheck = Nothing
        Me.ec_quant.NTSRepositoryItemMemo = Nothing
        Me.ec_quant.NTSRepositoryItemText = Nothing
        Me.ec_quant.OptionsColumn.AllowEdit = False
        Me.ec_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_quant.OptionsColumn.ReadOnly = True
        Me.ec_quant.OptionsFilter.AllowFilter = False
        Me.ec_quant.Visible = True
        Me.ec_quant.VisibleIndex = 3
        '
        'ec_note
        '
        Me.ec_note.AppearanceCell.Options.UseBackColor = True
        Me.ec_note.AppearanceCell.Options.UseTextOptions = True
        Me.ec_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ec_note.Caption = "Riferimenti"
        Me.ec_note.Enabled = True
        Me.ec_note.FieldName = "ec_note"
        Me.ec_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ec_note.Name = "ec_note"
        Me.ec_note.NTSRepositoryComboBox = Nothing
        Me.ec_note.NTSRepositoryItemCheck = Nothing
        Me.ec_note.NTSRepositoryItemMemo = Nothing
        Me.ec_note.NTSRepositoryItemText = Nothing
        Me.ec_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ec_note.OptionsFilter.AllowFilter = False
        Me.ec_note.Visible = True
        Me.ec_note.VisibleIndex = 4
        '
        'NtsPanel2
        '
        Me.NtsPanel2.AllowDrop = True
        Me.NtsPanel2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsPanel2.Appearance.Options.UseBackColor = True
        Me.NtsPanel2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel2.Controls.Add(Me.fmResoStampe)
        Me.NtsPanel2.Controls.Add(Me.lbResoBarra)
        Me.NtsPanel2.Controls.Add(Me.lbPr_imponibile)
        Me.NtsPanel2.Controls.Add(Me.edPr_imposta)
        Me.NtsPanel2.Controls.Add(Me.edPr_imponibile)
        Me.NtsPanel2.Controls.Add(Me.lbPr_totpratica)
        Me.NtsPanel2.Controls.Add(Me.lbPr_imposta)
        Me.NtsPanel2.Controls.Add(Me.edPr_totpratica)
        Me.NtsPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.NtsPanel2.Location = New System.Drawing.Point(2, 193)
        Me.NtsPanel2.Name = "NtsPanel2"
        Me.NtsPanel2.NTSActiveTrasparency = True
        Me.NtsPanel2.Size = New System.Drawing.Size(477, 106)
        Me.NtsPanel2.TabIndex = 166
        Me.NtsPanel2.Text = "NtsPanel2"
        '
        'fmResoStampe
        '
        Me.fmResoStampe.AllowDrop = True
        Me.fmResoStampe.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmResoStampe.Appearance.Options.UseBackColor = True
        Me.fmResoStampe.Controls.Add(Me.ckScontrinoStampatoReso)
        Me.fmResoStampe.Controls.Add(Me.ckPrnScontrinoReso)
        Me.fmResoStampe.Controls.Add(Me.ckPrnScreenReso)
        Me.fmResoStampe.Controls.Add(Me.ckPrnDocReso)
        Me.fmResoStampe.Controls.Add(Me.lbXx_scostp_reso)
        Me.fmResoStampe.Controls.Add(Me.lbBackColorStampeReso)
        Me.fmResoStampe.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmResoStampe.Location = New System.Drawing.Point(227, 4)
        Me.fmResoStampe.Name = "fmResoStampe"
        Me.fmResoStampe.Size = New System.Drawing.Size(250, 98)
        Me.fmResoStampe.TabIndex = 12
        Me.fmResoStampe.Text = "Stampe"
        '
        'ckScontrinoStampatoReso
        '
        Me.ckScontrinoStampatoReso.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckScontrinoStampatoReso.Location = New System.Drawing.Point(138, 26)
        Me.ckScontrinoStampatoReso.Name = "ckScontrinoStampatoReso"
        Me.ckScontrinoStampatoReso.NTSCheckValue = "S"
        Me.ckScontrinoStampatoReso.NTSUnCheckValue = "N"
        Me.ckScontrinoStampatoReso.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckScontrinoStampatoReso.Properties.Appearance.Options.UseBackColor = True
        Me.ckScontrinoStampatoReso.Properties.Appearance.Options.UseTextOptions = True
        Me.ckScontrinoStampatoReso.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ckScontrinoStampatoReso.Properties.AutoHeight = False
        Me.ckScontrinoStampatoReso.Properties.Caption = "Scontrino battuto a mano"
        Call Me.InitializeComponentPart2()
        Call Me.InitializeComponentPart3()
        Call Me.InitializeComponentPart4()
        Call Me.InitializeComponentPart5()
        Call Me.InitializeComponentPart6()
        Call Me.InitializeComponentPart7()
        Call Me.InitializeComponentPart8()
        Call Me.InitializeComponentPart9()
    End Sub

End Class
