Partial Class FRMCSSTAA
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCSSTAA))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem
        Me.tlbStampa = New SytaVan.NTSBarButtonItem
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem
        Me.tlbStampaGriglia = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.lbStatus = New SytaVan.NTSLabel
        Me.tsStaa = New SytaVan.NTSTabControl
        Me.NtsTabPage8 = New SytaVan.NTSTabPage
        Me.pnPag7 = New SytaVan.NTSPanel
        Me.fmTipoContratto2 = New SytaVan.NTSGroupBox
        Me.ckNnc_Assnol1 = New SytaVan.NTSCheckBox
        Me.ckNnc_Assnol0 = New SytaVan.NTSCheckBox
        Me.fmTipoSoggetto = New SytaVan.NTSGroupBox
        Me.ckNnc_Clifor1 = New SytaVan.NTSCheckBox
        Me.ckNnc_Clifor0 = New SytaVan.NTSCheckBox
        Me.fmFlag2 = New SytaVan.NTSGroupBox
        Me.ckNnc_Flag21 = New SytaVan.NTSCheckBox
        Me.ckNnc_Flag20 = New SytaVan.NTSCheckBox
        Me.fmFlag1 = New SytaVan.NTSGroupBox
        Me.ckNnc_Flag11 = New SytaVan.NTSCheckBox
        Me.ckNnc_Flag10 = New SytaVan.NTSCheckBox
        Me.cmdReset7 = New SytaVan.NTSButton
        Me.fmAssistenzaBloccata = New SytaVan.NTSGroupBox
        Me.ckNnc_Assbloc1 = New SytaVan.NTSCheckBox
        Me.ckNnc_Assbloc0 = New SytaVan.NTSCheckBox
        Me.fmRinnovo = New SytaVan.NTSGroupBox
        Me.fmDataScadenza = New SytaVan.NTSGroupBox
        Me.edNnr_Datascadfin = New SytaVan.NTSTextBoxData
        Me.ckNnr_Datascad = New SytaVan.NTSCheckBox
        Me.lbNnr_Datascadfin = New SytaVan.NTSLabel
        Me.lbNnr_Datascadini = New SytaVan.NTSLabel
        Me.edNnr_Datascadini = New SytaVan.NTSTextBoxData
        Me.fmDataDecorrenza = New SytaVan.NTSGroupBox
        Me.edNnr_Datadecfin = New SytaVan.NTSTextBoxData
        Me.ckNnr_Datadec = New SytaVan.NTSCheckBox
        Me.lbNnr_Datadecfin = New SytaVan.NTSLabel
        Me.lbNnr_Datadecini = New SytaVan.NTSLabel
        Me.edNnr_Datadecini = New SytaVan.NTSTextBoxData
        Me.lbXx_codcage2 = New SytaVan.NTSLabel
        Me.lbXx_codcage = New SytaVan.NTSLabel
        Me.lbNnr_Codcage2 = New SytaVan.NTSLabel
        Me.lbNnr_Codcage = New SytaVan.NTSLabel
        Me.edNnr_Codcage2 = New SytaVan.NTSTextBoxNum
        Me.edNnr_Codcage = New SytaVan.NTSTextBoxNum
        Me.fmPeriodoFatturazione = New SytaVan.NTSGroupBox
        Me.ckNnr_Periodfc5 = New SytaVan.NTSCheckBox
        Me.ckNnr_Periodfc4 = New SytaVan.NTSCheckBox
        Me.ckNnr_Periodfc3 = New SytaVan.NTSCheckBox
        Me.ckNnr_Periodfc2 = New SytaVan.NTSCheckBox
        Me.ckNnr_Periodfc1 = New SytaVan.NTSCheckBox
        Me.ckNnr_Periodfc0 = New SytaVan.NTSCheckBox
        Me.fmSelezionaPeriodo = New SytaVan.NTSGroupBox
        Me.lbNnr_Annocorr = New SytaVan.NTSLabel
        Me.lbNnr_Percorr = New SytaVan.NTSLabel
        Me.edNnr_Annocorr = New SytaVan.NTSTextBoxNum
        Me.edNnr_Percorr = New SytaVan.NTSTextBoxNum
        Me.ckNnr_SelezionaPeriodo = New SytaVan.NTSCheckBox
        Me.fmStatuts4 = New SytaVan.NTSGroupBox
        Me.ckNnr_Statusp2 = New SytaVan.NTSCheckBox
        Me.ckNnr_Statusp1 = New SytaVan.NTSCheckBox
        Me.ckNnr_Statusp0 = New SytaVan.NTSCheckBox
        Me.ckRinnovi = New SytaVan.NTSCheckBox
        Me.fmTipoContratto = New SytaVan.NTSGroupBox
        Me.ckNnc_Tipocon2 = New SytaVan.NTSCheckBox
        Me.ckNnc_Tipocon1 = New SytaVan.NTSCheckBox
        Me.ckNnc_Tipocon0 = New SytaVan.NTSCheckBox
        Me.fmStatuts3 = New SytaVan.NTSGroupBox
        Me.ckNnc_Status5 = New SytaVan.NTSCheckBox
        Me.ckNnc_Status3 = New SytaVan.NTSCheckBox
        Me.ckNnc_Status4 = New SytaVan.NTSCheckBox
        Me.ckNnc_Status2 = New SytaVan.NTSCheckBox
        Me.ckNnc_Status1 = New SytaVan.NTSCheckBox
        Me.ckNnc_Status0 = New SytaVan.NTSCheckBox
        Me.lbXx_opabitNnc = New SytaVan.NTSLabel
        Me.lbNnc_Opabit = New SytaVan.NTSLabel
        Me.edNnc_Opabit = New SytaVan.NTSTextBoxNum
        Me.lbXx_codcenaNnc = New SytaVan.NTSLabel
        Me.lbNnc_Codcena = New SytaVan.NTSLabel
        Me.edNnc_Codcena = New SytaVan.NTSTextBoxNum
        Me.lbNnc_Datascanini = New SytaVan.NTSLabel
        Me.lbNnc_Datascanfin = New SytaVan.NTSLabel
        Me.edNnc_Datascanfin = New SytaVan.NTSTextBoxData
        Me.edNnc_Datascanini = New SytaVan.NTSTextBoxData
        Me.lbNnc_Datadec1ini = New SytaVan.NTSLabel
        Me.lbNnc_Datadec1fin = New SytaVan.NTSLabel
        Me.edNnc_Datadec1fin = New SytaVan.NTSTextBoxData
        Me.edNnc_Datadec1ini = New SytaVan.NTSTextBoxData
        Me.lbNnc_Datastipini = New SytaVan.NTSLabel
        Me.lbNnc_Datastipfin = New SytaVan.NTSLabel
        Me.edNnc_Datastipfin = New SytaVan.NTSTextBoxData
        Me.edNnc_Datastipini = New SytaVan.NTSTextBoxData
        Me.lbXx_codnntc = New SytaVan.NTSLabel
        Me.lbNnc_Codnntc = New SytaVan.NTSLabel
        Me.edNnc_Codnntc = New SytaVan.NTSTextBoxNum
        Me.lbNnc_Numcontrfin = New SytaVan.NTSLabel
        Me.edNnc_Numcontrfin = New SytaVan.NTSTextBoxNum
        Me.lbNnc_Numcontrini = New SytaVan.NTSLabel
        Me.edNnc_Numcontrini = New SytaVan.NTSTextBoxNum
        Me.NtsTabPage1 = New SytaVan.NTSTabPage
        Me.pnPag1 = New SytaVan.NTSPanel
        Me.cmdReset1 = New SytaVan.NTSButton
        Me.ckCoddest = New SytaVan.NTSCheckBox
        Me.lbConto = New SytaVan.NTSLabel
        Me.lbCodchia = New SytaVan.NTSLabel
        Me.lbCodlead = New SytaVan.NTSLabel
        Me.lbXx_coddest = New SytaVan.NTSLabel
        Me.lbXx_conto = New SytaVan.NTSLabel
        Me.lbXx_codchia = New SytaVan.NTSLabel
        Me.lbXx_codlead = New SytaVan.NTSLabel
        Me.edCoddest = New SytaVan.NTSTextBoxNum
        Me.edConto = New SytaVan.NTSTextBoxNum
        Me.edCodchia = New SytaVan.NTSTextBoxNum
        Me.edCodlead = New SytaVan.NTSTextBoxNum
        Me.cmdFiltriLeads = New SytaVan.NTSButton
        Me.ckSelFiltriLeads = New SytaVan.NTSCheckBox
        Me.fmTipoStampa = New SytaVan.NTSGroupBox
        Me.ckReportBSCSGCHI = New SytaVan.NTSCheckBox
        Me.opTipoStampa12 = New SytaVan.NTSRadioButton
        Me.opTipoStampa11 = New SytaVan.NTSRadioButton
        Me.opTipoStampa10 = New SytaVan.NTSRadioButton
        Me.opTipoStampa9 = New SytaVan.NTSRadioButton
        Me.opTipoStampa8 = New SytaVan.NTSRadioButton
        Me.opTipoStampa7 = New SytaVan.NTSRadioButton
        Me.opTipoStampa6 = New SytaVan.NTSRadioButton
        Me.opTipoStampa5 = New SytaVan.NTSRadioButton
        Me.opTipoStampa4 = New SytaVan.NTSRadioButton
        Me.opTipoStampa3 = New SytaVan.NTSRadioButton
        Me.opTipoStampa2 = New SytaVan.NTSRadioButton
        Me.opTipoStampa1 = New SytaVan.NTSRadioButton
        Me.opTipoStampa0 = New SytaVan.NTSRadioButton
        Me.NtsTabPage3 = New SytaVan.NTSTabPage
        Me.pnPag2 = New SytaVan.NTSPanel
        Me.edOp_Numcontrp = New SytaVan.NTSTextBoxNum
        Me.cmdReset2 = New SytaVan.NTSButton
        Me.edOp_Idprepag = New SytaVan.NTSTextBoxNum
        Me.fmAperturaCommessa = New SytaVan.NTSGroupBox
        Me.edOp_Commecafin = New SytaVan.NTSTextBoxNum
        Me.edOp_Commecaini = New SytaVan.NTSTextBoxNum
        Me.ckOp_Apcomm1 = New SytaVan.NTSCheckBox
        Me.ckOp_Apcomm0 = New SytaVan.NTSCheckBox
        Me.lbOp_Commecafin = New SytaVan.NTSLabel
        Me.lbOp_Commecaini = New SytaVan.NTSLabel
        Me.lbOp_Numcontrp = New SytaVan.NTSLabel
        Me.fmDataScadenzaChiamata = New SytaVan.NTSGroupBox
        Me.lbOp_Datscadfin = New SytaVan.NTSLabel
        Me.lbOp_Datscadini = New SytaVan.NTSLabel
        Me.edOp_Datscadfin = New SytaVan.NTSTextBoxData
        Me.edOp_Datscadini = New SytaVan.NTSTextBoxData
        Me.ckOp_Datscad = New SytaVan.NTSCheckBox
        Me.lbOp_Idprepag = New SytaVan.NTSLabel
        Me.fmDataChiusura = New SytaVan.NTSGroupBox
        Me.lbOp_Datchiufin = New SytaVan.NTSLabel
        Me.lbOp_Datchiuini = New SytaVan.NTSLabel
        Me.edOp_Datchiufin = New SytaVan.NTSTextBoxData
        Me.edOp_Datchiuini = New SytaVan.NTSTextBoxData
        Me.ckOp_Datchiu = New SytaVan.NTSCheckBox
        Me.lbOp_Numcontr = New SytaVan.NTSLabel
        Me.fmStatus = New SytaVan.NTSGroupBox
        Me.ckOp_Status11 = New SytaVan.NTSCheckBox
        Me.ckOp_Status5 = New SytaVan.NTSCheckBox
        Me.ckOp_Status4 = New SytaVan.NTSCheckBox
        Me.ckOp_Status10 = New SytaVan.NTSCheckBox
        Me.ckOp_Status9 = New SytaVan.NTSCheckBox
        Me.ckOp_Status3 = New SytaVan.NTSCheckBox
        Me.ckOp_Status2 = New SytaVan.NTSCheckBox
        Me.ckOp_Status8 = New SytaVan.NTSCheckBox
        Me.ckOp_Status7 = New SytaVan.NTSCheckBox
        Me.ckOp_Status6 = New SytaVan.NTSCheckBox
        Me.ckOp_Status1 = New SytaVan.NTSCheckBox
        Me.ckOp_Status0 = New SytaVan.NTSCheckBox
        Me.fmPriorità = New SytaVan.NTSGroupBox
        Me.ckOp_Prior2 = New SytaVan.NTSCheckBox
        Me.ckOp_Prior1 = New SytaVan.NTSCheckBox
        Me.ckOp_Prior0 = New SytaVan.NTSCheckBox
        Me.edOp_Numcontr = New SytaVan.NTSTextBoxNum
        Me.fmAssegnato = New SytaVan.NTSGroupBox
        Me.ckOp_Assegnato1 = New SytaVan.NTSCheckBox
        Me.ckOp_Assegnato0 = New SytaVan.NTSCheckBox
        Me.lbOp_Datchiafin = New SytaVan.NTSLabel
        Me.fmResoMerce = New SytaVan.NTSGroupBox
        Me.ckOp_Rma1 = New SytaVan.NTSCheckBox
        Me.ckOp_Rma0 = New SytaVan.NTSCheckBox
        Me.lbOp_Datchiaini = New SytaVan.NTSLabel
        Me.fmRestituitoCLav = New SytaVan.NTSGroupBox
        Me.ckOp_Restmat1 = New SytaVan.NTSCheckBox
        Me.ckOp_Restmat0 = New SytaVan.NTSCheckBox
        Me.lbOp_Opricc = New SytaVan.NTSLabel
        Me.fmArrivatoCLav = New SytaVan.NTSGroupBox
        Me.ckOp_Arrmat1 = New SytaVan.NTSCheckBox
        Me.ckOp_Arrmat0 = New SytaVan.NTSCheckBox
        Me.lbOp_Opinc = New SytaVan.NTSLabel
        Me.lbOp_Opresp = New SytaVan.NTSLabel
        Me.lbOp_Oggetto = New SytaVan.NTSLabel
        Me.lbOp_Matric1 = New SytaVan.NTSLabel
        Me.lbOp_Codart = New SytaVan.NTSLabel
        Me.lbXx_opricc = New SytaVan.NTSLabel
        Me.lbXx_opincOp = New SytaVan.NTSLabel
        Me.lbXx_opresp = New SytaVan.NTSLabel
        Me.lbXx_codartOp = New SytaVan.NTSLabel
        Me.edOp_Datchiafin = New SytaVan.NTSTextBoxData
        Me.edOp_Datchiaini = New SytaVan.NTSTextBoxData
        Me.edOp_Opricc = New SytaVan.NTSTextBoxNum
        Me.edOp_Opinc = New SytaVan.NTSTextBoxNum
        Me.edOp_Opresp = New SytaVan.NTSTextBoxNum
        Me.edOp_Oggetto = New SytaVan.NTSTextBoxStr
        Me.edOp_Matric1 = New SytaVan.NTSTextBoxStr
        Me.edOp_Codart = New SytaVan.NTSTextBoxStr
        Me.NtsTabPage4 = New SytaVan.NTSTabPage
        Me.pnPag3 = New SytaVan.NTSPanel
        Me.cmdReset3 = New SytaVan.NTSButton
        Me.fmOfferta = New SytaVan.NTSGroupBox
        Me.ckRi_Conferm1 = New SytaVan.NTSCheckBox
        Me.ckRi_Conferm0 = New SytaVan.NTSCheckBox
        Me.lbRi_Codmaga = New SytaVan.NTSLabel
        Me.fmScaricato = New SytaVan.NTSGroupBox
        Me.ckRi_Scamat1 = New SytaVan.NTSCheckBox
        Me.ckRi_Scamat0 = New SytaVan.NTSCheckBox
        Me.edRi_Codart = New SytaVan.NTSTextBoxStr
        Me.fmFatturato = New SytaVan.NTSGroupBox
        Me.ckRi_Fatturato1 = New SytaVan.NTSCheckBox
        Me.ckRi_Fatturato0 = New SytaVan.NTSCheckBox
        Me.lbRi_Codart = New SytaVan.NTSLabel
        Me.fmGeneratoImpegno = New SytaVan.NTSGroupBox
        Me.ckRi_Genimp1 = New SytaVan.NTSCheckBox
        Me.ckRi_Genimp0 = New SytaVan.NTSCheckBox
        Me.lbXx_CodartRi = New SytaVan.NTSLabel
        Me.fmTipoAddebito = New SytaVan.NTSGroupBox
        Me.ckRi_Tipoadde8 = New SytaVan.NTSCheckBox
        Me.ckRi_Tipoadde7 = New SytaVan.NTSCheckBox
        Me.ckRi_Tipoadde6 = New SytaVan.NTSCheckBox
        Me.ckRi_Tipoadde5 = New SytaVan.NTSCheckBox
        Me.ckRi_Tipoadde4 = New SytaVan.NTSCheckBox
        Me.ckRi_Tipoadde3 = New SytaVan.NTSCheckBox
        Me.ckRi_Tipoadde2 = New SytaVan.NTSCheckBox
        Me.ckRi_Tipoadde1 = New SytaVan.NTSCheckBox
        Me.ckRi_Tipoadde0 = New SytaVan.NTSCheckBox
        Me.lbXx_codmaga = New SytaVan.NTSLabel
        Me.edRi_Codmaga = New SytaVan.NTSTextBoxNum
        Me.NtsTabPage5 = New SytaVan.NTSTabPage
        Me.pnPag4 = New SytaVan.NTSPanel
        Me.edAp_Commeca = New SytaVan.NTSTextBoxNum
        Me.cmdReset4 = New SytaVan.NTSButton
        Me.fmStatusChiusura = New SytaVan.NTSGroupBox
        Me.ckAp_Flevas1 = New SytaVan.NTSCheckBox
        Me.ckAp_Flevas0 = New SytaVan.NTSCheckBox
        Me.edAp_Codtaco = New SytaVan.NTSTextBoxNum
        Me.fmDataPrevista = New SytaVan.NTSGroupBox
        Me.ckAp_Dataprev = New SytaVan.NTSCheckBox
        Me.lbAp_Dataprevfin = New SytaVan.NTSLabel
        Me.lbAp_Dataprevini = New SytaVan.NTSLabel
        Me.edAp_Dataprevfin = New SytaVan.NTSTextBoxData
        Me.edAp_Dataprevini = New SytaVan.NTSTextBoxData
        Me.edAp_Oggetto = New SytaVan.NTSTextBoxStr
        Me.lbXx_codtchi = New SytaVan.NTSLabel
        Me.lbXx_commeca = New SytaVan.NTSLabel
        Me.lbXx_codcenaAp = New SytaVan.NTSLabel
        Me.lbXx_codtaco = New SytaVan.NTSLabel
        Me.lbXx_OpincAp = New SytaVan.NTSLabel
        Me.edAp_Opinc = New SytaVan.NTSTextBoxNum
        Me.lbAp_Idprepag = New SytaVan.NTSLabel
        Me.edAp_Codcena = New SytaVan.NTSTextBoxNum
        Me.lbAp_Codtchi = New SytaVan.NTSLabel
        Me.edAp_Codtchi = New SytaVan.NTSTextBoxNum
        Me.lbAp_Codcena = New SytaVan.NTSLabel
        Me.edAp_Idprepag = New SytaVan.NTSTextBoxNum
        Me.lbAp_Opinc = New SytaVan.NTSLabel
        Me.lbAp_Commeca = New SytaVan.NTSLabel
        Me.lbAp_Oggetto = New SytaVan.NTSLabel
        Me.lbAp_Codtaco = New SytaVan.NTSLabel
        Me.NtsTabPage6 = New SytaVan.NTSTabPage
        Me.pnPag5 = New SytaVan.NTSPanel
        Me.cmdReset5 = New SytaVan.NTSButton
        Me.fmFatturatoAc = New SytaVan.NTSGroupBox
        Me.ckAc_Fatturato1 = New SytaVan.NTSCheckBox
        Me.ckAc_Fatturato0 = New SytaVan.NTSCheckBox
        Me.edAc_Commeca = New SytaVan.NTSTextBoxNum
        Me.fmEvasione = New SytaVan.NTSGroupBox
        Me.ckAc_Salcon1 = New SytaVan.NTSCheckBox
        Me.ckAc_Salcon0 = New SytaVan.NTSCheckBox
        Me.edAc_Codtaco = New SytaVan.NTSTextBoxNum
        Me.fmDataEsecuzione = New SytaVan.NTSGroupBox
        Me.ckAc_Dataesec = New SytaVan.NTSCheckBox
        Me.lbAc_Dataesecfin = New SytaVan.NTSLabel
        Me.lbAc_Dataesecini = New SytaVan.NTSLabel
        Me.edAc_Dataesecfin = New SytaVan.NTSTextBoxData
        Me.edAc_Dataesecini = New SytaVan.NTSTextBoxData
        Me.edAc_Oggetto = New SytaVan.NTSTextBoxStr
        Me.lbXx_CodtchiAc = New SytaVan.NTSLabel
        Me.lbXx_CommecaAc = New SytaVan.NTSLabel
        Me.lbXx_codcenaAc = New SytaVan.NTSLabel
        Me.lbXx_codtacoAc = New SytaVan.NTSLabel
        Me.lbXx_opincAc = New SytaVan.NTSLabel
        Me.edAc_Opinc = New SytaVan.NTSTextBoxNum
        Me.lbAc_Idprepag = New SytaVan.NTSLabel
        Me.edAc_Codcena = New SytaVan.NTSTextBoxNum
        Me.lbAc_Codtchi = New SytaVan.NTSLabel
        Me.edAc_Codtchi = New SytaVan.NTSTextBoxNum
        Me.lbAc_Codcena = New SytaVan.NTSLabel
        Me.edAc_Idprepag = New SytaVan.NTSTextBoxNum
        Me.lbAc_Opinc = New SytaVan.NTSLabel
        Me.lbAc_Commeca = New SytaVan.NTSLabel
        Me.lbAc_Oggetto = New SytaVan.NTSLabel
        Me.lbAc_Codtaco = New SytaVan.NTSLabel
        Me.edAc_Codattp = New SytaVan.NTSTextBoxNum
        Me.lbXx_Codattp = New SytaVan.NTSLabel
        Me.lbAc_Codattp = New SytaVan.NTSLabel
        Me.NtsTabPage7 = New SytaVan.NTSTabPage
        Me.pnPag6 = New SytaVan.NTSPanel
        Me.fmSelezionaPadre = New SytaVan.NTSGroupBox
        Me.lbRl_Matricp = New SytaVan.NTSLabel
        Me.lbRl_Codartp = New SytaVan.NTSLabel
        Me.edRl_Matricp = New SytaVan.NTSTextBoxStr
        Me.lbXx_codartp = New SytaVan.NTSLabel
        Me.edRl_Codartp = New SytaVan.NTSTextBoxStr
        Me.ckRl_Codartp = New SytaVan.NTSCheckBox
        Me.fmTipoMatricola = New SytaVan.NTSGroupBox
        Me.ckRl_Tipomatr1 = New SytaVan.NTSCheckBox
        Me.ckRl_Tipomatr0 = New SytaVan.NTSCheckBox
        Me.fmStatus2 = New SytaVan.NTSGroupBox
        Me.ckRl_Status4 = New SytaVan.NTSCheckBox
        Me.ckRl_Status3 = New SytaVan.NTSCheckBox
        Me.ckRl_Status2 = New SytaVan.NTSCheckBox
        Me.ckRl_Status1 = New SytaVan.NTSCheckBox
        Me.ckRl_Status0 = New SytaVan.NTSCheckBox
        Me.fmDataDisintallazione = New SytaVan.NTSGroupBox
        Me.edRl_Dtdisinfin = New SytaVan.NTSTextBoxData
        Me.ckRl_Dtdisin = New SytaVan.NTSCheckBox
        Me.lbRl_Dtdisinfin = New SytaVan.NTSLabel
        Me.lbRl_Dtdisinini = New SytaVan.NTSLabel
        Me.edRl_Dtdisinini = New SytaVan.NTSTextBoxData
        Me.fmDataAcquisto = New SytaVan.NTSGroupBox
        Me.edRl_Dtacqffin = New SytaVan.NTSTextBoxData
        Me.ckRl_dtacqf = New SytaVan.NTSCheckBox
        Me.lbRl_Dtacqffin = New SytaVan.NTSLabel
        Me.lbRl_Dtacqfini = New SytaVan.NTSLabel
        Me.edRl_Dtacqfini = New SytaVan.NTSTextBoxData
        Me.fmDataManutenzione2 = New SytaVan.NTSGroupBox
        Me.edRl_Datman2fin = New SytaVan.NTSTextBoxData
        Me.ckRl_Datman2 = New SytaVan.NTSCheckBox
        Me.lbRl_Datman2fin = New SytaVan.NTSLabel
        Me.lbRl_Datman2ini = New SytaVan.NTSLabel
        Me.edRl_Datman2ini = New SytaVan.NTSTextBoxData
        Me.fmDataManutenzione = New SytaVan.NTSGroupBox
        Me.edRl_Datman1fin = New SytaVan.NTSTextBoxData
        Me.ckRl_Datman1 = New SytaVan.NTSCheckBox
        Me.lbRl_Datman1fin = New SytaVan.NTSLabel
        Me.lbRl_Datman1ini = New SytaVan.NTSLabel
        Me.edRl_Datman1ini = New SytaVan.NTSTextBoxData
        Me.fmDataRilascio = New SytaVan.NTSGroupBox
        Me.edRl_Dtrilasciofin = New SytaVan.NTSTextBoxData
        Me.ckRl_Dtrilascio = New SytaVan.NTSCheckBox
        Me.lbRl_Dtrilasciofin = New SytaVan.NTSLabel
        Me.lbRl_Dtrilascioini = New SytaVan.NTSLabel
        Me.edRl_Dtrilascioini = New SytaVan.NTSTextBoxData
        Me.lbXx_incarass = New SytaVan.NTSLabel
        Me.lbRl_Incarass = New SytaVan.NTSLabel
        Me.lbRl_Matricfin = New SytaVan.NTSLabel
        Me.lbRl_Matricini = New SytaVan.NTSLabel
        Me.edRl_Incarass = New SytaVan.NTSTextBoxNum
        Me.edRl_Matricfin = New SytaVan.NTSTextBoxStr
        Me.edRl_Matricini = New SytaVan.NTSTextBoxStr
        Me.lbRl_Codart = New SytaVan.NTSLabel
        Me.lbXx_codartRl = New SytaVan.NTSLabel
        Me.edRl_Codart = New SytaVan.NTSTextBoxStr
        Me.ckRl_Estensioni = New SytaVan.NTSCheckBox
        Me.ckRl_SelCodart = New SytaVan.NTSCheckBox
        Me.cmdRl_Estensioni = New SytaVan.NTSButton
        Me.cmdRl_Selcodart = New SytaVan.NTSButton
        Me.cmdReset6 = New SytaVan.NTSButton
        Me.NtsTabPage2 = New SytaVan.NTSTabPage
        Me.pnFiltri2 = New SytaVan.NTSPanel
        Me.cmdLock = New SytaVan.NTSButton
        Me.grFiltri1 = New SytaVan.NTSGrid
        Me.grvFiltri1 = New SytaVan.NTSGridView
        Me.xx_nome = New SytaVan.NTSGridColumn
        Me.xx_valoreda = New SytaVan.NTSGridColumn
        Me.xx_valorea = New SytaVan.NTSGridColumn
        Me.pnTop = New SytaVan.NTSPanel
        Me.lbData = New SytaVan.NTSLabel
        Me.edData = New SytaVan.NTSTextBoxData
        Me.lbTitolo = New SytaVan.NTSLabel
        Me.edTitolo = New SytaVan.NTSTextBoxStr
        Me.cmdApriFiltri = New SytaVan.NTSButton
        Me.cbFiltro = New SytaVan.NTSComboBox
        Me.lbFiltri = New SytaVan.NTSLabel
        Me.lbConfermata = New SytaVan.NTSLabel
        Me.cbAp_confermato = New SytaVan.NTSComboBox
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsStaa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsStaa.SuspendLayout()
        Me.NtsTabPage8.SuspendLayout()
        CType(Me.pnPag7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPag7.SuspendLayout()
        CType(Me.fmTipoContratto2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTipoContratto2.SuspendLayout()
        CType(Me.ckNnc_Assnol1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnc_Assnol0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmTipoSoggetto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTipoSoggetto.SuspendLayout()
        CType(Me.ckNnc_Clifor1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnc_Clifor0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmFlag2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmFlag2.SuspendLayout()
        CType(Me.ckNnc_Flag21.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnc_Flag20.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmFlag1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmFlag1.SuspendLayout()
        CType(Me.ckNnc_Flag11.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnc_Flag10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmAssistenzaBloccata, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmAssistenzaBloccata.SuspendLayout()
        CType(Me.ckNnc_Assbloc1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnc_Assbloc0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmRinnovo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmRinnovo.SuspendLayout()
        CType(Me.fmDataScadenza, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDataScadenza.SuspendLayout()
        CType(Me.edNnr_Datascadfin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnr_Datascad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_Datascadini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDataDecorrenza, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDataDecorrenza.SuspendLayout()
        CType(Me.edNnr_Datadecfin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnr_Datadec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_Datadecini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_Codcage2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_Codcage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmPeriodoFatturazione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmPeriodoFatturazione.SuspendLayout()
        CType(Me.ckNnr_Periodfc5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnr_Periodfc4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnr_Periodfc3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnr_Periodfc2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnr_Periodfc1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnr_Periodfc0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmSelezionaPeriodo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmSelezionaPeriodo.SuspendLayout()
        CType(Me.edNnr_Annocorr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_Percorr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnr_SelezionaPeriodo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmStatuts4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmStatuts4.SuspendLayout()
        CType(Me.ckNnr_Statusp2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnr_Statusp1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnr_Statusp0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRinnovi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmTipoContratto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTipoContratto.SuspendLayout()
        CType(Me.ckNnc_Tipocon2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnc_Tipocon1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnc_Tipocon0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmStatuts3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmStatuts3.SuspendLayout()
        CType(Me.ckNnc_Status5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnc_Status3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnc_Status4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnc_Status2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnc_Status1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnc_Status0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_Opabit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_Codcena.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_Datascanfin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_Datascanini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_Datadec1fin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_Datadec1ini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_Datastipfin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_Datastipini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_Codnntc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_Numcontrfin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_Numcontrini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage1.SuspendLayout()
        CType(Me.pnPag1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPag1.SuspendLayout()
        CType(Me.ckCoddest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCoddest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodchia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodlead.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckSelFiltriLeads.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmTipoStampa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTipoStampa.SuspendLayout()
        CType(Me.ckReportBSCSGCHI.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opTipoStampa12.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opTipoStampa11.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opTipoStampa10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opTipoStampa9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opTipoStampa8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opTipoStampa7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opTipoStampa6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opTipoStampa5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opTipoStampa4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opTipoStampa3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opTipoStampa2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opTipoStampa1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opTipoStampa0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage3.SuspendLayout()
        CType(Me.pnPag2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPag2.SuspendLayout()
        CType(Me.edOp_Numcontrp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOp_Idprepag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmAperturaCommessa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmAperturaCommessa.SuspendLayout()
        CType(Me.edOp_Commecafin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOp_Commecaini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Apcomm1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Apcomm0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDataScadenzaChiamata, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDataScadenzaChiamata.SuspendLayout()
        CType(Me.edOp_Datscadfin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOp_Datscadini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Datscad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDataChiusura, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDataChiusura.SuspendLayout()
        CType(Me.edOp_Datchiufin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOp_Datchiuini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Datchiu.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmStatus.SuspendLayout()
        CType(Me.ckOp_Status11.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Status5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Status4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Status10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Status9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Status3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Status2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Status8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Status7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Status6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Status1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Status0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmPriorità, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmPriorità.SuspendLayout()
        CType(Me.ckOp_Prior2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Prior1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Prior0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOp_Numcontr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmAssegnato, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmAssegnato.SuspendLayout()
        CType(Me.ckOp_Assegnato1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Assegnato0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmResoMerce, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmResoMerce.SuspendLayout()
        CType(Me.ckOp_Rma1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Rma0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmRestituitoCLav, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmRestituitoCLav.SuspendLayout()
        CType(Me.ckOp_Restmat1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Restmat0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmArrivatoCLav, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmArrivatoCLav.SuspendLayout()
        CType(Me.ckOp_Arrmat1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOp_Arrmat0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOp_Datchiafin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOp_Datchiaini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOp_Opricc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOp_Opinc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOp_Opresp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOp_Oggetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOp_Matric1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOp_Codart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage4.SuspendLayout()
        CType(Me.pnPag3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPag3.SuspendLayout()
        CType(Me.fmOfferta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmOfferta.SuspendLayout()
        CType(Me.ckRi_Conferm1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRi_Conferm0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmScaricato, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmScaricato.SuspendLayout()
        CType(Me.ckRi_Scamat1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRi_Scamat0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRi_Codart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmFatturato, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmFatturato.SuspendLayout()
        CType(Me.ckRi_Fatturato1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRi_Fatturato0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmGeneratoImpegno, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmGeneratoImpegno.SuspendLayout()
        CType(Me.ckRi_Genimp1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRi_Genimp0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmTipoAddebito, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTipoAddebito.SuspendLayout()
        CType(Me.ckRi_Tipoadde8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRi_Tipoadde7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRi_Tipoadde6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRi_Tipoadde5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRi_Tipoadde4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRi_Tipoadde3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRi_Tipoadde2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRi_Tipoadde1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRi_Tipoadde0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRi_Codmaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage5.SuspendLayout()
        CType(Me.pnPag4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPag4.SuspendLayout()
        CType(Me.edAp_Commeca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmStatusChiusura, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmStatusChiusura.SuspendLayout()
        CType(Me.ckAp_Flevas1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAp_Flevas0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAp_Codtaco.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDataPrevista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDataPrevista.SuspendLayout()
        CType(Me.ckAp_Dataprev.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAp_Dataprevfin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAp_Dataprevini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAp_Oggetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAp_Opinc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAp_Codcena.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAp_Codtchi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAp_Idprepag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage6.SuspendLayout()
        CType(Me.pnPag5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPag5.SuspendLayout()
        CType(Me.fmFatturatoAc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmFatturatoAc.SuspendLayout()
        CType(Me.ckAc_Fatturato1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAc_Fatturato0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAc_Commeca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmEvasione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmEvasione.SuspendLayout()
        CType(Me.ckAc_Salcon1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAc_Salcon0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAc_Codtaco.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDataEsecuzione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDataEsecuzione.SuspendLayout()
        CType(Me.ckAc_Dataesec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAc_Dataesecfin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAc_Dataesecini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAc_Oggetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAc_Opinc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAc_Codcena.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAc_Codtchi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAc_Idprepag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAc_Codattp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage7.SuspendLayout()
        CType(Me.pnPag6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPag6.SuspendLayout()
        CType(Me.fmSelezionaPadre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmSelezionaPadre.SuspendLayout()
        CType(Me.edRl_Matricp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRl_Codartp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRl_Codartp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmTipoMatricola, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTipoMatricola.SuspendLayout()
        CType(Me.ckRl_Tipomatr1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRl_Tipomatr0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmStatus2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmStatus2.SuspendLayout()
        CType(Me.ckRl_Status4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRl_Status3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRl_Status2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRl_Status1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRl_Status0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDataDisintallazione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDataDisintallazione.SuspendLayout()
        CType(Me.edRl_Dtdisinfin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRl_Dtdisin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRl_Dtdisinini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDataAcquisto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDataAcquisto.SuspendLayout()
        CType(Me.edRl_Dtacqffin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRl_dtacqf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRl_Dtacqfini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDataManutenzione2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDataManutenzione2.SuspendLayout()
        CType(Me.edRl_Datman2fin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRl_Datman2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRl_Datman2ini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDataManutenzione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDataManutenzione.SuspendLayout()
        CType(Me.edRl_Datman1fin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRl_Datman1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRl_Datman1ini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmDataRilascio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDataRilascio.SuspendLayout()
        CType(Me.edRl_Dtrilasciofin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRl_Dtrilascio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRl_Dtrilascioini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRl_Incarass.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRl_Matricfin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRl_Matricini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRl_Codart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRl_Estensioni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckRl_SelCodart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage2.SuspendLayout()
        CType(Me.pnFiltri2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFiltri2.SuspendLayout()
        CType(Me.grFiltri1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvFiltri1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.edData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTitolo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbFiltro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbAp_confermato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbStampa, Me.tlbStampaVideo, Me.tlbGuida, Me.tlbEsci, Me.tlbZoom, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbStampaGriglia})
        Me.NtsBarManager1.MaxItemId = 21
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaGriglia), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbZoom.Id = 13
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        InitializeComponentPart2()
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
#End Region
End Class
