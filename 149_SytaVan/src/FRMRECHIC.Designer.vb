Partial Class FRMRECHIC
    Inherits FRM__CHIL

#Region "Windows Form Designer generated code "
    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRECHIC))
        Me.pnTop = New SytaVan.NTSPanel
        Me.cmdPreleva = New SytaVan.NTSButton
        Me.cmdSalva = New SytaVan.NTSButton
        Me.cmdApri = New SytaVan.NTSButton
        Me.cmdMovimenti = New SytaVan.NTSButton
        Me.cmdStampaVideo = New SytaVan.NTSButton
        Me.cmdRipristina = New SytaVan.NTSButton
        Me.cmdStampa = New SytaVan.NTSButton
        Me.lbDesCasa = New SytaVan.NTSLabel
        Me.lbNomeCassa = New SytaVan.NTSLabel
        Me.lbCassa = New SytaVan.NTSLabel
        Me.cmdEsci = New SytaVan.NTSButton
        Me.pnBottom = New SytaVan.NTSPanel
        Me.fmContanti = New SytaVan.NTSGroupBox
        Me.lbContantiDiff = New SytaVan.NTSLabel
        Me.lbDiff = New SytaVan.NTSLabel
        Me.lbTotaleCont = New SytaVan.NTSLabel
        Me.lbTotale = New SytaVan.NTSLabel
        Me.ed2e = New SytaVan.NTSTextBoxNum
        Me.ed20e = New SytaVan.NTSTextBoxNum
        Me.ed50e = New SytaVan.NTSTextBoxNum
        Me.lb2e = New SytaVan.NTSLabel
        Me.ed100e = New SytaVan.NTSTextBoxNum
        Me.lb1e = New SytaVan.NTSLabel
        Me.ed200e = New SytaVan.NTSTextBoxNum
        Me.lb50c = New SytaVan.NTSLabel
        Me.ed500e = New SytaVan.NTSTextBoxNum
        Me.lb20c = New SytaVan.NTSLabel
        Me.lb20e = New SytaVan.NTSLabel
        Me.lb10c = New SytaVan.NTSLabel
        Me.lb50e = New SytaVan.NTSLabel
        Me.lb5c = New SytaVan.NTSLabel
        Me.lb100e = New SytaVan.NTSLabel
        Me.lb2c = New SytaVan.NTSLabel
        Me.lb200e = New SytaVan.NTSLabel
        Me.lb1c = New SytaVan.NTSLabel
        Me.lb500e = New SytaVan.NTSLabel
        Me.lb10e = New SytaVan.NTSLabel
        Me.lb5e = New SytaVan.NTSLabel
        Me.ed1e = New SytaVan.NTSTextBoxNum
        Me.ed50c = New SytaVan.NTSTextBoxNum
        Me.ed20c = New SytaVan.NTSTextBoxNum
        Me.ed10c = New SytaVan.NTSTextBoxNum
        Me.ed5c = New SytaVan.NTSTextBoxNum
        Me.ed2c = New SytaVan.NTSTextBoxNum
        Me.ed1c = New SytaVan.NTSTextBoxNum
        Me.ed10e = New SytaVan.NTSTextBoxNum
        Me.ed5e = New SytaVan.NTSTextBoxNum
        Me.pnRight = New SytaVan.NTSPanel
        Me.lbXx_totale = New SytaVan.NTSLabel
        Me.lbTotaleInCassa = New SytaVan.NTSLabel
        Me.cmdDiviso = New SytaVan.NTSButton
        Me.cmdPA = New SytaVan.NTSButton
        Me.cmdPer = New SytaVan.NTSButton
        Me.cmdPC = New SytaVan.NTSButton
        Me.cmdC = New SytaVan.NTSButton
        Me.cmdMinus = New SytaVan.NTSButton
        Me.cmdPlus = New SytaVan.NTSButton
        Me.edCalcoliPrec = New SytaVan.NTSMemoBox
        Me.lbUguale = New SytaVan.NTSLabel
        Me.edRisCalcola = New SytaVan.NTSTextBoxStr
        Me.edCalcola = New SytaVan.NTSTextBoxStr
        Me.cmdOk = New SytaVan.NTSButton
        Me.cmd00 = New SytaVan.NTSButton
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
        Me.pnFill = New SytaVan.NTSPanel
        Me.grDett = New SytaVan.NTSGrid
        Me.grvDett = New SytaVan.NTSGridView
        Me.tm_anno = New SytaVan.NTSGridColumn
        Me.tm_serie = New SytaVan.NTSGridColumn
        Me.tm_numdoc = New SytaVan.NTSGridColumn
        Me.tm_tipork = New SytaVan.NTSGridColumn
        Me.xx_totdoc = New SytaVan.NTSGridColumn
        Me.xx_incassato = New SytaVan.NTSGridColumn
        Me.mc_datmov = New SytaVan.NTSGridColumn
        Me.mc_oramovi = New SytaVan.NTSGridColumn
        Me.mc_opnome = New SytaVan.NTSGridColumn
        Me.mc_conto = New SytaVan.NTSGridColumn
        Me.tm_conto = New SytaVan.NTSGridColumn
        Me.xx_conto = New SytaVan.NTSGridColumn
        Me.mc_tipincecr = New SytaVan.NTSGridColumn
        Me.mc_importo = New SytaVan.NTSGridColumn
        Me.mc_note = New SytaVan.NTSGridColumn
        Me.tm_codpaga2 = New SytaVan.NTSGridColumn
        Me.xx_codpaga2 = New SytaVan.NTSGridColumn
        Me.tm_pagato2valu = New SytaVan.NTSGridColumn
        Me.xx_desvalu = New SytaVan.NTSGridColumn
        Me.tm_pagato2v = New SytaVan.NTSGridColumn
        Me.tm_pagato2 = New SytaVan.NTSGridColumn
        Me.tm_codpaga = New SytaVan.NTSGridColumn
        Me.xx_codpaga = New SytaVan.NTSGridColumn
        Me.tm_pagato = New SytaVan.NTSGridColumn
        Me.tm_resto = New SytaVan.NTSGridColumn
        Me.tm_totdoc = New SytaVan.NTSGridColumn
        Me.slMiddle = New SytaVan.NTSSplitter
        Me.grChic = New SytaVan.NTSGrid
        Me.grvChic = New SytaVan.NTSGridView
        Me.cd_causale = New SytaVan.NTSGridColumn
        Me.cd_contnoval = New SytaVan.NTSGridColumn
        Me.cd_contval1 = New SytaVan.NTSGridColumn
        Me.cd_contval2 = New SytaVan.NTSGridColumn
        Me.cd_contval3 = New SytaVan.NTSGridColumn
        Me.cd_contval4 = New SytaVan.NTSGridColumn
        Me.cd_contval5 = New SytaVan.NTSGridColumn
        Me.cd_contanti = New SytaVan.NTSGridColumn
        Me.cd_assegni = New SytaVan.NTSGridColumn
        Me.cd_buonipasto = New SytaVan.NTSGridColumn
        Me.cd_bancomat = New SytaVan.NTSGridColumn
        Me.cd_cartecredito = New SytaVan.NTSGridColumn
        Me.cd_finanziamento = New SytaVan.NTSGridColumn
        Me.cd_tessera = New SytaVan.NTSGridColumn
        Me.cd_altro = New SytaVan.NTSGridColumn
        Me.cd_totale = New SytaVan.NTSGridColumn
        Me.tm1_anno = New SytaVan.NTSGridColumn
        Me.tm1_serie = New SytaVan.NTSGridColumn
        Me.tm1_numdoc = New SytaVan.NTSGridColumn
        Me.tm1_tipork = New SytaVan.NTSGridColumn
        Me.xx1_totdoc = New SytaVan.NTSGridColumn
        Me.xx1_incassato = New SytaVan.NTSGridColumn
        Me.tm1_codpaga2 = New SytaVan.NTSGridColumn
        Me.xx1_codpaga2 = New SytaVan.NTSGridColumn
        Me.tm1_pagato2valu = New SytaVan.NTSGridColumn
        Me.xx1_desvalu = New SytaVan.NTSGridColumn
        Me.tm1_pagato2v = New SytaVan.NTSGridColumn
        Me.tm1_pagato2 = New SytaVan.NTSGridColumn
        Me.tm1_codpaga = New SytaVan.NTSGridColumn
        Me.xx1_codpaga = New SytaVan.NTSGridColumn
        Me.tm1_pagato = New SytaVan.NTSGridColumn
        Me.tm1_resto = New SytaVan.NTSGridColumn
        Me.tm1_totdoc = New SytaVan.NTSGridColumn
        Me.tcCassa = New SytaVan.NTSTabControl
        Me.tpCassa = New SytaVan.NTSTabPage
        Me.pnDettaglioCassa = New SytaVan.NTSPanel
        Me.tpDocumenti = New SytaVan.NTSTabPage
        Me.pnFillDoc = New SytaVan.NTSPanel
        Me.grDettDoc = New SytaVan.NTSGrid
        Me.grvDettDoc = New SytaVan.NTSGridView
        Me.spSpliiter = New SytaVan.NTSSplitter
        Me.pnBottomDoc = New SytaVan.NTSPanel
        Me.cmdCastelletti = New SytaVan.NTSButton
        Me.grDocumenti = New SytaVan.NTSGrid
        Me.grvDocumenti = New SytaVan.NTSGridView
        Me.cd_tipork = New SytaVan.NTSGridColumn
        Me.cd_totdoc = New SytaVan.NTSGridColumn
        Me.cd_valdoc = New SytaVan.NTSGridColumn
        Me.cd_incdoc = New SytaVan.NTSGridColumn
        Me.cd_noincdoc = New SytaVan.NTSGridColumn
        Me.cd_valsco = New SytaVan.NTSGridColumn
        Me.cd_incsco = New SytaVan.NTSGridColumn
        Me.cd_noincsco = New SytaVan.NTSGridColumn
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
        CType(Me.fmContanti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmContanti.SuspendLayout()
        CType(Me.ed2e.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed20e.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed50e.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed100e.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed200e.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed500e.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed1e.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed50c.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed20c.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed10c.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed5c.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed2c.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed1c.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed10e.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed5e.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRight.SuspendLayout()
        CType(Me.edCalcoliPrec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRisCalcola.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCalcola.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFill.SuspendLayout()
        CType(Me.grDett, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvDett, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grChic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvChic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcCassa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcCassa.SuspendLayout()
        Me.tpCassa.SuspendLayout()
        CType(Me.pnDettaglioCassa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDettaglioCassa.SuspendLayout()
        Me.tpDocumenti.SuspendLayout()
        CType(Me.pnFillDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFillDoc.SuspendLayout()
        CType(Me.grDettDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvDettDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBottomDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottomDoc.SuspendLayout()
        CType(Me.grDocumenti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvDocumenti, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.cmdPreleva)
        Me.pnTop.Controls.Add(Me.cmdSalva)
        Me.pnTop.Controls.Add(Me.cmdApri)
        Me.pnTop.Controls.Add(Me.cmdMovimenti)
        Me.pnTop.Controls.Add(Me.cmdStampaVideo)
        Me.pnTop.Controls.Add(Me.cmdRipristina)
        Me.pnTop.Controls.Add(Me.cmdStampa)
        Me.pnTop.Controls.Add(Me.lbDesCasa)
        Me.pnTop.Controls.Add(Me.lbNomeCassa)
        Me.pnTop.Controls.Add(Me.lbCassa)
        Me.pnTop.Controls.Add(Me.cmdEsci)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 0)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.NTSActiveTrasparency = True
        Me.pnTop.Size = New System.Drawing.Size(792, 67)
        Me.pnTop.TabIndex = 0
        Me.pnTop.Text = "NtsPanel1"
        '
        'cmdPreleva
        '
        Me.cmdPreleva.AllowFocus = False
        Me.cmdPreleva.Appearance.Options.UseTextOptions = True
        Me.cmdPreleva.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdPreleva.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdPreleva.Image = CType(resources.GetObject("cmdPreleva.Image"), System.Drawing.Image)
        Me.cmdPreleva.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdPreleva.ImagePath = ""
        Me.cmdPreleva.ImageText = "Vuota cassa"
        Me.cmdPreleva.Location = New System.Drawing.Point(411, 3)
        Me.cmdPreleva.Name = "cmdPreleva"
        Me.cmdPreleva.NTSContextMenu = Nothing
        Me.cmdPreleva.Size = New System.Drawing.Size(70, 60)
        Me.cmdPreleva.TabIndex = 14
        Me.cmdPreleva.TabStop = False
        Me.cmdPreleva.Text = "Vuota cassa"
        '
        'cmdSalva
        '
        Me.cmdSalva.AllowFocus = False
        Me.cmdSalva.Appearance.Options.UseTextOptions = True
        Me.cmdSalva.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSalva.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdSalva.Image = CType(resources.GetObject("cmdSalva.Image"), System.Drawing.Image)
        Me.cmdSalva.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdSalva.ImagePath = ""
        Me.cmdSalva.ImageText = "Chiusura fis."
        Me.cmdSalva.Location = New System.Drawing.Point(149, 3)
        Me.cmdSalva.Name = "cmdSalva"
        Me.cmdSalva.NTSContextMenu = Nothing
        Me.cmdSalva.Size = New System.Drawing.Size(70, 60)
        Me.cmdSalva.TabIndex = 13
        Me.cmdSalva.TabStop = False
        Me.cmdSalva.Text = "Chiusura fis."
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
        Me.cmdApri.Location = New System.Drawing.Point(3, 3)
        Me.cmdApri.Name = "cmdApri"
        Me.cmdApri.NTSContextMenu = Nothing
        Me.cmdApri.Size = New System.Drawing.Size(70, 60)
        Me.cmdApri.TabIndex = 12
        Me.cmdApri.TabStop = False
        Me.cmdApri.Text = "Apri"
        '
        'cmdMovimenti
        '
        Me.cmdMovimenti.AllowFocus = False
        Me.cmdMovimenti.Appearance.Options.UseTextOptions = True
        Me.cmdMovimenti.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdMovimenti.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdMovimenti.Image = CType(resources.GetObject("cmdMovimenti.Image"), System.Drawing.Image)
        Me.cmdMovimenti.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdMovimenti.ImagePath = ""
        Me.cmdMovimenti.ImageText = "Movimenti"
        Me.cmdMovimenti.Location = New System.Drawing.Point(521, 3)
        Me.cmdMovimenti.Name = "cmdMovimenti"
        Me.cmdMovimenti.NTSContextMenu = Nothing
        Me.cmdMovimenti.Size = New System.Drawing.Size(70, 60)
        Me.cmdMovimenti.TabIndex = 11
        Me.cmdMovimenti.TabStop = False
        Me.cmdMovimenti.Text = "Movimenti"
        '
        'cmdStampaVideo
        '
        Me.cmdStampaVideo.AllowFocus = False
        Me.cmdStampaVideo.Appearance.Options.UseTextOptions = True
        Me.cmdStampaVideo.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdStampaVideo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdStampaVideo.Image = CType(resources.GetObject("cmdStampaVideo.Image"), System.Drawing.Image)
        Me.cmdStampaVideo.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdStampaVideo.ImagePath = ""
        Me.cmdStampaVideo.ImageText = "Stampa video"
        Me.cmdStampaVideo.Location = New System.Drawing.Point(298, 3)
        Me.cmdStampaVideo.Name = "cmdStampaVideo"
        Me.cmdStampaVideo.NTSContextMenu = Nothing
        Me.cmdStampaVideo.Size = New System.Drawing.Size(70, 60)
        Me.cmdStampaVideo.TabIndex = 10
        Me.cmdStampaVideo.TabStop = False
        Me.cmdStampaVideo.Text = "Stampa video"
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
        Me.cmdRipristina.Location = New System.Drawing.Point(76, 3)
        Me.cmdRipristina.Name = "cmdRipristina"
        Me.cmdRipristina.NTSContextMenu = Nothing
        Me.cmdRipristina.Size = New System.Drawing.Size(70, 60)
        Me.cmdRipristina.TabIndex = 9
        Me.cmdRipristina.TabStop = False
        Me.cmdRipristina.Text = "Ripristina"
        '
        'cmdStampa
        '
        Me.cmdStampa.AllowFocus = False
        Me.cmdStampa.Appearance.Options.UseTextOptions = True
        Me.cmdStampa.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdStampa.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cmdStampa.Image = CType(resources.GetObject("cmdStampa.Image"), System.Drawing.Image)
        Me.cmdStampa.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdStampa.ImagePath = ""
        Me.cmdStampa.ImageText = "Stampa"
        Me.cmdStampa.Location = New System.Drawing.Point(225, 3)
        Me.cmdStampa.Name = "cmdStampa"
        Me.cmdStampa.NTSContextMenu = Nothing
        Me.cmdStampa.Size = New System.Drawing.Size(70, 60)
        Me.cmdStampa.TabIndex = 8
        Me.cmdStampa.TabStop = False
        Me.cmdStampa.Text = "Stampa"
        '
        'lbDesCasa
        '
        Me.lbDesCasa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDesCasa.BackColor = System.Drawing.Color.Transparent
        Me.lbDesCasa.Location = New System.Drawing.Point(599, 37)
        Me.lbDesCasa.Name = "lbDesCasa"
        Me.lbDesCasa.NTSDbField = ""
        Me.lbDesCasa.Size = New System.Drawing.Size(114, 29)
        Me.lbDesCasa.TabIndex = 7
        Me.lbDesCasa.Text = "Descr su più righe appare così"
        Me.lbDesCasa.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbDesCasa.Tooltip = ""
        Me.lbDesCasa.UseMnemonic = False
        '
        'lbNomeCassa
        '
        Me.lbNomeCassa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbNomeCassa.BackColor = System.Drawing.Color.Transparent
        Me.lbNomeCassa.Location = New System.Drawing.Point(599, 22)
        Me.lbNomeCassa.Name = "lbNomeCassa"
        Me.lbNomeCassa.NTSDbField = ""
        Me.lbNomeCassa.Size = New System.Drawing.Size(114, 13)
        Me.lbNomeCassa.TabIndex = 6
        Me.lbNomeCassa.Text = "Nome cassa"
        Me.lbNomeCassa.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbNomeCassa.Tooltip = ""
        Me.lbNomeCassa.UseMnemonic = False
        '
        'lbCassa
        '
        Me.lbCassa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCassa.BackColor = System.Drawing.Color.Transparent
        Me.lbCassa.Location = New System.Drawing.Point(597, 5)
        Me.lbCassa.Name = "lbCassa"
        Me.lbCassa.NTSDbField = ""
        Me.lbCassa.Size = New System.Drawing.Size(118, 13)
        Me.lbCassa.TabIndex = 4
        Me.lbCassa.Text = "Chiusura della cassa:"
        Me.lbCassa.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbCassa.Tooltip = ""
        Me.lbCassa.UseMnemonic = False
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
        Me.cmdEsci.Location = New System.Drawing.Point(719, 3)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.NTSContextMenu = Nothing
        Me.cmdEsci.Size = New System.Drawing.Size(70, 60)
        Me.cmdEsci.TabIndex = 3
        Me.cmdEsci.TabStop = False
        Me.cmdEsci.Text = "Esci"
        '
        'pnBottom
        '
        Me.pnBottom.AllowDrop = True
        Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottom.Appearance.Options.UseBackColor = True
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.fmContanti)
        Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(0, 328)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.NTSActiveTrasparency = True
        Me.pnBottom.Size = New System.Drawing.Size(526, 136)
        Me.pnBottom.TabIndex = 1
        Me.pnBottom.Text = "NtsPanel1"
        '
        'fmContanti
        '
        Me.fmContanti.AllowDrop = True
        Me.fmContanti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fmContanti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmContanti.Appearance.Options.UseBackColor = True
        Me.fmContanti.Controls.Add(Me.lbContantiDiff)
        Me.fmContanti.Controls.Add(Me.lbDiff)
        Me.fmContanti.Controls.Add(Me.lbTotaleCont)
        Me.fmContanti.Controls.Add(Me.lbTotale)
        Me.fmContanti.Controls.Add(Me.ed2e)
        Me.fmContanti.Controls.Add(Me.ed20e)
        Me.fmContanti.Controls.Add(Me.ed50e)
        Me.fmContanti.Controls.Add(Me.lb2e)
        Me.fmContanti.Controls.Add(Me.ed100e)
        Me.fmContanti.Controls.Add(Me.lb1e)
        Me.fmContanti.Controls.Add(Me.ed200e)
        Me.fmContanti.Controls.Add(Me.lb50c)
        Me.fmContanti.Controls.Add(Me.ed500e)
        Me.fmContanti.Controls.Add(Me.lb20c)
        Me.fmContanti.Controls.Add(Me.lb20e)
        Me.fmContanti.Controls.Add(Me.lb10c)
        Me.fmContanti.Controls.Add(Me.lb50e)
        Me.fmContanti.Controls.Add(Me.lb5c)
        Me.fmContanti.Controls.Add(Me.lb100e)
        Me.fmContanti.Controls.Add(Me.lb2c)
        Me.fmContanti.Controls.Add(Me.lb200e)
        Me.fmContanti.Controls.Add(Me.lb1c)
        Me.fmContanti.Controls.Add(Me.lb500e)
        Me.fmContanti.Controls.Add(Me.lb10e)
        Me.fmContanti.Controls.Add(Me.lb5e)
        Me.fmContanti.Controls.Add(Me.ed1e)
        Me.fmContanti.Controls.Add(Me.ed50c)
        Me.fmContanti.Controls.Add(Me.ed20c)
        Me.fmContanti.Controls.Add(Me.ed10c)
        Me.fmContanti.Controls.Add(Me.ed5c)
        Me.fmContanti.Controls.Add(Me.ed2c)
        Me.fmContanti.Controls.Add(Me.ed1c)
        Me.fmContanti.Controls.Add(Me.ed10e)
        Me.fmContanti.Controls.Add(Me.ed5e)
        Me.fmContanti.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmContanti.Location = New System.Drawing.Point(3, 4)
        Me.fmContanti.Name = "fmContanti"
        Me.fmContanti.Size = New System.Drawing.Size(523, 128)
        Me.fmContanti.TabIndex = 0
        Me.fmContanti.Text = "Contanti"
        '
        'lbContantiDiff
        '
        Me.lbContantiDiff.BackColor = System.Drawing.Color.Transparent
        Me.lbContantiDiff.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbContantiDiff.Location = New System.Drawing.Point(421, 92)
        Me.lbContantiDiff.Name = "lbContantiDiff"
        Me.lbContantiDiff.NTSDbField = ""
        Me.lbContantiDiff.Size = New System.Drawing.Size(105, 30)
        Me.lbContantiDiff.TabIndex = 32
        Me.lbContantiDiff.Text = "0"
        Me.lbContantiDiff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbContantiDiff.Tooltip = ""
        Me.lbContantiDiff.UseMnemonic = False
        '
        'lbDiff
        '
        Me.lbDiff.BackColor = System.Drawing.Color.Transparent
        Me.lbDiff.Location = New System.Drawing.Point(421, 73)
        Me.lbDiff.Name = "lbDiff"
        Me.lbDiff.NTSDbField = ""
        Me.lbDiff.Size = New System.Drawing.Size(105, 18)
        Me.lbDiff.TabIndex = 31
        Me.lbDiff.Text = "Differenza"
        Me.lbDiff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbDiff.Tooltip = ""
        Me.lbDiff.UseMnemonic = False
        '
        'lbTotaleCont
        '
        Me.lbTotaleCont.BackColor = System.Drawing.Color.Transparent
        Me.lbTotaleCont.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotaleCont.Location = New System.Drawing.Point(421, 41)
        Me.lbTotaleCont.Name = "lbTotaleCont"
        Me.lbTotaleCont.NTSDbField = ""
        Me.lbTotaleCont.Size = New System.Drawing.Size(105, 30)
        Me.lbTotaleCont.TabIndex = 30
        Me.lbTotaleCont.Text = "0"
        Me.lbTotaleCont.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbTotaleCont.Tooltip = ""
        Me.lbTotaleCont.UseMnemonic = False
        '
        'lbTotale
        '
        Me.lbTotale.BackColor = System.Drawing.Color.Transparent
        Me.lbTotale.Location = New System.Drawing.Point(421, 23)
        Me.lbTotale.Name = "lbTotale"
        Me.lbTotale.NTSDbField = ""
        Me.lbTotale.Size = New System.Drawing.Size(105, 17)
        Me.lbTotale.TabIndex = 29
        Me.lbTotale.Text = "Totale"
        Me.lbTotale.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbTotale.Tooltip = ""
        Me.lbTotale.UseMnemonic = False
        '
        'ed2e
        '
        Me.ed2e.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed2e.EditValue = "0"
        Me.ed2e.Location = New System.Drawing.Point(203, 58)
        Me.ed2e.Name = "ed2e"
        Me.ed2e.NTSDbField = ""
        Me.ed2e.NTSFormat = "0"
        Me.ed2e.NTSForzaVisZoom = False
        Me.ed2e.NTSOldValue = ""
        Me.ed2e.Properties.Appearance.Options.UseTextOptions = True
        Me.ed2e.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed2e.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed2e.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed2e.Properties.AutoHeight = False
        Me.ed2e.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ed2e.Properties.MaxLength = 65536
        Me.ed2e.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed2e.Size = New System.Drawing.Size(40, 30)
        Me.ed2e.TabIndex = 28
        '
        'ed20e
        '
        Me.ed20e.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed20e.EditValue = "0"
        Me.ed20e.Location = New System.Drawing.Point(37, 94)
        Me.ed20e.Name = "ed20e"
        Me.ed20e.NTSDbField = ""
        Me.ed20e.NTSFormat = "0"
        Me.ed20e.NTSForzaVisZoom = False
        Me.ed20e.NTSOldValue = ""
        Me.ed20e.Properties.Appearance.Options.UseTextOptions = True
        Me.ed20e.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed20e.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed20e.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed20e.Properties.AutoHeight = False
        Me.ed20e.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ed20e.Properties.MaxLength = 65536
        Me.ed20e.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed20e.Size = New System.Drawing.Size(40, 30)
        Me.ed20e.TabIndex = 2
        '
        'ed50e
        '
        Me.ed50e.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed50e.EditValue = "0"
        Me.ed50e.Location = New System.Drawing.Point(117, 94)
        Me.ed50e.Name = "ed50e"
        Me.ed50e.NTSDbField = ""
        Me.ed50e.NTSFormat = "0"
        Me.ed50e.NTSForzaVisZoom = False
        Me.ed50e.NTSOldValue = ""
        Me.ed50e.Properties.Appearance.Options.UseTextOptions = True
        Me.ed50e.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed50e.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed50e.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed50e.Properties.AutoHeight = False
        Me.ed50e.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ed50e.Properties.MaxLength = 65536
        Me.ed50e.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed50e.Size = New System.Drawing.Size(40, 30)
        Me.ed50e.TabIndex = 3
        '
        'lb2e
        '
        Me.lb2e.AutoSize = True
        Me.lb2e.BackColor = System.Drawing.Color.Transparent
        Me.lb2e.Location = New System.Drawing.Point(175, 66)
        Me.lb2e.Name = "lb2e"
        Me.lb2e.NTSDbField = ""
        Me.lb2e.Size = New System.Drawing.Size(22, 13)
        Me.lb2e.TabIndex = 27
        Me.lb2e.Text = "2 €"
        Me.lb2e.Tooltip = ""
        Me.lb2e.UseMnemonic = False
        '
        'ed100e
        '
        Me.ed100e.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed100e.EditValue = "0"
        Me.ed100e.Location = New System.Drawing.Point(203, 94)
        Me.ed100e.Name = "ed100e"
        Me.ed100e.NTSDbField = ""
        Me.ed100e.NTSFormat = "0"
        Me.ed100e.NTSForzaVisZoom = False
        Me.ed100e.NTSOldValue = ""
        Me.ed100e.Properties.Appearance.Options.UseTextOptions = True
        Me.ed100e.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed100e.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed100e.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed100e.Properties.AutoHeight = False
        Me.ed100e.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ed100e.Properties.MaxLength = 65536
        Me.ed100e.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed100e.Size = New System.Drawing.Size(40, 30)
        Me.ed100e.TabIndex = 4
        '
        'lb1e
        '
        Me.lb1e.AutoSize = True
        Me.lb1e.BackColor = System.Drawing.Color.Transparent
        Me.lb1e.Location = New System.Drawing.Point(89, 66)
        Me.lb1e.Name = "lb1e"
        Me.lb1e.NTSDbField = ""
        Me.lb1e.Size = New System.Drawing.Size(22, 13)
        Me.lb1e.TabIndex = 26
        Me.lb1e.Text = "1 €"
        Me.lb1e.Tooltip = ""
        Me.lb1e.UseMnemonic = False
        '
        'ed200e
        '
        Me.ed200e.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed200e.EditValue = "0"
        Me.ed200e.Location = New System.Drawing.Point(289, 94)
        Me.ed200e.Name = "ed200e"
        Me.ed200e.NTSDbField = ""
        Me.ed200e.NTSFormat = "0"
        Me.ed200e.NTSForzaVisZoom = False
        Me.ed200e.NTSOldValue = ""
        Me.ed200e.Properties.Appearance.Options.UseTextOptions = True
        Me.ed200e.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed200e.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed200e.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed200e.Properties.AutoHeight = False
        Me.ed200e.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ed200e.Properties.MaxLength = 65536
        Me.ed200e.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed200e.Size = New System.Drawing.Size(40, 30)
        Me.ed200e.TabIndex = 5
        '
        'lb50c
        '
        Me.lb50c.AutoSize = True
        Me.lb50c.BackColor = System.Drawing.Color.Transparent
        Me.lb50c.Location = New System.Drawing.Point(4, 66)
        Me.lb50c.Name = "lb50c"
        Me.lb50c.NTSDbField = ""
        Me.lb50c.Size = New System.Drawing.Size(27, 13)
        Me.lb50c.TabIndex = 25
        Me.lb50c.Text = "50 c"
        Me.lb50c.Tooltip = ""
        Me.lb50c.UseMnemonic = False
        '
        'ed500e
        '
        Me.ed500e.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed500e.EditValue = "0"
        Me.ed500e.Location = New System.Drawing.Point(375, 94)
        Me.ed500e.Name = "ed500e"
        Me.ed500e.NTSDbField = ""
        Me.ed500e.NTSFormat = "0"
        Me.ed500e.NTSForzaVisZoom = False
        Me.ed500e.NTSOldValue = ""
        Me.ed500e.Properties.Appearance.Options.UseTextOptions = True
        Me.ed500e.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed500e.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed500e.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed500e.Properties.AutoHeight = False
        Me.ed500e.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ed500e.Properties.MaxLength = 65536
        Me.ed500e.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed500e.Size = New System.Drawing.Size(40, 30)
        Me.ed500e.TabIndex = 6
        '
        'lb20c
        '
        Me.lb20c.AutoSize = True
        Me.lb20c.BackColor = System.Drawing.Color.Transparent
        Me.lb20c.Location = New System.Drawing.Point(342, 30)
        Me.lb20c.Name = "lb20c"
        Me.lb20c.NTSDbField = ""
        Me.lb20c.Size = New System.Drawing.Size(27, 13)
        Me.lb20c.TabIndex = 24
        Me.lb20c.Text = "20 c"
        Me.lb20c.Tooltip = ""
        Me.lb20c.UseMnemonic = False
        '
        'lb20e
        '
        Me.lb20e.AutoSize = True
        Me.lb20e.BackColor = System.Drawing.Color.Transparent
        Me.lb20e.Location = New System.Drawing.Point(3, 102)
        Me.lb20e.Name = "lb20e"
        Me.lb20e.NTSDbField = ""
        Me.lb20e.Size = New System.Drawing.Size(28, 13)
        Me.lb20e.TabIndex = 16
        Me.lb20e.Text = "20 €"
        Me.lb20e.Tooltip = ""
        Me.lb20e.UseMnemonic = False
        '
        'lb10c
        '
        Me.lb10c.AutoSize = True
        Me.lb10c.BackColor = System.Drawing.Color.Transparent
        Me.lb10c.Location = New System.Drawing.Point(256, 30)
        Me.lb10c.Name = "lb10c"
        Me.lb10c.NTSDbField = ""
        Me.lb10c.Size = New System.Drawing.Size(27, 13)
        Me.lb10c.TabIndex = 23
        Me.lb10c.Text = "10 c"
        Me.lb10c.Tooltip = ""
        Me.lb10c.UseMnemonic = False
        '
        'lb50e
        '
        Me.lb50e.AutoSize = True
        Me.lb50e.BackColor = System.Drawing.Color.Transparent
        Me.lb50e.Location = New System.Drawing.Point(83, 102)
        Me.lb50e.Name = "lb50e"
        Me.lb50e.NTSDbField = ""
        Me.lb50e.Size = New System.Drawing.Size(28, 13)
        Me.lb50e.TabIndex = 17
        Me.lb50e.Text = "50 €"
        Me.lb50e.Tooltip = ""
        Me.lb50e.UseMnemonic = False
        '
        'lb5c
        '
        Me.lb5c.AutoSize = True
        Me.lb5c.BackColor = System.Drawing.Color.Transparent
        Me.lb5c.Location = New System.Drawing.Point(176, 30)
        Me.lb5c.Name = "lb5c"
        Me.lb5c.NTSDbField = ""
        Me.lb5c.Size = New System.Drawing.Size(21, 13)
        Me.lb5c.TabIndex = 22
        Me.lb5c.Text = "5 c"
        Me.lb5c.Tooltip = ""
        Me.lb5c.UseMnemonic = False
        '
        'lb100e
        '
        Me.lb100e.AutoSize = True
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub
#End Region
End Class
