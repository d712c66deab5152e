Partial Class FRM__SPAR
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata utilizzando Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM__SPAR))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbStampa = New SytaVan.NTSBarButtonItem
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem
        Me.tlbStampaGriglia = New SytaVan.NTSBarButtonItem
        Me.tlbElabora = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbCambioDitta = New SytaVan.NTSBarButtonItem
        Me.tlbOrderByDescr = New SytaVan.NTSBarButtonItem
        Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.pnSpar = New SytaVan.NTSPanel
        Me.cmdZoomStampe = New SytaVan.NTSButton
        Me.cmdNuovaStampa = New SytaVan.NTSButton
        Me.cmdRicarica = New SytaVan.NTSButton
        Me.cbParstag = New SytaVan.NTSComboBox
        Me.lbParstag = New SytaVan.NTSLabel
        Me.fmFiltri = New SytaVan.NTSGroupBox
        Me.pnPag1 = New SytaVan.NTSPanel
        Me.lbs5 = New SytaVan.NTSLabel
        Me.edPz_Vals5 = New SytaVan.NTSTextBoxStr
        Me.cbPz_Ops5 = New SytaVan.NTSComboBox
        Me.edPz_Descams5 = New SytaVan.NTSTextBoxStr
        Me.lbs4 = New SytaVan.NTSLabel
        Me.edPz_Vals4 = New SytaVan.NTSTextBoxStr
        Me.cbPz_Ops4 = New SytaVan.NTSComboBox
        Me.edPz_Descams4 = New SytaVan.NTSTextBoxStr
        Me.lbs3 = New SytaVan.NTSLabel
        Me.edPz_Vals3 = New SytaVan.NTSTextBoxStr
        Me.cbPz_Ops3 = New SytaVan.NTSComboBox
        Me.edPz_Descams3 = New SytaVan.NTSTextBoxStr
        Me.lbs2 = New SytaVan.NTSLabel
        Me.edPz_Vals2 = New SytaVan.NTSTextBoxStr
        Me.cbPz_Ops2 = New SytaVan.NTSComboBox
        Me.edPz_Descams2 = New SytaVan.NTSTextBoxStr
        Me.lbs1 = New SytaVan.NTSLabel
        Me.edPz_Vals1 = New SytaVan.NTSTextBoxStr
        Me.cbPz_Ops1 = New SytaVan.NTSComboBox
        Me.edPz_Descams1 = New SytaVan.NTSTextBoxStr
        Me.lbSubQuery = New SytaVan.NTSLabel
        Me.lb15 = New SytaVan.NTSLabel
        Me.edPz_Val15 = New SytaVan.NTSTextBoxStr
        Me.lb6 = New SytaVan.NTSLabel
        Me.edPz_Val14 = New SytaVan.NTSTextBoxStr
        Me.lb14 = New SytaVan.NTSLabel
        Me.cbPz_Op9 = New SytaVan.NTSComboBox
        Me.edPz_Val13 = New SytaVan.NTSTextBoxStr
        Me.edPz_Descam6 = New SytaVan.NTSTextBoxStr
        Me.cbPz_Op10 = New SytaVan.NTSComboBox
        Me.edPz_Descam7 = New SytaVan.NTSTextBoxStr
        Me.lb5 = New SytaVan.NTSLabel
        Me.edPz_Val12 = New SytaVan.NTSTextBoxStr
        Me.lb8 = New SytaVan.NTSLabel
        Me.lb4 = New SytaVan.NTSLabel
        Me.edPz_Val9 = New SytaVan.NTSTextBoxStr
        Me.edPz_Descam8 = New SytaVan.NTSTextBoxStr
        Me.edPz_Val11 = New SytaVan.NTSTextBoxStr
        Me.lb13 = New SytaVan.NTSLabel
        Me.edPz_Val10 = New SytaVan.NTSTextBoxStr
        Me.lb3 = New SytaVan.NTSLabel
        Me.cbPz_Op15 = New SytaVan.NTSComboBox
        Me.lb7 = New SytaVan.NTSLabel
        Me.cbPz_Op14 = New SytaVan.NTSComboBox
        Me.lb2 = New SytaVan.NTSLabel
        Me.cbPz_Op13 = New SytaVan.NTSComboBox
        Me.cbPz_Op6 = New SytaVan.NTSComboBox
        Me.cbPz_Op12 = New SytaVan.NTSComboBox
        Me.lb1 = New SytaVan.NTSLabel
        Me.cbPz_Op11 = New SytaVan.NTSComboBox
        Me.cbPz_Op7 = New SytaVan.NTSComboBox
        Me.lb12 = New SytaVan.NTSLabel
        Me.edPz_Val5 = New SytaVan.NTSTextBoxStr
        Me.cbPz_Op8 = New SytaVan.NTSComboBox
        Me.edPz_Descam9 = New SytaVan.NTSTextBoxStr
        Me.edPz_Val4 = New SytaVan.NTSTextBoxStr
        Me.edPz_Descam14 = New SytaVan.NTSTextBoxStr
        Me.edPz_Val6 = New SytaVan.NTSTextBoxStr
        Me.edPz_Val3 = New SytaVan.NTSTextBoxStr
        Me.lb11 = New SytaVan.NTSLabel
        Me.edPz_Val8 = New SytaVan.NTSTextBoxStr
        Me.edPz_Val2 = New SytaVan.NTSTextBoxStr
        Me.edPz_Descam15 = New SytaVan.NTSTextBoxStr
        Me.edPz_Val7 = New SytaVan.NTSTextBoxStr
        Me.edPz_Val1 = New SytaVan.NTSTextBoxStr
        Me.edPz_Descam13 = New SytaVan.NTSTextBoxStr
        Me.cbPz_Op5 = New SytaVan.NTSComboBox
        Me.cbPz_Op4 = New SytaVan.NTSComboBox
        Me.edPz_Descam12 = New SytaVan.NTSTextBoxStr
        Me.cbPz_Op3 = New SytaVan.NTSComboBox
        Me.cbPz_Op2 = New SytaVan.NTSComboBox
        Me.edPz_Descam10 = New SytaVan.NTSTextBoxStr
        Me.cbPz_Op1 = New SytaVan.NTSComboBox
        Me.edPz_Descam11 = New SytaVan.NTSTextBoxStr
        Me.lb10 = New SytaVan.NTSLabel
        Me.edPz_Descam5 = New SytaVan.NTSTextBoxStr
        Me.lb9 = New SytaVan.NTSLabel
        Me.edPz_Descam4 = New SytaVan.NTSTextBoxStr
        Me.edPz_Descam3 = New SytaVan.NTSTextBoxStr
        Me.edPz_Descam2 = New SytaVan.NTSTextBoxStr
        Me.edPz_Descam1 = New SytaVan.NTSTextBoxStr
        Me.edDisplayfiltriS = New SytaVan.NTSMemoBox
        Me.edPz_strOprel2 = New SytaVan.NTSTextBoxStr
        Me.edPz_strOprel = New SytaVan.NTSTextBoxStr
        Me.edDisplayfiltri = New SytaVan.NTSMemoBox
        Me.lbPz_Val1 = New SytaVan.NTSLabel
        Me.lbPz_Descam1 = New SytaVan.NTSLabel
        Me.lbPz_Op1 = New SytaVan.NTSLabel
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnSpar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnSpar.SuspendLayout()
        CType(Me.cbParstag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmFiltri.SuspendLayout()
        CType(Me.pnPag1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPag1.SuspendLayout()
        CType(Me.edPz_Vals5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Ops5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descams5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Vals4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Ops4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descams4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Vals3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Ops3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descams3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Vals2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Ops2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descams2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Vals1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Ops1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descams1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Val15.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Val14.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Op9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Val13.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descam6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Op10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descam7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Val12.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Val9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descam8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Val11.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Val10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Op15.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Op14.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Op13.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Op6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Op12.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Op11.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Op7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Val5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Op8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descam9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Val4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descam14.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Val6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Val3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Val8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Val2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descam15.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Val7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Val1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descam13.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Op5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Op4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descam12.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Op3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Op2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descam10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPz_Op1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descam11.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descam5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descam4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descam3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descam2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_Descam1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDisplayfiltriS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_strOprel2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPz_strOprel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDisplayfiltri.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(231, Byte), Integer))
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbStampa, Me.tlbStampaVideo, Me.tlbStampaGriglia, Me.tlbElabora, Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti, Me.tlbCambioDitta, Me.tlbOrderByDescr, Me.tlbImpostaStampante, Me.tlbZoom})
        Me.NtsBarManager1.MaxItemId = 11
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaGriglia), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbElabora), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.GlyphPath = ""
        Me.tlbStampa.Id = 0
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "StampaVideo"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.GlyphPath = ""
        Me.tlbStampaVideo.Id = 1
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
        '
        'tlbStampaGriglia
        '
        Me.tlbStampaGriglia.Caption = "StampaGriglia"
        Me.tlbStampaGriglia.Glyph = CType(resources.GetObject("tlbStampaGriglia.Glyph"), System.Drawing.Image)
        Me.tlbStampaGriglia.GlyphPath = ""
        Me.tlbStampaGriglia.Id = 2
        Me.tlbStampaGriglia.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F11)
        Me.tlbStampaGriglia.Name = "tlbStampaGriglia"
        Me.tlbStampaGriglia.Visible = True
        '
        'tlbElabora
        '
        Me.tlbElabora.Caption = "Elabora"
        Me.tlbElabora.Glyph = CType(resources.GetObject("tlbElabora.Glyph"), System.Drawing.Image)
        Me.tlbElabora.GlyphPath = ""
        Me.tlbElabora.Id = 3
        Me.tlbElabora.Name = "tlbElabora"
        Me.tlbElabora.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 10
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 7
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCambioDitta), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrderByDescr), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante, True)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbCambioDitta
        '
        Me.tlbCambioDitta.Caption = "CambioDitta"
        Me.tlbCambioDitta.GlyphPath = ""
        Me.tlbCambioDitta.Id = 8
        Me.tlbCambioDitta.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys))
        Me.tlbCambioDitta.Name = "tlbCambioDitta"
        Me.tlbCambioDitta.Visible = True
        '
        'tlbOrderByDescr
        '
        Me.tlbOrderByDescr.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tlbOrderByDescr.Caption = "Ordina per Descrizione"
        Me.tlbOrderByDescr.GlyphPath = ""
        Me.tlbOrderByDescr.Id = 8
        Me.tlbOrderByDescr.Name = "tlbOrderByDescr"
        Me.tlbOrderByDescr.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "ImpostaStampante"
        Me.tlbImpostaStampante.GlyphPath = ""
        Me.tlbImpostaStampante.Id = 9
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 5
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 6
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'pnSpar
        '
        Me.pnSpar.AllowDrop = True
        Me.pnSpar.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnSpar.Appearance.Options.UseBackColor = True
        Me.pnSpar.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnSpar.Controls.Add(Me.cmdZoomStampe)
        Me.pnSpar.Controls.Add(Me.cmdNuovaStampa)
        Me.pnSpar.Controls.Add(Me.cmdRicarica)
        Me.pnSpar.Controls.Add(Me.cbParstag)
        Me.pnSpar.Controls.Add(Me.lbParstag)
        Me.pnSpar.Controls.Add(Me.fmFiltri)
        Me.pnSpar.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnSpar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnSpar.Location = New System.Drawing.Point(0, 30)
        Me.pnSpar.Name = "pnSpar"
        Me.pnSpar.NTSActiveTrasparency = True
        Me.pnSpar.Size = New System.Drawing.Size(654, 524)
        Me.pnSpar.TabIndex = 9
        Me.pnSpar.Text = "NtsPanel1"
        '
        'cmdZoomStampe
        '
        Me.cmdZoomStampe.ImagePath = ""
        Me.cmdZoomStampe.ImageText = ""
        Me.cmdZoomStampe.Location = New System.Drawing.Point(348, 4)
        Me.cmdZoomStampe.Name = "cmdZoomStampe"
        Me.cmdZoomStampe.NTSContextMenu = Nothing
        Me.cmdZoomStampe.Size = New System.Drawing.Size(24, 24)
        Me.cmdZoomStampe.TabIndex = 14
        Me.cmdZoomStampe.Text = "..."
        '
        'cmdNuovaStampa
        '
        Me.cmdNuovaStampa.ImagePath = ""
        Me.cmdNuovaStampa.ImageText = ""
        Me.cmdNuovaStampa.Location = New System.Drawing.Point(484, 4)
        Me.cmdNuovaStampa.Name = "cmdNuovaStampa"
        Me.cmdNuovaStampa.NTSContextMenu = Nothing
        Me.cmdNuovaStampa.Size = New System.Drawing.Size(158, 24)
        Me.cmdNuovaStampa.TabIndex = 13
        Me.cmdNuovaStampa.Text = "&Imposta nuova stampa"
        '
        'cmdRicarica
        '
        Me.cmdRicarica.ImagePath = ""
        Me.cmdRicarica.ImageText = ""
        Me.cmdRicarica.Location = New System.Drawing.Point(378, 4)
        Me.cmdRicarica.Name = "cmdRicarica"
        Me.cmdRicarica.NTSContextMenu = Nothing
        Me.cmdRicarica.Size = New System.Drawing.Size(100, 24)
        Me.cmdRicarica.TabIndex = 12
        Me.cmdRicarica.Text = "&Ricarica lista"
        '
        'cbParstag
        '
        Me.cbParstag.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbParstag.DataSource = Nothing
        Me.cbParstag.DisplayMember = ""
        Me.cbParstag.Location = New System.Drawing.Point(114, 4)
        Me.cbParstag.Name = "cbParstag"
        Me.cbParstag.NTSDbField = ""
        Me.cbParstag.Properties.AutoHeight = False
        Me.cbParstag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbParstag.Properties.DropDownRows = 30
        Me.cbParstag.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbParstag.SelectedValue = ""
        Me.cbParstag.Size = New System.Drawing.Size(228, 24)
        Me.cbParstag.TabIndex = 11
        Me.cbParstag.ValueMember = ""
        '
        'lbParstag
        '
        Me.lbParstag.AutoSize = True
        Me.lbParstag.BackColor = System.Drawing.Color.Transparent
        Me.lbParstag.Location = New System.Drawing.Point(12, 10)
        Me.lbParstag.Name = "lbParstag"
        Me.lbParstag.NTSDbField = ""
        Me.lbParstag.Size = New System.Drawing.Size(96, 13)
        Me.lbParstag.TabIndex = 10
        Me.lbParstag.Text = "Formato di stampa"
        Me.lbParstag.Tooltip = ""
        Me.lbParstag.UseMnemonic = False
        '
        'fmFiltri
        '
        Me.fmFiltri.AllowDrop = True
        Me.fmFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmFiltri.Appearance.Options.UseBackColor = True
        Me.fmFiltri.Controls.Add(Me.pnPag1)
        Me.fmFiltri.Controls.Add(Me.edDisplayfiltriS)
        Me.fmFiltri.Controls.Add(Me.edPz_strOprel2)
        Me.fmFiltri.Controls.Add(Me.edPz_strOprel)
        Me.fmFiltri.Controls.Add(Me.edDisplayfiltri)
        Me.fmFiltri.Controls.Add(Me.lbPz_Val1)
        Me.fmFiltri.Controls.Add(Me.lbPz_Descam1)
        Me.fmFiltri.Controls.Add(Me.lbPz_Op1)
        Me.fmFiltri.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmFiltri.Location = New System.Drawing.Point(12, 32)
        Me.fmFiltri.Name = "fmFiltri"
        Me.fmFiltri.Size = New System.Drawing.Size(630, 489)
        Me.fmFiltri.TabIndex = 9
        Me.fmFiltri.Text = "FILTRI UTENTE:"
        '
        'pnPag1
        '
        Me.pnPag1.AllowDrop = True
        Me.pnPag1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnPag1.Appearance.Options.UseBackColor = True
        Me.pnPag1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnPag1.Controls.Add(Me.lbs5)
        Me.pnPag1.Controls.Add(Me.edPz_Vals5)
        Me.pnPag1.Controls.Add(Me.cbPz_Ops5)
        Me.pnPag1.Controls.Add(Me.edPz_Descams5)
        Me.pnPag1.Controls.Add(Me.lbs4)
        Me.pnPag1.Controls.Add(Me.edPz_Vals4)
        Me.pnPag1.Controls.Add(Me.cbPz_Ops4)
        Me.pnPag1.Controls.Add(Me.edPz_Descams4)
        Me.pnPag1.Controls.Add(Me.lbs3)
        Me.pnPag1.Controls.Add(Me.edPz_Vals3)
        Me.pnPag1.Controls.Add(Me.cbPz_Ops3)
        Me.pnPag1.Controls.Add(Me.edPz_Descams3)
        Me.pnPag1.Controls.Add(Me.lbs2)
        Me.pnPag1.Controls.Add(Me.edPz_Vals2)
        Me.pnPag1.Controls.Add(Me.cbPz_Ops2)
        Me.pnPag1.Controls.Add(Me.edPz_Descams2)
        Me.pnPag1.Controls.Add(Me.lbs1)
        Me.pnPag1.Controls.Add(Me.edPz_Vals1)
        Me.pnPag1.Controls.Add(Me.cbPz_Ops1)
        Me.pnPag1.Controls.Add(Me.edPz_Descams1)
        Me.pnPag1.Controls.Add(Me.lbSubQuery)
        Me.pnPag1.Controls.Add(Me.lb15)
        Me.pnPag1.Controls.Add(Me.edPz_Val15)
        Me.pnPag1.Controls.Add(Me.lb6)
        Me.pnPag1.Controls.Add(Me.edPz_Val14)
        Me.pnPag1.Controls.Add(Me.lb14)
        Me.pnPag1.Controls.Add(Me.cbPz_Op9)
        Me.pnPag1.Controls.Add(Me.edPz_Val13)
        Me.pnPag1.Controls.Add(Me.edPz_Descam6)
        Me.pnPag1.Controls.Add(Me.cbPz_Op10)
        Me.pnPag1.Controls.Add(Me.edPz_Descam7)
        Me.pnPag1.Controls.Add(Me.lb5)
        Me.pnPag1.Controls.Add(Me.edPz_Val12)
        Me.pnPag1.Controls.Add(Me.lb8)
        Me.pnPag1.Controls.Add(Me.lb4)
        Me.pnPag1.Controls.Add(Me.edPz_Val9)
        Me.pnPag1.Controls.Add(Me.edPz_Descam8)
        Me.pnPag1.Controls.Add(Me.edPz_Val11)
        Me.pnPag1.Controls.Add(Me.lb13)
        Me.pnPag1.Controls.Add(Me.edPz_Val10)
        Me.pnPag1.Controls.Add(Me.lb3)
        Me.pnPag1.Controls.Add(Me.cbPz_Op15)
        Me.pnPag1.Controls.Add(Me.lb7)
        Me.pnPag1.Controls.Add(Me.cbPz_Op14)
        Me.pnPag1.Controls.Add(Me.lb2)
        Me.pnPag1.Controls.Add(Me.cbPz_Op13)
        Me.pnPag1.Controls.Add(Me.cbPz_Op6)
        Me.pnPag1.Controls.Add(Me.cbPz_Op12)
        Me.pnPag1.Controls.Add(Me.lb1)
        Me.pnPag1.Controls.Add(Me.cbPz_Op11)
        Me.pnPag1.Controls.Add(Me.cbPz_Op7)
        Me.pnPag1.Controls.Add(Me.lb12)
        Me.pnPag1.Controls.Add(Me.edPz_Val5)
        Me.pnPag1.Controls.Add(Me.cbPz_Op8)
        Me.pnPag1.Controls.Add(Me.edPz_Descam9)
        Me.pnPag1.Controls.Add(Me.edPz_Val4)
        Me.pnPag1.Controls.Add(Me.edPz_Descam14)
        Me.pnPag1.Controls.Add(Me.edPz_Val6)
        Me.pnPag1.Controls.Add(Me.edPz_Val3)
        Me.pnPag1.Controls.Add(Me.lb11)
        Me.pnPag1.Controls.Add(Me.edPz_Val8)
        Me.pnPag1.Controls.Add(Me.edPz_Val2)
        Me.pnPag1.Controls.Add(Me.edPz_Descam15)
        Me.pnPag1.Controls.Add(Me.edPz_Val7)
        Me.pnPag1.Controls.Add(Me.edPz_Val1)
        Me.pnPag1.Controls.Add(Me.edPz_Descam13)
        Me.pnPag1.Controls.Add(Me.cbPz_Op5)
        Me.pnPag1.Controls.Add(Me.cbPz_Op4)
        Me.pnPag1.Controls.Add(Me.edPz_Descam12)
        Me.pnPag1.Controls.Add(Me.cbPz_Op3)
        Me.pnPag1.Controls.Add(Me.cbPz_Op2)
        Me.pnPag1.Controls.Add(Me.edPz_Descam10)
        Me.pnPag1.Controls.Add(Me.cbPz_Op1)
        Me.pnPag1.Controls.Add(Me.edPz_Descam11)
        Me.pnPag1.Controls.Add(Me.lb10)
        Me.pnPag1.Controls.Add(Me.edPz_Descam5)
        Me.pnPag1.Controls.Add(Me.lb9)
        Me.pnPag1.Controls.Add(Me.edPz_Descam4)
        Me.pnPag1.Controls.Add(Me.edPz_Descam3)
        Me.pnPag1.Controls.Add(Me.edPz_Descam2)
        Me.pnPag1.Controls.Add(Me.edPz_Descam1)
        Me.pnPag1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPag1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPag1.Location = New System.Drawing.Point(2, 20)
        Me.pnPag1.Name = "pnPag1"
        Me.pnPag1.NTSActiveTrasparency = True
        Me.pnPag1.Size = New System.Drawing.Size(626, 467)
        Me.pnPag1.TabIndex = 6
        Me.pnPag1.Text = "NtsPanel1"
        '
        'lbs5
        '
        Me.lbs5.AutoSize = True
        Me.lbs5.BackColor = System.Drawing.Color.Transparent
        Me.lbs5.Location = New System.Drawing.Point(9, 444)
        Me.lbs5.Name = "lbs5"
        Me.lbs5.NTSDbField = ""
        Me.lbs5.Size = New System.Drawing.Size(13, 13)
        Me.lbs5.TabIndex = 86
        Me.lbs5.Text = "5"
        Me.lbs5.Tooltip = ""
        Me.lbs5.UseMnemonic = False
        '
        'edPz_Vals5
        '
        Me.edPz_Vals5.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Vals5.Location = New System.Drawing.Point(454, 441)
        Me.edPz_Vals5.Name = "edPz_Vals5"
        Me.edPz_Vals5.NTSDbField = ""
        Me.edPz_Vals5.NTSForzaVisZoom = False
        Me.edPz_Vals5.NTSOldValue = ""
        Me.edPz_Vals5.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Vals5.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Vals5.Properties.AutoHeight = False
        Me.edPz_Vals5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Vals5.Properties.MaxLength = 65536
        Me.edPz_Vals5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Vals5.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Vals5.TabIndex = 85
        '
        'cbPz_Ops5
        '
        Me.cbPz_Ops5.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Ops5.DataSource = Nothing
        Me.cbPz_Ops5.DisplayMember = ""
        Me.cbPz_Ops5.Location = New System.Drawing.Point(358, 441)
        Me.cbPz_Ops5.Name = "cbPz_Ops5"
        Me.cbPz_Ops5.NTSDbField = ""
        Me.cbPz_Ops5.Properties.AutoHeight = False
        Me.cbPz_Ops5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Ops5.Properties.DropDownRows = 30
        Me.cbPz_Ops5.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Ops5.SelectedValue = ""
        Me.cbPz_Ops5.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Ops5.TabIndex = 84
        Me.cbPz_Ops5.ValueMember = ""
        '
        'edPz_Descams5
        '
        Me.edPz_Descams5.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Descams5.Enabled = False
        Me.edPz_Descams5.Location = New System.Drawing.Point(25, 441)
        Me.edPz_Descams5.Name = "edPz_Descams5"
        Me.edPz_Descams5.NTSDbField = ""
        Me.edPz_Descams5.NTSForzaVisZoom = False
        Me.edPz_Descams5.NTSOldValue = ""
        Me.edPz_Descams5.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descams5.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descams5.Properties.AutoHeight = False
        Me.edPz_Descams5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descams5.Properties.MaxLength = 65536
        Me.edPz_Descams5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descams5.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descams5.TabIndex = 83
        '
        'lbs4
        '
        Me.lbs4.AutoSize = True
        Me.lbs4.BackColor = System.Drawing.Color.Transparent
        Me.lbs4.Location = New System.Drawing.Point(9, 422)
        Me.lbs4.Name = "lbs4"
        Me.lbs4.NTSDbField = ""
        Me.lbs4.Size = New System.Drawing.Size(13, 13)
        Me.lbs4.TabIndex = 82
        Me.lbs4.Text = "4"
        Me.lbs4.Tooltip = ""
        Me.lbs4.UseMnemonic = False
        '
        'edPz_Vals4
        '
        Me.edPz_Vals4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Vals4.Location = New System.Drawing.Point(454, 419)
        Me.edPz_Vals4.Name = "edPz_Vals4"
        Me.edPz_Vals4.NTSDbField = ""
        Me.edPz_Vals4.NTSForzaVisZoom = False
        Me.edPz_Vals4.NTSOldValue = ""
        Me.edPz_Vals4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Vals4.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Vals4.Properties.AutoHeight = False
        Me.edPz_Vals4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Vals4.Properties.MaxLength = 65536
        Me.edPz_Vals4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Vals4.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Vals4.TabIndex = 81
        '
        'cbPz_Ops4
        '
        Me.cbPz_Ops4.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Ops4.DataSource = Nothing
        Me.cbPz_Ops4.DisplayMember = ""
        Me.cbPz_Ops4.Location = New System.Drawing.Point(358, 419)
        Me.cbPz_Ops4.Name = "cbPz_Ops4"
        Me.cbPz_Ops4.NTSDbField = ""
        Me.cbPz_Ops4.Properties.AutoHeight = False
        Me.cbPz_Ops4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Ops4.Properties.DropDownRows = 30
        Me.cbPz_Ops4.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Ops4.SelectedValue = ""
        Me.cbPz_Ops4.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Ops4.TabIndex = 80
        Me.cbPz_Ops4.ValueMember = ""
        '
        'edPz_Descams4
        '
        Me.edPz_Descams4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Descams4.Enabled = False
        Me.edPz_Descams4.Location = New System.Drawing.Point(25, 419)
        Me.edPz_Descams4.Name = "edPz_Descams4"
        Me.edPz_Descams4.NTSDbField = ""
        Me.edPz_Descams4.NTSForzaVisZoom = False
        Me.edPz_Descams4.NTSOldValue = ""
        Me.edPz_Descams4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descams4.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descams4.Properties.AutoHeight = False
        Me.edPz_Descams4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descams4.Properties.MaxLength = 65536
        Me.edPz_Descams4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descams4.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descams4.TabIndex = 79
        '
        'lbs3
        '
        Me.lbs3.AutoSize = True
        Me.lbs3.BackColor = System.Drawing.Color.Transparent
        Me.lbs3.Location = New System.Drawing.Point(9, 400)
        Me.lbs3.Name = "lbs3"
        Me.lbs3.NTSDbField = ""
        Me.lbs3.Size = New System.Drawing.Size(13, 13)
        Me.lbs3.TabIndex = 78
        Me.lbs3.Text = "3"
        Me.lbs3.Tooltip = ""
        Me.lbs3.UseMnemonic = False
        '
        'edPz_Vals3
        '
        Me.edPz_Vals3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Vals3.Location = New System.Drawing.Point(454, 397)
        Me.edPz_Vals3.Name = "edPz_Vals3"
        Me.edPz_Vals3.NTSDbField = ""
        Me.edPz_Vals3.NTSForzaVisZoom = False
        Me.edPz_Vals3.NTSOldValue = ""
        Me.edPz_Vals3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Vals3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Vals3.Properties.AutoHeight = False
        Me.edPz_Vals3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Vals3.Properties.MaxLength = 65536
        Me.edPz_Vals3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Vals3.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Vals3.TabIndex = 77
        '
        'cbPz_Ops3
        '
        Me.cbPz_Ops3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Ops3.DataSource = Nothing
        Me.cbPz_Ops3.DisplayMember = ""
        Me.cbPz_Ops3.Location = New System.Drawing.Point(358, 397)
        Me.cbPz_Ops3.Name = "cbPz_Ops3"
        Me.cbPz_Ops3.NTSDbField = ""
        Me.cbPz_Ops3.Properties.AutoHeight = False
        Me.cbPz_Ops3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Ops3.Properties.DropDownRows = 30
        Me.cbPz_Ops3.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Ops3.SelectedValue = ""
        Me.cbPz_Ops3.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Ops3.TabIndex = 76
        Me.cbPz_Ops3.ValueMember = ""
        '
        'edPz_Descams3
        '
        Me.edPz_Descams3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Descams3.Enabled = False
        Me.edPz_Descams3.Location = New System.Drawing.Point(25, 397)
        Me.edPz_Descams3.Name = "edPz_Descams3"
        Me.edPz_Descams3.NTSDbField = ""
        Me.edPz_Descams3.NTSForzaVisZoom = False
        Me.edPz_Descams3.NTSOldValue = ""
        Me.edPz_Descams3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descams3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descams3.Properties.AutoHeight = False
        Me.edPz_Descams3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descams3.Properties.MaxLength = 65536
        Me.edPz_Descams3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descams3.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descams3.TabIndex = 75
        '
        'lbs2
        '
        Me.lbs2.AutoSize = True
        Me.lbs2.BackColor = System.Drawing.Color.Transparent
        Me.lbs2.Location = New System.Drawing.Point(9, 378)
        Me.lbs2.Name = "lbs2"
        Me.lbs2.NTSDbField = ""
        Me.lbs2.Size = New System.Drawing.Size(13, 13)
        Me.lbs2.TabIndex = 74
        Me.lbs2.Text = "2"
        Me.lbs2.Tooltip = ""
        Me.lbs2.UseMnemonic = False
        '
        'edPz_Vals2
        '
        Me.edPz_Vals2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Vals2.Location = New System.Drawing.Point(454, 375)
        Me.edPz_Vals2.Name = "edPz_Vals2"
        Me.edPz_Vals2.NTSDbField = ""
        Me.edPz_Vals2.NTSForzaVisZoom = False
        Me.edPz_Vals2.NTSOldValue = ""
        Me.edPz_Vals2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Vals2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Vals2.Properties.AutoHeight = False
        Me.edPz_Vals2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Vals2.Properties.MaxLength = 65536
        Me.edPz_Vals2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Vals2.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Vals2.TabIndex = 73
        '
        'cbPz_Ops2
        '
        Me.cbPz_Ops2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Ops2.DataSource = Nothing
        Me.cbPz_Ops2.DisplayMember = ""
        Me.cbPz_Ops2.Location = New System.Drawing.Point(358, 375)
        Me.cbPz_Ops2.Name = "cbPz_Ops2"
        Me.cbPz_Ops2.NTSDbField = ""
        Me.cbPz_Ops2.Properties.AutoHeight = False
        Me.cbPz_Ops2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Ops2.Properties.DropDownRows = 30
        Me.cbPz_Ops2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Ops2.SelectedValue = ""
        Me.cbPz_Ops2.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Ops2.TabIndex = 72
        Me.cbPz_Ops2.ValueMember = ""
        '
        'edPz_Descams2
        '
        Me.edPz_Descams2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Descams2.Enabled = False
        Me.edPz_Descams2.Location = New System.Drawing.Point(25, 375)
        Me.edPz_Descams2.Name = "edPz_Descams2"
        Me.edPz_Descams2.NTSDbField = ""
        Me.edPz_Descams2.NTSForzaVisZoom = False
        Me.edPz_Descams2.NTSOldValue = ""
        Me.edPz_Descams2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descams2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descams2.Properties.AutoHeight = False
        Me.edPz_Descams2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descams2.Properties.MaxLength = 65536
        Me.edPz_Descams2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descams2.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descams2.TabIndex = 71
        '
        'lbs1
        '
        Me.lbs1.AutoSize = True
        Me.lbs1.BackColor = System.Drawing.Color.Transparent
        Me.lbs1.Location = New System.Drawing.Point(9, 356)
        Me.lbs1.Name = "lbs1"
        Me.lbs1.NTSDbField = ""
        Me.lbs1.Size = New System.Drawing.Size(13, 13)
        Me.lbs1.TabIndex = 70
        Me.lbs1.Text = "1"
        Me.lbs1.Tooltip = ""
        Me.lbs1.UseMnemonic = False
        '
        'edPz_Vals1
        '
        Me.edPz_Vals1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Vals1.Location = New System.Drawing.Point(454, 353)
        Me.edPz_Vals1.Name = "edPz_Vals1"
        Me.edPz_Vals1.NTSDbField = ""
        Me.edPz_Vals1.NTSForzaVisZoom = False
        Me.edPz_Vals1.NTSOldValue = ""
        Me.edPz_Vals1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Vals1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Vals1.Properties.AutoHeight = False
        Me.edPz_Vals1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Vals1.Properties.MaxLength = 65536
        Me.edPz_Vals1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Vals1.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Vals1.TabIndex = 69
        '
        'cbPz_Ops1
        '
        Me.cbPz_Ops1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Ops1.DataSource = Nothing
        Me.cbPz_Ops1.DisplayMember = ""
        Me.cbPz_Ops1.Location = New System.Drawing.Point(358, 353)
        Me.cbPz_Ops1.Name = "cbPz_Ops1"
        Me.cbPz_Ops1.NTSDbField = ""
        Me.cbPz_Ops1.Properties.AutoHeight = False
        Me.cbPz_Ops1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Ops1.Properties.DropDownRows = 30
        Me.cbPz_Ops1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Ops1.SelectedValue = ""
        Me.cbPz_Ops1.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Ops1.TabIndex = 68
        Me.cbPz_Ops1.ValueMember = ""
        '
        'edPz_Descams1
        '
        Me.edPz_Descams1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Descams1.Enabled = False
        Me.edPz_Descams1.Location = New System.Drawing.Point(25, 353)
        Me.edPz_Descams1.Name = "edPz_Descams1"
        Me.edPz_Descams1.NTSDbField = ""
        Me.edPz_Descams1.NTSForzaVisZoom = False
        Me.edPz_Descams1.NTSOldValue = ""
        Me.edPz_Descams1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descams1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descams1.Properties.AutoHeight = False
        Me.edPz_Descams1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descams1.Properties.MaxLength = 65536
        Me.edPz_Descams1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descams1.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descams1.TabIndex = 67
        '
        'lbSubQuery
        '
        Me.lbSubQuery.AutoSize = True
        Me.lbSubQuery.BackColor = System.Drawing.Color.Transparent
        Me.lbSubQuery.Location = New System.Drawing.Point(3, 337)
        Me.lbSubQuery.Name = "lbSubQuery"
        Me.lbSubQuery.NTSDbField = ""
        Me.lbSubQuery.Size = New System.Drawing.Size(99, 13)
        Me.lbSubQuery.TabIndex = 66
        Me.lbSubQuery.Text = "FILTRI SUBQUERY:"
        Me.lbSubQuery.Tooltip = ""
        Me.lbSubQuery.UseMnemonic = False
        '
        'lb15
        '
        Me.lb15.AutoSize = True
        Me.lb15.BackColor = System.Drawing.Color.Transparent
        Me.lb15.Location = New System.Drawing.Point(3, 317)
        Me.lb15.Name = "lb15"
        Me.lb15.NTSDbField = ""
        Me.lb15.Size = New System.Drawing.Size(19, 13)
        Me.lb15.TabIndex = 65
        Me.lb15.Text = "15"
        Me.lb15.Tooltip = ""
        Me.lb15.UseMnemonic = False
        '
        'edPz_Val15
        '
        Me.edPz_Val15.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.edPz_Val15.Location = New System.Drawing.Point(454, 314)
        Me.edPz_Val15.Name = "edPz_Val15"
        Me.edPz_Val15.NTSDbField = ""
        Me.edPz_Val15.NTSForzaVisZoom = False
        Me.edPz_Val15.NTSOldValue = ""
        Me.edPz_Val15.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Val15.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Val15.Properties.AutoHeight = False
        Me.edPz_Val15.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Val15.Properties.MaxLength = 65536
        Me.edPz_Val15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Val15.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Val15.TabIndex = 60
        '
        'lb6
        '
        Me.lb6.AutoSize = True
        Me.lb6.BackColor = System.Drawing.Color.Transparent
        Me.lb6.Location = New System.Drawing.Point(9, 119)
        Me.lb6.Name = "lb6"
        Me.lb6.NTSDbField = ""
        Me.lb6.Size = New System.Drawing.Size(13, 13)
        Me.lb6.TabIndex = 37
        Me.lb6.Text = "6"
        Me.lb6.Tooltip = ""
        Me.lb6.UseMnemonic = False
        '
        'edPz_Val14
        '
        Me.edPz_Val14.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Val14.Location = New System.Drawing.Point(454, 292)
        Me.edPz_Val14.Name = "edPz_Val14"
        Me.edPz_Val14.NTSDbField = ""
        Me.edPz_Val14.NTSForzaVisZoom = False
        Me.edPz_Val14.NTSOldValue = ""
        Me.edPz_Val14.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Val14.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Val14.Properties.AutoHeight = False
        Me.edPz_Val14.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Val14.Properties.MaxLength = 65536
        Me.edPz_Val14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Val14.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Val14.TabIndex = 59
        '
        'lb14
        '
        Me.lb14.AutoSize = True
        Me.lb14.BackColor = System.Drawing.Color.Transparent
        Me.lb14.Location = New System.Drawing.Point(3, 295)
        Me.lb14.Name = "lb14"
        Me.lb14.NTSDbField = ""
        Me.lb14.Size = New System.Drawing.Size(19, 13)
        Me.lb14.TabIndex = 64
        Me.lb14.Text = "14"
        Me.lb14.Tooltip = ""
        Me.lb14.UseMnemonic = False
        '
        'cbPz_Op9
        '
        Me.cbPz_Op9.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Op9.DataSource = Nothing
        Me.cbPz_Op9.DisplayMember = ""
        Me.cbPz_Op9.Location = New System.Drawing.Point(358, 182)
        Me.cbPz_Op9.Name = "cbPz_Op9"
        Me.cbPz_Op9.NTSDbField = ""
        Me.cbPz_Op9.Properties.AutoHeight = False
        Me.cbPz_Op9.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Op9.Properties.DropDownRows = 30
        Me.cbPz_Op9.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Op9.SelectedValue = ""
        Me.cbPz_Op9.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Op9.TabIndex = 25
        Me.cbPz_Op9.ValueMember = ""
        '
        'edPz_Val13
        '
        Me.edPz_Val13.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Val13.Location = New System.Drawing.Point(454, 270)
        Me.edPz_Val13.Name = "edPz_Val13"
        Me.edPz_Val13.NTSDbField = ""
        Me.edPz_Val13.NTSForzaVisZoom = False
        Me.edPz_Val13.NTSOldValue = ""
        Me.edPz_Val13.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Val13.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Val13.Properties.AutoHeight = False
        Me.edPz_Val13.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Val13.Properties.MaxLength = 65536
        Me.edPz_Val13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Val13.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Val13.TabIndex = 58
        '
        'edPz_Descam6
        '
        Me.edPz_Descam6.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Descam6.Enabled = False
        Me.edPz_Descam6.Location = New System.Drawing.Point(25, 116)
        Me.edPz_Descam6.Name = "edPz_Descam6"
        Me.edPz_Descam6.NTSDbField = ""
        Me.edPz_Descam6.NTSForzaVisZoom = False
        Me.edPz_Descam6.NTSOldValue = ""
        Me.edPz_Descam6.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descam6.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descam6.Properties.AutoHeight = False
        Me.edPz_Descam6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descam6.Properties.MaxLength = 65536
        Me.edPz_Descam6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descam6.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descam6.TabIndex = 6
        '
        'cbPz_Op10
        '
        Me.cbPz_Op10.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Op10.DataSource = Nothing
        Me.cbPz_Op10.DisplayMember = ""
        Me.cbPz_Op10.Location = New System.Drawing.Point(358, 204)
        Me.cbPz_Op10.Name = "cbPz_Op10"
        Me.cbPz_Op10.NTSDbField = ""
        Me.cbPz_Op10.Properties.AutoHeight = False
        Me.cbPz_Op10.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Op10.Properties.DropDownRows = 30
        Me.cbPz_Op10.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Op10.SelectedValue = ""
        Me.cbPz_Op10.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Op10.TabIndex = 26
        Me.cbPz_Op10.ValueMember = ""
        '
        'edPz_Descam7
        '
        Me.edPz_Descam7.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Descam7.Enabled = False
        Me.edPz_Descam7.Location = New System.Drawing.Point(25, 138)
        Me.edPz_Descam7.Name = "edPz_Descam7"
        Me.edPz_Descam7.NTSDbField = ""
        Me.edPz_Descam7.NTSForzaVisZoom = False
        Me.edPz_Descam7.NTSOldValue = ""
        Me.edPz_Descam7.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descam7.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descam7.Properties.AutoHeight = False
        Me.edPz_Descam7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descam7.Properties.MaxLength = 65536
        Me.edPz_Descam7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descam7.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descam7.TabIndex = 7
        '
        'lb5
        '
        Me.lb5.AutoSize = True
        Me.lb5.BackColor = System.Drawing.Color.Transparent
        Me.lb5.Location = New System.Drawing.Point(9, 97)
        Me.lb5.Name = "lb5"
        Me.lb5.NTSDbField = ""
        Me.lb5.Size = New System.Drawing.Size(13, 13)
        Me.lb5.TabIndex = 41
        Me.lb5.Text = "5"
        Me.lb5.Tooltip = ""
        Me.lb5.UseMnemonic = False
        '
        'edPz_Val12
        '
        Me.edPz_Val12.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Val12.Location = New System.Drawing.Point(454, 248)
        Me.edPz_Val12.Name = "edPz_Val12"
        Me.edPz_Val12.NTSDbField = ""
        Me.edPz_Val12.NTSForzaVisZoom = False
        Me.edPz_Val12.NTSOldValue = ""
        Me.edPz_Val12.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Val12.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Val12.Properties.AutoHeight = False
        Me.edPz_Val12.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Val12.Properties.MaxLength = 65536
        Me.edPz_Val12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Val12.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Val12.TabIndex = 57
        '
        'lb8
        '
        Me.lb8.AutoSize = True
        Me.lb8.BackColor = System.Drawing.Color.Transparent
        Me.lb8.Location = New System.Drawing.Point(9, 163)
        Me.lb8.Name = "lb8"
        Me.lb8.NTSDbField = ""
        Me.lb8.Size = New System.Drawing.Size(13, 13)
        Me.lb8.TabIndex = 39
        Me.lb8.Text = "8"
        Me.lb8.Tooltip = ""
        Me.lb8.UseMnemonic = False
        '
        'lb4
        '
        Me.lb4.AutoSize = True
        Me.lb4.BackColor = System.Drawing.Color.Transparent
        Me.lb4.Location = New System.Drawing.Point(9, 75)
        Me.lb4.Name = "lb4"
        Me.lb4.NTSDbField = ""
        Me.lb4.Size = New System.Drawing.Size(13, 13)
        Me.lb4.TabIndex = 40
        Me.lb4.Text = "4"
        Me.lb4.Tooltip = ""
        Me.lb4.UseMnemonic = False
        '
        'edPz_Val9
        '
        Me.edPz_Val9.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Val9.Location = New System.Drawing.Point(454, 182)
        Me.edPz_Val9.Name = "edPz_Val9"
        Me.edPz_Val9.NTSDbField = ""
        Me.edPz_Val9.NTSForzaVisZoom = False
        Me.edPz_Val9.NTSOldValue = ""
        Me.edPz_Val9.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Val9.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Val9.Properties.AutoHeight = False
        Me.edPz_Val9.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Val9.Properties.MaxLength = 65536
        Me.edPz_Val9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Val9.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Val9.TabIndex = 30
        '
        'edPz_Descam8
        '
        Me.edPz_Descam8.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Descam8.Enabled = False
        Me.edPz_Descam8.Location = New System.Drawing.Point(25, 160)
        Me.edPz_Descam8.Name = "edPz_Descam8"
        Me.edPz_Descam8.NTSDbField = ""
        Me.edPz_Descam8.NTSForzaVisZoom = False
        Me.edPz_Descam8.NTSOldValue = ""
        Me.edPz_Descam8.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descam8.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descam8.Properties.AutoHeight = False
        Me.edPz_Descam8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descam8.Properties.MaxLength = 65536
        Me.edPz_Descam8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descam8.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descam8.TabIndex = 8
        '
        'edPz_Val11
        '
        Me.edPz_Val11.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Val11.Location = New System.Drawing.Point(454, 226)
        Me.edPz_Val11.Name = "edPz_Val11"
        Me.edPz_Val11.NTSDbField = ""
        Me.edPz_Val11.NTSForzaVisZoom = False
        Me.edPz_Val11.NTSOldValue = ""
        Me.edPz_Val11.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Val11.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Val11.Properties.AutoHeight = False
        Me.edPz_Val11.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Val11.Properties.MaxLength = 65536
        Me.edPz_Val11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Val11.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Val11.TabIndex = 56
        '
        'lb13
        '
        Me.lb13.AutoSize = True
        Me.lb13.BackColor = System.Drawing.Color.Transparent
        Me.lb13.Location = New System.Drawing.Point(3, 273)
        Me.lb13.Name = "lb13"
        Me.lb13.NTSDbField = ""
        Me.lb13.Size = New System.Drawing.Size(19, 13)
        Me.lb13.TabIndex = 63
        Me.lb13.Text = "13"
        Me.lb13.Tooltip = ""
        Me.lb13.UseMnemonic = False
        '
        'edPz_Val10
        '
        Me.edPz_Val10.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Val10.Location = New System.Drawing.Point(454, 204)
        Me.edPz_Val10.Name = "edPz_Val10"
        Me.edPz_Val10.NTSDbField = ""
        Me.edPz_Val10.NTSForzaVisZoom = False
        Me.edPz_Val10.NTSOldValue = ""
        Me.edPz_Val10.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Val10.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Val10.Properties.AutoHeight = False
        Me.edPz_Val10.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Val10.Properties.MaxLength = 65536
        Me.edPz_Val10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Val10.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Val10.TabIndex = 31
        '
        'lb3
        '
        Me.lb3.AutoSize = True
        Me.lb3.BackColor = System.Drawing.Color.Transparent
        Me.lb3.Location = New System.Drawing.Point(9, 53)
        Me.lb3.Name = "lb3"
        Me.lb3.NTSDbField = ""
        Me.lb3.Size = New System.Drawing.Size(13, 13)
        Me.lb3.TabIndex = 39
        Me.lb3.Text = "3"
        Me.lb3.Tooltip = ""
        Me.lb3.UseMnemonic = False
        '
        'cbPz_Op15
        '
        Me.cbPz_Op15.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Op15.DataSource = Nothing
        Me.cbPz_Op15.DisplayMember = ""
        Me.cbPz_Op15.Location = New System.Drawing.Point(358, 314)
        Me.cbPz_Op15.Name = "cbPz_Op15"
        Me.cbPz_Op15.NTSDbField = ""
        Me.cbPz_Op15.Properties.AutoHeight = False
        Me.cbPz_Op15.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Op15.Properties.DropDownRows = 30
        Me.cbPz_Op15.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Op15.SelectedValue = ""
        Me.cbPz_Op15.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Op15.TabIndex = 55
        Me.cbPz_Op15.ValueMember = ""
        '
        'lb7
        '
        Me.lb7.AutoSize = True
        Me.lb7.BackColor = System.Drawing.Color.Transparent
        Me.lb7.Location = New System.Drawing.Point(9, 141)
        Me.lb7.Name = "lb7"
        Me.lb7.NTSDbField = ""
        Me.lb7.Size = New System.Drawing.Size(13, 13)
        Me.lb7.TabIndex = 38
        Me.lb7.Text = "7"
        Me.lb7.Tooltip = ""
        Me.lb7.UseMnemonic = False
        '
        'cbPz_Op14
        '
        Me.cbPz_Op14.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Op14.DataSource = Nothing
        Me.cbPz_Op14.DisplayMember = ""
        Me.cbPz_Op14.Location = New System.Drawing.Point(358, 292)
        Me.cbPz_Op14.Name = "cbPz_Op14"
        Me.cbPz_Op14.NTSDbField = ""
        Me.cbPz_Op14.Properties.AutoHeight = False
        Me.cbPz_Op14.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Op14.Properties.DropDownRows = 30
        Me.cbPz_Op14.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Op14.SelectedValue = ""
        Me.cbPz_Op14.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Op14.TabIndex = 54
        Me.cbPz_Op14.ValueMember = ""
        '
        'lb2
        '
        Me.lb2.AutoSize = True
        Me.lb2.BackColor = System.Drawing.Color.Transparent
        Me.lb2.Location = New System.Drawing.Point(9, 31)
        Me.lb2.Name = "lb2"
        Me.lb2.NTSDbField = ""
        Me.lb2.Size = New System.Drawing.Size(13, 13)
        Me.lb2.TabIndex = 38
        Me.lb2.Text = "2"
        Me.lb2.Tooltip = ""
        Me.lb2.UseMnemonic = False
        '
        'cbPz_Op13
        '
        Me.cbPz_Op13.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Op13.DataSource = Nothing
        Me.cbPz_Op13.DisplayMember = ""
        Me.cbPz_Op13.Location = New System.Drawing.Point(358, 270)
        Me.cbPz_Op13.Name = "cbPz_Op13"
        Me.cbPz_Op13.NTSDbField = ""
        Me.cbPz_Op13.Properties.AutoHeight = False
        Me.cbPz_Op13.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Op13.Properties.DropDownRows = 30
        Me.cbPz_Op13.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Op13.SelectedValue = ""
        Me.cbPz_Op13.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Op13.TabIndex = 53
        Me.cbPz_Op13.ValueMember = ""
        '
        'cbPz_Op6
        '
        Me.cbPz_Op6.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Op6.DataSource = Nothing
        Me.cbPz_Op6.DisplayMember = ""
        Me.cbPz_Op6.Location = New System.Drawing.Point(358, 116)
        Me.cbPz_Op6.Name = "cbPz_Op6"
        Me.cbPz_Op6.NTSDbField = ""
        Me.cbPz_Op6.Properties.AutoHeight = False
        Me.cbPz_Op6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Op6.Properties.DropDownRows = 30
        Me.cbPz_Op6.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Op6.SelectedValue = ""
        Me.cbPz_Op6.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Op6.TabIndex = 22
        Me.cbPz_Op6.ValueMember = ""
        '
        'cbPz_Op12
        '
        Me.cbPz_Op12.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Op12.DataSource = Nothing
        Me.cbPz_Op12.DisplayMember = ""
        Me.cbPz_Op12.Location = New System.Drawing.Point(358, 248)
        Me.cbPz_Op12.Name = "cbPz_Op12"
        Me.cbPz_Op12.NTSDbField = ""
        Me.cbPz_Op12.Properties.AutoHeight = False
        Me.cbPz_Op12.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Op12.Properties.DropDownRows = 30
        Me.cbPz_Op12.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Op12.SelectedValue = ""
        Me.cbPz_Op12.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Op12.TabIndex = 52
        Me.cbPz_Op12.ValueMember = ""
        '
        'lb1
        '
        Me.lb1.AutoSize = True
        Me.lb1.BackColor = System.Drawing.Color.Transparent
        Me.lb1.Location = New System.Drawing.Point(9, 9)
        Me.lb1.Name = "lb1"
        Me.lb1.NTSDbField = ""
        Me.lb1.Size = New System.Drawing.Size(13, 13)
        Me.lb1.TabIndex = 37
        Me.lb1.Text = "1"
        Me.lb1.Tooltip = ""
        Me.lb1.UseMnemonic = False
        '
        'cbPz_Op11
        '
        Me.cbPz_Op11.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Op11.DataSource = Nothing
        Me.cbPz_Op11.DisplayMember = ""
        Me.cbPz_Op11.Location = New System.Drawing.Point(358, 226)
        Me.cbPz_Op11.Name = "cbPz_Op11"
        Me.cbPz_Op11.NTSDbField = ""
        Me.cbPz_Op11.Properties.AutoHeight = False
        Me.cbPz_Op11.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Op11.Properties.DropDownRows = 30
        Me.cbPz_Op11.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Op11.SelectedValue = ""
        Me.cbPz_Op11.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Op11.TabIndex = 51
        Me.cbPz_Op11.ValueMember = ""
        '
        'cbPz_Op7
        '
        Me.cbPz_Op7.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Op7.DataSource = Nothing
        Me.cbPz_Op7.DisplayMember = ""
        Me.cbPz_Op7.Location = New System.Drawing.Point(358, 138)
        Me.cbPz_Op7.Name = "cbPz_Op7"
        Me.cbPz_Op7.NTSDbField = ""
        Me.cbPz_Op7.Properties.AutoHeight = False
        Me.cbPz_Op7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Op7.Properties.DropDownRows = 30
        Me.cbPz_Op7.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Op7.SelectedValue = ""
        Me.cbPz_Op7.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Op7.TabIndex = 23
        Me.cbPz_Op7.ValueMember = ""
        '
        'lb12
        '
        Me.lb12.AutoSize = True
        Me.lb12.BackColor = System.Drawing.Color.Transparent
        Me.lb12.Location = New System.Drawing.Point(3, 251)
        Me.lb12.Name = "lb12"
        Me.lb12.NTSDbField = ""
        Me.lb12.Size = New System.Drawing.Size(19, 13)
        Me.lb12.TabIndex = 62
        Me.lb12.Text = "12"
        Me.lb12.Tooltip = ""
        Me.lb12.UseMnemonic = False
        '
        'edPz_Val5
        '
        Me.edPz_Val5.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Val5.Location = New System.Drawing.Point(454, 94)
        Me.edPz_Val5.Name = "edPz_Val5"
        Me.edPz_Val5.NTSDbField = ""
        Me.edPz_Val5.NTSForzaVisZoom = False
        Me.edPz_Val5.NTSOldValue = ""
        Me.edPz_Val5.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Val5.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Val5.Properties.AutoHeight = False
        Me.edPz_Val5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Val5.Properties.MaxLength = 65536
        Me.edPz_Val5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Val5.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Val5.TabIndex = 31
        '
        'cbPz_Op8
        '
        Me.cbPz_Op8.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Op8.DataSource = Nothing
        Me.cbPz_Op8.DisplayMember = ""
        Me.cbPz_Op8.Location = New System.Drawing.Point(358, 160)
        Me.cbPz_Op8.Name = "cbPz_Op8"
        Me.cbPz_Op8.NTSDbField = ""
        Me.cbPz_Op8.Properties.AutoHeight = False
        Me.cbPz_Op8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Op8.Properties.DropDownRows = 30
        Me.cbPz_Op8.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Op8.SelectedValue = ""
        Me.cbPz_Op8.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Op8.TabIndex = 24
        Me.cbPz_Op8.ValueMember = ""
        '
        'edPz_Descam9
        '
        Me.edPz_Descam9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edPz_Descam9.Enabled = False
        Me.edPz_Descam9.Location = New System.Drawing.Point(25, 182)
        Me.edPz_Descam9.Name = "edPz_Descam9"
        Me.edPz_Descam9.NTSDbField = ""
        Me.edPz_Descam9.NTSForzaVisZoom = False
        Me.edPz_Descam9.NTSOldValue = ""
        Me.edPz_Descam9.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descam9.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descam9.Properties.AutoHeight = False
        Me.edPz_Descam9.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descam9.Properties.MaxLength = 65536
        Me.edPz_Descam9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descam9.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descam9.TabIndex = 9
        '
        'edPz_Val4
        '
        Me.edPz_Val4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Val4.Location = New System.Drawing.Point(454, 72)
        Me.edPz_Val4.Name = "edPz_Val4"
        Me.edPz_Val4.NTSDbField = ""
        Me.edPz_Val4.NTSForzaVisZoom = False
        Me.edPz_Val4.NTSOldValue = ""
        Me.edPz_Val4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Val4.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Val4.Properties.AutoHeight = False
        Me.edPz_Val4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Val4.Properties.MaxLength = 65536
        Me.edPz_Val4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Val4.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Val4.TabIndex = 30
        '
        'edPz_Descam14
        '
        Me.edPz_Descam14.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Descam14.Enabled = False
        Me.edPz_Descam14.Location = New System.Drawing.Point(25, 292)
        Me.edPz_Descam14.Name = "edPz_Descam14"
        Me.edPz_Descam14.NTSDbField = ""
        Me.edPz_Descam14.NTSForzaVisZoom = False
        Me.edPz_Descam14.NTSOldValue = ""
        Me.edPz_Descam14.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descam14.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descam14.Properties.AutoHeight = False
        Me.edPz_Descam14.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descam14.Properties.MaxLength = 65536
        Me.edPz_Descam14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descam14.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descam14.TabIndex = 49
        '
        'edPz_Val6
        '
        Me.edPz_Val6.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Val6.Location = New System.Drawing.Point(454, 116)
        Me.edPz_Val6.Name = "edPz_Val6"
        Me.edPz_Val6.NTSDbField = ""
        Me.edPz_Val6.NTSForzaVisZoom = False
        Me.edPz_Val6.NTSOldValue = ""
        Me.edPz_Val6.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Val6.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Val6.Properties.AutoHeight = False
        Me.edPz_Val6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Val6.Properties.MaxLength = 65536
        Me.edPz_Val6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Val6.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Val6.TabIndex = 27
        '
        'edPz_Val3
        '
        Me.edPz_Val3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Val3.Location = New System.Drawing.Point(454, 50)
        Me.edPz_Val3.Name = "edPz_Val3"
        Me.edPz_Val3.NTSDbField = ""
        Me.edPz_Val3.NTSForzaVisZoom = False
        Me.edPz_Val3.NTSOldValue = ""
        Me.edPz_Val3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Val3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Val3.Properties.AutoHeight = False
        Me.edPz_Val3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Val3.Properties.MaxLength = 65536
        Me.edPz_Val3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Val3.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Val3.TabIndex = 29
        '
        'lb11
        '
        Me.lb11.AutoSize = True
        Me.lb11.BackColor = System.Drawing.Color.Transparent
        Me.lb11.Location = New System.Drawing.Point(3, 229)
        Me.lb11.Name = "lb11"
        Me.lb11.NTSDbField = ""
        Me.lb11.Size = New System.Drawing.Size(19, 13)
        Me.lb11.TabIndex = 61
        Me.lb11.Text = "11"
        Me.lb11.Tooltip = ""
        Me.lb11.UseMnemonic = False
        '
        'edPz_Val8
        '
        Me.edPz_Val8.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Val8.Location = New System.Drawing.Point(454, 160)
        Me.edPz_Val8.Name = "edPz_Val8"
        Me.edPz_Val8.NTSDbField = ""
        Me.edPz_Val8.NTSForzaVisZoom = False
        Me.edPz_Val8.NTSOldValue = ""
        Me.edPz_Val8.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Val8.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Val8.Properties.AutoHeight = False
        Me.edPz_Val8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Val8.Properties.MaxLength = 65536
        Me.edPz_Val8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Val8.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Val8.TabIndex = 29
        '
        'edPz_Val2
        '
        Me.edPz_Val2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Val2.Location = New System.Drawing.Point(454, 28)
        Me.edPz_Val2.Name = "edPz_Val2"
        Me.edPz_Val2.NTSDbField = ""
        Me.edPz_Val2.NTSForzaVisZoom = False
        Me.edPz_Val2.NTSOldValue = ""
        Me.edPz_Val2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Val2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Val2.Properties.AutoHeight = False
        Me.edPz_Val2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Val2.Properties.MaxLength = 65536
        Me.edPz_Val2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Val2.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Val2.TabIndex = 28
        '
        'edPz_Descam15
        '
        Me.edPz_Descam15.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Descam15.Enabled = False
        Me.edPz_Descam15.Location = New System.Drawing.Point(25, 314)
        Me.edPz_Descam15.Name = "edPz_Descam15"
        Me.edPz_Descam15.NTSDbField = ""
        Me.edPz_Descam15.NTSForzaVisZoom = False
        Me.edPz_Descam15.NTSOldValue = ""
        Me.edPz_Descam15.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descam15.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descam15.Properties.AutoHeight = False
        Me.edPz_Descam15.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descam15.Properties.MaxLength = 65536
        Me.edPz_Descam15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descam15.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descam15.TabIndex = 50
        '
        'edPz_Val7
        '
        Me.edPz_Val7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edPz_Val7.Location = New System.Drawing.Point(454, 138)
        Me.edPz_Val7.Name = "edPz_Val7"
        Me.edPz_Val7.NTSDbField = ""
        Me.edPz_Val7.NTSForzaVisZoom = False
        Me.edPz_Val7.NTSOldValue = ""
        Me.edPz_Val7.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Val7.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Val7.Properties.AutoHeight = False
        Me.edPz_Val7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Val7.Properties.MaxLength = 65536
        Me.edPz_Val7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Val7.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Val7.TabIndex = 28
        '
        'edPz_Val1
        '
        Me.edPz_Val1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Val1.Location = New System.Drawing.Point(454, 6)
        Me.edPz_Val1.Name = "edPz_Val1"
        Me.edPz_Val1.NTSDbField = ""
        Me.edPz_Val1.NTSForzaVisZoom = False
        Me.edPz_Val1.NTSOldValue = ""
        Me.edPz_Val1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Val1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Val1.Properties.AutoHeight = False
        Me.edPz_Val1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Val1.Properties.MaxLength = 65536
        Me.edPz_Val1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Val1.Size = New System.Drawing.Size(164, 20)
        Me.edPz_Val1.TabIndex = 27
        '
        'edPz_Descam13
        '
        Me.edPz_Descam13.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Descam13.Enabled = False
        Me.edPz_Descam13.Location = New System.Drawing.Point(25, 270)
        Me.edPz_Descam13.Name = "edPz_Descam13"
        Me.edPz_Descam13.NTSDbField = ""
        Me.edPz_Descam13.NTSForzaVisZoom = False
        Me.edPz_Descam13.NTSOldValue = ""
        Me.edPz_Descam13.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descam13.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descam13.Properties.AutoHeight = False
        Me.edPz_Descam13.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descam13.Properties.MaxLength = 65536
        Me.edPz_Descam13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descam13.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descam13.TabIndex = 48
        '
        'cbPz_Op5
        '
        Me.cbPz_Op5.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Op5.DataSource = Nothing
        Me.cbPz_Op5.DisplayMember = ""
        Me.cbPz_Op5.Location = New System.Drawing.Point(358, 94)
        Me.cbPz_Op5.Name = "cbPz_Op5"
        Me.cbPz_Op5.NTSDbField = ""
        Me.cbPz_Op5.Properties.AutoHeight = False
        Me.cbPz_Op5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Op5.Properties.DropDownRows = 30
        Me.cbPz_Op5.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Op5.SelectedValue = ""
        Me.cbPz_Op5.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Op5.TabIndex = 26
        Me.cbPz_Op5.ValueMember = ""
        '
        'cbPz_Op4
        '
        Me.cbPz_Op4.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Op4.DataSource = Nothing
        Me.cbPz_Op4.DisplayMember = ""
        Me.cbPz_Op4.Location = New System.Drawing.Point(358, 72)
        Me.cbPz_Op4.Name = "cbPz_Op4"
        Me.cbPz_Op4.NTSDbField = ""
        Me.cbPz_Op4.Properties.AutoHeight = False
        Me.cbPz_Op4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Op4.Properties.DropDownRows = 30
        Me.cbPz_Op4.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Op4.SelectedValue = ""
        Me.cbPz_Op4.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Op4.TabIndex = 25
        Me.cbPz_Op4.ValueMember = ""
        '
        'edPz_Descam12
        '
        Me.edPz_Descam12.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Descam12.Enabled = False
        Me.edPz_Descam12.Location = New System.Drawing.Point(25, 248)
        Me.edPz_Descam12.Name = "edPz_Descam12"
        Me.edPz_Descam12.NTSDbField = ""
        Me.edPz_Descam12.NTSForzaVisZoom = False
        Me.edPz_Descam12.NTSOldValue = ""
        Me.edPz_Descam12.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descam12.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descam12.Properties.AutoHeight = False
        Me.edPz_Descam12.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descam12.Properties.MaxLength = 65536
        Me.edPz_Descam12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descam12.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descam12.TabIndex = 47
        '
        'cbPz_Op3
        '
        Me.cbPz_Op3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Op3.DataSource = Nothing
        Me.cbPz_Op3.DisplayMember = ""
        Me.cbPz_Op3.Location = New System.Drawing.Point(358, 50)
        Me.cbPz_Op3.Name = "cbPz_Op3"
        Me.cbPz_Op3.NTSDbField = ""
        Me.cbPz_Op3.Properties.AutoHeight = False
        Me.cbPz_Op3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Op3.Properties.DropDownRows = 30
        Me.cbPz_Op3.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Op3.SelectedValue = ""
        Me.cbPz_Op3.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Op3.TabIndex = 24
        Me.cbPz_Op3.ValueMember = ""
        '
        'cbPz_Op2
        '
        Me.cbPz_Op2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Op2.DataSource = Nothing
        Me.cbPz_Op2.DisplayMember = ""
        Me.cbPz_Op2.Location = New System.Drawing.Point(358, 28)
        Me.cbPz_Op2.Name = "cbPz_Op2"
        Me.cbPz_Op2.NTSDbField = ""
        Me.cbPz_Op2.Properties.AutoHeight = False
        Me.cbPz_Op2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Op2.Properties.DropDownRows = 30
        Me.cbPz_Op2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Op2.SelectedValue = ""
        Me.cbPz_Op2.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Op2.TabIndex = 23
        Me.cbPz_Op2.ValueMember = ""
        '
        'edPz_Descam10
        '
        Me.edPz_Descam10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edPz_Descam10.Enabled = False
        Me.edPz_Descam10.Location = New System.Drawing.Point(25, 204)
        Me.edPz_Descam10.Name = "edPz_Descam10"
        Me.edPz_Descam10.NTSDbField = ""
        Me.edPz_Descam10.NTSForzaVisZoom = False
        Me.edPz_Descam10.NTSOldValue = ""
        Me.edPz_Descam10.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descam10.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descam10.Properties.AutoHeight = False
        Me.edPz_Descam10.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descam10.Properties.MaxLength = 65536
        Me.edPz_Descam10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descam10.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descam10.TabIndex = 10
        '
        'cbPz_Op1
        '
        Me.cbPz_Op1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPz_Op1.DataSource = Nothing
        Me.cbPz_Op1.DisplayMember = ""
        Me.cbPz_Op1.Location = New System.Drawing.Point(358, 6)
        Me.cbPz_Op1.Name = "cbPz_Op1"
        Me.cbPz_Op1.NTSDbField = ""
        Me.cbPz_Op1.Properties.AutoHeight = False
        Me.cbPz_Op1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPz_Op1.Properties.DropDownRows = 30
        Me.cbPz_Op1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPz_Op1.SelectedValue = ""
        Me.cbPz_Op1.Size = New System.Drawing.Size(90, 20)
        Me.cbPz_Op1.TabIndex = 22
        Me.cbPz_Op1.ValueMember = ""
        '
        'edPz_Descam11
        '
        Me.edPz_Descam11.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Descam11.Enabled = False
        Me.edPz_Descam11.Location = New System.Drawing.Point(25, 226)
        Me.edPz_Descam11.Name = "edPz_Descam11"
        Me.edPz_Descam11.NTSDbField = ""
        Me.edPz_Descam11.NTSForzaVisZoom = False
        Me.edPz_Descam11.NTSOldValue = ""
        Me.edPz_Descam11.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descam11.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descam11.Properties.AutoHeight = False
        Me.edPz_Descam11.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descam11.Properties.MaxLength = 65536
        Me.edPz_Descam11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descam11.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descam11.TabIndex = 46
        '
        'lb10
        '
        Me.lb10.AutoSize = True
        Me.lb10.BackColor = System.Drawing.Color.Transparent
        Me.lb10.Location = New System.Drawing.Point(3, 207)
        Me.lb10.Name = "lb10"
        Me.lb10.NTSDbField = ""
        Me.lb10.Size = New System.Drawing.Size(19, 13)
        Me.lb10.TabIndex = 41
        Me.lb10.Text = "10"
        Me.lb10.Tooltip = ""
        Me.lb10.UseMnemonic = False
        '
        'edPz_Descam5
        '
        Me.edPz_Descam5.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Descam5.Enabled = False
        Me.edPz_Descam5.Location = New System.Drawing.Point(25, 94)
        Me.edPz_Descam5.Name = "edPz_Descam5"
        Me.edPz_Descam5.NTSDbField = ""
        Me.edPz_Descam5.NTSForzaVisZoom = False
        Me.edPz_Descam5.NTSOldValue = ""
        Me.edPz_Descam5.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descam5.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descam5.Properties.AutoHeight = False
        Me.edPz_Descam5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descam5.Properties.MaxLength = 65536
        Me.edPz_Descam5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descam5.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descam5.TabIndex = 10
        '
        'lb9
        '
        Me.lb9.AutoSize = True
        Me.lb9.BackColor = System.Drawing.Color.Transparent
        Me.lb9.Location = New System.Drawing.Point(3, 185)
        Me.lb9.Name = "lb9"
        Me.lb9.NTSDbField = ""
        Me.lb9.Size = New System.Drawing.Size(19, 13)
        Me.lb9.TabIndex = 40
        Me.lb9.Text = "  9"
        Me.lb9.Tooltip = ""
        Me.lb9.UseMnemonic = False
        '
        'edPz_Descam4
        '
        Me.edPz_Descam4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Descam4.Enabled = False
        Me.edPz_Descam4.Location = New System.Drawing.Point(25, 72)
        Me.edPz_Descam4.Name = "edPz_Descam4"
        Me.edPz_Descam4.NTSDbField = ""
        Me.edPz_Descam4.NTSForzaVisZoom = False
        Me.edPz_Descam4.NTSOldValue = ""
        Me.edPz_Descam4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descam4.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descam4.Properties.AutoHeight = False
        Me.edPz_Descam4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descam4.Properties.MaxLength = 65536
        Me.edPz_Descam4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descam4.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descam4.TabIndex = 9
        '
        'edPz_Descam3
        '
        Me.edPz_Descam3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Descam3.Enabled = False
        Me.edPz_Descam3.Location = New System.Drawing.Point(25, 50)
        Me.edPz_Descam3.Name = "edPz_Descam3"
        Me.edPz_Descam3.NTSDbField = ""
        Me.edPz_Descam3.NTSForzaVisZoom = False
        Me.edPz_Descam3.NTSOldValue = ""
        Me.edPz_Descam3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descam3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descam3.Properties.AutoHeight = False
        Me.edPz_Descam3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descam3.Properties.MaxLength = 65536
        Me.edPz_Descam3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descam3.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descam3.TabIndex = 8
        '
        'edPz_Descam2
        '
        Me.edPz_Descam2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Descam2.Enabled = False
        Me.edPz_Descam2.Location = New System.Drawing.Point(25, 28)
        Me.edPz_Descam2.Name = "edPz_Descam2"
        Me.edPz_Descam2.NTSDbField = ""
        Me.edPz_Descam2.NTSForzaVisZoom = False
        Me.edPz_Descam2.NTSOldValue = ""
        Me.edPz_Descam2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descam2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descam2.Properties.AutoHeight = False
        Me.edPz_Descam2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descam2.Properties.MaxLength = 65536
        Me.edPz_Descam2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descam2.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descam2.TabIndex = 7
        '
        'edPz_Descam1
        '
        Me.edPz_Descam1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_Descam1.Enabled = False
        Me.edPz_Descam1.Location = New System.Drawing.Point(25, 6)
        Me.edPz_Descam1.Name = "edPz_Descam1"
        Me.edPz_Descam1.NTSDbField = ""
        Me.edPz_Descam1.NTSForzaVisZoom = False
        Me.edPz_Descam1.NTSOldValue = ""
        Me.edPz_Descam1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_Descam1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_Descam1.Properties.AutoHeight = False
        Me.edPz_Descam1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_Descam1.Properties.MaxLength = 65536
        Me.edPz_Descam1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_Descam1.Size = New System.Drawing.Size(327, 20)
        Me.edPz_Descam1.TabIndex = 6
        '
        'edDisplayfiltriS
        '
        Me.edDisplayfiltriS.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.edDisplayfiltriS.Enabled = False
        Me.edDisplayfiltriS.Location = New System.Drawing.Point(48, 26)
        Me.edDisplayfiltriS.Name = "edDisplayfiltriS"
        Me.edDisplayfiltriS.NTSDbField = ""
        Me.edDisplayfiltriS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDisplayfiltriS.Size = New System.Drawing.Size(34, 24)
        Me.edDisplayfiltriS.TabIndex = 47
        Me.edDisplayfiltriS.Visible = False
        '
        'edPz_strOprel2
        '
        Me.edPz_strOprel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_strOprel2.Enabled = False
        Me.edPz_strOprel2.Location = New System.Drawing.Point(48, 80)
        Me.edPz_strOprel2.Name = "edPz_strOprel2"
        Me.edPz_strOprel2.NTSDbField = ""
        Me.edPz_strOprel2.NTSForzaVisZoom = False
        Me.edPz_strOprel2.NTSOldValue = ""
        Me.edPz_strOprel2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_strOprel2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_strOprel2.Properties.AutoHeight = False
        Me.edPz_strOprel2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_strOprel2.Properties.MaxLength = 65536
        Me.edPz_strOprel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_strOprel2.Size = New System.Drawing.Size(34, 20)
        Me.edPz_strOprel2.TabIndex = 46
        Me.edPz_strOprel2.Visible = False
        '
        'edPz_strOprel
        '
        Me.edPz_strOprel.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPz_strOprel.Enabled = False
        Me.edPz_strOprel.Location = New System.Drawing.Point(8, 80)
        Me.edPz_strOprel.Name = "edPz_strOprel"
        Me.edPz_strOprel.NTSDbField = ""
        Me.edPz_strOprel.NTSForzaVisZoom = False
        Me.edPz_strOprel.NTSOldValue = ""
        Me.edPz_strOprel.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPz_strOprel.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPz_strOprel.Properties.AutoHeight = False
        Me.edPz_strOprel.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPz_strOprel.Properties.MaxLength = 65536
        Me.edPz_strOprel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPz_strOprel.Size = New System.Drawing.Size(34, 20)
        Me.edPz_strOprel.TabIndex = 5
        Me.edPz_strOprel.Visible = False
        '
        'edDisplayfiltri
        '
        Me.edDisplayfiltri.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.edDisplayfiltri.Enabled = False
        Me.edDisplayfiltri.Location = New System.Drawing.Point(8, 26)
        Me.edDisplayfiltri.Name = "edDisplayfiltri"
        Me.edDisplayfiltri.NTSDbField = ""
        Me.edDisplayfiltri.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDisplayfiltri.Size = New System.Drawing.Size(34, 24)
        Me.edDisplayfiltri.TabIndex = 4
        Me.edDisplayfiltri.Visible = False
        '
        'lbPz_Val1
        '
        Me.lbPz_Val1.AutoSize = True
        Me.lbPz_Val1.BackColor = System.Drawing.Color.Transparent
        Me.lbPz_Val1.Location = New System.Drawing.Point(494, 3)
        Me.lbPz_Val1.Name = "lbPz_Val1"
        Me.lbPz_Val1.NTSDbField = ""
        Me.lbPz_Val1.Size = New System.Drawing.Size(73, 13)
        Me.lbPz_Val1.TabIndex = 45
        Me.lbPz_Val1.Text = "Valore Campo"
        Me.lbPz_Val1.Tooltip = ""
        Me.lbPz_Val1.UseMnemonic = False
        '
        'lbPz_Descam1
        '
        Me.lbPz_Descam1.AutoSize = True
        Me.lbPz_Descam1.BackColor = System.Drawing.Color.Transparent
        Me.lbPz_Descam1.Location = New System.Drawing.Point(130, 3)
        Me.lbPz_Descam1.Name = "lbPz_Descam1"
        Me.lbPz_Descam1.NTSDbField = ""
        Me.lbPz_Descam1.Size = New System.Drawing.Size(97, 13)
        Me.lbPz_Descam1.TabIndex = 11
        Me.lbPz_Descam1.Text = "Descrizione Campo"
        Me.lbPz_Descam1.Tooltip = ""
        Me.lbPz_Descam1.UseMnemonic = False
        '
        'lbPz_Op1
        '
        Me.lbPz_Op1.AutoSize = True
        Me.lbPz_Op1.BackColor = System.Drawing.Color.Transparent
        Me.lbPz_Op1.Location = New System.Drawing.Point(371, 3)
        Me.lbPz_Op1.Name = "lbPz_Op1"
        Me.lbPz_Op1.NTSDbField = ""
        Me.lbPz_Op1.Size = New System.Drawing.Size(57, 13)
        Me.lbPz_Op1.TabIndex = 44
        Me.lbPz_Op1.Text = "Operatore"
        Me.lbPz_Op1.Tooltip = ""
        Me.lbPz_Op1.UseMnemonic = False
        '
        'FRM__SPAR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(654, 554)
        Me.Controls.Add(Me.pnSpar)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "FRM__SPAR"
        Me.Text = "STAMPE/VISUALIZZAZIONI PARAMETRICHE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnSpar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnSpar.ResumeLayout(False)
        Me.pnSpar.PerformLayout()
        CType(Me.cbParstag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmFiltri.ResumeLayout(False)
        Me.fmFiltri.PerformLayout()
        CType(Me.pnPag1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPag1.ResumeLayout(False)
        Me.pnPag1.PerformLayout()
        CType(Me.edPz_Vals5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Ops5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descams5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Vals4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Ops4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descams4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Vals3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Ops3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descams3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Vals2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Ops2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descams2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Vals1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Ops1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descams1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Val15.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Val14.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Op9.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Val13.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descam6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Op10.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descam7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Val12.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Val9.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descam8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Val11.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Val10.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Op15.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Op14.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Op13.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Op6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Op12.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Op11.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Op7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Val5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Op8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descam9.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Val4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descam14.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Val6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Val3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Val8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Val2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descam15.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Val7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Val1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descam13.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Op5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Op4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descam12.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Op3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Op2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descam10.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPz_Op1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descam11.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descam5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descam4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descam3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descam2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_Descam1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDisplayfiltriS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_strOprel2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPz_strOprel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDisplayfiltri.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
