Partial Public Class FRMTFSTTE

   <System.Diagnostics.DebuggerNonUserCode()> _
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing AndAlso components IsNot Nothing Then
         components.Dispose()
      End If
      MyBase.Dispose(disposing)
   End Sub

   Private components As System.ComponentModel.IContainer

   Public WithEvents fmStampe As SytaVan.NTSGroupBox
   Public WithEvents fmFiltri As SytaVan.NTSGroupBox
   Public WithEvents opSaldiTempo As SytaVan.NTSRadioButton
   Public WithEvents fmOpzioni As SytaVan.NTSGroupBox
   Public WithEvents ckRating4 As SytaVan.NTSCheckBox
   Public WithEvents ckRatingNull As SytaVan.NTSCheckBox
   Public WithEvents lbPercinso As SytaVan.NTSLabel
   Public WithEvents lbRaggruppa As SytaVan.NTSLabel
   Public WithEvents edPercinso As SytaVan.NTSTextBoxNum
   Public WithEvents lbBanca As SytaVan.NTSLabel
   Public WithEvents lbVocefin As SytaVan.NTSLabel
   Public WithEvents edBancaA As SytaVan.NTSTextBoxNum
   Public WithEvents edBancaDa As SytaVan.NTSTextBoxNum
   Public WithEvents edVoceA As SytaVan.NTSTextBoxStr
   Public WithEvents edVoceDa As SytaVan.NTSTextBoxStr
   Public WithEvents edDataA As SytaVan.NTSTextBoxData
   Public WithEvents edDataDa As SytaVan.NTSTextBoxData
   Public WithEvents lbData As SytaVan.NTSLabel
   Public WithEvents edRaggruppa As SytaVan.NTSTextBoxNum
   Public WithEvents ckIntegr As SytaVan.NTSCheckBox
   Public WithEvents opImportiValuta As SytaVan.NTSRadioButton
   Public WithEvents opImportiEuro As SytaVan.NTSRadioButton
   Public WithEvents edValuta As SytaVan.NTSTextBoxNum
   Public WithEvents pnFiltriSx As SytaVan.NTSPanel
   Public WithEvents opStatLavoro As SytaVan.NTSRadioButton
   Public WithEvents opAnalisiInso As SytaVan.NTSRadioButton
   Public WithEvents opPosFin As SytaVan.NTSRadioButton
   Public WithEvents opSaldoVoci As SytaVan.NTSRadioButton
   Public WithEvents opResiduoFidi As SytaVan.NTSRadioButton
   Public WithEvents ckRating3 As SytaVan.NTSCheckBox
   Public WithEvents ckRating2 As SytaVan.NTSCheckBox
   Public WithEvents ckRating1 As SytaVan.NTSCheckBox
   Public WithEvents lbRating As SytaVan.NTSLabel
   Public WithEvents tlbCambioDitta As SytaVan.NTSBarMenuItem
   Public WithEvents tlbStampaGriglia As SytaVan.NTSBarButtonItem
   Public WithEvents ckRicalcolaDatpreip As SytaVan.NTSCheckBox
   Public WithEvents lbScadNoPagab As SytaVan.NTSLabel
   Public WithEvents cbTipoScad As SytaVan.NTSComboBox

#Region "Windows Form Designer generated code "
   Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
   Public WithEvents tlbMain As SytaVan.NTSBar
   Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
   Public WithEvents tlbStampa As SytaVan.NTSBarButtonItem
   Public WithEvents tlbStampaVideo As SytaVan.NTSBarButtonItem
   Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
   Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
   Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
   Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
   Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
   Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
   Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
   Public WithEvents tlbImpostaStampante As SytaVan.NTSBarButtonItem
   'NOTE: IL CONTENUTO DELLA SEGUENTE PROCEDURA PUO' ESSERE MODIFICATO PER MEZZO DI WINDOWS FORM DESIGNER.
   'NON MODIFICARE IL CONTENUTO PER MEZZO DELL'EDITOR DI CODICE.
   <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMTFSTTE))
      Me.NtsBarManager1 = New SytaVan.NTSBarManager()
      Me.tlbMain = New SytaVan.NTSBar()
      Me.tlbZoom = New SytaVan.NTSBarButtonItem()
      Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
      Me.tlbCambioDitta = New SytaVan.NTSBarMenuItem()
      Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem()
      Me.tlbStampa = New SytaVan.NTSBarButtonItem()
      Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem()
      Me.tlbStampaGriglia = New SytaVan.NTSBarButtonItem()
      Me.tlbGuida = New SytaVan.NTSBarButtonItem()
      Me.tlbEsci = New SytaVan.NTSBarButtonItem()
      Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
      Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
      Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
      Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
      Me.fmStampe = New SytaVan.NTSGroupBox()
      Me.opResiduoFidi = New SytaVan.NTSRadioButton()
      Me.opSaldoVoci = New SytaVan.NTSRadioButton()
      Me.opPosFin = New SytaVan.NTSRadioButton()
      Me.opAnalisiInso = New SytaVan.NTSRadioButton()
      Me.opStatLavoro = New SytaVan.NTSRadioButton()
      Me.opSaldiTempo = New SytaVan.NTSRadioButton()
      Me.fmFiltri = New SytaVan.NTSGroupBox()
      Me.pnFiltriSx = New SytaVan.NTSPanel()
      Me.lbData = New SytaVan.NTSLabel()
      Me.lbBanca = New SytaVan.NTSLabel()
      Me.edBancaDa = New SytaVan.NTSTextBoxNum()
      Me.edDataA = New SytaVan.NTSTextBoxData()
      Me.edBancaA = New SytaVan.NTSTextBoxNum()
      Me.edDataDa = New SytaVan.NTSTextBoxData()
      Me.lbVocefin = New SytaVan.NTSLabel()
      Me.edVoceDa = New SytaVan.NTSTextBoxStr()
      Me.edVoceA = New SytaVan.NTSTextBoxStr()
      Me.edValuta = New SytaVan.NTSTextBoxNum()
      Me.opImportiValuta = New SytaVan.NTSRadioButton()
      Me.opImportiEuro = New SytaVan.NTSRadioButton()
      Me.fmOpzioni = New SytaVan.NTSGroupBox()
      Me.cbTipoScad = New SytaVan.NTSComboBox()
      Me.lbScadNoPagab = New SytaVan.NTSLabel()
      Me.ckRicalcolaDatpreip = New SytaVan.NTSCheckBox()
      Me.lbRating = New SytaVan.NTSLabel()
      Me.ckRating3 = New SytaVan.NTSCheckBox()
      Me.ckRating2 = New SytaVan.NTSCheckBox()
      Me.ckRating1 = New SytaVan.NTSCheckBox()
      Me.ckIntegr = New SytaVan.NTSCheckBox()
      Me.edRaggruppa = New SytaVan.NTSTextBoxNum()
      Me.edPercinso = New SytaVan.NTSTextBoxNum()
      Me.lbPercinso = New SytaVan.NTSLabel()
      Me.lbRaggruppa = New SytaVan.NTSLabel()
      Me.ckRating4 = New SytaVan.NTSCheckBox()
      Me.ckRatingNull = New SytaVan.NTSCheckBox()
      CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.fmStampe, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.fmStampe.SuspendLayout()
      CType(Me.opResiduoFidi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.opSaldoVoci.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.opPosFin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.opAnalisiInso.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.opStatLavoro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.opSaldiTempo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.fmFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.fmFiltri.SuspendLayout()
      CType(Me.pnFiltriSx, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.pnFiltriSx.SuspendLayout()
      CType(Me.edBancaDa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.edDataA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.edBancaA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.edDataDa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.edVoceDa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.edVoceA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.edValuta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.opImportiValuta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.opImportiEuro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.fmOpzioni, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.fmOpzioni.SuspendLayout()
      CType(Me.cbTipoScad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ckRicalcolaDatpreip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ckRating3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ckRating2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ckRating1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ckIntegr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.edRaggruppa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.edPercinso.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ckRating4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ckRatingNull.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
      'NtsBarManager1
      '
      Me.NtsBarManager1.AllowCustomization = False
      Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
      Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
      Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
      Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
      Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
      Me.NtsBarManager1.Form = Me
      Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbStampa, Me.tlbStampaVideo, Me.tlbGuida, Me.tlbEsci, Me.tlbZoom, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbCambioDitta, Me.tlbStampaGriglia})
      Me.NtsBarManager1.MaxItemId = 19
      '
      'tlbMain
      '
      Me.tlbMain.BarName = "tlbMain"
      Me.tlbMain.DockCol = 0
      Me.tlbMain.DockRow = 0
      Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
      Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaGriglia), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
      Me.tlbZoom.Name = "tlbZoom"
      Me.tlbZoom.Visible = True
      '
      'tlbStrumenti
      '
      Me.tlbStrumenti.Caption = "Strumenti"
      Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
      Me.tlbStrumenti.Id = 15
      Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCambioDitta), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante, True)})
      Me.tlbStrumenti.Name = "tlbStrumenti"
      Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
      Me.tlbStrumenti.Visible = True
      '
      'tlbCambioDitta
      '
      Me.tlbCambioDitta.Caption = "Cambio ditta"
      Me.tlbCambioDitta.Id = 17
      Me.tlbCambioDitta.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys))
      Me.tlbCambioDitta.Name = "tlbCambioDitta"
      Me.tlbCambioDitta.NTSIsCheckBox = False
      Me.tlbCambioDitta.Visible = True
      '
      'tlbImpostaStampante
      '
      Me.tlbImpostaStampante.Caption = "Imposta Stampante"
      Me.tlbImpostaStampante.Id = 16
      Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
      Me.tlbImpostaStampante.Visible = True
      '
      'tlbStampa
      '
      Me.tlbStampa.Caption = "Stampa"
      Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
      Me.tlbStampa.Id = 4
      Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
      Me.tlbStampa.Name = "tlbStampa"
      Me.tlbStampa.Visible = True
      '
      'tlbStampaVideo
      '
      Me.tlbStampaVideo.Caption = "Stampa video"
      Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
      Me.tlbStampaVideo.Id = 5
      Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
      Me.tlbStampaVideo.Name = "tlbStampaVideo"
      Me.tlbStampaVideo.Visible = True
      '
      'tlbStampaGriglia
      '
      Me.tlbStampaGriglia.Caption = "Stampa su griglia"
      Me.tlbStampaGriglia.Glyph = CType(resources.GetObject("tlbStampaGriglia.Glyph"), System.Drawing.Image)
      Me.tlbStampaGriglia.Id = 18
      Me.tlbStampaGriglia.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F11)
      Me.tlbStampaGriglia.Name = "tlbStampaGriglia"
      Me.tlbStampaGriglia.Visible = True
      '
      'tlbGuida
      '
      Me.tlbGuida.Caption = "Guida"
      Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
      Me.tlbGuida.Id = 11
      Me.tlbGuida.Name = "tlbGuida"
      Me.tlbGuida.Visible = True
      '
      'tlbEsci
      '
      Me.tlbEsci.Caption = "Esci"
      Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
      Me.tlbEsci.Id = 12
      Me.tlbEsci.Name = "tlbEsci"
      Me.tlbEsci.Visible = True
      '
      'fmStampe
      '
      Me.fmStampe.AllowDrop = True
      Me.fmStampe.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.fmStampe.Appearance.Options.UseBackColor = True
      Me.fmStampe.Controls.Add(Me.opResiduoFidi)
      Me.fmStampe.Controls.Add(Me.opSaldoVoci)
      Me.fmStampe.Controls.Add(Me.opPosFin)
      Me.fmStampe.Controls.Add(Me.opAnalisiInso)
      Me.fmStampe.Controls.Add(Me.opStatLavoro)
      Me.fmStampe.Controls.Add(Me.opSaldiTempo)
      Me.fmStampe.Cursor = System.Windows.Forms.Cursors.Default
      Me.fmStampe.Location = New System.Drawing.Point(12, 32)
      Me.fmStampe.Name = "fmStampe"
      Me.fmStampe.Size = New System.Drawing.Size(317, 240)
      Me.fmStampe.TabIndex = 4
      Me.fmStampe.Text = "Tipo di stampa"
      '
      'opResiduoFidi
      '
      Me.opResiduoFidi.Cursor = System.Windows.Forms.Cursors.Default
      Me.opResiduoFidi.Location = New System.Drawing.Point(6, 142)
      Me.opResiduoFidi.Name = "opResiduoFidi"
      Me.opResiduoFidi.NTSCheckValue = "S"
      Me.opResiduoFidi.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.opResiduoFidi.Properties.Appearance.Options.UseBackColor = True
      Me.opResiduoFidi.Properties.AutoHeight = False
      Me.opResiduoFidi.Properties.Caption = "Proiezione fidi residui"
      Me.opResiduoFidi.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
      Me.opResiduoFidi.Size = New System.Drawing.Size(122, 19)
      Me.opResiduoFidi.TabIndex = 5
      '
      'opSaldoVoci
      '
      Me.opSaldoVoci.Cursor = System.Windows.Forms.Cursors.Default
      Me.opSaldoVoci.Location = New System.Drawing.Point(6, 68)
      Me.opSaldoVoci.Name = "opSaldoVoci"
      Me.opSaldoVoci.NTSCheckValue = "S"
      Me.opSaldoVoci.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.opSaldoVoci.Properties.Appearance.Options.UseBackColor = True
      Me.opSaldoVoci.Properties.AutoHeight = False
      Me.opSaldoVoci.Properties.Caption = "Proiezione saldi voci (cash flow)"
      Me.opSaldoVoci.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
      Me.opSaldoVoci.Size = New System.Drawing.Size(178, 19)
      Me.opSaldoVoci.TabIndex = 4
      '
      'opPosFin
      '
      Me.opPosFin.Cursor = System.Windows.Forms.Cursors.Default
      Me.opPosFin.Location = New System.Drawing.Point(6, 46)
      Me.opPosFin.Name = "opPosFin"
      Me.opPosFin.NTSCheckValue = "S"
      Me.opPosFin.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.opPosFin.Properties.Appearance.Options.UseBackColor = True
      Me.opPosFin.Properties.AutoHeight = False
      Me.opPosFin.Properties.Caption = "Posizione finanziaria netta"
      Me.opPosFin.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
      Me.opPosFin.Size = New System.Drawing.Size(156, 19)
      Me.opPosFin.TabIndex = 3
      '
      'opAnalisiInso
      '
      Me.opAnalisiInso.Cursor = System.Windows.Forms.Cursors.Default
      Me.opAnalisiInso.Location = New System.Drawing.Point(6, 92)
      Me.opAnalisiInso.Name = "opAnalisiInso"
      Me.opAnalisiInso.NTSCheckValue = "S"
      Me.opAnalisiInso.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.opAnalisiInso.Properties.Appearance.Options.UseBackColor = True
      Me.opAnalisiInso.Properties.AutoHeight = False
      Me.opAnalisiInso.Properties.Caption = "Analisi insoluti"
      Me.opAnalisiInso.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
      Me.opAnalisiInso.Size = New System.Drawing.Size(97, 19)
      Me.opAnalisiInso.TabIndex = 2
      '
      'opStatLavoro
      '
      Me.opStatLavoro.Cursor = System.Windows.Forms.Cursors.Default
      Me.opStatLavoro.Location = New System.Drawing.Point(6, 117)
      Me.opStatLavoro.Name = "opStatLavoro"
      Me.opStatLavoro.NTSCheckValue = "S"
      Me.opStatLavoro.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.opStatLavoro.Properties.Appearance.Options.UseBackColor = True
      Me.opStatLavoro.Properties.AutoHeight = False
      Me.opStatLavoro.Properties.Caption = "Statistiche lavoro bancario"
      Me.opStatLavoro.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
      Me.opStatLavoro.Size = New System.Drawing.Size(156, 19)
      Me.opStatLavoro.TabIndex = 1
      '
      'opSaldiTempo
      '
      Me.opSaldiTempo.Cursor = System.Windows.Forms.Cursors.Default
      Me.opSaldiTempo.EditValue = True
      Me.opSaldiTempo.Location = New System.Drawing.Point(6, 24)
      Me.opSaldiTempo.Name = "opSaldiTempo"
      Me.opSaldiTempo.NTSCheckValue = "S"
      Me.opSaldiTempo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.opSaldiTempo.Properties.Appearance.Options.UseBackColor = True
      Me.opSaldiTempo.Properties.AutoHeight = False
      Me.opSaldiTempo.Properties.Caption = "Proiezione saldi banche"
      Me.opSaldiTempo.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
      Me.opSaldiTempo.Size = New System.Drawing.Size(142, 19)
      Me.opSaldiTempo.TabIndex = 0
      '
      'fmFiltri
      '
      Me.fmFiltri.AllowDrop = True
      Me.fmFiltri.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.fmFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.fmFiltri.Appearance.Options.UseBackColor = True
      Me.fmFiltri.Controls.Add(Me.pnFiltriSx)
      Me.fmFiltri.Controls.Add(Me.edValuta)
      Me.fmFiltri.Controls.Add(Me.opImportiValuta)
      Me.fmFiltri.Controls.Add(Me.opImportiEuro)
      Me.fmFiltri.Cursor = System.Windows.Forms.Cursors.Default
      Me.fmFiltri.Location = New System.Drawing.Point(12, 278)
      Me.fmFiltri.Name = "fmFiltri"
      Me.fmFiltri.Size = New System.Drawing.Size(561, 78)
      Me.fmFiltri.TabIndex = 5
      Me.fmFiltri.Text = "Filtri"
      '
      'pnFiltriSx
      '
      Me.pnFiltriSx.AllowDrop = True
      Me.pnFiltriSx.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.pnFiltriSx.Appearance.Options.UseBackColor = True
      Me.pnFiltriSx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
      Me.pnFiltriSx.Controls.Add(Me.lbData)
      Me.pnFiltriSx.Controls.Add(Me.lbBanca)
      Me.pnFiltriSx.Controls.Add(Me.edBancaDa)
      Me.pnFiltriSx.Controls.Add(Me.edDataA)
      Me.pnFiltriSx.Controls.Add(Me.edBancaA)
      Me.pnFiltriSx.Controls.Add(Me.edDataDa)
      Me.pnFiltriSx.Controls.Add(Me.lbVocefin)
      Me.pnFiltriSx.Controls.Add(Me.edVoceDa)
      Me.pnFiltriSx.Controls.Add(Me.edVoceA)
      Me.pnFiltriSx.Cursor = System.Windows.Forms.Cursors.Default
      Me.pnFiltriSx.Location = New System.Drawing.Point(5, 23)
      Me.pnFiltriSx.Name = "pnFiltriSx"
      Me.pnFiltriSx.NTSActiveTrasparency = True
      Me.pnFiltriSx.Size = New System.Drawing.Size(312, 51)
      Me.pnFiltriSx.TabIndex = 1
      Me.pnFiltriSx.Text = "NtsPanel1"
      '
      'lbData
      '
      Me.lbData.AutoSize = True
      Me.lbData.BackColor = System.Drawing.Color.Transparent
      Me.lbData.Location = New System.Drawing.Point(-2, 4)
      Me.lbData.Name = "lbData"
      Me.lbData.NTSDbField = ""
      Me.lbData.Size = New System.Drawing.Size(63, 13)
      Me.lbData.TabIndex = 11
      Me.lbData.Text = "DA / A data"
      Me.lbData.Tooltip = ""
      Me.lbData.UseMnemonic = False
      '
      'lbBanca
      '
      Me.lbBanca.AutoSize = True
      Me.lbBanca.BackColor = System.Drawing.Color.Transparent
      Me.lbBanca.Location = New System.Drawing.Point(-2, 30)
      Me.lbBanca.Name = "lbBanca"
      Me.lbBanca.NTSDbField = ""
      Me.lbBanca.Size = New System.Drawing.Size(70, 13)
      Me.lbBanca.TabIndex = 4
      Me.lbBanca.Text = "DA / A banca"
      Me.lbBanca.Tooltip = ""
      Me.lbBanca.UseMnemonic = False
      '
      'edBancaDa
      '
      Me.edBancaDa.Cursor = System.Windows.Forms.Cursors.Default
      Me.edBancaDa.EditValue = "0"
      Me.edBancaDa.Location = New System.Drawing.Point(111, 27)
      Me.edBancaDa.Name = "edBancaDa"
      Me.edBancaDa.NTSDbField = ""
      Me.edBancaDa.NTSFormat = "0"
      Me.edBancaDa.NTSForzaVisZoom = False
      Me.edBancaDa.NTSOldValue = ""
      Me.edBancaDa.Properties.Appearance.Options.UseTextOptions = True
      Me.edBancaDa.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
      Me.edBancaDa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edBancaDa.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edBancaDa.Properties.AutoHeight = False
      Me.edBancaDa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edBancaDa.Properties.MaxLength = 65536
      Me.edBancaDa.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edBancaDa.Size = New System.Drawing.Size(84, 20)
      Me.edBancaDa.TabIndex = 6
      '
      'edDataA
      '
      Me.edDataA.Cursor = System.Windows.Forms.Cursors.Default
      Me.edDataA.EditValue = "31/12/2099"
      Me.edDataA.Location = New System.Drawing.Point(201, 1)
      Me.edDataA.Name = "edDataA"
      Me.edDataA.NTSDbField = ""
      Me.edDataA.NTSForzaVisZoom = False
      Me.edDataA.NTSOldValue = ""
      Me.edDataA.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edDataA.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edDataA.Properties.AutoHeight = False
      Me.edDataA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edDataA.Properties.MaxLength = 65536
      Me.edDataA.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edDataA.Size = New System.Drawing.Size(84, 20)
      Me.edDataA.TabIndex = 13
      '
      'edBancaA
      '
      Me.edBancaA.Cursor = System.Windows.Forms.Cursors.Default
      Me.edBancaA.EditValue = "999"
      Me.edBancaA.Location = New System.Drawing.Point(201, 27)
      Me.edBancaA.Name = "edBancaA"
      Me.edBancaA.NTSDbField = ""
      Me.edBancaA.NTSFormat = "0"
      Me.edBancaA.NTSForzaVisZoom = False
      Me.edBancaA.NTSOldValue = "999"
      Me.edBancaA.Properties.Appearance.Options.UseTextOptions = True
      Me.edBancaA.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
      Me.edBancaA.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edBancaA.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edBancaA.Properties.AutoHeight = False
      Me.edBancaA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edBancaA.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edBancaA.Size = New System.Drawing.Size(84, 20)
      Me.edBancaA.TabIndex = 7
      '
      'edDataDa
      '
      Me.edDataDa.Cursor = System.Windows.Forms.Cursors.Default
      Me.edDataDa.EditValue = "01/01/1900"
      Me.edDataDa.Location = New System.Drawing.Point(111, 1)
      Me.edDataDa.Name = "edDataDa"
      Me.edDataDa.NTSDbField = ""
      Me.edDataDa.NTSForzaVisZoom = False
      Me.edDataDa.NTSOldValue = ""
      Me.edDataDa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edDataDa.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edDataDa.Properties.AutoHeight = False
      Me.edDataDa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edDataDa.Properties.MaxLength = 65536
      Me.edDataDa.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edDataDa.Size = New System.Drawing.Size(84, 20)
      Me.edDataDa.TabIndex = 12
      '
      'lbVocefin
      '
      Me.lbVocefin.AutoSize = True
      Me.lbVocefin.BackColor = System.Drawing.Color.Transparent
      Me.lbVocefin.Location = New System.Drawing.Point(-2, 56)
      Me.lbVocefin.Name = "lbVocefin"
      Me.lbVocefin.NTSDbField = ""
      Me.lbVocefin.Size = New System.Drawing.Size(100, 13)
      Me.lbVocefin.TabIndex = 8
      Me.lbVocefin.Text = "DA / A voce finanz."
      Me.lbVocefin.Tooltip = ""
      Me.lbVocefin.UseMnemonic = False
      '
      'edVoceDa
      '
      Me.edVoceDa.Cursor = System.Windows.Forms.Cursors.Default
      Me.edVoceDa.Location = New System.Drawing.Point(111, 53)
      Me.edVoceDa.Name = "edVoceDa"
      Me.edVoceDa.NTSDbField = ""
      Me.edVoceDa.NTSForzaVisZoom = False
      Me.edVoceDa.NTSOldValue = ""
      Me.edVoceDa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edVoceDa.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edVoceDa.Properties.AutoHeight = False
      Me.edVoceDa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edVoceDa.Properties.MaxLength = 65536
      Me.edVoceDa.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edVoceDa.Size = New System.Drawing.Size(84, 20)
      Me.edVoceDa.TabIndex = 9
      '
      'edVoceA
      '
      Me.edVoceA.Cursor = System.Windows.Forms.Cursors.Default
      Me.edVoceA.EditValue = "ZZZZ"
      Me.edVoceA.Location = New System.Drawing.Point(201, 53)
      Me.edVoceA.Name = "edVoceA"
      Me.edVoceA.NTSDbField = ""
      Me.edVoceA.NTSForzaVisZoom = False
      Me.edVoceA.NTSOldValue = "ZZZZ"
      Me.edVoceA.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edVoceA.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edVoceA.Properties.AutoHeight = False
      Me.edVoceA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edVoceA.Properties.MaxLength = 65536
      Me.edVoceA.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edVoceA.Size = New System.Drawing.Size(84, 20)
      Me.edVoceA.TabIndex = 10
      '
      'edValuta
      '
      Me.edValuta.Cursor = System.Windows.Forms.Cursors.Default
      Me.edValuta.EditValue = "0"
      Me.edValuta.Location = New System.Drawing.Point(504, 28)
      Me.edValuta.Name = "edValuta"
      Me.edValuta.NTSDbField = ""
      Me.edValuta.NTSFormat = "0"
      Me.edValuta.NTSForzaVisZoom = False
      Me.edValuta.NTSOldValue = ""
      Me.edValuta.Properties.Appearance.Options.UseTextOptions = True
      Me.edValuta.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
      Me.edValuta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edValuta.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edValuta.Properties.AutoHeight = False
      Me.edValuta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edValuta.Properties.MaxLength = 65536
      Me.edValuta.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edValuta.Size = New System.Drawing.Size(52, 20)
      Me.edValuta.TabIndex = 16
      '
      'opImportiValuta
      '
      Me.opImportiValuta.Cursor = System.Windows.Forms.Cursors.Default
      Me.opImportiValuta.Location = New System.Drawing.Point(443, 29)
      Me.opImportiValuta.Name = "opImportiValuta"
      Me.opImportiValuta.NTSCheckValue = "S"
      Me.opImportiValuta.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.opImportiValuta.Properties.Appearance.Options.UseBackColor = True
      Me.opImportiValuta.Properties.AutoHeight = False
      Me.opImportiValuta.Properties.Caption = "valuta"
      Me.opImportiValuta.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
      Me.opImportiValuta.Size = New System.Drawing.Size(59, 19)
      Me.opImportiValuta.TabIndex = 15
      '
      'opImportiEuro
      '
      Me.opImportiEuro.Cursor = System.Windows.Forms.Cursors.Default
      Me.opImportiEuro.EditValue = True
      Me.opImportiEuro.Location = New System.Drawing.Point(345, 29)
      Me.opImportiEuro.Name = "opImportiEuro"
      Me.opImportiEuro.NTSCheckValue = "S"
      Me.opImportiEuro.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.opImportiEuro.Properties.Appearance.Options.UseBackColor = True
      Me.opImportiEuro.Properties.AutoHeight = False
      Me.opImportiEuro.Properties.Caption = "Importi in euro"
      Me.opImportiEuro.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
      Me.opImportiEuro.Size = New System.Drawing.Size(105, 19)
      Me.opImportiEuro.TabIndex = 14
      '
      'fmOpzioni
      '
      Me.fmOpzioni.AllowDrop = True
      Me.fmOpzioni.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.fmOpzioni.Appearance.Options.UseBackColor = True
      Me.fmOpzioni.Controls.Add(Me.cbTipoScad)
      Me.fmOpzioni.Controls.Add(Me.lbScadNoPagab)
      Me.fmOpzioni.Controls.Add(Me.ckRicalcolaDatpreip)
      Me.fmOpzioni.Controls.Add(Me.lbRating)
      Me.fmOpzioni.Controls.Add(Me.ckRating3)
      Me.fmOpzioni.Controls.Add(Me.ckRating2)
      Me.fmOpzioni.Controls.Add(Me.ckRating1)
      Me.fmOpzioni.Controls.Add(Me.ckIntegr)
      Me.fmOpzioni.Controls.Add(Me.edRaggruppa)
      Me.fmOpzioni.Controls.Add(Me.edPercinso)
      Me.fmOpzioni.Controls.Add(Me.lbPercinso)
      Me.fmOpzioni.Controls.Add(Me.lbRaggruppa)
      Me.fmOpzioni.Controls.Add(Me.ckRating4)
      Me.fmOpzioni.Controls.Add(Me.ckRatingNull)
      Me.fmOpzioni.Cursor = System.Windows.Forms.Cursors.Default
      Me.fmOpzioni.Location = New System.Drawing.Point(335, 32)
      Me.fmOpzioni.Name = "fmOpzioni"
      Me.fmOpzioni.Size = New System.Drawing.Size(238, 240)
      Me.fmOpzioni.TabIndex = 6
      Me.fmOpzioni.Text = "Opzioni"
      '
      'cbTipoScad
      '
      Me.cbTipoScad.Cursor = System.Windows.Forms.Cursors.Hand
      Me.cbTipoScad.DataSource = Nothing
      Me.cbTipoScad.DisplayMember = ""
      Me.cbTipoScad.Location = New System.Drawing.Point(115, 210)
      Me.cbTipoScad.Name = "cbTipoScad"
      Me.cbTipoScad.NTSDbField = ""
      Me.cbTipoScad.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.cbTipoScad.Properties.Appearance.Options.UseBackColor = True
      Me.cbTipoScad.Properties.AutoHeight = False
      Me.cbTipoScad.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
      Me.cbTipoScad.Properties.DropDownRows = 30
      Me.cbTipoScad.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
      Me.cbTipoScad.SelectedValue = ""
      Me.cbTipoScad.Size = New System.Drawing.Size(118, 20)
      Me.cbTipoScad.TabIndex = 7
      Me.cbTipoScad.ValueMember = ""
      '
      'lbScadNoPagab
      '
      Me.lbScadNoPagab.AutoSize = True
      Me.lbScadNoPagab.BackColor = System.Drawing.Color.Transparent
      Me.lbScadNoPagab.Location = New System.Drawing.Point(6, 213)
      Me.lbScadNoPagab.Name = "lbScadNoPagab"
      Me.lbScadNoPagab.NTSDbField = ""
      Me.lbScadNoPagab.Size = New System.Drawing.Size(103, 13)
      Me.lbScadNoPagab.TabIndex = 13
      Me.lbScadNoPagab.Text = "Considera scadenze"
      Me.lbScadNoPagab.Tooltip = ""
      Me.lbScadNoPagab.UseMnemonic = False
      '
      'ckRicalcolaDatpreip
      '
      Me.ckRicalcolaDatpreip.Cursor = System.Windows.Forms.Cursors.Default
      Me.ckRicalcolaDatpreip.Location = New System.Drawing.Point(5, 188)
      Me.ckRicalcolaDatpreip.Name = "ckRicalcolaDatpreip"
      Me.ckRicalcolaDatpreip.NTSCheckValue = "S"
      Me.ckRicalcolaDatpreip.NTSUnCheckValue = "N"
      Me.ckRicalcolaDatpreip.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.ckRicalcolaDatpreip.Properties.Appearance.Options.UseBackColor = True
      Me.ckRicalcolaDatpreip.Properties.AutoHeight = False
      Me.ckRicalcolaDatpreip.Properties.Caption = "Prima ricalcola data prev. incasso/pag."
      Me.ckRicalcolaDatpreip.Size = New System.Drawing.Size(212, 19)
      Me.ckRicalcolaDatpreip.TabIndex = 12
      '
      'lbRating
      '
      Me.lbRating.AutoSize = True
      Me.lbRating.BackColor = System.Drawing.Color.Transparent
      Me.lbRating.Location = New System.Drawing.Point(6, 77)
      Me.lbRating.Name = "lbRating"
      Me.lbRating.NTSDbField = ""
      Me.lbRating.Size = New System.Drawing.Size(90, 13)
      Me.lbRating.TabIndex = 11
      Me.lbRating.Text = "Considera rating:"
      Me.lbRating.Tooltip = ""
      Me.lbRating.UseMnemonic = False
      '
      'ckRating3
      '
      Me.ckRating3.Cursor = System.Windows.Forms.Cursors.Default
      Me.ckRating3.EditValue = True
      Me.ckRating3.Location = New System.Drawing.Point(112, 130)
      Me.ckRating3.Name = "ckRating3"
      Me.ckRating3.NTSCheckValue = "S"
      Me.ckRating3.NTSUnCheckValue = "N"
      Me.ckRating3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.ckRating3.Properties.Appearance.Options.UseBackColor = True
      Me.ckRating3.Properties.AutoHeight = False
      Me.ckRating3.Properties.Caption = "'Incerto'"
      Me.ckRating3.Size = New System.Drawing.Size(66, 19)
      Me.ckRating3.TabIndex = 10
      '
      'ckRating2
      '
      Me.ckRating2.Cursor = System.Windows.Forms.Cursors.Default
      Me.ckRating2.EditValue = True
      Me.ckRating2.Location = New System.Drawing.Point(112, 112)
      Me.ckRating2.Name = "ckRating2"
      Me.ckRating2.NTSCheckValue = "S"
      Me.ckRating2.NTSUnCheckValue = "N"
      Me.ckRating2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.ckRating2.Properties.Appearance.Options.UseBackColor = True
      Me.ckRating2.Properties.AutoHeight = False
      Me.ckRating2.Properties.Caption = "'Certo'"
      Me.ckRating2.Size = New System.Drawing.Size(66, 19)
      Me.ckRating2.TabIndex = 9
      '
      'ckRating1
      '
      Me.ckRating1.Cursor = System.Windows.Forms.Cursors.Default
      Me.ckRating1.EditValue = True
      Me.ckRating1.Location = New System.Drawing.Point(112, 94)
      Me.ckRating1.Name = "ckRating1"
      Me.ckRating1.NTSCheckValue = "S"
      Me.ckRating1.NTSUnCheckValue = "N"
      Me.ckRating1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.ckRating1.Properties.Appearance.Options.UseBackColor = True
      Me.ckRating1.Properties.AutoHeight = False
      Me.ckRating1.Properties.Caption = "'Inderogabile'"
      Me.ckRating1.Size = New System.Drawing.Size(93, 19)
      Me.ckRating1.TabIndex = 8
      '
      'ckIntegr
      '
      Me.ckIntegr.Cursor = System.Windows.Forms.Cursors.Default
      Me.ckIntegr.Location = New System.Drawing.Point(5, 170)
      Me.ckIntegr.Name = "ckIntegr"
      Me.ckIntegr.NTSCheckValue = "S"
      Me.ckIntegr.NTSUnCheckValue = "N"
      Me.ckIntegr.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.ckIntegr.Properties.Appearance.Options.UseBackColor = True
      Me.ckIntegr.Properties.AutoHeight = False
      Me.ckIntegr.Properties.Caption = "Considera anche reg. integrative"
      Me.ckIntegr.Size = New System.Drawing.Size(187, 19)
      Me.ckIntegr.TabIndex = 7
      '
      'edRaggruppa
      '
      Me.edRaggruppa.Cursor = System.Windows.Forms.Cursors.Default
      Me.edRaggruppa.EditValue = "10"
      Me.edRaggruppa.Location = New System.Drawing.Point(181, 23)
      Me.edRaggruppa.Name = "edRaggruppa"
      Me.edRaggruppa.NTSDbField = ""
      Me.edRaggruppa.NTSFormat = "0"
      Me.edRaggruppa.NTSForzaVisZoom = False
      Me.edRaggruppa.NTSOldValue = "10"
      Me.edRaggruppa.Properties.Appearance.Options.UseTextOptions = True
      Me.edRaggruppa.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
      Me.edRaggruppa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edRaggruppa.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edRaggruppa.Properties.AutoHeight = False
      Me.edRaggruppa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edRaggruppa.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edRaggruppa.Size = New System.Drawing.Size(52, 20)
      Me.edRaggruppa.TabIndex = 6
      '
      'edPercinso
      '
      Me.edPercinso.Cursor = System.Windows.Forms.Cursors.Default
      Me.edPercinso.EditValue = "0"
      Me.edPercinso.Location = New System.Drawing.Point(181, 49)
      Me.edPercinso.Name = "edPercinso"
      Me.edPercinso.NTSDbField = ""
      Me.edPercinso.NTSFormat = "0"
      Me.edPercinso.NTSForzaVisZoom = False
      Me.edPercinso.NTSOldValue = ""
      Me.edPercinso.Properties.Appearance.Options.UseTextOptions = True
      Me.edPercinso.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
      Me.edPercinso.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edPercinso.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edPercinso.Properties.AutoHeight = False
      Me.edPercinso.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edPercinso.Properties.MaxLength = 65536
      Me.edPercinso.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edPercinso.Size = New System.Drawing.Size(52, 20)
      Me.edPercinso.TabIndex = 5
      '
      'lbPercinso
      '
      Me.lbPercinso.AutoSize = True
      Me.lbPercinso.BackColor = System.Drawing.Color.Transparent
      Me.lbPercinso.Location = New System.Drawing.Point(6, 52)
      Me.lbPercinso.Name = "lbPercinso"
      Me.lbPercinso.NTSDbField = ""
      Me.lbPercinso.Size = New System.Drawing.Size(148, 13)
      Me.lbPercinso.TabIndex = 3
      Me.lbPercinso.Text = "% RB da considerare insolute"
      Me.lbPercinso.Tooltip = ""
      Me.lbPercinso.UseMnemonic = False
      '
      'lbRaggruppa
      '
      Me.lbRaggruppa.AutoSize = True
      Me.lbRaggruppa.BackColor = System.Drawing.Color.Transparent
      Me.lbRaggruppa.Location = New System.Drawing.Point(6, 27)
      Me.lbRaggruppa.Name = "lbRaggruppa"
      Me.lbRaggruppa.NTSDbField = ""
      Me.lbRaggruppa.Size = New System.Drawing.Size(169, 13)
      Me.lbRaggruppa.TabIndex = 2
      Me.lbRaggruppa.Text = "Raggr. per giorni (-1 = fine mese)"
      Me.lbRaggruppa.Tooltip = ""
      Me.lbRaggruppa.UseMnemonic = False
      '
      'ckRating4
      '
      Me.ckRating4.Cursor = System.Windows.Forms.Cursors.Default
      Me.ckRating4.Location = New System.Drawing.Point(112, 148)
      Me.ckRating4.Name = "ckRating4"
      Me.ckRating4.NTSCheckValue = "S"
      Me.ckRating4.NTSUnCheckValue = "N"
      Me.ckRating4.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.ckRating4.Properties.Appearance.Options.UseBackColor = True
      Me.ckRating4.Properties.AutoHeight = False
      Me.ckRating4.Properties.Caption = "'Inattendibile'"
      Me.ckRating4.Size = New System.Drawing.Size(93, 19)
      Me.ckRating4.TabIndex = 1
      '
      'ckRatingNull
      '
      Me.ckRatingNull.Cursor = System.Windows.Forms.Cursors.Default
      Me.ckRatingNull.Location = New System.Drawing.Point(112, 75)
      Me.ckRatingNull.Name = "ckRatingNull"
      Me.ckRatingNull.NTSCheckValue = "S"
      Me.ckRatingNull.NTSUnCheckValue = "N"
      Me.ckRatingNull.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.ckRatingNull.Properties.Appearance.Options.UseBackColor = True
      Me.ckRatingNull.Properties.AutoHeight = False
      Me.ckRatingNull.Properties.Caption = "'Non gestito'"
      Me.ckRatingNull.Size = New System.Drawing.Size(93, 19)
      Me.ckRatingNull.TabIndex = 0
      '
      'FRMTFSTTE
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.ClientSize = New System.Drawing.Size(585, 368)
      Me.Controls.Add(Me.fmOpzioni)
      Me.Controls.Add(Me.fmFiltri)
      Me.Controls.Add(Me.fmStampe)
      Me.Controls.Add(Me.barDockControlLeft)
      Me.Controls.Add(Me.barDockControlRight)
      Me.Controls.Add(Me.barDockControlBottom)
      Me.Controls.Add(Me.barDockControlTop)
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
      Me.MaximizeBox = False
      Me.Name = "FRMTFSTTE"
      Me.Text = "STAMPA ANALISI FLUSSI FINANZIARI E BANCHE"
      CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.fmStampe, System.ComponentModel.ISupportInitialize).EndInit()
      Me.fmStampe.ResumeLayout(False)
      Me.fmStampe.PerformLayout()
      CType(Me.opResiduoFidi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.opSaldoVoci.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.opPosFin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.opAnalisiInso.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.opStatLavoro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.opSaldiTempo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.fmFiltri, System.ComponentModel.ISupportInitialize).EndInit()
      Me.fmFiltri.ResumeLayout(False)
      Me.fmFiltri.PerformLayout()
      CType(Me.pnFiltriSx, System.ComponentModel.ISupportInitialize).EndInit()
      Me.pnFiltriSx.ResumeLayout(False)
      Me.pnFiltriSx.PerformLayout()
      CType(Me.edBancaDa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.edDataA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.edBancaA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.edDataDa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.edVoceDa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.edVoceA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.edValuta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.opImportiValuta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.opImportiEuro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.fmOpzioni, System.ComponentModel.ISupportInitialize).EndInit()
      Me.fmOpzioni.ResumeLayout(False)
      Me.fmOpzioni.PerformLayout()
      CType(Me.cbTipoScad.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.ckRicalcolaDatpreip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.ckRating3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.ckRating2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.ckRating1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.ckIntegr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.edRaggruppa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.edPercinso.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.ckRating4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.ckRatingNull.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)

   End Sub

#End Region

End Class
