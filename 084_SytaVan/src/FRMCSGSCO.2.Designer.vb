Partial Class FRMCSGSCO
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    Public Overridable Sub InitializeComponent()

        'NOTA: alcune routine sono state spostate per contenere le dimensioni delle routine al di sotto del limite
        'di Edit and Continue.
        components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCSGSCO))
        NtsBarManager1 = New SytaVan.NTSBarManager
        tlbMain = New SytaVan.NTSBar
        tlbNuovo = New SytaVan.NTSBarButtonItem
        tlbDuplica = New SytaVan.NTSBarButtonItem
        tlbApri = New SytaVan.NTSBarButtonItem
        tlbSalva = New SytaVan.NTSBarButtonItem
        tlbRipristina = New SytaVan.NTSBarButtonItem
        tlbCancella = New SytaVan.NTSBarButtonItem
        tlbZoom = New SytaVan.NTSBarButtonItem
        tlbRecordNuovo = New SytaVan.NTSBarButtonItem
        tlbRecordSalva = New SytaVan.NTSBarButtonItem
        tlbRecordCancella = New SytaVan.NTSBarButtonItem
        tlbRecordRipristina = New SytaVan.NTSBarButtonItem
        tlbStrumenti = New SytaVan.NTSBarSubItem
        tlbOggettiAssociati = New SytaVan.NTSBarMenuItem
        tlbVisualizzaElencoDoc = New SytaVan.NTSBarMenuItem
        tlbNoteRiga = New SytaVan.NTSBarMenuItem
        tlbSelezionaMatricole = New SytaVan.NTSBarMenuItem
        tlbSostituisciContratto = New SytaVan.NTSBarMenuItem
        tlbSostituisciIVA = New SytaVan.NTSBarMenuItem
        tlbVariazMassiva = New SytaVan.NTSBarMenuItem
        tlbRilevContatori = New SytaVan.NTSBarMenuItem
        tlbApriMatricola = New SytaVan.NTSBarMenuItem
        tlbImpostaStampante = New SytaVan.NTSBarMenuItem
        tlbStampa = New SytaVan.NTSBarButtonItem
        tlbStampaVideo = New SytaVan.NTSBarButtonItem
        tlbWord = New SytaVan.NTSBarButtonItem
        tlbGuida = New SytaVan.NTSBarButtonItem
        tlbEsci = New SytaVan.NTSBarButtonItem
        barDockControlTop = New DevExpress.XtraBars.BarDockControl
        barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        barDockControlRight = New DevExpress.XtraBars.BarDockControl
        pnGsco = New SytaVan.NTSPanel
        pnMain = New SytaVan.NTSPanel
        tsGsco = New SytaVan.NTSTabControl
        NtsTabPage1 = New SytaVan.NTSTabPage
        pnTabpag1 = New SytaVan.NTSPanel
        fmDate = New SytaVan.NTSGroupBox
        pnDateTestata = New SytaVan.NTSPanel
        edNnc_datastip = New SytaVan.NTSTextBoxData
        edNnc_datadec1 = New SytaVan.NTSTextBoxData
        edNnc_datascan = New SytaVan.NTSTextBoxData
        lbNnc_datdisd = New SytaVan.NTSLabel
        edNnc_dtmaxd = New SytaVan.NTSTextBoxData
        ckNnc_assbloc = New SytaVan.NTSCheckBox
        lbNnc_dtmaxd = New SytaVan.NTSLabel
        edNnc_datdisd = New SytaVan.NTSTextBoxData
        lbNnc_datascan = New SytaVan.NTSLabel
        edNnc_dtinibl = New SytaVan.NTSTextBoxData
        lbNnc_datadec1 = New SytaVan.NTSLabel
        lbNnc_datastip = New SytaVan.NTSLabel
        fmRinnovi = New SytaVan.NTSGroupBox
        grRinnovi = New SytaVan.NTSGrid
        grvRinnovi = New SytaVan.NTSGridView
        xx_rinnid = New SytaVan.NTSGridColumn
        nnr_datadec = New SytaVan.NTSGridColumn
        nnr_datascad = New SytaVan.NTSGridColumn
        pnLeft = New SytaVan.NTSPanel
        edNnc_conto = New SytaVan.NTSTextBoxNum
        ckNnc_tipocon = New SytaVan.NTSCheckBox
        lbXx_desconto1 = New SytaVan.NTSLabel
        lbXx_codnntc = New SytaVan.NTSLabel
        lbXx_coddest = New SytaVan.NTSLabel
        edNnc_opabit = New SytaVan.NTSTextBoxNum
        lbXx_opabit = New SytaVan.NTSLabel
        ckNnc_fatratei = New SytaVan.NTSCheckBox
        lbNnc_opabit = New SytaVan.NTSLabel
        lbNnc_duranni = New SytaVan.NTSLabel
        edNnc_duranni = New SytaVan.NTSTextBoxNum
        lbNnc_newcontr = New SytaVan.NTSLabel
        lbNnc_ncontrpr = New SytaVan.NTSLabel
        lbNnc_status = New SytaVan.NTSLabel
        lbNnc_durata = New SytaVan.NTSLabel
        lbNnc_tpdetcan = New SytaVan.NTSLabel
        lbNnc_codnntc = New SytaVan.NTSLabel
        edNnc_newcontr = New SytaVan.NTSTextBoxNum
        edNnc_ncontrpr = New SytaVan.NTSTextBoxNum
        cbNnc_status = New SytaVan.NTSComboBox
        cbNnc_durata = New SytaVan.NTSComboBox
        cbNnc_tpdetcan = New SytaVan.NTSComboBox
        edNnc_codnntc = New SytaVan.NTSTextBoxNum
        edNnc_coddest = New SytaVan.NTSTextBoxNum
        lbNnc_conto = New SytaVan.NTSLabel
        lbXx_desconto2 = New SytaVan.NTSLabel
        NtsTabPage4 = New SytaVan.NTSTabPage
        pnTabpag4 = New SytaVan.NTSPanel
        pnAbiCab = New SytaVan.NTSPanel
        lbNnc_vprovv = New SytaVan.NTSLabel
        edNnc_vprovv = New SytaVan.NTSTextBoxNum
        fmPa = New SytaVan.NTSGroupBox
        edNnc_riferimpa = New SytaVan.NTSTextBoxStr
        lbNnc_riferimpa = New SytaVan.NTSLabel
        edNnc_cig = New SytaVan.NTSTextBoxStr
        edNnc_cup = New SytaVan.NTSTextBoxStr
        lbNnc_cig = New SytaVan.NTSLabel
        lbNnc_cup = New SytaVan.NTSLabel
        edNnc_vprovv2 = New SytaVan.NTSTextBoxNum
        lbNnc_vprovv2 = New SytaVan.NTSLabel
        edXx_cab = New SytaVan.NTSLabel
        edXx_abi = New SytaVan.NTSLabel
        fmFatturazSint = New SytaVan.NTSGroupBox
        lbNnc_cartcanas = New SytaVan.NTSLabel
        edNnc_cartcanas = New SytaVan.NTSTextBoxStr
        edNnc_commeca = New SytaVan.NTSTextBoxNum
        edNnc_codcena = New SytaVan.NTSTextBoxNum
        edNnc_codiva = New SytaVan.NTSTextBoxNum
        edNnc_controp = New SytaVan.NTSTextBoxNum
        edNnc_contocontr = New SytaVan.NTSTextBoxNum
        lbNnc_commeca = New SytaVan.NTSLabel
        lbNnc_codcena = New SytaVan.NTSLabel
        lbNnc_codiva = New SytaVan.NTSLabel
        lbXx_contocontr = New SytaVan.NTSLabel
        lbNnc_controp = New SytaVan.NTSLabel
        lbXx_controp = New SytaVan.NTSLabel
        lbNnc_contocontr = New SytaVan.NTSLabel
        lbXx_codiva = New SytaVan.NTSLabel
        lbXx_cartcanas = New SytaVan.NTSLabel
        lbXx_codcena = New SytaVan.NTSLabel
        lbXx_commeca = New SytaVan.NTSLabel
        lbNnc_note = New SytaVan.NTSLabel
        edNnc_note = New SytaVan.NTSMemoBox
        NtsTabPage2 = New SytaVan.NTSTabPage
        pnTabpag2 = New SytaVan.NTSPanel
        pnCorpo = New SytaVan.NTSPanel
        grRighe = New SytaVan.NTSGrid
        grvRighe = New SytaVan.NTSGridView
        codditt = New SytaVan.NTSGridColumn
        nnr_numcontr = New SytaVan.NTSGridColumn
        nnr_riga = New SytaVan.NTSGridColumn
        nnr_codart = New SytaVan.NTSGridColumn
        xx_codart = New SytaVan.NTSGridColumn
        nnr_matric = New SytaVan.NTSGridColumn
        nnr_descanf = New SytaVan.NTSGridColumn
        nnr_cartcanas = New SytaVan.NTSGridColumn
        xx_cartcanas = New SytaVan.NTSGridColumn
        nnr_quant = New SytaVan.NTSGridColumn
        nnr_prezzoun = New SytaVan.NTSGridColumn
        nnr_scont1 = New SytaVan.NTSGridColumn
        nnr_scont2 = New SytaVan.NTSGridColumn
        nnr_scont3 = New SytaVan.NTSGridColumn
        nnr_scont4 = New SytaVan.NTSGridColumn
        nnr_scont5 = New SytaVan.NTSGridColumn
        nnr_scont6 = New SytaVan.NTSGridColumn
        nnr_canonean = New SytaVan.NTSGridColumn
        nnr_canone = New SytaVan.NTSGridColumn
        nnr_canonef = New SytaVan.NTSGridColumn
        nnr_datiniz = New SytaVan.NTSGridColumn
        nnr_datdisd = New SytaVan.NTSGridColumn
        nnr_fatturato = New SytaVan.NTSGridColumn
        nnr_canonefat = New SytaVan.NTSGridColumn
        nnr_codiva = New SytaVan.NTSGridColumn
        xx_codiva = New SytaVan.NTSGridColumn
        nnr_controp = New SytaVan.NTSGridColumn
        xx_controp = New SytaVan.NTSGridColumn
        nnr_contocontr = New SytaVan.NTSGridColumn
        xx_contocontr = New SytaVan.NTSGridColumn
        nnr_provv = New SytaVan.NTSGridColumn
        nnr_provv2 = New SytaVan.NTSGridColumn
        nnr_vprovv = New SytaVan.NTSGridColumn
        nnr_vprovv2 = New SytaVan.NTSGridColumn
        nnr_note = New SytaVan.NTSGridColumn
        nnr_ultagg = New SytaVan.NTSGridColumn
        nnr_opnome = New SytaVan.NTSGridColumn
        nnr_tiporiga = New SytaVan.NTSGridColumn
        nnr_rinnid = New SytaVan.NTSGridColumn
        nnr_rigapadre = New SytaVan.NTSGridColumn
        nnr_contsc1 = New SytaVan.NTSGridColumn
        nnr_przcont1_1 = New SytaVan.NTSGridColumn
        nnr_przcont2_1 = New SytaVan.NTSGridColumn
        nnr_contsc2 = New SytaVan.NTSGridColumn
        nnr_przcont1_2 = New SytaVan.NTSGridColumn
        nnr_przcont2_2 = New SytaVan.NTSGridColumn
        nnr_contsc3 = New SytaVan.NTSGridColumn
        nnr_przcont1_3 = New SytaVan.NTSGridColumn
        nnr_przcont2_3 = New SytaVan.NTSGridColumn
        nnr_contsc4 = New SytaVan.NTSGridColumn
        nnr_przcont1_4 = New SytaVan.NTSGridColumn
        nnr_przcont2_4 = New SytaVan.NTSGridColumn
        nnr_vriscat = New SytaVan.NTSGridColumn
        pnRinnovi = New SytaVan.NTSPanel
        fmRinnovo = New SytaVan.NTSGroupBox
        lbRinnovi = New SytaVan.NTSLabel
        lbNnr_datascad = New SytaVan.NTSLabel
        edNnr_canonean = New SytaVan.NTSTextBoxNum
        lbNnr_datadec = New SytaVan.NTSLabel
        edNnr_canoneac = New SytaVan.NTSTextBoxNum
        edNnr_datascad = New SytaVan.NTSTextBoxData
        lbNnr_canonean = New SytaVan.NTSLabel
        edNnr_datadec = New SytaVan.NTSTextBoxData
        lbNnr_canoneac = New SytaVan.NTSLabel
        cbNnr_periodfc = New SytaVan.NTSComboBox
        lbNnr_periodfc = New SytaVan.NTSLabel
        cbNnr_statusp = New SytaVan.NTSComboBox
        edNnr_codpaga = New SytaVan.NTSTextBoxNum
        lbNnr_codpaga = New SytaVan.NTSLabel
        cbNnr_tpdetcan = New SytaVan.NTSComboBox
        lbNnr_tpdetcan = New SytaVan.NTSLabel
        lbXx_codpaga = New SytaVan.NTSLabel
        fmFatturato = New SytaVan.NTSGroupBox
        ckNnr_fatturato = New SytaVan.NTSCheckBox
        edNnr_canonefat = New SytaVan.NTSTextBoxNum
        lbNnr_canonefat = New SytaVan.NTSLabel
        edNnr_dtfcultf = New SytaVan.NTSTextBoxData
        lbNnr_dtfcultf = New SytaVan.NTSLabel
        edNnr_codcage = New SytaVan.NTSTextBoxNum
        cmdNuovoFile = New SytaVan.NTSButton
        lbNnr_codcage = New SytaVan.NTSLabel
        cmdApriFile = New SytaVan.NTSButton
        edNnr_codcage2 = New SytaVan.NTSTextBoxNum
        lbNnr_note = New SytaVan.NTSLabel
        lbNnr_codcage2 = New SytaVan.NTSLabel
        edNnr_note = New SytaVan.NTSMemoBox
        lbNnr_pathfile = New SytaVan.NTSLabel
        edNnr_pathfile = New SytaVan.NTSTextBoxStr
        lbXx_codcage = New SytaVan.NTSLabel
        lbXx_codcage2 = New SytaVan.NTSLabel
        lbNnr_descanf = New SytaVan.NTSLabel
        lbNnr_provv = New SytaVan.NTSLabel
        edNnr_descanf = New SytaVan.NTSMemoBox
        lbNnr_provv2 = New SytaVan.NTSLabel
        edNnr_provv = New SytaVan.NTSTextBoxNum
        edNnr_provv2 = New SytaVan.NTSTextBoxNum
        lbNnr_vprovv = New SytaVan.NTSLabel
        lbNnr_vprovv2 = New SytaVan.NTSLabel
        edNnr_vprovv = New SytaVan.NTSTextBoxNum
        edNnr_vprovv2 = New SytaVan.NTSTextBoxNum
        pnTop = New SytaVan.NTSPanel
        lbXx_descr = New SytaVan.NTSLabel
        lbXx_testata = New SytaVan.NTSLabel
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnGsco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGsco.SuspendLayout()
        CType(Me.pnMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMain.SuspendLayout()
        CType(Me.tsGsco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsGsco.SuspendLayout()
        Me.NtsTabPage1.SuspendLayout()
        CType(Me.pnTabpag1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTabpag1.SuspendLayout()
        CType(Me.fmDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmDate.SuspendLayout()
        CType(Me.pnDateTestata, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDateTestata.SuspendLayout()
        CType(Me.edNnc_datastip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_datadec1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_datascan.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_dtmaxd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnc_assbloc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_datdisd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_dtinibl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmRinnovi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmRinnovi.SuspendLayout()
        CType(Me.grRinnovi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvRinnovi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLeft.SuspendLayout()
        CType(Me.edNnc_conto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnc_tipocon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_opabit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNnc_fatratei.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_duranni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_newcontr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_ncontrpr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbNnc_status.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbNnc_durata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbNnc_tpdetcan.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_codnntc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_coddest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage4.SuspendLayout()
        CType(Me.pnTabpag4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTabpag4.SuspendLayout()
        CType(Me.pnAbiCab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAbiCab.SuspendLayout()
        CType(Me.edNnc_vprovv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmPa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmPa.SuspendLayout()
        CType(Me.edNnc_riferimpa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_cig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_cup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_vprovv2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmFatturazSint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmFatturazSint.SuspendLayout()
        CType(Me.edNnc_cartcanas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_commeca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_codcena.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_codiva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_controp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_contocontr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnc_note.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage2.SuspendLayout()
        CType(Me.pnTabpag2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTabpag2.SuspendLayout()
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCorpo.SuspendLayout()
        CType(Me.grRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnRinnovi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRinnovi.SuspendLayout()
        CType(Me.fmRinnovo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmRinnovo.SuspendLayout()
        CType(Me.edNnr_canonean.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_canoneac.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_datascad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_datadec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbNnr_periodfc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbNnr_statusp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_codpaga.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbNnr_tpdetcan.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmFatturato, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmFatturato.SuspendLayout()
        CType(Me.ckNnr_fatturato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_canonefat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_dtfcultf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_codcage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_codcage2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_note.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_pathfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_descanf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_provv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_provv2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_vprovv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNnr_vprovv2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbZoom, Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti, Me.tlbDuplica, Me.tlbApri, Me.tlbRecordNuovo, Me.tlbRecordSalva, Me.tlbRecordCancella, Me.tlbRecordRipristina, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbImpostaStampante, Me.tlbOggettiAssociati, Me.tlbSostituisciContratto, Me.tlbSostituisciIVA, Me.tlbVisualizzaElencoDoc, Me.tlbNoteRiga, Me.tlbSelezionaMatricole, Me.tlbWord, Me.tlbVariazMassiva, Me.tlbRilevContatori, Me.tlbApriMatricola})
        Me.NtsBarManager1.MaxItemId = 60
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDuplica), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordNuovo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbWord), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbNuovo.GlyphPath = ""
        Me.tlbNuovo.Id = 0
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys))
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbDuplica
        '
        Me.tlbDuplica.Caption = "Duplica"
        Me.tlbDuplica.Glyph = CType(resources.GetObject("tlbDuplica.Glyph"), System.Drawing.Image)
        Me.tlbDuplica.GlyphPath = ""
        Me.tlbDuplica.Id = 26
        Me.tlbDuplica.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys))
        Me.tlbDuplica.Name = "tlbDuplica"
        Me.tlbDuplica.Visible = True
        '
        'tlbApri
        '
        Me.tlbApri.Caption = "Apri"
        Me.tlbApri.Glyph = CType(resources.GetObject("tlbApri.Glyph"), System.Drawing.Image)
        Me.tlbApri.GlyphPath = ""
        Me.tlbApri.Id = 27
        Me.tlbApri.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F3, System.Windows.Forms.Keys))
        Me.tlbApri.Name = "tlbApri"
        Me.tlbApri.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.GlyphPath = ""
        Me.tlbSalva.Id = 1
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F9, System.Windows.Forms.Keys))
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.GlyphPath = ""
        Me.tlbRipristina.Id = 2
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F8, System.Windows.Forms.Keys))
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.GlyphPath = ""
        Me.tlbCancella.Id = 3
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F4, System.Windows.Forms.Keys))
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 4
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F5, System.Windows.Forms.Keys))
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbRecordNuovo
        '
        Me.tlbRecordNuovo.Caption = "Record Nuovo"
        Me.tlbRecordNuovo.Glyph = CType(resources.GetObject("tlbRecordNuovo.Glyph"), System.Drawing.Image)
        Me.tlbRecordNuovo.GlyphPath = ""
        Me.tlbRecordNuovo.Id = 44
        Me.tlbRecordNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys))
        Me.tlbRecordNuovo.Name = "tlbRecordNuovo"
        Me.tlbRecordNuovo.Visible = True
        '
        'tlbRecordSalva
        '
        Me.tlbRecordSalva.Caption = "Record Salva"
        Me.tlbRecordSalva.Glyph = CType(resources.GetObject("tlbRecordSalva.Glyph"), System.Drawing.Image)
        Me.tlbRecordSalva.GlyphPath = ""
        Me.tlbRecordSalva.Id = 45
        Me.tlbRecordSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys))
        Me.tlbRecordSalva.Name = "tlbRecordSalva"
        Me.tlbRecordSalva.Visible = True
        '
        'tlbRecordCancella
        '
        Me.tlbRecordCancella.Caption = "Record Cancella"
        Me.tlbRecordCancella.Glyph = CType(resources.GetObject("tlbRecordCancella.Glyph"), System.Drawing.Image)
        Me.tlbRecordCancella.GlyphPath = ""
        Me.tlbRecordCancella.Id = 46
        Me.tlbRecordCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys))
        Me.tlbRecordCancella.Name = "tlbRecordCancella"
        Me.tlbRecordCancella.Visible = True
        '
        'tlbRecordRipristina
        '
        Me.tlbRecordRipristina.Caption = "Record Ripristina"
        Me.tlbRecordRipristina.Glyph = CType(resources.GetObject("tlbRecordRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRecordRipristina.GlyphPath = ""
        Me.tlbRecordRipristina.Id = 47
        Me.tlbRecordRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys))
        Me.tlbRecordRipristina.Name = "tlbRecordRipristina"
        Me.tlbRecordRipristina.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 22
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOggettiAssociati), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisualizzaElencoDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNoteRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezionaMatricole), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSostituisciContratto, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSostituisciIVA), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVariazMassiva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRilevContatori, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriMatricola), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante, True)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbOggettiAssociati
        '
        Me.tlbOggettiAssociati.Caption = "Oggetti associati"
        Me.tlbOggettiAssociati.GlyphPath = ""
        Me.tlbOggettiAssociati.Id = 51
        Me.tlbOggettiAssociati.Name = "tlbOggettiAssociati"
        Me.tlbOggettiAssociati.NTSIsCheckBox = False
        Me.tlbOggettiAssociati.Visible = True
        '
        'tlbVisualizzaElencoDoc
        '
        Me.tlbVisualizzaElencoDoc.Caption = "Visualizza elenco documenti di magazzino associati"
        Me.tlbVisualizzaElencoDoc.GlyphPath = ""
        Me.tlbVisualizzaElencoDoc.Id = 53
        Me.tlbVisualizzaElencoDoc.Name = "tlbVisualizzaElencoDoc"
        Me.tlbVisualizzaElencoDoc.NTSIsCheckBox = False
        Me.tlbVisualizzaElencoDoc.Visible = True
        '
        'tlbNoteRiga
        '
        Me.tlbNoteRiga.Caption = "Note riga"
        Me.tlbNoteRiga.GlyphPath = ""
        Me.tlbNoteRiga.Id = 54
        Me.tlbNoteRiga.Name = "tlbNoteRiga"
        Me.tlbNoteRiga.NTSIsCheckBox = False
        Me.tlbNoteRiga.Visible = True
        '
        'tlbSelezionaMatricole
        '
        Me.tlbSelezionaMatricole.Caption = "Seleziona matricole"
        Me.tlbSelezionaMatricole.GlyphPath = ""
        Me.tlbSelezionaMatricole.Id = 55
        Me.tlbSelezionaMatricole.Name = "tlbSelezionaMatricole"
        Me.tlbSelezionaMatricole.NTSIsCheckBox = False
        Me.tlbSelezionaMatricole.Visible = True
        '
        'tlbSostituisciContratto
        '
        Me.tlbSostituisciContratto.Caption = "Sostituisci contratto"
        Me.tlbSostituisciContratto.GlyphPath = ""
        Me.tlbSostituisciContratto.Id = 52
        Me.tlbSostituisciContratto.Name = "tlbSostituisciContratto"
        Me.tlbSostituisciContratto.NTSIsCheckBox = False
        Me.tlbSostituisciContratto.Visible = True
        '
        'tlbSostituisciIVA
        '
        Me.tlbSostituisciIVA.Caption = "Sost. Codici IVA Contratto"
        Me.tlbSostituisciIVA.GlyphPath = ""
        Me.tlbSostituisciIVA.Id = 52
        Me.tlbSostituisciIVA.Name = "tlbSostituisciIVA"
        Me.tlbSostituisciIVA.NTSIsCheckBox = False
        Me.tlbSostituisciIVA.Visible = True
        '
        'tlbVariazMassiva
        '
        Me.tlbVariazMassiva.Caption = "Variazione campi massiva"
        Me.tlbVariazMassiva.GlyphPath = ""
        Me.tlbVariazMassiva.Id = 57
        Me.tlbVariazMassiva.Name = "tlbVariazMassiva"
        Me.tlbVariazMassiva.NTSIsCheckBox = False
        Me.tlbVariazMassiva.Visible = True
        '
        'tlbRilevContatori
        '
        Me.tlbRilevContatori.Caption = "Rilevamento Contatori"
        Me.tlbRilevContatori.GlyphPath = ""
        Me.tlbRilevContatori.Id = 58
        Me.tlbRilevContatori.Name = "tlbRilevContatori"
        Me.tlbRilevContatori.NTSIsCheckBox = False
        Me.tlbRilevContatori.Visible = True
        '
        'tlbApriMatricola
        '
        Me.tlbApriMatricola.Caption = "Apri anagrafica matricola"
        Me.tlbApriMatricola.GlyphPath = ""
        Me.tlbApriMatricola.Id = 59
        Me.tlbApriMatricola.Name = "tlbApriMatricola"
        Me.tlbApriMatricola.NTSIsCheckBox = False
        Me.tlbApriMatricola.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta stampante"
        Me.tlbImpostaStampante.GlyphPath = ""
        Me.tlbImpostaStampante.Id = 50
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.NTSIsCheckBox = False
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.GlyphPath = ""
        Me.tlbStampa.Id = 48
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F6, System.Windows.Forms.Keys))
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "Stampa video"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.GlyphPath = ""
        Me.tlbStampaVideo.Id = 49
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F12, System.Windows.Forms.Keys))
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
        '
        'tlbWord
        '
        Me.tlbWord.Caption = "Word"
        Me.tlbWord.Glyph = CType(resources.GetObject("tlbWord.Glyph"), System.Drawing.Image)
        Me.tlbWord.GlyphPath = ""
        Me.tlbWord.Id = 56
        Me.tlbWord.Name = "tlbWord"
        Me.tlbWord.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 18
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 19
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'pnGsco
        '
        Me.pnGsco.AllowDrop = True
        Me.pnGsco.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGsco.Appearance.Options.UseBackColor = True
        Me.pnGsco.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGsco.Controls.Add(Me.pnMain)
        Me.pnGsco.Controls.Add(Me.pnTop)
        Me.pnGsco.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGsco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGsco.Location = New System.Drawing.Point(0, 30)
        Me.pnGsco.Name = "pnGsco"
        Me.pnGsco.NTSActiveTrasparency = True
        Me.pnGsco.Size = New System.Drawing.Size(747, 483)
        Me.pnGsco.TabIndex = 503
        Me.pnGsco.Text = "NtsPanel1"
        '
        'pnMain
        '
        Me.pnMain.AllowDrop = True
        Me.pnMain.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnMain.Appearance.Options.UseBackColor = True
        Me.pnMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMain.Controls.Add(Me.tsGsco)
        Me.pnMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnMain.Location = New System.Drawing.Point(0, 22)
        Me.pnMain.Name = "pnMain"
        Me.pnMain.NTSActiveTrasparency = True
        Me.pnMain.Size = New System.Drawing.Size(747, 461)
        Me.pnMain.TabIndex = 576
        Me.pnMain.Text = "NtsPanel2"
        '
        'tsGsco
        '
        Me.tsGsco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsGsco.Location = New System.Drawing.Point(0, 0)
        Me.tsGsco.Name = "tsGsco"
        Me.tsGsco.SelectedTabPage = Me.NtsTabPage1
        Me.tsGsco.Size = New System.Drawing.Size(747, 461)
        Me.tsGsco.TabIndex = 582
        Me.tsGsco.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.NtsTabPage1, Me.NtsTabPage4, Me.NtsTabPage2})
        Me.tsGsco.Text = "NtsTabControl1"
        '
        'NtsTabPage1
        '
        Me.NtsTabPage1.AllowDrop = True
        Me.NtsTabPage1.Controls.Add(Me.pnTabpag1)
        Me.NtsTabPage1.Enable = True
        Me.NtsTabPage1.Name = "NtsTabPage1"
        Me.NtsTabPage1.Size = New System.Drawing.Size(738, 431)
        Me.NtsTabPage1.Text = "&1 - Testata"
        '
        'pnTabpag1
        '
        Me.pnTabpag1.AllowDrop = True
        Me.pnTabpag1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTabpag1.Appearance.Options.UseBackColor = True
        Me.pnTabpag1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTabpag1.Controls.Add(Me.fmDate)
        Me.pnTabpag1.Controls.Add(Me.fmRinnovi)
        Me.pnTabpag1.Controls.Add(Me.pnLeft)
        Me.pnTabpag1.Controls.Add(Me.lbXx_desconto2)
        Me.pnTabpag1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTabpag1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTabpag1.Location = New System.Drawing.Point(0, 0)
        Me.pnTabpag1.Name = "pnTabpag1"
        Me.pnTabpag1.NTSActiveTrasparency = True
        Me.pnTabpag1.Size = New System.Drawing.Size(738, 431)
        Me.pnTabpag1.TabIndex = 611
        Me.pnTabpag1.Text = "NtsPanel1"
        '
        'fmDate
        '
        Me.fmDate.AllowDrop = True
        Me.fmDate.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmDate.Appearance.Options.UseBackColor = True
        Me.fmDate.Controls.Add(Me.pnDateTestata)
        Me.fmDate.Location = New System.Drawing.Point(473, 50)
        Me.fmDate.Name = "fmDate"
        Me.fmDate.Size = New System.Drawing.Size(262, 172)
        Me.fmDate.TabIndex = 67
        Me.fmDate.Text = "Date contratto (* = solo informative)"
        '
        'pnDateTestata
        '
        Me.pnDateTestata.AllowDrop = True
        Me.pnDateTestata.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDateTestata.Appearance.Options.UseBackColor = True
        Me.pnDateTestata.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDateTestata.Controls.Add(Me.edNnc_datastip)
        Me.pnDateTestata.Controls.Add(Me.edNnc_datadec1)
        Me.pnDateTestata.Controls.Add(Me.edNnc_datascan)
        Me.pnDateTestata.Controls.Add(Me.lbNnc_datdisd)
        Me.pnDateTestata.Controls.Add(Me.edNnc_dtmaxd)
        Me.pnDateTestata.Controls.Add(Me.ckNnc_assbloc)
        Me.pnDateTestata.Controls.Add(Me.lbNnc_dtmaxd)
        Me.pnDateTestata.Controls.Add(Me.edNnc_datdisd)
        Me.pnDateTestata.Controls.Add(Me.lbNnc_datascan)
        Me.pnDateTestata.Controls.Add(Me.edNnc_dtinibl)
        Me.pnDateTestata.Controls.Add(Me.lbNnc_datadec1)
        Me.pnDateTestata.Controls.Add(Me.lbNnc_datastip)
        Me.pnDateTestata.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDateTestata.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnDateTestata.Location = New System.Drawing.Point(2, 20)
        Me.pnDateTestata.Name = "pnDateTestata"
        Me.pnDateTestata.NTSActiveTrasparency = True
        Me.pnDateTestata.Size = New System.Drawing.Size(258, 150)
        Me.pnDateTestata.TabIndex = 63
        Me.pnDateTestata.Text = "NtsPanel1"
        '
        'edNnc_datastip
        '
        Me.edNnc_datastip.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_datastip.EditValue = "01/01/1900"
        Me.edNnc_datastip.Location = New System.Drawing.Point(163, 3)
        Me.edNnc_datastip.Name = "edNnc_datastip"
        Me.edNnc_datastip.NTSDbField = ""
        Me.edNnc_datastip.NTSForzaVisZoom = False
        Me.edNnc_datastip.NTSOldValue = ""
        Me.edNnc_datastip.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_datastip.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_datastip.Properties.AutoHeight = False
        Me.edNnc_datastip.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_datastip.Properties.MaxLength = 65536
        Me.edNnc_datastip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_datastip.Size = New System.Drawing.Size(92, 20)
        Me.edNnc_datastip.TabIndex = 49
        '
        'edNnc_datadec1
        '
        Me.edNnc_datadec1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_datadec1.EditValue = "01/01/1900"
        Me.edNnc_datadec1.Location = New System.Drawing.Point(163, 27)
        Me.edNnc_datadec1.Name = "edNnc_datadec1"
        Me.edNnc_datadec1.NTSDbField = ""
        Me.edNnc_datadec1.NTSForzaVisZoom = False
        Me.edNnc_datadec1.NTSOldValue = ""
        Me.edNnc_datadec1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_datadec1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_datadec1.Properties.AutoHeight = False
        Me.edNnc_datadec1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_datadec1.Properties.MaxLength = 65536
        Me.edNnc_datadec1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_datadec1.Size = New System.Drawing.Size(92, 20)
        Me.edNnc_datadec1.TabIndex = 50
        '
        'edNnc_datascan
        '
        Me.edNnc_datascan.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNnc_datascan.EditValue = "01/01/1900"
        Me.edNnc_datascan.Location = New System.Drawing.Point(163, 51)
        Me.edNnc_datascan.Name = "edNnc_datascan"
        Me.edNnc_datascan.NTSDbField = ""
        Me.edNnc_datascan.NTSForzaVisZoom = False
        Me.edNnc_datascan.NTSOldValue = ""
        Me.edNnc_datascan.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNnc_datascan.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNnc_datascan.Properties.AutoHeight = False
        Me.edNnc_datascan.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNnc_datascan.Properties.MaxLength = 65536
        Me.edNnc_datascan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNnc_datascan.Size = New System.Drawing.Size(92, 20)
        Me.edNnc_datascan.TabIndex = 51
        '
        'lbNnc_datdisd
        '
        Me.lbNnc_datdisd.AutoSize = True
        Me.lbNnc_datdisd.BackColor = System.Drawing.Color.Transparent
        Me.lbNnc_datdisd.Location = New System.Drawing.Point(2, 102)
        Me.lbNnc_datdisd.Name = "lbNnc_datdisd"
        Me.lbNnc_datdisd.NTSDbField = ""
        '
        'Part2
        '
        Me.InitializeComponentPart2()
        '
        'Part3
        '
        Me.InitializeComponentPart3()
        '
        'Part4
        '
        Me.InitializeComponentPart4()
        '
        'Part5
        '
        Me.InitializeComponentPart5()
        '
        'Part6
        '
        Me.InitializeComponentPart6()
        '
        'Part7
        '
        Me.InitializeComponentPart7()
    End Sub

End Class
