Imports System.Resources

Partial Public Class FRMMGELAR_F
    Inherits SytaVan.FRM__CHIL


    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMMGELAR_F))

        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbElabora = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.pnElar = New SytaVan.NTSPanel
        Me.fmTipoVariazione = New SytaVan.NTSGroupBox
        Me.opScorporaIva = New SytaVan.NTSRadioButton
        Me.opRicarico = New SytaVan.NTSRadioButton
        Me.opValore = New SytaVan.NTSRadioButton
        Me.opPercentuale = New SytaVan.NTSRadioButton
        Me.ckNetto = New SytaVan.NTSCheckBox
        Me.fmElaborazione = New SytaVan.NTSGroupBox
        Me.ckElaborazione = New SytaVan.NTSCheckBox
        Me.pnRight = New SytaVan.NTSPanel
        Me.ckVisRisultati = New SytaVan.NTSCheckBox
        Me.lbArrotond = New SytaVan.NTSLabel
        Me.edArrotond = New SytaVan.NTSTextBoxNum
        Me.ckAggiungiIVA = New SytaVan.NTSCheckBox
        Me.lbRicar1 = New SytaVan.NTSLabel
        Me.lbRicar2 = New SytaVan.NTSLabel
        Me.edRicar1 = New SytaVan.NTSTextBoxNum
        Me.edRicar2 = New SytaVan.NTSTextBoxNum
        Me.lbValore = New SytaVan.NTSLabel
        Me.lbAppMis = New SytaVan.NTSLabel
        Me.edValore = New SytaVan.NTSTextBoxNum
        Me.cbAppMis = New SytaVan.NTSComboBox
        Me.lbStatus = New SytaVan.NTSLabel
        Me.fmListinoElabora = New SytaVan.NTSGroupBox
        Me.edScadprom = New SytaVan.NTSTextBoxData
        Me.ckAggiornalistini = New SytaVan.NTSCheckBox
        Me.lbScadprom = New SytaVan.NTSLabel
        Me.edCodtpro = New SytaVan.NTSTextBoxNum
        Me.lbCodtpro = New SytaVan.NTSLabel
        Me.lbXx_Codtpro = New SytaVan.NTSLabel
        Me.edCambioelab = New SytaVan.NTSTextBoxNum
        Me.lbCambioelab = New SytaVan.NTSLabel
        Me.edValelab = New SytaVan.NTSTextBoxNum
        Me.lbValelab = New SytaVan.NTSLabel
        Me.lbXx_Valelab = New SytaVan.NTSLabel
        Me.edListelab = New SytaVan.NTSTextBoxNum
        Me.lbListelab = New SytaVan.NTSLabel
        Me.fmListinoPartenza = New SytaVan.NTSGroupBox
        Me.fmPromo = New SytaVan.NTSGroupBox
        Me.cbPromozioni = New SytaVan.NTSComboBox
        Me.lbDesPromo = New SytaVan.NTSLabel
        Me.edPromo = New SytaVan.NTSTextBoxNum
        Me.lbListpar3 = New SytaVan.NTSLabel
        Me.lbListpar2 = New SytaVan.NTSLabel
        Me.lbListpar1 = New SytaVan.NTSLabel
        Me.edCambiopar = New SytaVan.NTSTextBoxNum
        Me.lbCambiopar = New SytaVan.NTSLabel
        Me.edValpar = New SytaVan.NTSTextBoxNum
        Me.lbValpar = New SytaVan.NTSLabel
        Me.lbXx_Valpar = New SytaVan.NTSLabel
        Me.edListpar = New SytaVan.NTSTextBoxNum
        Me.lbListpar = New SytaVan.NTSLabel
        Me.lbDatagg = New SytaVan.NTSLabel
        Me.edDatagg = New SytaVan.NTSTextBoxData
        Me.cmdArticoliDaDoc = New SytaVan.NTSButton
        Me.cmdSeleziona = New SytaVan.NTSButton
        Me.edConto = New SytaVan.NTSTextBoxNum
        Me.lbConto = New SytaVan.NTSLabel
        Me.lbXx_Conto = New SytaVan.NTSLabel
        Me.fmTipoElaborazione = New SytaVan.NTSGroupBox
        Me.cbTipoElaborazione = New SytaVan.NTSComboBox
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnElar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnElar.SuspendLayout()
        CType(Me.fmTipoVariazione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTipoVariazione.SuspendLayout()
        CType(Me.opScorporaIva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opRicarico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opValore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opPercentuale.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckNetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmElaborazione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmElaborazione.SuspendLayout()
        CType(Me.ckElaborazione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRight.SuspendLayout()
        CType(Me.ckVisRisultati.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edArrotond.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAggiungiIVA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRicar1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRicar2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edValore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbAppMis.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmListinoElabora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmListinoElabora.SuspendLayout()
        CType(Me.edScadprom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAggiornalistini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodtpro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCambioelab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edValelab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edListelab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmListinoPartenza, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmListinoPartenza.SuspendLayout()
        CType(Me.fmPromo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmPromo.SuspendLayout()
        CType(Me.cbPromozioni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPromo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCambiopar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edValpar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edListpar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatagg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmTipoElaborazione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmTipoElaborazione.SuspendLayout()
        CType(Me.cbTipoElaborazione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        '
        'NtsBarManager1.Items
        '
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbElabora, Me.tlbGuida, Me.tlbEsci, Me.tlbZoom})
        Me.NtsBarManager1.MaxItemId = 6
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbElabora), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbElabora
        '
        Me.tlbElabora.Caption = "Elabora"
        Me.tlbElabora.Glyph = CType(resources.GetObject("tlbElabora.Glyph"), System.Drawing.Image)
        Me.tlbElabora.Id = 0
        Me.tlbElabora.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F7)
        Me.tlbElabora.Name = "tlbElabora"
        Me.tlbElabora.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 5
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 3
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 4
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'pnElar
        '
        Me.pnElar.AllowDrop = True
        Me.pnElar.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnElar.Appearance.Options.UseBackColor = True
        Me.pnElar.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnElar.Controls.Add(Me.fmTipoVariazione)
        Me.pnElar.Controls.Add(Me.ckNetto)
        Me.pnElar.Controls.Add(Me.fmElaborazione)
        Me.pnElar.Controls.Add(Me.pnRight)
        Me.pnElar.Controls.Add(Me.lbStatus)
        Me.pnElar.Controls.Add(Me.fmListinoElabora)
        Me.pnElar.Controls.Add(Me.fmListinoPartenza)
        Me.pnElar.Controls.Add(Me.lbDatagg)
        Me.pnElar.Controls.Add(Me.edDatagg)
        Me.pnElar.Controls.Add(Me.cmdArticoliDaDoc)
        Me.pnElar.Controls.Add(Me.cmdSeleziona)
        Me.pnElar.Controls.Add(Me.edConto)
        Me.pnElar.Controls.Add(Me.lbConto)
        Me.pnElar.Controls.Add(Me.lbXx_Conto)
        Me.pnElar.Controls.Add(Me.fmTipoElaborazione)
        Me.pnElar.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnElar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnElar.Location = New System.Drawing.Point(0, 30)
        Me.pnElar.Name = "pnElar"
        Me.pnElar.NTSActiveTrasparency = True
        Me.pnElar.Size = New System.Drawing.Size(748, 367)
        Me.pnElar.TabIndex = 0
        Me.pnElar.Text = "NtsPanel1"
        '
        'fmTipoVariazione
        '
        Me.fmTipoVariazione.AllowDrop = True
        Me.fmTipoVariazione.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTipoVariazione.Appearance.Options.UseBackColor = True
        Me.fmTipoVariazione.Controls.Add(Me.opScorporaIva)
        Me.fmTipoVariazione.Controls.Add(Me.opRicarico)
        Me.fmTipoVariazione.Controls.Add(Me.opValore)
        Me.fmTipoVariazione.Controls.Add(Me.opPercentuale)
        Me.fmTipoVariazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTipoVariazione.Location = New System.Drawing.Point(466, 54)
        Me.fmTipoVariazione.Name = "fmTipoVariazione"
        Me.fmTipoVariazione.Size = New System.Drawing.Size(275, 60)
        Me.fmTipoVariazione.TabIndex = 151
        Me.fmTipoVariazione.Text = "Tipo Variazione : "
        '
        'opScorporaIva
        '
        Me.opScorporaIva.Cursor = System.Windows.Forms.Cursors.Default
        Me.opScorporaIva.Location = New System.Drawing.Point(111, 38)
        Me.opScorporaIva.Name = "opScorporaIva"
        Me.opScorporaIva.NTSCheckValue = "S"
        Me.opScorporaIva.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opScorporaIva.Properties.Appearance.Options.UseBackColor = True
        Me.opScorporaIva.Properties.Caption = "Scorpora Iva"
        Me.opScorporaIva.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opScorporaIva.Size = New System.Drawing.Size(86, 19)
        Me.opScorporaIva.TabIndex = 7
        '
        'opRicarico
        '
        Me.opRicarico.Cursor = System.Windows.Forms.Cursors.Default
        Me.opRicarico.Location = New System.Drawing.Point(111, 20)
        Me.opRicarico.Name = "opRicarico"
        Me.opRicarico.NTSCheckValue = "S"
        Me.opRicarico.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opRicarico.Properties.Appearance.Options.UseBackColor = True
        Me.opRicarico.Properties.Caption = "Ri&carico/Margine"
        Me.opRicarico.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opRicarico.Size = New System.Drawing.Size(101, 19)
        Me.opRicarico.TabIndex = 6
        '
        'opValore
        '
        Me.opValore.Cursor = System.Windows.Forms.Cursors.Default
        Me.opValore.Location = New System.Drawing.Point(10, 38)
        Me.opValore.Name = "opValore"
        Me.opValore.NTSCheckValue = "S"
        Me.opValore.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opValore.Properties.Appearance.Options.UseBackColor = True
        Me.opValore.Properties.Caption = "&Valore"
        Me.opValore.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opValore.Size = New System.Drawing.Size(56, 19)
        Me.opValore.TabIndex = 5
        '
        'opPercentuale
        '
        Me.opPercentuale.Cursor = System.Windows.Forms.Cursors.Default
        Me.opPercentuale.EditValue = True
        Me.opPercentuale.Location = New System.Drawing.Point(10, 20)
        Me.opPercentuale.Name = "opPercentuale"
        Me.opPercentuale.NTSCheckValue = "S"
        Me.opPercentuale.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.opPercentuale.Properties.Appearance.Options.UseBackColor = True
        Me.opPercentuale.Properties.Caption = "&Percentuale"
        Me.opPercentuale.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.opPercentuale.Size = New System.Drawing.Size(86, 19)
        Me.opPercentuale.TabIndex = 4
        '
        'ckNetto
        '
        Me.ckNetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckNetto.Location = New System.Drawing.Point(229, 46)
        Me.ckNetto.Name = "ckNetto"
        Me.ckNetto.NTSCheckValue = "S"
        Me.ckNetto.NTSUnCheckValue = "N"
        Me.ckNetto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckNetto.Properties.Appearance.Options.UseBackColor = True
        Me.ckNetto.Properties.Caption = "Netto sconti specifico Clienti/Fornitori"
        Me.ckNetto.Size = New System.Drawing.Size(207, 19)
        Me.ckNetto.TabIndex = 150
        '
        'fmElaborazione
        '
        Me.fmElaborazione.AllowDrop = True
        Me.fmElaborazione.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmElaborazione.Appearance.Options.UseBackColor = True
        Me.fmElaborazione.Controls.Add(Me.ckElaborazione)
        Me.fmElaborazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmElaborazione.Location = New System.Drawing.Point(564, 332)
        Me.fmElaborazione.Name = "fmElaborazione"
        Me.fmElaborazione.ShowCaption = False
        Me.fmElaborazione.Size = New System.Drawing.Size(177, 28)
        Me.fmElaborazione.TabIndex = 147
        '
        'ckElaborazione
        '
        Me.ckElaborazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckElaborazione.Location = New System.Drawing.Point(10, 5)
        Me.ckElaborazione.Name = "ckElaborazione"
        Me.ckElaborazione.NTSCheckValue = "S"
        Me.ckElaborazione.NTSUnCheckValue = "N"
        Me.ckElaborazione.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckElaborazione.Properties.Appearance.Options.UseBackColor = True
        Me.ckElaborazione.Properties.Caption = "&Elaborazione automatica"
        Me.ckElaborazione.Size = New System.Drawing.Size(143, 19)
        Me.ckElaborazione.TabIndex = 147
        '
        'pnRight
        '
        Me.pnRight.AllowDrop = True
        Me.pnRight.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnRight.Appearance.Options.UseBackColor = True
        Me.pnRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnRight.Controls.Add(Me.ckVisRisultati)
        Me.pnRight.Controls.Add(Me.lbArrotond)
        Me.pnRight.Controls.Add(Me.edArrotond)
        Me.pnRight.Controls.Add(Me.ckAggiungiIVA)
        Me.pnRight.Controls.Add(Me.lbRicar1)
        Me.pnRight.Controls.Add(Me.lbRicar2)
        Me.pnRight.Controls.Add(Me.edRicar1)
        Me.pnRight.Controls.Add(Me.edRicar2)
        Me.pnRight.Controls.Add(Me.lbValore)
        Me.pnRight.Controls.Add(Me.lbAppMis)
        Me.pnRight.Controls.Add(Me.edValore)
        Me.pnRight.Controls.Add(Me.cbAppMis)
        Me.pnRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnRight.Location = New System.Drawing.Point(466, 117)
        Me.pnRight.Name = "pnRight"
        Me.pnRight.NTSActiveTrasparency = True
        Me.pnRight.Size = New System.Drawing.Size(281, 132)
        Me.pnRight.TabIndex = 149
        Me.pnRight.Text = "NtsPanel1"
        '
        'ckVisRisultati
        '
        Me.ckVisRisultati.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckVisRisultati.Location = New System.Drawing.Point(8, 110)
        Me.ckVisRisultati.Name = "ckVisRisultati"
        Me.ckVisRisultati.NTSCheckValue = "S"
        Me.ckVisRisultati.NTSUnCheckValue = "N"
        Me.ckVisRisultati.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckVisRisultati.Properties.Appearance.Options.UseBackColor = True
        Me.ckVisRisultati.Properties.Caption = "Visualizza risultati"
        Me.ckVisRisultati.Size = New System.Drawing.Size(108, 19)
        Me.ckVisRisultati.TabIndex = 148
        '
        'lbArrotond
        '
        Me.lbArrotond.AutoSize = True
        Me.lbArrotond.BackColor = System.Drawing.Color.Transparent
        Me.lbArrotond.Location = New System.Drawing.Point(5, 4)
        Me.lbArrotond.Name = "lbArrotond"
        Me.lbArrotond.NTSDbField = ""
        Me.lbArrotond.Size = New System.Drawing.Size(134, 13)
        Me.lbArrotond.TabIndex = 136
        Me.lbArrotond.Text = "Arrotondamento di default"
        Me.lbArrotond.Tooltip = ""
        Me.lbArrotond.UseMnemonic = False
        '
        'edArrotond
        '
        Me.edArrotond.Cursor = System.Windows.Forms.Cursors.Default
        Me.edArrotond.Location = New System.Drawing.Point(144, 1)
        Me.edArrotond.Name = "edArrotond"
        Me.edArrotond.NTSDbField = ""
        Me.edArrotond.NTSFormat = "0"
        Me.edArrotond.NTSForzaVisZoom = False
        Me.edArrotond.NTSOldValue = ""
        Me.edArrotond.Properties.Appearance.Options.UseTextOptions = True
        Me.edArrotond.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edArrotond.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edArrotond.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edArrotond.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edArrotond.Properties.MaxLength = 65536
        Me.edArrotond.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edArrotond.Size = New System.Drawing.Size(131, 20)
        Me.edArrotond.TabIndex = 137
        '
        'ckAggiungiIVA
        '
        Me.ckAggiungiIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAggiungiIVA.Location = New System.Drawing.Point(8, 88)
        Me.ckAggiungiIVA.Name = "ckAggiungiIVA"
        Me.ckAggiungiIVA.NTSCheckValue = "S"
        Me.ckAggiungiIVA.NTSUnCheckValue = "N"
        Me.ckAggiungiIVA.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAggiungiIVA.Properties.Appearance.Options.UseBackColor = True
        Me.ckAggiungiIVA.Properties.Caption = "Aggiungi l'IVA al valore del listino di partenza"
        Me.ckAggiungiIVA.Size = New System.Drawing.Size(242, 19)
        Me.ckAggiungiIVA.TabIndex = 146
        '
        'lbRicar1
        '
        Me.lbRicar1.AutoSize = True
        Me.lbRicar1.BackColor = System.Drawing.Color.Transparent
        Me.lbRicar1.Location = New System.Drawing.Point(5, 25)
        Me.lbRicar1.Name = "lbRicar1"
        Me.lbRicar1.NTSDbField = ""
        Me.lbRicar1.Size = New System.Drawing.Size(131, 13)
        Me.lbRicar1.TabIndex = 138
        Me.lbRicar1.Text = "Percentuale di incremento"
        Me.lbRicar1.Tooltip = ""
        Me.lbRicar1.UseMnemonic = False
        '
        'lbRicar2
        '
        Me.lbRicar2.AutoSize = True
        Me.lbRicar2.BackColor = System.Drawing.Color.Transparent
        Me.lbRicar2.Location = New System.Drawing.Point(204, 26)
        Me.lbRicar2.Name = "lbRicar2"
        Me.lbRicar2.NTSDbField = ""
        Me.lbRicar2.Size = New System.Drawing.Size(15, 13)
        Me.lbRicar2.TabIndex = 145
        Me.lbRicar2.Text = "+"
        Me.lbRicar2.Tooltip = ""
        Me.lbRicar2.UseMnemonic = False
        '
        'edRicar1
        '
        Me.edRicar1.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.edRicar1.Location = New System.Drawing.Point(145, 22)
        Me.edRicar1.Name = "edRicar1"
        Me.edRicar1.NTSDbField = ""
        Me.edRicar1.NTSFormat = "0"
        Me.edRicar1.NTSForzaVisZoom = False
        Me.edRicar1.NTSOldValue = ""
        Me.edRicar1.Properties.Appearance.Options.UseTextOptions = True
        Me.edRicar1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edRicar1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRicar1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRicar1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRicar1.Properties.MaxLength = 65536
        Me.edRicar1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRicar1.Size = New System.Drawing.Size(55, 20)
        Me.edRicar1.TabIndex = 139
        '
        'edRicar2
        '
        Me.edRicar2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRicar2.Location = New System.Drawing.Point(220, 22)
        Me.edRicar2.Name = "edRicar2"
        Me.edRicar2.NTSDbField = ""
        Me.edRicar2.NTSFormat = "0"
        Me.edRicar2.NTSForzaVisZoom = False
        Me.edRicar2.NTSOldValue = ""
        Me.edRicar2.Properties.Appearance.Options.UseTextOptions = True
        Me.edRicar2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edRicar2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRicar2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRicar2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edRicar2.Properties.MaxLength = 65536
        Me.edRicar2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRicar2.Size = New System.Drawing.Size(55, 20)
        Me.edRicar2.TabIndex = 144
        '
        'lbValore
        '
        Me.lbValore.AutoSize = True
        Me.lbValore.BackColor = System.Drawing.Color.Transparent
        Me.lbValore.Location = New System.Drawing.Point(4, 47)
        Me.lbValore.Name = "lbValore"
        Me.lbValore.NTSDbField = ""
        Me.lbValore.Size = New System.Drawing.Size(104, 13)
        Me.lbValore.TabIndex = 140
        Me.lbValore.Text = "Valore di incremento"
        Me.lbValore.Tooltip = ""
        Me.lbValore.UseMnemonic = False
        '
        'lbAppMis
        '
        Me.lbAppMis.AutoSize = True
        Me.lbAppMis.BackColor = System.Drawing.Color.Transparent
        Me.lbAppMis.Location = New System.Drawing.Point(4, 69)
        Me.lbAppMis.Name = "lbAppMis"
        Me.lbAppMis.NTSDbField = ""
        Me.lbAppMis.Size = New System.Drawing.Size(86, 13)
        Me.lbAppMis.TabIndex = 143
        Me.lbAppMis.Text = "Applicata a U.M."
        Me.lbAppMis.Tooltip = ""
        Me.lbAppMis.UseMnemonic = False
        '
        'edValore
        '
        Me.edValore.Cursor = System.Windows.Forms.Cursors.Default
        Me.edValore.Location = New System.Drawing.Point(145, 44)
        Me.edValore.Name = "edValore"
        Me.edValore.NTSDbField = ""
        Me.edValore.NTSFormat = "0"
        Me.edValore.NTSForzaVisZoom = False
        Me.edValore.NTSOldValue = ""
        Me.edValore.Properties.Appearance.Options.UseTextOptions = True
        Me.edValore.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edValore.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edValore.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edValore.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edValore.Properties.MaxLength = 65536
        Me.edValore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edValore.Size = New System.Drawing.Size(130, 20)
        Me.edValore.TabIndex = 141
        '
        'cbAppMis
        '
        Me.cbAppMis.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbAppMis.DataSource = Nothing
        Me.cbAppMis.DisplayMember = ""
        Me.cbAppMis.Location = New System.Drawing.Point(145, 66)
        Me.cbAppMis.Name = "cbAppMis"
        Me.cbAppMis.NTSDbField = ""
        Me.cbAppMis.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbAppMis.Properties.DropDownRows = 30
        Me.cbAppMis.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbAppMis.SelectedValue = ""
        Me.cbAppMis.Size = New System.Drawing.Size(130, 20)
        Me.cbAppMis.TabIndex = 142
        Me.cbAppMis.ValueMember = ""
        '
        'lbStatus
        '
        Me.lbStatus.BackColor = System.Drawing.Color.Transparent
        Me.lbStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbStatus.Location = New System.Drawing.Point(9, 347)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.NTSDbField = ""
        Me.lbStatus.Size = New System.Drawing.Size(550, 13)
        Me.lbStatus.TabIndex = 148
        Me.lbStatus.Text = "Pronto."
        Me.lbStatus.Tooltip = ""
        Me.lbStatus.UseMnemonic = False
        '
        'fmListinoElabora
        '
        Me.fmListinoElabora.AllowDrop = True
        Me.fmListinoElabora.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmListinoElabora.Appearance.Options.UseBackColor = True
        Me.fmListinoElabora.Controls.Add(Me.edScadprom)
        Me.fmListinoElabora.Controls.Add(Me.ckAggiornalistini)
        Me.fmListinoElabora.Controls.Add(Me.lbScadprom)
        Me.fmListinoElabora.Controls.Add(Me.edCodtpro)
        Me.fmListinoElabora.Controls.Add(Me.lbCodtpro)
        Me.fmListinoElabora.Controls.Add(Me.lbXx_Codtpro)
        Me.fmListinoElabora.Controls.Add(Me.edCambioelab)
        Me.fmListinoElabora.Controls.Add(Me.lbCambioelab)
        Me.fmListinoElabora.Controls.Add(Me.edValelab)
        Me.fmListinoElabora.Controls.Add(Me.lbValelab)
        Me.fmListinoElabora.Controls.Add(Me.lbXx_Valelab)
        Me.fmListinoElabora.Controls.Add(Me.edListelab)
        Me.fmListinoElabora.Controls.Add(Me.lbListelab)
        Me.fmListinoElabora.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmListinoElabora.Location = New System.Drawing.Point(7, 252)
        Me.fmListinoElabora.Name = "fmListinoElabora"
        Me.fmListinoElabora.ShowCaption = False
        Me.fmListinoElabora.Size = New System.Drawing.Size(734, 76)
        Me.fmListinoElabora.TabIndex = 134
        '
        'edScadprom
        '
        Me.edScadprom.Cursor = System.Windows.Forms.Cursors.Default
        Me.edScadprom.Location = New System.Drawing.Point(589, 49)
        Me.edScadprom.Name = "edScadprom"
        Me.edScadprom.NTSDbField = ""
        Me.edScadprom.NTSForzaVisZoom = False
        Me.edScadprom.NTSOldValue = ""
        Me.edScadprom.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edScadprom.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edScadprom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edScadprom.Properties.MaxLength = 65536
        Me.edScadprom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edScadprom.Size = New System.Drawing.Size(85, 20)
        Me.edScadprom.TabIndex = 160
        '
        'ckAggiornalistini
        '
        Me.ckAggiornalistini.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAggiornalistini.Location = New System.Drawing.Point(184, 6)
        Me.ckAggiornalistini.Name = "ckAggiornalistini"
        Me.ckAggiornalistini.NTSCheckValue = "S"
        Me.ckAggiornalistini.NTSUnCheckValue = "N"
        Me.ckAggiornalistini.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAggiornalistini.Properties.Appearance.Options.UseBackColor = True
        Me.ckAggiornalistini.Properties.Caption = "&Aggiorna listini dal 2 all' 8"
        Me.ckAggiornalistini.Size = New System.Drawing.Size(143, 19)
        Me.ckAggiornalistini.TabIndex = 159
        '
        'lbScadprom
        '
        Me.lbScadprom.AutoSize = True
        Me.lbScadprom.BackColor = System.Drawing.Color.Transparent
        Me.lbScadprom.Location = New System.Drawing.Point(447, 52)
        Me.lbScadprom.Name = "lbScadprom"
        Me.lbScadprom.NTSDbField = ""
        Me.lbScadprom.Size = New System.Drawing.Size(136, 13)
        Me.lbScadprom.TabIndex = 154
        Me.lbScadprom.Text = "Data scadenza promozione"
        Me.lbScadprom.Tooltip = ""
        Me.lbScadprom.UseMnemonic = False
        '
        'edCodtpro
        '
        Me.edCodtpro.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCodtpro.Location = New System.Drawing.Point(111, 49)
        Me.edCodtpro.Name = "edCodtpro"
        Me.edCodtpro.NTSDbField = ""
        Me.edCodtpro.NTSFormat = "0"
        Me.edCodtpro.NTSForzaVisZoom = False
        Me.edCodtpro.NTSOldValue = ""
        Me.edCodtpro.Properties.Appearance.Options.UseTextOptions = True
        Me.edCodtpro.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCodtpro.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodtpro.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodtpro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCodtpro.Properties.MaxLength = 65536
        Me.edCodtpro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodtpro.Size = New System.Drawing.Size(67, 20)
        Me.edCodtpro.TabIndex = 152
        '
        'lbCodtpro
        '
        Me.lbCodtpro.AutoSize = True
        Me.lbCodtpro.BackColor = System.Drawing.Color.Transparent
        Me.lbCodtpro.Location = New System.Drawing.Point(8, 52)
        Me.lbCodtpro.Name = "lbCodtpro"
        Me.lbCodtpro.NTSDbField = ""
        Me.lbCodtpro.Size = New System.Drawing.Size(97, 13)
        Me.lbCodtpro.TabIndex = 151
        Me.lbCodtpro.Text = "Codice promozione"
        Me.lbCodtpro.Tooltip = ""
        Me.lbCodtpro.UseMnemonic = False
        '
        'lbXx_Codtpro
        '
        Me.lbXx_Codtpro.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_Codtpro.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_Codtpro.Location = New System.Drawing.Point(183, 49)
        Me.lbXx_Codtpro.Name = "lbXx_Codtpro"
        Me.lbXx_Codtpro.NTSDbField = ""
        Me.lbXx_Codtpro.Size = New System.Drawing.Size(258, 20)
        Me.lbXx_Codtpro.TabIndex = 150
        Me.lbXx_Codtpro.Tooltip = ""
        Me.lbXx_Codtpro.UseMnemonic = False
        '
        'edCambioelab
        '
        Me.edCambioelab.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCambioelab.Location = New System.Drawing.Point(466, 27)
        Me.edCambioelab.Name = "edCambioelab"
        Me.edCambioelab.NTSDbField = ""
        Me.edCambioelab.NTSFormat = "0"
        Me.edCambioelab.NTSForzaVisZoom = False
        Me.edCambioelab.NTSOldValue = ""
        Me.edCambioelab.Properties.Appearance.Options.UseTextOptions = True
        Me.edCambioelab.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCambioelab.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCambioelab.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCambioelab.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCambioelab.Properties.MaxLength = 65536
        Me.edCambioelab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCambioelab.Size = New System.Drawing.Size(208, 20)
        Me.edCambioelab.TabIndex = 149
        '
        'lbCambioelab
        '
        Me.lbCambioelab.AutoSize = True
        Me.lbCambioelab.BackColor = System.Drawing.Color.Transparent
        Me.lbCambioelab.Location = New System.Drawing.Point(447, 32)
        Me.lbCambioelab.Name = "lbCambioelab"
        Me.lbCambioelab.NTSDbField = ""
        Me.lbCambioelab.Size = New System.Drawing.Size(17, 13)
        Me.lbCambioelab.TabIndex = 148
        Me.lbCambioelab.Text = " / "
        Me.lbCambioelab.Tooltip = ""
        Me.lbCambioelab.UseMnemonic = False
        '
        'edValelab
        '
        Me.edValelab.Cursor = System.Windows.Forms.Cursors.Default
        Me.edValelab.Location = New System.Drawing.Point(111, 27)
        Me.edValelab.Name = "edValelab"
        Me.edValelab.NTSDbField = ""
        Me.edValelab.NTSFormat = "0"
        Me.edValelab.NTSForzaVisZoom = False
        Me.edValelab.NTSOldValue = ""
        Me.edValelab.Properties.Appearance.Options.UseTextOptions = True
        Me.edValelab.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edValelab.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edValelab.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edValelab.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edValelab.Properties.MaxLength = 65536
        Me.edValelab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edValelab.Size = New System.Drawing.Size(67, 20)
        Me.edValelab.TabIndex = 146
        '
        'lbValelab
        '
        Me.lbValelab.AutoSize = True
        Me.lbValelab.BackColor = System.Drawing.Color.Transparent
        Me.lbValelab.Location = New System.Drawing.Point(8, 30)
        Me.lbValelab.Name = "lbValelab"
        Me.lbValelab.NTSDbField = ""
        Me.lbValelab.Size = New System.Drawing.Size(74, 13)
        Me.lbValelab.TabIndex = 145
        Me.lbValelab.Text = "Valuta/cambio"
        Me.lbValelab.Tooltip = ""
        Me.lbValelab.UseMnemonic = False
        '
        'lbXx_Valelab
        '
        Me.lbXx_Valelab.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_Valelab.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_Valelab.Location = New System.Drawing.Point(183, 27)
        Me.lbXx_Valelab.Name = "lbXx_Valelab"
        Me.lbXx_Valelab.NTSDbField = ""
        Me.lbXx_Valelab.Size = New System.Drawing.Size(258, 20)
        Me.lbXx_Valelab.TabIndex = 144
        Me.lbXx_Valelab.Tooltip = ""
        Me.lbXx_Valelab.UseMnemonic = False
        '
        'edListelab
        '
        Me.edListelab.Cursor = System.Windows.Forms.Cursors.Default
        Me.edListelab.Location = New System.Drawing.Point(111, 5)
        Me.edListelab.Name = "edListelab"
        Me.edListelab.NTSDbField = ""
        Me.edListelab.NTSFormat = "0"
        Me.edListelab.NTSForzaVisZoom = False
        Me.edListelab.NTSOldValue = ""
        Me.edListelab.Properties.Appearance.Options.UseTextOptions = True
        Me.edListelab.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edListelab.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edListelab.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edListelab.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edListelab.Properties.MaxLength = 65536
        Me.edListelab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edListelab.Size = New System.Drawing.Size(67, 20)
        Me.edListelab.TabIndex = 143
        '
        'lbListelab
        '
        Me.lbListelab.AutoSize = True
        Me.lbListelab.BackColor = System.Drawing.Color.Transparent
        Me.lbListelab.Location = New System.Drawing.Point(8, 8)
        Me.lbListelab.Name = "lbListelab"
        Me.lbListelab.NTSDbField = ""
        Me.lbListelab.Size = New System.Drawing.Size(101, 13)
        Me.lbListelab.TabIndex = 142
        Me.lbListelab.Text = "Listino da elaborare"
        Me.lbListelab.Tooltip = ""
        Me.lbListelab.UseMnemonic = False
        '
        'fmListinoPartenza
        '
        Me.fmListinoPartenza.AllowDrop = True
        Me.fmListinoPartenza.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmListinoPartenza.Appearance.Options.UseBackColor = True
        Me.fmListinoPartenza.Controls.Add(Me.fmPromo)
        Me.fmListinoPartenza.Controls.Add(Me.lbListpar3)
        Me.fmListinoPartenza.Controls.Add(Me.lbListpar2)
        Me.fmListinoPartenza.Controls.Add(Me.lbListpar1)
        Me.fmListinoPartenza.Controls.Add(Me.edCambiopar)
        Me.fmListinoPartenza.Controls.Add(Me.lbCambiopar)
        Me.fmListinoPartenza.Controls.Add(Me.edValpar)
        Me.fmListinoPartenza.Controls.Add(Me.lbValpar)
        Me.fmListinoPartenza.Controls.Add(Me.lbXx_Valpar)
        Me.fmListinoPartenza.Controls.Add(Me.edListpar)
        Me.fmListinoPartenza.Controls.Add(Me.lbListpar)
        Me.fmListinoPartenza.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmListinoPartenza.Location = New System.Drawing.Point(7, 92)
        Me.fmListinoPartenza.Name = "fmListinoPartenza"
        Me.fmListinoPartenza.ShowCaption = False
        Me.fmListinoPartenza.Size = New System.Drawing.Size(453, 154)
        Me.fmListinoPartenza.TabIndex = 133
        '
        'fmPromo
        '
        Me.fmPromo.AllowDrop = True
        Me.fmPromo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmPromo.Appearance.Options.UseBackColor = True
        Me.fmPromo.Controls.Add(Me.cbPromozioni)
        Me.fmPromo.Controls.Add(Me.lbDesPromo)
        Me.fmPromo.Controls.Add(Me.edPromo)
        Me.fmPromo.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmPromo.Location = New System.Drawing.Point(5, 94)
        Me.fmPromo.Name = "fmPromo"
        Me.fmPromo.Size = New System.Drawing.Size(443, 50)
        Me.fmPromo.TabIndex = 150
        Me.fmPromo.Text = "Promozioni"
        '
        'cbPromozioni
        '
        Me.cbPromozioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPromozioni.DataSource = Nothing
        Me.cbPromozioni.DisplayMember = ""
        Me.cbPromozioni.Location = New System.Drawing.Point(6, 23)
        Me.cbPromozioni.Name = "cbPromozioni"
        Me.cbPromozioni.NTSDbField = ""
        Me.cbPromozioni.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbPromozioni.Properties.DropDownRows = 30
        Me.cbPromozioni.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbPromozioni.SelectedValue = ""
        Me.cbPromozioni.Size = New System.Drawing.Size(166, 20)
        Me.cbPromozioni.TabIndex = 162
        Me.cbPromozioni.ValueMember = ""
        '
        'lbDesPromo
        '
        Me.lbDesPromo.BackColor = System.Drawing.Color.Transparent
        Me.lbDesPromo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesPromo.Location = New System.Drawing.Point(242, 23)
        Me.lbDesPromo.Name = "lbDesPromo"
        Me.lbDesPromo.NTSDbField = ""
        Me.lbDesPromo.Size = New System.Drawing.Size(194, 20)
        Me.lbDesPromo.TabIndex = 4
        Me.lbDesPromo.Tooltip = ""
        Me.lbDesPromo.UseMnemonic = False
        '
        'edPromo
        '
        Me.edPromo.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.edPromo.EditValue = "0"
        Me.edPromo.Enabled = False
        Me.edPromo.Location = New System.Drawing.Point(179, 23)
        Me.edPromo.Name = "edPromo"
        Me.edPromo.NTSDbField = ""
        Me.edPromo.NTSFormat = "0"
        Me.edPromo.NTSForzaVisZoom = False
        Me.edPromo.NTSOldValue = ""
        Me.edPromo.Properties.Appearance.Options.UseTextOptions = True
        Me.edPromo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edPromo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPromo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPromo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edPromo.Properties.MaxLength = 65536
        Me.edPromo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPromo.Size = New System.Drawing.Size(57, 20)
        Me.edPromo.TabIndex = 3
        '
        'lbListpar3
        '
        Me.lbListpar3.AutoSize = True
        Me.lbListpar3.BackColor = System.Drawing.Color.Transparent
        Me.lbListpar3.Location = New System.Drawing.Point(183, 28)
        Me.lbListpar3.Name = "lbListpar3"
        Me.lbListpar3.NTSDbField = ""
        Me.lbListpar3.Size = New System.Drawing.Size(98, 13)
        Me.lbListpar3.TabIndex = 146
        Me.lbListpar3.Text = "(-2 = Costo Medio)"
        Me.lbListpar3.Tooltip = ""
        Me.lbListpar3.UseMnemonic = False
        '
        'lbListpar2
        '
        Me.lbListpar2.AutoSize = True
        Me.lbListpar2.BackColor = System.Drawing.Color.Transparent
        Me.lbListpar2.Location = New System.Drawing.Point(183, 15)
        Me.lbListpar2.Name = "lbListpar2"
        Me.lbListpar2.NTSDbField = ""
        Me.lbListpar2.Size = New System.Drawing.Size(195, 13)
        Me.lbListpar2.TabIndex = 145
        Me.lbListpar2.Text = "(-1 = Ultimo Costo con Oneri accessori)"
        Me.lbListpar2.Tooltip = ""
        Me.lbListpar2.UseMnemonic = False
        '
        'lbListpar1
        '
        Me.lbListpar1.AutoSize = True
        Me.lbListpar1.BackColor = System.Drawing.Color.Transparent
        Me.lbListpar1.Location = New System.Drawing.Point(183, 2)
        Me.lbListpar1.Name = "lbListpar1"
        Me.lbListpar1.NTSDbField = ""
        Me.lbListpar1.Size = New System.Drawing.Size(143, 13)
        Me.lbListpar1.TabIndex = 144
        Me.lbListpar1.Text = "( 1 - 999) (0 = Ultimo Costo)"
        Me.lbListpar1.Tooltip = ""
        Me.lbListpar1.UseMnemonic = False
        '
        'edCambiopar
        '
        Me.edCambiopar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCambiopar.Location = New System.Drawing.Point(110, 67)
        Me.edCambiopar.Name = "edCambiopar"
        Me.edCambiopar.NTSDbField = ""
        Me.edCambiopar.NTSFormat = "0"
        Me.edCambiopar.NTSForzaVisZoom = False
        Me.edCambiopar.NTSOldValue = ""
        Me.edCambiopar.Properties.Appearance.Options.UseTextOptions = True
        Me.edCambiopar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edCambiopar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCambiopar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCambiopar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCambiopar.Properties.MaxLength = 65536
        Me.edCambiopar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCambiopar.Size = New System.Drawing.Size(208, 20)
        Me.edCambiopar.TabIndex = 137
        '
        'lbCambiopar
        '
        Me.lbCambiopar.AutoSize = True
        Me.lbCambiopar.BackColor = System.Drawing.Color.Transparent
        Me.lbCambiopar.Location = New System.Drawing.Point(8, 70)
        Me.lbCambiopar.Name = "lbCambiopar"
        Me.lbCambiopar.NTSDbField = ""
        Me.lbCambiopar.Size = New System.Drawing.Size(42, 13)
        Me.lbCambiopar.TabIndex = 136
        Me.lbCambiopar.Text = "Cambio"
        Me.lbCambiopar.Tooltip = ""
        Me.lbCambiopar.UseMnemonic = False
        '
        'edValpar
        '
        Me.edValpar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edValpar.Location = New System.Drawing.Point(110, 45)
        Me.edValpar.Name = "edValpar"
        Me.edValpar.NTSDbField = ""
        Me.edValpar.NTSFormat = "0"
        Me.edValpar.NTSForzaVisZoom = False
        Me.edValpar.NTSOldValue = ""
        Me.edValpar.Properties.Appearance.Options.UseTextOptions = True
        Me.edValpar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edValpar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edValpar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edValpar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edValpar.Properties.MaxLength = 65536
        Me.edValpar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edValpar.Size = New System.Drawing.Size(67, 20)
        Me.edValpar.TabIndex = 134
        '
        'lbValpar
        '
        Me.lbValpar.AutoSize = True
        Me.lbValpar.BackColor = System.Drawing.Color.Transparent
        Me.lbValpar.Location = New System.Drawing.Point(8, 48)
        Me.lbValpar.Name = "lbValpar"
        Me.lbValpar.NTSDbField = ""
        Me.lbValpar.Size = New System.Drawing.Size(37, 13)
        Me.lbValpar.TabIndex = 133
        Me.lbValpar.Text = "Valuta"
        Me.lbValpar.Tooltip = ""
        Me.lbValpar.UseMnemonic = False
        '
        'lbXx_Valpar
        '
        Me.lbXx_Valpar.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_Valpar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_Valpar.Location = New System.Drawing.Point(183, 44)
        Me.lbXx_Valpar.Name = "lbXx_Valpar"
        Me.lbXx_Valpar.NTSDbField = ""
        Me.lbXx_Valpar.Size = New System.Drawing.Size(258, 20)
        Me.lbXx_Valpar.TabIndex = 132
        Me.lbXx_Valpar.Tooltip = ""
        Me.lbXx_Valpar.UseMnemonic = False
        '
        'edListpar
        '
        Me.edListpar.Cursor = System.Windows.Forms.Cursors.Default
        Me.edListpar.Location = New System.Drawing.Point(110, 12)
        Me.edListpar.Name = "edListpar"
        Me.edListpar.NTSDbField = ""
        Me.edListpar.NTSFormat = "0"
        Me.edListpar.NTSForzaVisZoom = False
        Me.edListpar.NTSOldValue = ""
        Me.edListpar.Properties.Appearance.Options.UseTextOptions = True
        Me.edListpar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edListpar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edListpar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edListpar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edListpar.Properties.MaxLength = 65536
        Me.edListpar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edListpar.Size = New System.Drawing.Size(67, 20)
        Me.edListpar.TabIndex = 131
        '
        'lbListpar
        '
        Me.lbListpar.AutoSize = True
        Me.lbListpar.BackColor = System.Drawing.Color.Transparent
        Me.lbListpar.Location = New System.Drawing.Point(8, 15)
        Me.lbListpar.Name = "lbListpar"
        Me.lbListpar.NTSDbField = ""
        Me.lbListpar.Size = New System.Drawing.Size(94, 13)
        Me.lbListpar.TabIndex = 130
        Me.lbListpar.Text = "Listino di partenza"
        Me.lbListpar.Tooltip = ""
        Me.lbListpar.UseMnemonic = False
        '
        'lbDatagg
        '
        Me.lbDatagg.AutoSize = True
        Me.lbDatagg.BackColor = System.Drawing.Color.Transparent
        Me.lbDatagg.Location = New System.Drawing.Point(229, 23)
        Me.lbDatagg.Name = "lbDatagg"
        Me.lbDatagg.NTSDbField = ""
        Me.lbDatagg.Size = New System.Drawing.Size(93, 13)
        Me.lbDatagg.TabIndex = 132
        Me.lbDatagg.Text = "Data inizio validità"
        Me.lbDatagg.Tooltip = ""
        Me.lbDatagg.UseMnemonic = False
        '
        'edDatagg
        '
        Me.edDatagg.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatagg.Location = New System.Drawing.Point(375, 20)
        Me.edDatagg.Name = "edDatagg"
        Me.edDatagg.NTSDbField = ""
        Me.edDatagg.NTSForzaVisZoom = False
        Me.edDatagg.NTSOldValue = ""
        Me.edDatagg.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatagg.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatagg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edDatagg.Properties.MaxLength = 65536
        Me.edDatagg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatagg.Size = New System.Drawing.Size(85, 20)
        Me.edDatagg.TabIndex = 131
        '
        'cmdArticoliDaDoc
        '
        Me.cmdArticoliDaDoc.ImageText = ""
        Me.cmdArticoliDaDoc.Location = New System.Drawing.Point(466, 26)
        Me.cmdArticoliDaDoc.Name = "cmdArticoliDaDoc"
        Me.cmdArticoliDaDoc.Size = New System.Drawing.Size(275, 23)
        Me.cmdArticoliDaDoc.TabIndex = 130
        Me.cmdArticoliDaDoc.Text = "Seleziona articoli da documenti di magazzino..."
        '
        'cmdSeleziona
        '
        Me.cmdSeleziona.ImageText = ""
        Me.cmdSeleziona.Location = New System.Drawing.Point(466, 3)
        Me.cmdSeleziona.Name = "cmdSeleziona"
        Me.cmdSeleziona.Size = New System.Drawing.Size(275, 23)
        Me.cmdSeleziona.TabIndex = 129
        Me.cmdSeleziona.Text = "&Seleziona Articoli..."
        '
        'edConto
        '
        Me.edConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edConto.Location = New System.Drawing.Point(117, 68)
        Me.edConto.Name = "edConto"
        Me.edConto.NTSDbField = ""
        Me.edConto.NTSFormat = "0"
        Me.edConto.NTSForzaVisZoom = False
        Me.edConto.NTSOldValue = ""
        Me.edConto.Properties.Appearance.Options.UseTextOptions = True
        Me.edConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edConto.Properties.MaxLength = 65536
        Me.edConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edConto.Size = New System.Drawing.Size(91, 20)
        Me.edConto.TabIndex = 128
        '
        'lbConto
        '
        Me.lbConto.AutoSize = True
        Me.lbConto.BackColor = System.Drawing.Color.Transparent
        Me.lbConto.Location = New System.Drawing.Point(15, 71)
        Me.lbConto.Name = "lbConto"
        Me.lbConto.NTSDbField = ""
        Me.lbConto.Size = New System.Drawing.Size(36, 13)
        Me.lbConto.TabIndex = 127
        Me.lbConto.Text = "Conto"
        Me.lbConto.Tooltip = ""
        Me.lbConto.UseMnemonic = False
        '
        'lbXx_Conto
        '
        Me.lbXx_Conto.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_Conto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_Conto.Location = New System.Drawing.Point(214, 68)
        Me.lbXx_Conto.Name = "lbXx_Conto"
        Me.lbXx_Conto.NTSDbField = ""
        Me.lbXx_Conto.Size = New System.Drawing.Size(246, 20)
        Me.lbXx_Conto.TabIndex = 126
        Me.lbXx_Conto.Tooltip = ""
        Me.lbXx_Conto.UseMnemonic = False
        '
        'fmTipoElaborazione
        '
        Me.fmTipoElaborazione.AllowDrop = True
        Me.fmTipoElaborazione.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmTipoElaborazione.Appearance.Options.UseBackColor = True
        Me.fmTipoElaborazione.Controls.Add(Me.cbTipoElaborazione)
        Me.fmTipoElaborazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmTipoElaborazione.Location = New System.Drawing.Point(7, 5)
        Me.fmTipoElaborazione.Name = "fmTipoElaborazione"
        Me.fmTipoElaborazione.Size = New System.Drawing.Size(216, 60)
        Me.fmTipoElaborazione.TabIndex = 121
        Me.fmTipoElaborazione.Text = "Aggiornamento/creazione Listino di tipo"
        '
        'cbTipoElaborazione
        '
        Me.cbTipoElaborazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipoElaborazione.DataSource = Nothing
        Me.cbTipoElaborazione.DisplayMember = ""
        Me.cbTipoElaborazione.Location = New System.Drawing.Point(11, 27)
        Me.cbTipoElaborazione.Name = "cbTipoElaborazione"
        Me.cbTipoElaborazione.NTSDbField = ""
        Me.cbTipoElaborazione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipoElaborazione.Properties.DropDownRows = 30
        Me.cbTipoElaborazione.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipoElaborazione.SelectedValue = ""
        Me.cbTipoElaborazione.Size = New System.Drawing.Size(190, 20)
        Me.cbTipoElaborazione.TabIndex = 161
        Me.cbTipoElaborazione.ValueMember = ""
        '
        'FRMMGELAR_F
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(748, 397)
        Me.Controls.Add(Me.pnElar)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = False
        Me.MaximizeBox = False
        Me.Name = "FRMMGELAR_F"
        Me.Text = "VARIAZIONE PREZZI"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnElar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnElar.ResumeLayout(False)
        Me.pnElar.PerformLayout()
        CType(Me.fmTipoVariazione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTipoVariazione.ResumeLayout(False)
        Me.fmTipoVariazione.PerformLayout()
        CType(Me.opScorporaIva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opRicarico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opValore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opPercentuale.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckNetto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmElaborazione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmElaborazione.ResumeLayout(False)
        Me.fmElaborazione.PerformLayout()
        CType(Me.ckElaborazione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRight.ResumeLayout(False)
        Me.pnRight.PerformLayout()
        CType(Me.ckVisRisultati.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edArrotond.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckAggiungiIVA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRicar1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRicar2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edValore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbAppMis.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmListinoElabora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmListinoElabora.ResumeLayout(False)
        Me.fmListinoElabora.PerformLayout()
        CType(Me.edScadprom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckAggiornalistini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodtpro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCambioelab.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edValelab.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edListelab.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmListinoPartenza, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmListinoPartenza.ResumeLayout(False)
        Me.fmListinoPartenza.PerformLayout()
        CType(Me.fmPromo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmPromo.ResumeLayout(False)
        CType(Me.cbPromozioni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPromo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCambiopar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edValpar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edListpar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatagg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmTipoElaborazione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTipoElaborazione.ResumeLayout(False)
        CType(Me.cbTipoElaborazione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
